' Stand-in for the MapWindow 4 GIS host program: the objects it hands to plug-ins through
' IMapWin (view and drawings, layers and groups, shape selection, menus, toolbars, project,
' plug-in folder).
' Pixels and map coordinates are a plain linear transform of the full extent of the layers.

''' <summary>The map view and the drawings plug-ins put on it (lines and circles, in pixels).</summary>
Friend Class MapView
    Implements Interfaces.View, Draw

    Private m_panel As Control
    Private XMin, YMin, XMax, YMax As Double
    Private m_drawings As New Dictionary(Of Integer, List(Of Action(Of Graphics)))
    Private m_nextDrawing As Integer
    Private m_current As Integer = -1
    ''' <summary>
    ''' CursorMode is only stored here and no zooming, panning or selecting follows from it, unlike
    ''' MapWinGIS, where the cursor mode decides what mouse actions on the map do.
    ''' </summary>
    Private m_mode As MapWinGIS.tkCursorMode = MapWinGIS.tkCursorMode.cmNone
    Private m_cursor As MapWinGIS.tkCursor = MapWinGIS.tkCursor.crsrMapDefault
    Private m_userCursor As Integer

    Public Sub New(ByVal panel As Control)
        m_panel = panel
    End Sub

    ''' <summary>Sets the full extent of the layers; True when it changed.</summary>
    Friend Function SetExtent(ByVal layers As List(Of MapLayer)) As Boolean
        Dim x1, y1, x2, y2 As Double
        For i As Integer = 0 To layers.Count - 1
            If i = 0 OrElse layers(i).XMin < x1 Then x1 = layers(i).XMin
            If i = 0 OrElse layers(i).YMin < y1 Then y1 = layers(i).YMin
            If i = 0 OrElse layers(i).XMax > x2 Then x2 = layers(i).XMax
            If i = 0 OrElse layers(i).YMax > y2 Then y2 = layers(i).YMax
        Next
        If x1 = XMin AndAlso y1 = YMin AndAlso x2 = XMax AndAlso y2 = YMax Then Return False
        XMin = x1 : YMin = y1 : XMax = x2 : YMax = y2
        Return True
    End Function

    ' map units per pixel, and the map point at the panel's centre
    Private Sub Transform(ByRef scale As Double, ByRef cx As Double, ByRef cy As Double)
        ' The view always fits the full extent of all layers, with a 5% margin, so the
        ' pixel-to-map transform changes only with the panel size or the layers; unlike MapWindow,
        ' this view cannot be zoomed or panned.
        scale = Math.Max((XMax - XMin) / Math.Max(m_panel.ClientSize.Width, 1), (YMax - YMin) / Math.Max(m_panel.ClientSize.Height, 1)) * 1.05
        If scale = 0 Then scale = 1
        cx = (XMin + XMax) / 2
        cy = (YMin + YMax) / 2
    End Sub

    Public Sub PixelToProj(ByVal PixelX As Double, ByVal PixelY As Double, ByRef ProjX As Double, ByRef ProjY As Double) Implements Interfaces.View.PixelToProj
        Dim scale, cx, cy As Double
        Transform(scale, cx, cy)
        ProjX = cx + (PixelX - m_panel.ClientSize.Width / 2) * scale
        ProjY = cy - (PixelY - m_panel.ClientSize.Height / 2) * scale
    End Sub

    Public Sub ProjToPixel(ByVal ProjX As Double, ByVal ProjY As Double, ByRef PixelX As Double, ByRef PixelY As Double) Implements Interfaces.View.ProjToPixel
        Dim scale, cx, cy As Double
        Transform(scale, cx, cy)
        PixelX = m_panel.ClientSize.Width / 2 + (ProjX - cx) / scale
        PixelY = m_panel.ClientSize.Height / 2 - (ProjY - cy) / scale
    End Sub

    Public ReadOnly Property Draw() As Draw Implements Interfaces.View.Draw
        Get
            Return Me
        End Get
    End Property

    Public Property CursorMode() As MapWinGIS.tkCursorMode Implements Interfaces.View.CursorMode
        Get
            Return m_mode
        End Get
        Set(ByVal value As MapWinGIS.tkCursorMode)
            m_mode = value
        End Set
    End Property

    Public Property MapCursor() As MapWinGIS.tkCursor Implements Interfaces.View.MapCursor
        Get
            Return m_cursor
        End Get
        Set(ByVal value As MapWinGIS.tkCursor)
            m_cursor = value
            ' Only crsrWait gets a cursor of its own and every other value shows the default
            ' cursor, whereas MapWinGIS shows a cross, a hand and other shapes for its cursor
            ' values.
            m_panel.Cursor = If(value = MapWinGIS.tkCursor.crsrWait, Cursors.WaitCursor, Cursors.Default)
        End Set
    End Property

    Public Property UserCursorHandle() As Integer Implements Interfaces.View.UserCursorHandle
        Get
            Return m_userCursor
        End Get
        Set(ByVal value As Integer)
            ' The handle is only stored and the panel never uses it, unlike MapWinGIS, which shows
            ' that cursor when MapCursor is crsrUserDefined.
            m_userCursor = value
        End Set
    End Property

    Public Sub Redraw() Implements Interfaces.View.Redraw
        m_panel.Invalidate()
    End Sub

    ' Both kinds of drawing list get pixel coordinates from the plug-in, so both are painted as such.
    Public Function NewDrawing(ByVal Projection As MapWinGIS.tkDrawReferenceList) As Integer Implements Draw.NewDrawing
        m_current = m_nextDrawing
        m_nextDrawing += 1
        m_drawings(m_current) = New List(Of Action(Of Graphics))
        Return m_current
    End Function

    Public Sub ClearDrawing(ByVal DrawHandle As Integer) Implements Draw.ClearDrawing
        m_drawings.Remove(DrawHandle)
        m_panel.Invalidate()
    End Sub

    Public Sub DrawLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal PixelWidth As Integer, ByVal Color As Color) Implements Draw.DrawLine
        AddToDrawing(Sub(g As Graphics)
                         Using p As New Pen(Color, PixelWidth)
                             g.DrawLine(p, CSng(x1), CSng(y1), CSng(x2), CSng(y2))
                         End Using
                     End Sub)
    End Sub

    Public Sub DrawCircle(ByVal x As Double, ByVal y As Double, ByVal PixelRadius As Double, ByVal Color As Color, ByVal FillCircle As Boolean) Implements Draw.DrawCircle
        Dim r As New RectangleF(CSng(x - PixelRadius), CSng(y - PixelRadius), CSng(2 * PixelRadius), CSng(2 * PixelRadius))
        AddToDrawing(Sub(g As Graphics)
                         If FillCircle Then
                             Using b As New SolidBrush(Color)
                                 g.FillEllipse(b, r)
                             End Using
                         Else
                             Using p As New Pen(Color)
                                 g.DrawEllipse(p, r)
                             End Using
                         End If
                     End Sub)
    End Sub

    Private Sub AddToDrawing(ByVal item As Action(Of Graphics))
        If Not m_drawings.ContainsKey(m_current) Then m_drawings(m_current) = New List(Of Action(Of Graphics))
        m_drawings(m_current).Add(item)
        m_panel.Invalidate()
    End Sub

    Friend Sub PaintDrawings(ByVal g As Graphics)
        For Each d As List(Of Action(Of Graphics)) In m_drawings.Values
            For Each item As Action(Of Graphics) In d
                item(g)
            Next
        Next
    End Sub
End Class

''' <summary>The layers on the map; List is in drawing order (index 0 at the bottom).</summary>
Friend Class MapLayers
    Implements Layers

    Private m_host As MainForm
    Friend List As New List(Of MapLayer)
    Friend Current As Integer = -1
    Private m_nextHandle As Integer
    Private m_groups As New MapGroups

    Public Sub New(ByVal host As MainForm)
        m_host = host
    End Sub

    Default Public ReadOnly Property Item(ByVal LayerHandle As Integer) As Layer Implements Layers.Item
        Get
            Return List.Find(Function(l) l.Handle = LayerHandle)
        End Get
    End Property

    Public ReadOnly Property CurrentLayer() As Integer Implements Layers.CurrentLayer
        Get
            Return Current
        End Get
    End Property

    Public ReadOnly Property NumLayers() As Integer Implements Layers.NumLayers
        Get
            Return List.Count
        End Get
    End Property

    Public ReadOnly Property Groups() As Groups Implements Layers.Groups
        Get
            Return m_groups
        End Get
    End Property

    ''' <summary>Opens a shapefile (.shp) or a grid (any other extension) and puts it on top.
    ''' Returns Nothing when MapWinGIS cannot open the file.</summary>
    Public Function Add(ByVal Filename As String) As Layer Implements Layers.Add
        Dim obj As Object
        ' Every file not ending in .shp is opened as a MapWinGIS.Grid, so image files go down the
        ' grid path too, where MapWindow adds them as image layers.
        If LCase(IO.Path.GetExtension(Filename)) = ".shp" Then
            obj = New MapWinGIS.Shapefile
        Else
            obj = New MapWinGIS.Grid
        End If
        If Not obj.Open(Filename) Then Return Nothing
        Dim lyr As New MapLayer(Me, m_nextHandle, IO.Path.GetFullPath(Filename), obj)
        m_nextHandle += 1
        List.Add(lyr)
        Current = lyr.Handle
        m_host.LayersChanged()
        m_host.Plugin.LayersAdded(New Layer() {lyr})
        Return lyr
    End Function

    Public Sub Remove(ByVal LayerHandle As Integer) Implements Layers.Remove
        Dim lyr As MapLayer = Item(LayerHandle)
        If lyr Is Nothing Then Exit Sub
        List.Remove(lyr)
        lyr.GetObject.Close()
        If Current = LayerHandle Then Current = If(List.Count > 0, List(List.Count - 1).Handle, -1)
        m_host.LayersChanged()
        m_host.Plugin.LayerRemoved(LayerHandle)
    End Sub

    Public Function GetHandle(ByVal GlobalPosition As Integer) As Integer Implements Layers.GetHandle
        Return List(GlobalPosition).Handle
    End Function

    Public Function MoveLayer(ByVal LayerHandle As Integer, ByVal NewPosition As Integer, ByVal TargetGroupHandle As Integer) As Boolean Implements Layers.MoveLayer
        Dim lyr As MapLayer = Item(LayerHandle)
        If lyr Is Nothing Then Return False
        List.Remove(lyr)
        List.Insert(Math.Max(0, Math.Min(NewPosition, List.Count)), lyr)
        lyr.GroupHandle = TargetGroupHandle
        m_host.LayersChanged()
        Return True
    End Function
End Class

''' <summary>One layer: a MapWinGIS.Shapefile or MapWinGIS.Grid opened from a file.</summary>
Friend Class MapLayer
    Implements Layer

    Private m_owner As MapLayers
    Private m_handle As Integer
    Private m_file As String
    Private m_obj As Object
    Private m_type As eLayerType
    Private m_image As Bitmap
    Friend XMin, YMin, XMax, YMax As Double

    Public Sub New(ByVal owner As MapLayers, ByVal handle As Integer, ByVal file As String, ByVal obj As Object)
        m_owner = owner
        m_handle = handle
        m_file = file
        m_obj = obj
        If TypeOf obj Is MapWinGIS.Grid Then
            m_type = eLayerType.Grid
            Dim h As MapWinGIS.GridHeader = obj.Header
            XMin = h.XllCenter - h.dX / 2
            YMin = h.YllCenter - h.dY / 2
            XMax = XMin + h.NumberCols * h.dX
            YMax = YMin + h.NumberRows * h.dY
            Exit Sub
        End If
        Dim sf As MapWinGIS.Shapefile = obj
        Select Case sf.ShapefileType
            Case MapWinGIS.ShpfileType.SHP_POINT : m_type = eLayerType.PointShapefile : LineOrPointSize = 4
            Case MapWinGIS.ShpfileType.SHP_POLYLINE : m_type = eLayerType.LineShapefile
            ' Point and polyline types with Z or M values, and multipoint files, fall to Case Else
            ' and become polygon layers here, whereas MapWindow gives them point or line layer
            ' types.
            Case Else : m_type = eLayerType.PolygonShapefile
        End Select
        Dim first As Boolean = True
        For i As Integer = 0 To sf.NumShapes - 1
            Dim shp As MapWinGIS.Shape = sf.Shape(i)
            For j As Integer = 0 To shp.numPoints - 1
                Dim p As MapWinGIS.Point = shp.Point(j)
                If first OrElse p.x < XMin Then XMin = p.x
                If first OrElse p.y < YMin Then YMin = p.y
                If first OrElse p.x > XMax Then XMax = p.x
                If first OrElse p.y > YMax Then YMax = p.y
                first = False
            Next
        Next
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>Paints the layer plainly: grid cells in grey, shapes as points, lines or outlines.</summary>
    Friend Sub Paint(ByVal g As Graphics, ByVal view As MapView)
        Dim x1, y1, x2, y2 As Double
        If m_type = eLayerType.Grid Then
            ' Grids are painted in grey from their minimum to their maximum value, unlike
            ' MapWindow, which colours a grid by its coloring scheme.
            If m_image Is Nothing Then m_image = GridImage(m_obj)
            view.ProjToPixel(XMin, YMax, x1, y1)
            view.ProjToPixel(XMax, YMin, x2, y2)
            g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            g.DrawImage(m_image, New RectangleF(CSng(x1), CSng(y1), CSng(x2 - x1), CSng(y2 - y1)))
            Exit Sub
        End If
        Dim sf As MapWinGIS.Shapefile = m_obj
        Using pen As New Pen(OutlineColor, LineOrPointSize), brush As New SolidBrush(Color)
            For i As Integer = 0 To sf.NumShapes - 1
                Dim shp As MapWinGIS.Shape = sf.Shape(i)
                Dim pts(shp.numPoints - 1) As PointF
                For j As Integer = 0 To shp.numPoints - 1
                    view.ProjToPixel(shp.Point(j).x, shp.Point(j).y, x1, y1)
                    pts(j) = New PointF(CSng(x1), CSng(y1))
                    If m_type = eLayerType.PointShapefile Then g.FillRectangle(brush, pts(j).X - LineOrPointSize / 2, pts(j).Y - LineOrPointSize / 2, LineOrPointSize, LineOrPointSize)
                Next
                If m_type = eLayerType.LineShapefile AndAlso pts.Length > 1 Then g.DrawLines(pen, pts)
                If m_type = eLayerType.PolygonShapefile AndAlso pts.Length > 2 Then g.DrawPolygon(pen, pts)
            Next
        End Using
    End Sub

    ''' <summary>Indexes of the polygons that hold the map point (even-odd rule over all their points).</summary>
    Friend Function ShapesAt(ByVal x As Double, ByVal y As Double) As List(Of Integer)
        Dim found As New List(Of Integer)
        Dim sf As MapWinGIS.Shapefile = m_obj
        For i As Integer = 0 To sf.NumShapes - 1
            Dim shp As MapWinGIS.Shape = sf.Shape(i)
            Dim inside As Boolean = False
            Dim k As Integer = shp.numPoints - 1
            For j As Integer = 0 To shp.numPoints - 1
                Dim a As MapWinGIS.Point = shp.Point(j), b As MapWinGIS.Point = shp.Point(k)
                If (a.y > y) <> (b.y > y) AndAlso x < (b.x - a.x) * (y - a.y) / (b.y - a.y) + a.x Then inside = Not inside
                k = j
            Next
            If inside Then found.Add(i)
        Next
        Return found
    End Function

    ' one pixel per cell, grey from dark (minimum) to light (maximum); no-data cells stay clear
    Private Shared Function GridImage(ByVal grd As MapWinGIS.Grid) As Bitmap
        Dim nc As Integer = grd.Header.NumberCols, nr As Integer = grd.Header.NumberRows
        Dim mn As Double = grd.Minimum, mx As Double = grd.Maximum
        Dim bmp As New Bitmap(Math.Max(nc, 1), Math.Max(nr, 1))
        For r As Integer = 0 To nr - 1
            For c As Integer = 0 To nc - 1
                Dim v As Double = grd.Value(c, r)
                If v <> grd.Header.NodataValue AndAlso v >= mn AndAlso v <= mx Then
                    Dim k As Integer = If(mx > mn, CInt(40 + 180 * (v - mn) / (mx - mn)), 130)
                    bmp.SetPixel(c, r, System.Drawing.Color.FromArgb(k, k, k))
                End If
            Next
        Next
        Return bmp
    End Function

    Public ReadOnly Property Handle() As Integer Implements Layer.Handle
        Get
            Return m_handle
        End Get
    End Property

    Public ReadOnly Property Name() As String Implements Layer.Name
        Get
            Return IO.Path.GetFileNameWithoutExtension(m_file)
        End Get
    End Property

    Public ReadOnly Property FileName() As String Implements Layer.FileName
        Get
            Return m_file
        End Get
    End Property

    Public ReadOnly Property LayerType() As eLayerType Implements Layer.LayerType
        Get
            Return m_type
        End Get
    End Property

    Public ReadOnly Property GetObject() As Object Implements Layer.GetObject
        Get
            Return m_obj
        End Get
    End Property

    Public ReadOnly Property GetGridObject() As MapWinGIS.Grid Implements Layer.GetGridObject
        Get
            Return TryCast(m_obj, MapWinGIS.Grid)
        End Get
    End Property

    Public ReadOnly Property GlobalPosition() As Integer Implements Layer.GlobalPosition
        Get
            Return m_owner.List.IndexOf(Me)
        End Get
    End Property

    ''' <summary>
    ''' ColoringScheme, LineStipple and PointType are only stored and Paint reads none of them,
    ''' while MapWindow uses them when it draws a layer.
    ''' </summary>
    Public Property ColoringScheme() As Object Implements Layer.ColoringScheme
    Public Property Tag() As String = "" Implements Layer.Tag
    Public Property GroupHandle() As Integer = -1 Implements Layer.GroupHandle
    Public Property Color() As Color = System.Drawing.Color.DarkBlue Implements Layer.Color
    Public Property OutlineColor() As Color = System.Drawing.Color.Black Implements Layer.OutlineColor
    Public Property LineOrPointSize() As Single = 1 Implements Layer.LineOrPointSize
    Public Property LineStipple() As MapWinGIS.tkLineStipple Implements Layer.LineStipple
    Public Property PointType() As MapWinGIS.tkPointType Implements Layer.PointType
End Class

''' <summary>The shapes selected in one layer.</summary>
Friend Class MapSelectInfo
    Implements SelectInfo

    Private m_handle As Integer
    Private m_shapes As List(Of Integer)

    Public Sub New(ByVal layerHandle As Integer, ByVal shapes As List(Of Integer))
        m_handle = layerHandle
        m_shapes = shapes
    End Sub

    Public ReadOnly Property LayerHandle() As Integer Implements SelectInfo.LayerHandle
        Get
            Return m_handle
        End Get
    End Property

    Public ReadOnly Property NumSelected() As Integer Implements SelectInfo.NumSelected
        Get
            Return m_shapes.Count
        End Get
    End Property

    Public ReadOnly Property Item(ByVal Index As Integer) As SelectedShape Implements SelectInfo.Item
        Get
            Return New MapSelectedShape(m_shapes(Index))
        End Get
    End Property
End Class

Friend Class MapSelectedShape
    Implements SelectedShape

    Private m_index As Integer

    Public Sub New(ByVal index As Integer)
        m_index = index
    End Sub

    Public ReadOnly Property ShapeIndex() As Integer Implements SelectedShape.ShapeIndex
        Get
            Return m_index
        End Get
    End Property
End Class

Friend Class MapGroups
    Implements Groups

    Private m_groups As New List(Of MapGroup)

    Public ReadOnly Property Count() As Integer Implements Groups.Count
        Get
            Return m_groups.Count
        End Get
    End Property

    Public ReadOnly Property Item(ByVal Index As Integer) As Group Implements Groups.Item
        Get
            Return m_groups(Index)
        End Get
    End Property

    ''' <summary>Adds a group and returns its handle.</summary>
    Public Function Add(ByVal Name As String) As Integer Implements Groups.Add
        m_groups.Add(New MapGroup(m_groups.Count, Name))
        Return m_groups.Count - 1
    End Function
End Class

Friend Class MapGroup
    Implements Group

    Private m_handle As Integer
    Private m_text As String

    Public Sub New(ByVal handle As Integer, ByVal text As String)
        m_handle = handle
        m_text = text
    End Sub

    Public ReadOnly Property Handle() As Integer Implements Group.Handle
        Get
            Return m_handle
        End Get
    End Property

    Public ReadOnly Property Text() As String Implements Group.Text
        Get
            Return m_text
        End Get
    End Property
End Class

''' <summary>The menu items plug-ins add to the main menu strip, by key.</summary>
Friend Class MapMenus
    Implements Menus

    Private m_host As MainForm
    Friend Items As New Dictionary(Of String, MapMenuItem)

    Public Sub New(ByVal host As MainForm)
        m_host = host
    End Sub

    Public ReadOnly Property Item(ByVal Name As String) As Interfaces.MenuItem Implements Menus.Item
        Get
            If Not Items.ContainsKey(Name) Then Return Nothing
            Return Items(Name)
        End Get
    End Property

    ''' <summary>A top menu when ParentMenu is empty, else an item under the menu with that key.
    ''' A click calls the plug-in's ItemClicked with Name.</summary>
    Public Function AddMenu(ByVal Name As String, ByVal ParentMenu As String, ByVal Picture As Object, ByVal Text As String) As Interfaces.MenuItem Implements Menus.AddMenu
        Dim mi As New MapMenuItem
        mi.Name = Name
        mi.Text = Text
        AddHandler mi.Click, Sub() m_host.ItemClicked(Name)
        If ParentMenu = "" Then
            m_host.mnuMain.Items.Add(mi)
        Else
            Items(ParentMenu).DropDownItems.Add(mi)
        End If
        Items(Name) = mi
        Return mi
    End Function

    Public Function Remove(ByVal Name As String) As Boolean Implements Menus.Remove
        If Not Items.ContainsKey(Name) Then Return False
        Items(Name).Owner.Items.Remove(Items(Name))
        Items.Remove(Name)
        Return True
    End Function
End Class

Friend Class MapMenuItem
    Inherits ToolStripMenuItem
    Implements Interfaces.MenuItem

    Private ReadOnly Property MenuName() As String Implements Interfaces.MenuItem.Name
        Get
            Return Name
        End Get
    End Property

    Private ReadOnly Property MenuText() As String Implements Interfaces.MenuItem.Text
        Get
            Return Text
        End Get
    End Property
End Class

''' <summary>Toolbars plug-ins add (each a ToolStrip under the menu); a button click calls the
''' plug-in's ItemClicked with the button's name.</summary>
Friend Class MapToolbar
    Implements Interfaces.Toolbar

    Private m_host As MainForm
    Private m_bars As New Dictionary(Of String, ToolStrip)
    Private m_buttons As New Dictionary(Of String, MapToolbarButton)

    Public Sub New(ByVal host As MainForm)
        m_host = host
    End Sub

    Public Function AddToolbar(ByVal Name As String) As Boolean Implements Interfaces.Toolbar.AddToolbar
        If m_bars.ContainsKey(Name) Then Return False
        m_bars(Name) = New ToolStrip
        m_host.tools.Join(m_bars(Name))
        Return True
    End Function

    Public Function RemoveToolbar(ByVal Name As String) As Boolean Implements Interfaces.Toolbar.RemoveToolbar
        If Not m_bars.ContainsKey(Name) Then Return False
        m_host.tools.Controls.Remove(m_bars(Name))
        m_bars.Remove(Name)
        Return True
    End Function

    Public Function AddButton(ByVal Name As String, ByVal Toolbar As String, ByVal IsDropDown As Boolean) As Interfaces.ToolbarButton Implements Interfaces.Toolbar.AddButton
        Dim item As ToolStripItem = If(IsDropDown, New ToolStripDropDownButton(Name), New ToolStripButton(Name))
        m_bars(Toolbar).Items.Add(item)
        Return NewButton(Name, item)
    End Function

    ''' <summary>Under ParentButton when it is given, else on the toolbar after AfterButton (or last).</summary>
    Public Function AddButton(ByVal Name As String, ByVal Toolbar As String, ByVal ParentButton As String, ByVal AfterButton As String) As Interfaces.ToolbarButton Implements Interfaces.Toolbar.AddButton
        Dim item As New ToolStripButton(Name)
        If ParentButton <> "" Then
            CType(m_buttons(ParentButton).Item, ToolStripDropDownItem).DropDownItems.Add(item)
        ElseIf AfterButton <> "" Then
            m_bars(Toolbar).Items.Insert(m_bars(Toolbar).Items.IndexOf(m_buttons(AfterButton).Item) + 1, item)
        Else
            m_bars(Toolbar).Items.Add(item)
        End If
        Return NewButton(Name, item)
    End Function

    Private Function NewButton(ByVal Name As String, ByVal item As ToolStripItem) As MapToolbarButton
        AddHandler item.Click, Sub() m_host.ItemClicked(Name)
        m_buttons(Name) = New MapToolbarButton(item)
        Return m_buttons(Name)
    End Function

    Public Function RemoveButton(ByVal Name As String) As Boolean Implements Interfaces.Toolbar.RemoveButton
        If Not m_buttons.ContainsKey(Name) Then Return False
        Dim item As ToolStripItem = m_buttons(Name).Item
        If m_buttons(Name).Separator IsNot Nothing Then item.Owner.Items.Remove(m_buttons(Name).Separator)
        item.Owner.Items.Remove(item)
        m_buttons.Remove(Name)
        Return True
    End Function
End Class

Friend Class MapToolbarButton
    Implements Interfaces.ToolbarButton

    Friend Item As ToolStripItem
    Friend Separator As ToolStripSeparator

    Public Sub New(ByVal item As ToolStripItem)
        Me.Item = item
    End Sub

    Public Property Text() As String Implements Interfaces.ToolbarButton.Text
        Get
            Return Item.Text
        End Get
        Set(ByVal value As String)
            Item.Text = value
        End Set
    End Property

    Public Property Tooltip() As String Implements Interfaces.ToolbarButton.Tooltip
        Get
            Return Item.ToolTipText
        End Get
        Set(ByVal value As String)
            Item.ToolTipText = value
        End Set
    End Property

    ''' <summary>True puts a separator before the button.</summary>
    Public Property BeginsGroup() As Boolean Implements Interfaces.ToolbarButton.BeginsGroup
        Get
            Return Separator IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            If value AndAlso Separator Is Nothing Then
                Separator = New ToolStripSeparator
                Item.Owner.Items.Insert(Item.Owner.Items.IndexOf(Item), Separator)
            End If
        End Set
    End Property
End Class

Friend Class MapProject
    Implements Project

    Friend FileName As String = ""

    Private ReadOnly Property ProjectFileName() As String Implements Project.FileName
        Get
            Return FileName
        End Get
    End Property
End Class

Friend Class MapPlugins
    Implements Plugins

    ''' <summary>The folder the host runs from.</summary>
    Public ReadOnly Property PluginFolder() As String Implements Plugins.PluginFolder
        Get
            Return IO.Path.GetDirectoryName(GetType(MapPlugins).Assembly.Location)
        End Get
    End Property
End Class
