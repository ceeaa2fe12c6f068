' Stand-in for the MapWindow 4 GIS host program: its main window.
' It loads the KT3D_H2O plug-in and is the IMapWin the plug-in talks to: menus, toolbars, the
' layer list and the map view. Mouse events on the map panel go to the plug-in. The map is
' painted plainly (see MapLayer.Paint and MapView.PaintDrawings).
Public Class MainForm
    Inherits Form
    Implements IMapWin

    ''' <summary>The loaded plug-in.</summary>
    Public ReadOnly Plugin As IPlugin

    Friend mnuMain As New MenuStrip
    Friend WithEvents mnuAddLayer As New ToolStripMenuItem("Add Layer...")
    Friend tools As New ToolStripPanel
    Friend sts As New StatusStrip
    Friend lblCoords As New ToolStripStatusLabel
    Friend WithEvents lstLayers As New ListBox
    Friend WithEvents pnlMap As New MapPanel

    Private m_view As MapView
    Private m_layers As MapLayers
    Private m_menus As MapMenus
    Private m_toolbar As MapToolbar
    Private m_project As New MapProject
    Private m_plugins As New MapPlugins
    Private m_listing As Boolean

    Public Sub New()
        Me.New("")
    End Sub

    Public Sub New(ByVal projectFile As String)
        Plugin = New KT3D_H2O.mwKT3D_H2O
        Text = "MapWindow"
        Size = New Size(900, 650)
        Dim mnuFile As New ToolStripMenuItem("File")
        mnuFile.DropDownItems.Add(mnuAddLayer)
        mnuMain.Items.Add(mnuFile)
        sts.Items.Add(lblCoords)
        lstLayers.Name = "lstLayers"
        lstLayers.Dock = DockStyle.Left
        lstLayers.Width = 180
        pnlMap.Name = "pnlMap"
        pnlMap.Dock = DockStyle.Fill
        pnlMap.BackColor = Color.White
        tools.Dock = DockStyle.Top
        ' docked from the last added: status strip, menu strip, toolbars, layer list, then the map
        Controls.Add(pnlMap)
        Controls.Add(lstLayers)
        Controls.Add(tools)
        Controls.Add(mnuMain)
        Controls.Add(sts)
        MainMenuStrip = mnuMain

        m_view = New MapView(pnlMap)
        m_layers = New MapLayers(Me)
        m_menus = New MapMenus(Me)
        m_toolbar = New MapToolbar(Me)
        m_project.FileName = projectFile
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Plugin.Initialize(Me, Handle.ToInt32)
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        Plugin.Terminate()
        MyBase.OnFormClosed(e)
    End Sub

    ''' <summary>Clicks the menu item that was added under this key, as a user would.</summary>
    Public Sub ClickMenu(ByVal key As String)
        m_menus.Items(key).PerformClick()
    End Sub

    Friend Sub ItemClicked(ByVal key As String)
        Dim handled As Boolean
        Plugin.ItemClicked(key, handled)
    End Sub

    ''' <summary>After layers were added, removed or moved: extent, layer list and map.</summary>
    Friend Sub LayersChanged()
        If m_view.SetExtent(m_layers.List) Then Plugin.MapExtentsChanged()
        m_listing = True
        lstLayers.Items.Clear()
        For i As Integer = m_layers.List.Count - 1 To 0 Step -1
            lstLayers.Items.Add(m_layers.List(i))
            If m_layers.List(i).Handle = m_layers.Current Then lstLayers.SelectedIndex = lstLayers.Items.Count - 1
        Next
        m_listing = False
        pnlMap.Invalidate()
    End Sub

    Public ReadOnly Property View() As Interfaces.View Implements IMapWin.View
        Get
            Return m_view
        End Get
    End Property

    Public ReadOnly Property Layers() As Layers Implements IMapWin.Layers
        Get
            Return m_layers
        End Get
    End Property

    Public ReadOnly Property Project() As Project Implements IMapWin.Project
        Get
            Return m_project
        End Get
    End Property

    Public ReadOnly Property Menus() As Menus Implements IMapWin.Menus
        Get
            Return m_menus
        End Get
    End Property

    Public ReadOnly Property Toolbar() As Interfaces.Toolbar Implements IMapWin.Toolbar
        Get
            Return m_toolbar
        End Get
    End Property

    Public ReadOnly Property Plugins() As Plugins Implements IMapWin.Plugins
        Get
            Return m_plugins
        End Get
    End Property

    Public Overrides Sub Refresh() Implements IMapWin.Refresh
        pnlMap.Invalidate()
        MyBase.Refresh()
    End Sub

    Private Sub mnuAddLayer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAddLayer.Click
        Using dlg As New OpenFileDialog
            dlg.Filter = "Shapefiles and grids (*.shp;*.asc)|*.shp;*.asc|All files (*.*)|*.*"
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                If m_layers.Add(dlg.FileName) Is Nothing Then MsgBox("Cannot open " & dlg.FileName)
            End If
        End Using
    End Sub

    Private Sub lstLayers_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstLayers.SelectedIndexChanged
        If m_listing OrElse lstLayers.SelectedItem Is Nothing Then Exit Sub
        m_layers.Current = CType(lstLayers.SelectedItem, MapLayer).Handle
        Plugin.LayerSelected(m_layers.Current)
    End Sub

    Private Sub pnlMap_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlMap.Paint
        For Each lyr As MapLayer In m_layers.List
            lyr.Paint(e.Graphics, m_view)
        Next
        m_view.PaintDrawings(e.Graphics)
    End Sub

    Private Sub pnlMap_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles pnlMap.Resize
        pnlMap.Invalidate()
        Plugin.MapExtentsChanged()
    End Sub

    Private Sub pnlMap_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnlMap.MouseDown
        Dim handled As Boolean
        Plugin.MapMouseDown(ButtonCode(e.Button), ShiftCode(), e.X, e.Y, handled)
    End Sub

    Private Sub pnlMap_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnlMap.MouseMove
        Dim handled As Boolean
        Dim x, y As Double
        m_view.PixelToProj(e.X, e.Y, x, y)
        lblCoords.Text = "X: " & Math.Round(x, 3) & "  Y: " & Math.Round(y, 3)
        Plugin.MapMouseMove(e.X, e.Y, handled)
    End Sub

    Private Sub pnlMap_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnlMap.MouseUp
        Dim handled As Boolean
        Plugin.MapMouseUp(ButtonCode(e.Button), ShiftCode(), e.X, e.Y, handled)
        If Not handled AndAlso e.Button = MouseButtons.Left AndAlso m_view.CursorMode = MapWinGIS.tkCursorMode.cmSelection Then SelectShapes(e.X, e.Y)
    End Sub

    ''' <summary>Selects the polygons of the current layer that hold the clicked point, and tells
    ''' the plug-in (ShapesSelected) when there are any.</summary>
    Private Sub SelectShapes(ByVal px As Integer, ByVal py As Integer)
        ' Only polygon layers can be selected here, while MapWindow's selection tool also picks
        ' point and line shapes.
        Dim lyr As MapLayer = m_layers.Item(m_layers.Current)
        If lyr Is Nothing OrElse lyr.LayerType <> eLayerType.PolygonShapefile Then Exit Sub
        Dim x, y As Double
        m_view.PixelToProj(px, py, x, y)
        Dim info As New MapSelectInfo(lyr.Handle, lyr.ShapesAt(x, y))
        If info.NumSelected > 0 Then Plugin.ShapesSelected(lyr.Handle, info)
    End Sub

    ' 1 left, 2 right, 4 middle button
    Private Shared Function ButtonCode(ByVal b As MouseButtons) As Integer
        Select Case b
            Case MouseButtons.Left : Return 1
            Case MouseButtons.Right : Return 2
            Case MouseButtons.Middle : Return 4
        End Select
        Return 0
    End Function

    ' 1 while Shift is held
    Private Shared Function ShiftCode() As Integer
        Return If((Control.ModifierKeys And Keys.Shift) = Keys.Shift, 1, 0)
    End Function

End Class

''' <summary>The map panel: double-buffered so the plain painting does not flicker.</summary>
Public Class MapPanel
    Inherits Panel

    Public Sub New()
        DoubleBuffered = True
        ResizeRedraw = True
    End Sub
End Class
