''' <summary>
''' Toolbar drop-down button that lets the user choose a colour in a colour dialog and keeps it in
''' Color.
''' </summary>
Public Class ColorPickerButton
    Inherits System.Windows.Forms.ToolStripDropDownButton

    Private _color As Color = Color.Black

    Public Sub New()
        Me.Text = "Color"
    End Sub

    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal value As Color)
            _color = value
        End Set
    End Property

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        Dim dlg As New ColorDialog
        dlg.Color = _color
        If dlg.ShowDialog() = DialogResult.OK Then
            _color = dlg.Color
        End If
        dlg.Dispose()
    End Sub
End Class
