' Stand-in for MapWinGIS: GridColorScheme, the colour breaks of a grid legend.

Namespace MapWinGIS

    Public Class GridColorBreak
        Public Property LowValue As Double
        Public Property HighValue As Double
        ' Colours as MapWinGIS takes them: red + 256 green + 65536 blue.
        Public Property LowColor As UInteger
        Public Property HighColor As UInteger
        Public Property Caption As String = ""
    End Class

    Public Class GridColorScheme
        Private m_breaks As New List(Of GridColorBreak)

        Public ReadOnly Property NumBreaks As Integer
            Get
                Return m_breaks.Count
            End Get
        End Property

        ''' <summary>
        ''' A bad index throws here; MapWinGIS instead returns Nothing and records an error code.
        ''' </summary>
        Public ReadOnly Property Break(ByVal Index As Integer) As GridColorBreak
            Get
                Return m_breaks(Index)
            End Get
        End Property

        Public Sub InsertBreak(ByVal BrkInfo As GridColorBreak)
            m_breaks.Add(BrkInfo)
        End Sub

        Public Sub Clear()
            m_breaks.Clear()
        End Sub
    End Class

    Public Class GridColorSchemeClass
        Inherits GridColorScheme
    End Class

End Namespace
