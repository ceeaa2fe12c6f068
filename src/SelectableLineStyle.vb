''' <summary>
''' Holds one DashStyle together with selected and hot-track flags. Both flags start False and
''' change only through their setters.
''' </summary>
Class SelectableLineStyle
#Region "Private Members"

    Private _LineStyle As System.Drawing.Drawing2D.DashStyle

    Private _selected As Boolean = False

    Private _hotTrack As Boolean = False

#End Region

#Region "Public Properties"

    ' <summary>
    ' Gets and sets the line style
    ' </summary>
    Public Property LineStyle() As System.Drawing.Drawing2D.DashStyle
        Get
            Return Me._LineStyle
        End Get

        Set(ByVal value As System.Drawing.Drawing2D.DashStyle)
            Me._LineStyle = value
        End Set
    End Property

    ' <summary>
    ' Gets and sets whether the line style is selected.
    ' </summary>
    Public Property Selected() As Boolean
        Get
            Return Me._selected
        End Get

        Set(ByVal value As Boolean)
            Me._selected = value
        End Set
    End Property

    ' <summary>
    ' Gets and sets whether the line style is hot tracked.
    ' </summary>
    Public Property HotTrack() As Boolean
        Get
            Return Me._hotTrack
        End Get

        Set(ByVal value As Boolean)
            Me._hotTrack = value
        End Set
    End Property

#End Region

#Region "Constructors"

    ' <summary>
    ' Creates a new instance of a SelectableLineStyle object.
    ' </summary>
    Public Sub New(ByVal LineStyle As System.Drawing.Drawing2D.DashStyle)
        ' Only the dash style is taken; the flags keep their False defaults.
        Me._LineStyle = LineStyle
    End Sub

#End Region
End Class
