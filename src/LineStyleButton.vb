''' <summary>
''' Toolbar drop-down button that opens a LineStylePicker below itself for the map's current layer.
''' </summary>
Public Class LineStyleButton
    Inherits System.Windows.Forms.ToolStripDropDownButton

    Private _LineStylePicker As New LineStylePicker()

    Public Sub New()
        Me.Text = "Line Style"
    End Sub

    ''' <summary>
    ''' The picker opens under the button, in coordinates of the tool strip. With no current layer
    ''' (-1) it leaves the map alone.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        Dim currentLayer As Integer = g_MW.Layers.CurrentLayer
        _LineStylePicker.Show(Me.Parent, New Point(Me.Bounds.Left, Me.Bounds.Bottom), currentLayer)
    End Sub
End Class
