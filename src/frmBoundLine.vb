Imports MapWinGIS

Public Class frmBoundLine
    Private Declare Function PtInRegion Lib "gdi32" (ByVal hRgn As IntPtr, ByVal X As Integer, ByVal Y As Integer) As Integer
    Private ptrRegion As IntPtr
    Private m_CursorMode As tkCursorMode
    Private m_Cursor As tkCursor
    Private _MouseDown As Boolean
    Private _MouseX, _MouseY As Integer
    ''' <summary>
    ''' Runs on disposal even if FormClosing did not, so m_hDraw is cleared and the shared flags are
    ''' reset either way.
    ''' </summary>
    Private Sub frmGridExtend_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        g_MW.View.Draw.ClearDrawing(m_hDraw)
        mGE = Nothing
        m_GetBoundLine = False
        MeasuringCurrently = False
    End Sub
    Private Sub frmGridExtend_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' -1 marks "no measuring drawing"; setting it back stops a later close from clearing a
        ' handle that no longer exists.
        If Not MeasuringDrawing = -1 Then
            g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
            MeasuringDrawing = -1
        End If
        g_MW.View.CursorMode = tkCursorMode.cmSelection
        m_GetBoundLine = False
        MeasuringCurrently = False
        ' Every close path (OK, cancel, the close button) goes through here, so mKT3D is always
        ' shown again.
        mKT3D.Show()
    End Sub
    Private Sub frmGridExtend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stays True only while this form is open; FormClosing and Disposed both set it back to
        ' False.
        m_GetBoundLine = True
        MeasuringCurrently = False

        g_MW.View.Draw.ClearDrawing(m_hDraw)
        g_MW.View.CursorMode = tkCursorMode.cmSelection
        tb_XS.Text = lX_s
        tb_XE.Text = lX_e
        tb_YS.Text = lY_s
        tb_YE.Text = lY_e
        DrawBoundLines_screen()
    End Sub
    Sub drawpoints_all()
        ' Either branch leaves a fresh, empty screen-referenced drawing, so repeated calls never
        ' stack old circles.
        If NOT PointsDrawingAll = -1 Then
            g_MW.View.Draw.ClearDrawing(PointsDrawingAll)
            PointsDrawingAll = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlScreenReferencedList)
        End If

        If PointsDrawingAll = -1 Then
            PointsDrawingAll = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlScreenReferencedList)
        End If

        Dim _X, _Y As Integer
        Dim i As Integer
        Try
            ' all_part holds one point per column, with X in row 0 and Y in row 1; any exception
            ' ends the loop silently, keeping the circles already drawn.
            For i = 0 To all_part.GetUpperBound(1)
                g_MW.View.ProjToPixel(all_part(0, i), all_part(1, i), _X, _Y)
                g_MW.View.Draw.DrawCircle(_X, _Y, 2, Color.DodgerBlue, True)
            Next i
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Any value other than 1 or 2 copies nothing, but it is still reset to 0 and the form
        ' closes.
        If work_on_Line = 1 Then
            mKT3D.tb_lX1_S.Text = tb_XS.Text
            mKT3D.tb_lX1_e.Text = tb_XE.Text
            mKT3D.tb_lY1_S.Text = tb_YS.Text
            mKT3D.tb_lY1_E.Text = tb_YE.Text
        ElseIf work_on_Line = 2 Then
            mKT3D.tb_lX2_S.Text = tb_XS.Text
            mKT3D.tb_lX2_E.Text = tb_XE.Text
            mKT3D.tb_lY2_S.Text = tb_YS.Text
            mKT3D.tb_lY2_E.Text = tb_YE.Text
        End If
        work_on_Line = 0
        Me.Close()
    End Sub
    Private Sub SplitContainer2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel2.MouseUp
        _MouseDown = False
    End Sub
    Private Sub SplitContainer2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel2.MouseMove
        If _MouseDown Then
            ' e.X is relative to the panel, which moves with the form, so each move shifts the
            ' form by the offset from the press point: a press at (10,5) and a move to (14,5)
            ' moves it 4 pixels right.
            Me.Left = Me.Left + (e.X - _MouseX)
            Me.Top = Me.Top + (e.Y - _MouseY)
        End If
    End Sub
    Private Sub SplitContainer2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel2.MouseDown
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
