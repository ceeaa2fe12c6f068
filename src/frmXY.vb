''' <summary>
''' Lets the user type an X and Y value and hand them to get_xy. Loading sets the shared m_GetXY
''' flag, clears MeasuringCurrently and the m_hDraw drawing, and zeroes both boxes. OK passes the
''' box values and the name of activefrm to get_xy, while cancel stores -999 in getx and gety
''' without calling it. Closing clears any measuring drawing, returns the map cursor to selection,
''' resets the flags and shows mKT3D again. Dragging on panel 2 moves the window.
''' </summary>
Public Class frmXY
    Private m_CursorMode As MapWinGIS.tkCursorMode
    Private m_Cursor As MapWinGIS.tkCursor
    Private _MouseDown As Boolean
    Private _MouseX As Integer
    Private _MouseY As Integer

    'FORMS dispose
    Private Sub frmGridExtend_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        'FORMS Unload
        g_MW.View.Draw.ClearDrawing(m_hDraw)
        mXY = Nothing
        m_GetXY = False
        MeasuringCurrently = False
    End Sub

    Private Sub frmGridExtend_FormClosing(ByVal sender As Object, _
ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Disable the Measure Tool
        If MeasuringDrawing <> -1 Then
            g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
            MeasuringDrawing = -1
        End If

        g_MW.View.CursorMode = MapWinGIS.tkCursorMode.cmSelection
        m_GetXY = False
        MeasuringCurrently = False
        mKT3D.Show()
    End Sub

    Private Sub frmGridExtend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_GetXY = True
        MeasuringCurrently = False
        g_MW.View.Draw.ClearDrawing(m_hDraw)
        g_MW.View.CursorMode = MapWinGIS.tkCursorMode.cmSelection
        tb_XS.Text = 0
        tb_XE.Text = 0
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        getx = -999
        gety = -999
        Me.Close()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        getx = tb_XS.Text
        gety = tb_XE.Text
        Call get_xy(getx, gety, activefrm.ToString)
        Me.Close()
    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel2.MouseUp
        _MouseDown = False
    End Sub

    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel2.MouseMove
        If _MouseDown Then
            ' e.X is relative to the panel, which moves with the form, so the press point stays
            ' under the cursor; pressed at (10,5) and moved to (14,5), Left grows by 4.
            Me.Left += (e.X - _MouseX)
            Me.Top += (e.Y - _MouseY)
        End If
    End Sub

    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel2.MouseDown
        ' The press point is stored in panel coordinates for the offsets in MouseMove.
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
