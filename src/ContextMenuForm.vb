''' <summary>
''' Borderless pop-up window that hosts a picker control under its tool strip button. It hides
''' itself when it loses focus.
''' </summary>
Public Class ContextMenuForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        Me.TopMost = True
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    ''' <summary>
    ''' Puts the picker into the pop-up, filling it.
    ''' </summary>
    Public Sub SetContainingControl(ByVal control As Control)
        control.Dock = DockStyle.Fill
        Me.Controls.Add(control)
    End Sub

    ''' <summary>
    ''' Opens the pop-up at startLocation, given relative to parent.
    ''' </summary>
    Public Overloads Sub Show(ByVal parent As Control, ByVal startLocation As Point, ByVal width As Integer)
        Me.Location = parent.PointToScreen(startLocation)
        Me.Width = width
        MyBase.Show()
    End Sub

    Protected Overrides Sub OnDeactivate(ByVal e As EventArgs)
        MyBase.OnDeactivate(e)
        Me.Hide()
    End Sub
End Class
