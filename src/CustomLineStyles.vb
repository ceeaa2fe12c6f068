Imports System.Drawing.Drawing2D
''' <summary>
''' The line styles LineStylePicker offers, one per row. Row i is written to the layer as line
''' stipple i.
''' </summary>
Class CustomLineStyles
    Public Shared ReadOnly SelectableLineStyles() As DashStyle = {DashStyle.Solid, DashStyle.Dot, DashStyle.Dash, DashStyle.DashDot}

    Public Shared Function LineStylesEquals(ByVal style1 As DashStyle, ByVal style2 As DashStyle) As Boolean
        Return style1 = style2
    End Function
End Class
