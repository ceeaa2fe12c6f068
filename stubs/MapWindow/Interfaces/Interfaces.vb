' Stand-in for MapWinInterfaces.dll, the plug-in interfaces of the MapWindow 4 GIS host.
' Only the types and members KT3D_H2O calls or implements. The host stand-in (stubs/MapWindow,
' MapWindow.exe) implements IMapWin and the objects it hands out; KT3D_H2O implements IPlugin.
Namespace MapWindow.Interfaces

    ''' <summary>What the host calls on a plug-in.</summary>
    Public Interface IPlugin
        ReadOnly Property SerialNumber() As String
        ReadOnly Property Author() As String
        ReadOnly Property BuildDate() As String
        ReadOnly Property Description() As String
        ReadOnly Property Name() As String
        ReadOnly Property Version() As String
        Sub Initialize(ByVal MapWin As IMapWin, ByVal ParentHandle As Integer)
        Sub Terminate()
        Sub ItemClicked(ByVal ItemName As String, ByRef Handled As Boolean)
        Sub LayersAdded(ByVal Layers() As Layer)
        Sub LayerRemoved(ByVal Handle As Integer)
        Sub LayersCleared()
        Sub LayerSelected(ByVal Handle As Integer)
        Sub MapDragFinished(ByVal Bounds As Rectangle, ByRef Handled As Boolean)
        Sub MapExtentsChanged()
        Sub MapMouseDown(ByVal Button As Integer, ByVal Shift As Integer, ByVal x As Integer, ByVal y As Integer, ByRef Handled As Boolean)
        Sub MapMouseMove(ByVal ScreenX As Integer, ByVal ScreenY As Integer, ByRef Handled As Boolean)
        Sub MapMouseUp(ByVal Button As Integer, ByVal Shift As Integer, ByVal x As Integer, ByVal y As Integer, ByRef Handled As Boolean)
        Sub Message(ByVal msg As String, ByRef Handled As Boolean)
        Sub ProjectLoading(ByVal ProjectFile As String, ByVal SettingsString As String)
        Sub ProjectSaving(ByVal ProjectFile As String, ByRef SettingsString As String)
        Sub ShapesSelected(ByVal Handle As Integer, ByVal SelectInfo As SelectInfo)
        Sub LegendDoubleClick(ByVal Handle As Integer, ByVal Location As ClickLocation, ByRef Handled As Boolean)
        Sub LegendMouseDown(ByVal Handle As Integer, ByVal Button As Integer, ByVal Location As ClickLocation, ByRef Handled As Boolean)
        Sub LegendMouseUp(ByVal Handle As Integer, ByVal Button As Integer, ByVal Location As ClickLocation, ByRef Handled As Boolean)
    End Interface

    ''' <summary>The host as a plug-in sees it.</summary>
    Public Interface IMapWin
        ReadOnly Property View() As View
        ReadOnly Property Layers() As Layers
        ReadOnly Property Project() As Project
        ReadOnly Property Menus() As Menus
        ReadOnly Property Toolbar() As Toolbar
        ReadOnly Property Plugins() As Plugins
        Sub Refresh()
    End Interface

    ''' <summary>The map view: pixel/map conversion, cursor, and the plug-ins' drawings.</summary>
    Public Interface View
        ReadOnly Property Draw() As Draw
        Property CursorMode() As MapWinGIS.tkCursorMode
        Property MapCursor() As MapWinGIS.tkCursor
        Property UserCursorHandle() As Integer
        Sub PixelToProj(ByVal PixelX As Double, ByVal PixelY As Double, ByRef ProjX As Double, ByRef ProjY As Double)
        Sub ProjToPixel(ByVal ProjX As Double, ByVal ProjY As Double, ByRef PixelX As Double, ByRef PixelY As Double)
        Sub Redraw()
    End Interface

    ''' <summary>Drawings (lines and circles, in pixels) that plug-ins put on the map.</summary>
    Public Interface Draw
        Function NewDrawing(ByVal Projection As MapWinGIS.tkDrawReferenceList) As Integer
        Sub ClearDrawing(ByVal DrawHandle As Integer)
        Sub DrawLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal PixelWidth As Integer, ByVal Color As Color)
        Sub DrawCircle(ByVal x As Double, ByVal y As Double, ByVal PixelRadius As Double, ByVal Color As Color, ByVal FillCircle As Boolean)
    End Interface

    ''' <summary>
    ''' Image layers, which the host also lists, have no entry here.
    ''' </summary>
    Public Enum eLayerType
        PointShapefile = 0
        LineShapefile = 1
        PolygonShapefile = 2
        Grid = 3
    End Enum

    ''' <summary>The layers on the map, by handle.</summary>
    Public Interface Layers
        Default ReadOnly Property Item(ByVal LayerHandle As Integer) As Layer
        ReadOnly Property CurrentLayer() As Integer
        ReadOnly Property NumLayers() As Integer
        ReadOnly Property Groups() As Groups
        Function Add(ByVal Filename As String) As Layer
        Sub Remove(ByVal LayerHandle As Integer)
        Function GetHandle(ByVal GlobalPosition As Integer) As Integer
        Function MoveLayer(ByVal LayerHandle As Integer, ByVal NewPosition As Integer, ByVal TargetGroupHandle As Integer) As Boolean
    End Interface

    Public Interface Layer
        ReadOnly Property Handle() As Integer
        ReadOnly Property Name() As String
        ReadOnly Property FileName() As String
        ReadOnly Property LayerType() As eLayerType
        ''' <summary>The MapWinGIS.Shapefile or MapWinGIS.Grid the layer shows.</summary>
        ReadOnly Property GetObject() As Object
        ReadOnly Property GetGridObject() As MapWinGIS.Grid
        Property ColoringScheme() As Object
        Property Tag() As String
        Property GroupHandle() As Integer
        ReadOnly Property GlobalPosition() As Integer
        Property Color() As Color
        Property OutlineColor() As Color
        Property LineOrPointSize() As Single
        Property LineStipple() As MapWinGIS.tkLineStipple
        Property PointType() As MapWinGIS.tkPointType
    End Interface

    Public Interface Groups
        ReadOnly Property Count() As Integer
        ReadOnly Property Item(ByVal Index As Integer) As Group
        Function Add(ByVal Name As String) As Integer
    End Interface

    Public Interface Group
        ReadOnly Property Handle() As Integer
        ReadOnly Property Text() As String
    End Interface

    Public Interface Menus
        ''' <summary>The item with this key, or Nothing.</summary>
        ReadOnly Property Item(ByVal Name As String) As MenuItem
        Function AddMenu(ByVal Name As String, ByVal ParentMenu As String, ByVal Picture As Object, ByVal Text As String) As MenuItem
        Function Remove(ByVal Name As String) As Boolean
    End Interface

    Public Interface MenuItem
        ReadOnly Property Name() As String
        ReadOnly Property Text() As String
    End Interface

    Public Interface Toolbar
        Function AddToolbar(ByVal Name As String) As Boolean
        Function RemoveToolbar(ByVal Name As String) As Boolean
        Function AddButton(ByVal Name As String, ByVal Toolbar As String, ByVal IsDropDown As Boolean) As ToolbarButton
        Function AddButton(ByVal Name As String, ByVal Toolbar As String, ByVal ParentButton As String, ByVal AfterButton As String) As ToolbarButton
        Function RemoveButton(ByVal Name As String) As Boolean
    End Interface

    Public Interface ToolbarButton
        Property Text() As String
        Property Tooltip() As String
        Property BeginsGroup() As Boolean
    End Interface

    Public Interface Project
        ReadOnly Property FileName() As String
    End Interface

    Public Interface Plugins
        ReadOnly Property PluginFolder() As String
    End Interface

    ''' <summary>The shapes selected in one layer.</summary>
    Public Interface SelectInfo
        ReadOnly Property LayerHandle() As Integer
        ReadOnly Property NumSelected() As Integer
        ReadOnly Property Item(ByVal Index As Integer) As SelectedShape
    End Interface

    Public Interface SelectedShape
        ReadOnly Property ShapeIndex() As Integer
    End Interface

    ''' <summary>Where on the legend a click fell.</summary>
    Public Enum ClickLocation
        ''' <summary>
        ''' Only None is defined here. The host's ClickLocation also tells whether a layer or a
        ''' group was clicked.
        ''' </summary>
        None = 0
    End Enum

End Namespace
