''' <summary>
''' Shows the colour in selec_color and lets the user choose another. OK puts the shown colour
''' back into selec_color; Cancel leaves it as it was.
''' </summary>
Public Class dlgColorP

    Private _color As Color

    Private Sub dlgColorP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _color = selec_color
        pnl_color.BackColor = _color
    End Sub

    Private Sub btn_choose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_choose.Click, pnl_color.Click
        Dim cd As New ColorDialog
        cd.Color = _color
        If cd.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            _color = cd.Color
            pnl_color.BackColor = _color
        End If
        cd.Dispose()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        selec_color = _color
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
