Imports System.Drawing
''' <summary>
''' Holds one Color together with selected and hot-track flags. Both flags start False and change
''' only through their setters.
''' </summary>
Class SelectableColor
#Region "Private Members"

    ' <summary>
    ' Stores the Color.
    ' </summary>
    Private _color As Color

    ' <summary>
    ' Stores whether the color is selected. (unused right now)
    ' </summary>
    Private _selected As Boolean = False

    ' <summary>
    ' Stores whether the color is tracked. (unused right now)
    ' </summary>
    Private _hotTrack As Boolean = False

#End Region

#Region "Public Properties"

    ' <summary>
    ' Gets and sets the Color
    ' </summary>
    Public Property Color() As Color
        Get
            Return Me._color
        End Get

        Set(ByVal value As Color)
            Me._color = value
        End Set
    End Property

    ' <summary>
    ' Gets and sets whether the color is selected.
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
    ' Gets and sets whether the color is hot tracked.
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
    ' Creates a new instance of a SelectableColor object.
    ' </summary>
    Public Sub New(ByVal Color As Color)
        ' Only the color is taken; the flags keep their False defaults.
        Me._color = Color
    End Sub

#End Region
End Class
