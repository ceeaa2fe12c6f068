''' <summary>
''' Lets the user set a rectangular grid extent over the map and writes it back to the mKT3D form,
''' sharing all state through mPublics. On load it raises the extent-picking flags and converts the
''' four corners in mKT3D's text boxes to pixel coordinates in PolyX/PolyY. It then has mCustomGrid
''' draw that rectangle. OK turns the edited bounds and mKT3D's node counts into cell sizes, and
''' closing clears the map drawings, restores the selection cursor and shows mKT3D again. Dragging a
''' panel moves the form itself.
''' </summary>
Public Class frmGridExtent
    Private Declare Function PtInRegion Lib "gdi32" (ByVal hRgn As IntPtr, ByVal X As Integer, ByVal Y As Integer) As Integer
    Private ptrRegion As IntPtr
    Private m_CursorMode As MapWinGIS.tkCursorMode
    Private m_Cursor As MapWinGIS.tkCursor
    ''' <summary>
    ''' True only between MouseDown and MouseUp on the panel; _MouseX/_MouseY hold the grab point in
    ''' panel coordinates.
    ''' </summary>
    Private _MouseDown As Boolean
    Private _MouseX, _MouseY As Integer


    ''' <summary>
    ''' Runs after FormClosing. It clears the rectangle drawing, drops the shared reference to this
    ''' form and lowers both flags that Load raised.
    ''' </summary>
    Private Sub frmGridExtend_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        mPublics.g_MW.View.Draw.ClearDrawing(mPublics.m_hDraw)
        mPublics.mGE = Nothing
        mPublics.m_GetGridExtend = False
        mPublics.MeasuringCurrently = False

    End Sub


    ''' <summary>
    ''' Each drawing handle uses -1 for none, so only live drawings are cleared, and each is reset
    ''' to -1 so a later clear never reuses a stale handle.
    ''' </summary>
    Private Sub frmGridExtend_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If mPublics.MeasuringDrawing <> -1 Then
            mPublics.g_MW.View.Draw.ClearDrawing(mPublics.MeasuringDrawing)
            mPublics.MeasuringDrawing = -1
        End If

        If mPublics.PointsDrawing <> -1 Then
            mPublics.g_MW.View.Draw.ClearDrawing(mPublics.PointsDrawing)
            mPublics.PointsDrawing = -1
        End If

        If mPublics.PointsDrawingAll <> -1 Then
            mPublics.g_MW.View.Draw.ClearDrawing(mPublics.PointsDrawingAll)
            mPublics.PointsDrawingAll = -1
        End If

        mPublics.g_MW.View.CursorMode = MapWinGIS.tkCursorMode.cmSelection
        mPublics.m_GetGridExtend = False
        mPublics.mKT3D.Show()

    End Sub

    ''' <summary>
    ''' Fresh PolyX/PolyY lists mean corners from an earlier session never mix with these four.
    ''' </summary>
    Private Sub frmGridExtend_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mPublics.m_GetGridExtend = True
        mPublics.MeasuringCurrently = True
        mPublics.PolyX = New ArrayList
        mPublics.PolyY = New ArrayList
        mPublics.m_start = False

        mPublics.g_MW.View.Draw.ClearDrawing(mPublics.m_hDraw)
        mPublics.g_MW.View.CursorMode = MapWinGIS.tkCursorMode.cmSelection


        Dim varXB As Double
        Dim varYB As Double

        ' Corners are added counter-clockwise from the lower-left, (xmn,ymn), (xmx,ymn),
        ' (xmx,ymx), (xmn,ymx). CDbl throws if a box in mKT3D holds non-numeric text.
        mPublics.g_MW.View.ProjToPixel(CDbl(mPublics.mKT3D.tb_xmn.Text), CDbl(mPublics.mKT3D.tb_ymn.Text), varXB, varYB)
        mPublics.PolyX.Add(varXB)
        mPublics.PolyY.Add(varYB)

        mPublics.g_MW.View.ProjToPixel(CDbl(mPublics.mKT3D.tb_xmx.Text), CDbl(mPublics.mKT3D.tb_ymn.Text), varXB, varYB)
        mPublics.PolyX.Add(varXB)
        mPublics.PolyY.Add(varYB)

        mPublics.g_MW.View.ProjToPixel(CDbl(mPublics.mKT3D.tb_xmx.Text), CDbl(mPublics.mKT3D.tb_ymx.Text), varXB, varYB)
        mPublics.PolyX.Add(varXB)
        mPublics.PolyY.Add(varYB)

        mPublics.g_MW.View.ProjToPixel(CDbl(mPublics.mKT3D.tb_xmn.Text), CDbl(mPublics.mKT3D.tb_ymx.Text), varXB, varYB)
        mPublics.PolyX.Add(varXB)
        mPublics.PolyY.Add(varYB)

        mCustomGrid.RectangleDrawPreviousSegments()


    End Sub

    ''' <summary>
    ''' Whichever branch runs, the result is a new, empty screen-referenced drawing, so earlier
    ''' circles are never left behind.
    ''' </summary>
    Public Sub drawpoints_all()

        If mPublics.PointsDrawingAll <> -1 Then
            mPublics.g_MW.View.Draw.ClearDrawing(mPublics.PointsDrawingAll)
            mPublics.PointsDrawingAll = mPublics.g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlScreenReferencedList)
        End If

        If mPublics.PointsDrawingAll = -1 Then
            mPublics.PointsDrawingAll = mPublics.g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlScreenReferencedList)
        End If

        Dim x As Integer
        Dim y As Integer

        Try
            ' all_part holds one point per column, with x in row 0 and y in row 1. Any exception
            ' ends the loop quietly, keeping the circles already drawn.
            For i As Integer = 0 To mPublics.all_part.GetUpperBound(1)

                mPublics.g_MW.View.ProjToPixel(mPublics.all_part(0, i), mPublics.all_part(1, i), x, y)

                mPublics.g_MW.View.Draw.DrawCircle(x, y, 2, System.Drawing.Color.DodgerBlue, True)

            Next i
        Catch ex As Exception

        End Try

    End Sub


    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click

        Me.Close()

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' Values are assigned in order, so if a later conversion throws, the earlier shared bounds
        ' are already changed and the form stays open.
        mPublics.xmn = CDbl(tb_left.Text)
        mPublics.ymn = CDbl(tb_bot.Text)
        mPublics.nx = CInt(mPublics.mKT3D.nx_box.Text)
        mPublics.ny = CInt(mPublics.mKT3D.ny_box.Text)
        mPublics.xmx = CDbl(tb_right.Text)
        mPublics.ymx = CDbl(tb_top.Text)

        ' Sizes are node spacings over nx-1 intervals. For example, xmn 0, xmx 100 and nx 11 give
        ' xsiz (100-0)/10 = 10. With nx 1 the Double division by zero yields Infinity or NaN
        ' instead of throwing.
        mPublics.xsiz = (mPublics.xmx - mPublics.xmn) / (mPublics.nx - 1)
        mPublics.ysiz = (mPublics.ymx - mPublics.ymn) / (mPublics.ny - 1)

        mPublics.mKT3D.tb_xmn.Text = CStr(mPublics.xmn)
        mPublics.mKT3D.tb_xmx.Text = CStr(mPublics.xmx)
        mPublics.mKT3D.tb_ymn.Text = CStr(mPublics.ymn)
        mPublics.mKT3D.tb_ymx.Text = CStr(mPublics.ymx)
        mPublics.mKT3D.tb_xsiz.Text = CStr(mPublics.xsiz)
        mPublics.mKT3D.tb_ysiz.Text = CStr(mPublics.ysiz)

        Me.Close()

    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel2.MouseUp
        _MouseDown = False
    End Sub

    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel2.MouseMove
        If _MouseDown Then
            ' e.X is measured on a panel that moves with the form, so adding its offset from the
            ' grab point keeps the pointer at the same spot on the form.
            Me.Left = Me.Left + (e.X - _MouseX)
            Me.Top = Me.Top + (e.Y - _MouseY)
        End If
    End Sub

    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
End Class
