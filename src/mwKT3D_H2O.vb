' Connects the KT3D_H2O tool to the MapWindow host through the IPlugin members that the host
' calls. These members forward work to shared module-level state: the host in g_MW, the menus
' object in g_MWMenus, the KT3D form in mKT3D, and helper routines. Initialize must run first,
' because it stores the host and creates the menus object that ItemClicked and Terminate use. Map
' mouse events check a set of mode flags and then record screen points in PolyX and PolyY, draw
' shapes, pick coordinates, or run particle tracking at the clicked point. Terminate removes the
' menus and toolbar and closes the form.
Option Strict Off
Imports MapWindow.Interfaces
Imports MapWinGIS
Imports System.Reflection

Public Class mwKT3D_H2O
    Implements MapWindow.Interfaces.IPlugin

    ''There is no end user serial number, this property is defined to satisfy the contract with the interface.
    Public ReadOnly Property SerialNumber() As String Implements MapWindow.Interfaces.IPlugin.SerialNumber
        Get
            Return ""
        End Get
    End Property


    Public ReadOnly Property Author() As String Implements MapWindow.Interfaces.IPlugin.Author
        Get
            Return "S.S.Melrodex and Assoc, Inc"
        End Get
    End Property


    Public ReadOnly Property BuildDate() As String Implements MapWindow.Interfaces.IPlugin.BuildDate
        Get
            ' Reports the last write time of the plugin's assembly file, formatted in the current
            ' culture.
            Return System.IO.File.GetLastWriteTime(Me.GetType.Assembly.Location).ToString
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements MapWindow.Interfaces.IPlugin.Description
        Get
            Return "Water Level Kriging with a Regional-linear and Point-logarithmic Drift."
        End Get
    End Property

    <CLSCompliant(False)> _
    Public Sub Initialize(ByVal MapWin As MapWindow.Interfaces.IMapWin, ByVal ParentHandle As Integer) Implements MapWindow.Interfaces.IPlugin.Initialize
        ' Stores the host globally before anything else, because clsMenus adds its menus through
        ' g_MW.
        g_MW = MapWin

        Dim hWnd As New IntPtr(ParentHandle)
        ' Wraps the parent handle as an IntPtr and looks up the WinForms control for it. The
        ' DirectCast throws if that control is not a Form.
        g_MapWindowForm = DirectCast(Control.FromHandle(hWnd), Form)

        ' A new clsMenus is created on each Initialize, so its loaded flags start out False.
        g_MWMenus = New clsMenus(MapWin)
        ' Only the KT3D_H2O menu is loaded. Because the flag is shared, LoadMenus_ALSARENTools
        ' would exit until DestroyMenus runs.
        g_MWMenus.LoadMenus_KT3D()

    End Sub

    Public ReadOnly Property Name() As String Implements MapWindow.Interfaces.IPlugin.Name
        Get
            Return "KT3D_H2O"
        End Get
    End Property


    'Handles clicks from the menu items that this plugin added to MapWindow.
    Public Sub ItemClicked(ByVal ItemName As String, ByRef Handled As Boolean) Implements MapWindow.Interfaces.IPlugin.ItemClicked

        ' Every click is forwarded, and HandleMenuEvent sets Handled only for items it recorded.
        ' g_MWMenus is set in Initialize, so Initialize must run before this.
        g_MWMenus.HandleMenuEvent(ItemName, Handled)
    End Sub
    <CLSCompliant(False)> _
    Public Sub LayersAdded(ByVal Layers() As MapWindow.Interfaces.Layer) Implements MapWindow.Interfaces.IPlugin.LayersAdded
        ' Only Layers(0) is processed, so when several layers arrive at once, only the first one
        ' reaches the start-location list. An empty array throws IndexOutOfRangeException, which
        ' the empty Catch absorbs along with any other error.
        Try

            Populatestartlocfl_box(Layers(0).Handle)
            Setcolors(Layers(0).Handle)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub LayerSelected(ByVal Handle As Integer) Implements MapWindow.Interfaces.IPlugin.LayerSelected

        Setcolors(Handle)
    End Sub

    ' Handles what happens after a drag has completed on the map.
    Public Sub MapDragFinished(ByVal Bounds As System.Drawing.Rectangle, ByRef Handled As Boolean) Implements MapWindow.Interfaces.IPlugin.MapDragFinished
        If m_customPL Then

            Dim redpen As Color = System.Drawing.Color.Blue
            Try


            Catch ex As Exception

            End Try
        End If
    End Sub

    Public Sub MapExtentsChanged() Implements MapWindow.Interfaces.IPlugin.MapExtentsChanged
        ' Screen-referenced drawings are not moved by the map, so after a pan or zoom the custom
        ' shapes are redrawn. The Polyline page redraws a polyline and every other page redraws a
        ' polygon; points are drawn afterwards, and any error is ignored.
        If m_customPL Then

            Dim redpen As Color = System.Drawing.Color.Blue
            Try
                If mPL.PM1.SelectedPanel.Name = "MP_Polyline" Then
                    draw_polyline()
                ElseIf mPL.PM1.SelectedPanel.Name = "MP_Polygon" Then
                    draw_polygon()
                ElseIf mPL.PM1.SelectedPanel.Name = "MP_RegPolygon" Then
                    draw_polygon()
                Else
                    draw_polygon()
                End If
                draw_points()
                mPL.drawpoints_all()
            Catch ex As Exception

            End Try

        ElseIf m_GetBoundLine = True Then
            ' Bound lines are redrawn only when custom-shape mode is off, because the ElseIf skips
            ' them otherwise.
            DrawBoundLines_screen()
        End If

    End Sub

    ' Handles what happens after a mouse down event on the map.
    Public Sub MapMouseDown(ByVal Button As Integer, ByVal Shift As Integer, ByVal x As Integer, ByVal y As Integer, ByRef Handled As Boolean) Implements MapWindow.Interfaces.IPlugin.MapMouseDown
        ' Only one of the first five modes acts on each press, checked in this order: grid extent,
        ' XY pick, gradient, bound line, screen ponds. Each mode needs the selection cursor. The
        ' custom-shape block and the particle-tracking block below run independently of this
        ' chain.
        If m_GetGridExtend = True And g_MW.View.CursorMode = tkCursorMode.cmSelection Then
            g_MW.View.CursorMode = tkCursorMode.cmSelection
            ' The first press records the starting vertex. Grd_polygon then handles the point.
            If PolyX.Count = 0 Then
                PolyX.Add(x)
                PolyY.Add(y)
            End If

            Grd_polygon(x, y)
            Handled = True

        ElseIf m_GetXY = True And g_MW.View.CursorMode = tkCursorMode.cmSelection Then
            ' Each XY pick clears the previous drawing and opens a new screen-referenced one, so
            ' only the latest marker stays. A value of -1 means no drawing exists yet.
            If MeasuringDrawing <> -1 Then
                g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
                MeasuringDrawing = g_MW.View.Draw.NewDrawing(tkDrawReferenceList.dlScreenReferencedList)
            End If
            If MeasuringDrawing = -1 Then
                MeasuringDrawing = g_MW.View.Draw.NewDrawing(tkDrawReferenceList.dlScreenReferencedList)
            End If
            g_MW.View.Draw.DrawCircle(x, y, 2, System.Drawing.Color.DodgerBlue, True)
            Handled = True

            Dim xxd, yyd As Double
            ' Converts the pixel to map coordinates. X goes to tb_XS and Y goes to tb_XE, as text
            ' in the current culture.
            g_MW.View.PixelToProj(x, y, xxd, yyd)
            mXY.tb_XS.Text = CStr(xxd)
            mXY.tb_XE.Text = CStr(yyd)


        ElseIf m_GetGrad = True And g_MW.View.CursorMode = tkCursorMode.cmSelection And Button = 2 Then
            g_MW.View.CursorMode = tkCursorMode.cmSelection
            If PolyX.Count = 0 Then
                PolyX.Add(x)
                PolyY.Add(y)
            End If

            ' Gradient mode reacts only to Button = 2, the right button, and records only the
            ' first vertex itself.
            DrawCircle_grad(x, y)

        ElseIf m_GetBoundLine = True And g_MW.View.CursorMode = tkCursorMode.cmSelection Then
            Bound_Lines(x, y)
            MeasuringScreenPointStart = New System.Drawing.Point(x, y)
        ElseIf m_GetScreenPonds = True And g_MW.View.CursorMode = tkCursorMode.cmSelection Then
            g_MW.View.CursorMode = tkCursorMode.cmSelection
            If PolyX.Count = 0 Then
                PolyX.Add(x)
                PolyY.Add(y)
            End If
            ' Screen-ponds mode records only the first vertex, and the press is marked handled.
            Handled = True
        End If


        ' On a right-click, the selected page decides the shape step. The Polygon page adds the
        ' point on every press before MMD_polygon. RegPolygon and Rectangle add it only as the
        ' first vertex. Polyline leaves vertex handling to MMD_polyline.
        If m_customPL And g_MW.View.CursorMode = tkCursorMode.cmSelection And Button = 2 Then
            If mPL.PM1.SelectedPanel.Name = "MP_Polyline" Then
                MMD_polyline(x, y)
                Handled = True
            ElseIf mPL.PM1.SelectedPanel.Name = "MP_Polygon" Then
                PolyX.Add(x)
                PolyY.Add(y)
                MMD_polygon(x, y)
                Handled = True
            ElseIf mPL.PM1.SelectedPanel.Name = "MP_RegPolygon" Then
                If PolyX.Count = 0 Then
                    PolyX.Add(x)
                    PolyY.Add(y)
                End If
                MMD_polygon(x, y)
                Handled = True
            ElseIf mPL.PM1.SelectedPanel.Name = "MP_Rectangle" Then
                If PolyX.Count = 0 Then
                    PolyX.Add(x)
                    PolyY.Add(y)
                End If

                MMD_polygon(x, y)
                Handled = True
            ElseIf mPL.PM1.SelectedPanel.Name = "MP_Select" Then

            End If
        End If
        If Not mKT3D Is Nothing Then
            If mKT3D.IsDisposed = False Then
                ' Tracking needs a parameter file, so this exit leaves Handled unchanged.
                If xparfile = "noparfile" Or xparfile = "" Then
                    Exit Sub
                End If
                ' Button 2 with Shift = 1 is a Shift+right-click, which starts a particle track at
                ' the clicked map point.
                If Button = 2 And Shift = 1 Then
                    Dim layernum As Integer = -1
                    Dim xxd, yyd As Double
                    Try

                        ' In stochastic mode, tracking runs only for tracker index 1. Index 0
                        ' shows a message and switches the form to its tracking tab. Any other
                        ' index does nothing.
                        If stochastic = True And mKT3D.cb_PTType.SelectedIndex = 1 Then
                            g_MW.View.PixelToProj(x, y, xxd, yyd)
                            mKT3D.run_track_click(xxd, yyd)
                            g_MW.View.CursorMode = tkCursorMode.cmSelection
                            Handled = True
                        ElseIf stochastic = True And mKT3D.cb_PTType.SelectedIndex = 0 Then
                            MsgBox("To enable Screen Particle Tracking in stochastic mode " & vbCrLf & _
                                 " select tracking type 'Transient Tracker'")
                            mKT3D.click_tab("pnl_partrack")
                            Handled = True
                            Exit Sub
                        ElseIf stochastic = False Then

                            g_MW.View.PixelToProj(x, y, xxd, yyd)
                            mKT3D.run_track_click(xxd, yyd)
                            g_MW.View.CursorMode = tkCursorMode.cmSelection
                            Handled = True
                        End If

                    Catch ex As Exception
                        ' A tracking error is shown in a message box, and the press still counts
                        ' as handled.
                        Handled = True
                        MsgBox(ex.Message)
                        Exit Sub
                    End Try

                End If
            End If
            ' Any press that reaches this line while mKT3D holds a form, disposed or not, is
            ' marked handled.
            Handled = True
        End If

    End Sub

    ' While a shape is started (m_start), the moves draw it so far: the grid extent and the custom
    ' rectangle from the start point to the pointer, the regular polygon round the start point.
    Public Sub MapMouseMove(ByVal ScreenX As Integer, ByVal ScreenY As Integer, ByRef Handled As Boolean) Implements MapWindow.Interfaces.IPlugin.MapMouseMove
        Dim xxd, yyd As Double
        If m_start And m_GetGridExtend Then
            draw_Rectangle(ScreenX, ScreenY, MeasuringStartX, MeasuringStartY)
            RectangleDrawPreviousSegments()
        ElseIf m_start And m_customPL Then
            Select Case mPL.PM1.SelectedPanel.Name
                Case "MP_Polyline" : PolylineDrawPreviousSegments()
                Case "MP_Polygon" : PolygoneDrawPreviousSegments()
                Case "MP_RegPolygon" : draw_RegPolygon(ScreenX, ScreenY, MeasuringStartX, MeasuringStartY) : PolygoneDrawPreviousSegments()
                Case "MP_Rectangle" : draw_Rectangle(ScreenX, ScreenY, MeasuringStartX, MeasuringStartY) : PolygoneDrawPreviousSegments()
            End Select
        End If
        ' After any drawing, every move passes the map coordinates under the pointer to show_Z, as
        ' long as the form is open.
        If mKT3D Is Nothing OrElse mKT3D.IsDisposed Then Exit Sub
        g_MW.View.PixelToProj(ScreenX, ScreenY, xxd, yyd)
        mKT3D.show_Z(xxd, yyd)
    End Sub

    ' A bound line runs from the mouse-down point to the mouse-up point. A left click starts a grid
    ' extent or a custom shape when none is started and, on the polyline and polygon pages, adds a
    ' vertex. MapMouseDown ends the shape at a right-click; the grid extent at any press, so a left
    ' one starts the next extent at its release and a right-click keeps the one drawn.
    Public Sub MapMouseUp(ByVal Button As Integer, ByVal Shift As Integer, ByVal x As Integer, ByVal y As Integer, ByRef Handled As Boolean) Implements MapWindow.Interfaces.IPlugin.MapMouseUp
        If m_GetBoundLine = True And g_MW.View.CursorMode = tkCursorMode.cmSelection Then
            MeasuringScreenPointFinish = New System.Drawing.Point(x, y)
            DrawBoundLines()
        ElseIf Button = 1 And g_MW.View.CursorMode = tkCursorMode.cmSelection And (m_GetGridExtend Or m_customPL AndAlso mPL.PM1.SelectedPanel.Name <> "MP_Select") Then
            ' The start point is set only once while m_start stays True. Later releases only add
            ' vertices.
            If Not m_start Then
                m_start = True
                MeasuringStartX = x
                MeasuringStartY = y
            End If
            If m_customPL AndAlso (mPL.PM1.SelectedPanel.Name = "MP_Polyline" Or mPL.PM1.SelectedPanel.Name = "MP_Polygon") Then
                PolyX.Add(x)
                PolyY.Add(y)
            End If
        End If
    End Sub

    Public Sub Message(ByVal msg As String, ByRef Handled As Boolean) Implements MapWindow.Interfaces.IPlugin.Message

    End Sub


    Public Sub ProjectLoading(ByVal ProjectFile As String, ByVal SettingsString As String) Implements MapWindow.Interfaces.IPlugin.ProjectLoading

    End Sub

    Public Sub ProjectSaving(ByVal ProjectFile As String, ByRef SettingsString As String) Implements MapWindow.Interfaces.IPlugin.ProjectSaving
        Return
    End Sub


    <CLSCompliant(False)> _
    Public Sub ShapesSelected(ByVal Handle As Integer, ByVal SelectInfo As MapWindow.Interfaces.SelectInfo) Implements _
                MapWindow.Interfaces.IPlugin.ShapesSelected
        ' Runs only in custom-shape mode. It collects the selected shape indexes of a polygon
        ' shapefile layer.
        If Not m_customPL Then Exit Sub

        Dim idx As Integer
        Dim i As Integer
        Dim shpType As ShpfileType

        Dim listOfIntegers As New Collection
        If SelectInfo Is Nothing = True Then Exit Sub
        shpType = New ShpfileType
        g_MW.View.MapCursor = MapWinGIS.tkCursor.crsrWait
        i = SelectInfo.LayerHandle
        If LayerIsShapefile(i) = True Then
            Dim m_layer As MapWinGIS.Shapefile
            ' With Option Strict Off, the object returned by GetObject is assigned to a Shapefile
            ' without a cast.
            m_layer = g_MW.Layers(i).GetObject
            Try

                shpType = m_layer.ShapefileType
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            If shpType = ShpfileType.SHP_POLYGON Then

                For idx = 0 To (SelectInfo.NumSelected - 1)
                    ' Each pass overwrites myshapeindex, so after the loop it holds the last
                    ' selected index.
                    myshapeindex = SelectInfo.Item(idx).ShapeIndex

                    listOfIntegers.Add(myshapeindex, Nothing, Nothing, Nothing)

                Next

                ' On the Select page, the previous screen drawing is replaced by an empty one
                ' before the selected polygon is processed and the points are redrawn.
                If mPL.PM1.SelectedPanel.Name = "MP_Select" Then
                    If MeasuringDrawing <> -1 Then
                        g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
                        MeasuringDrawing = g_MW.View.Draw.NewDrawing(tkDrawReferenceList.dlScreenReferencedList)
                    End If
                    mPL.selected_polygon()
                    draw_points()

                End If
            End If

        End If
        g_MW.View.MapCursor = MapWinGIS.tkCursor.crsrMapDefault
    End Sub

    '**************************************************
    '*
    '* When the plug-in is terminated any menus are
    '* destroyed and toolbars hidden
    '*
    '**************************************************
    Public Sub Terminate() Implements MapWindow.Interfaces.IPlugin.Terminate
        ' Menus and toolbar are removed through the clsMenus created in Initialize. Each destroy
        ' call returns at once if nothing was loaded.
        g_MWMenus.DestroyMenus()
        g_MWMenus.DestroyToolbar()
        g_MW.View.Draw.ClearDrawing(m_hDraw)
        ' mKT3D is Nothing until a menu click creates the form. The Try absorbs the error from
        ' calling Close on Nothing.
        Try
            mKT3D.Close()
            mKT3D.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public ReadOnly Property Version() As String Implements MapWindow.Interfaces.IPlugin.Version
        Get
            Dim Major, Minor, Build As String
            Dim MyVersion As Integer = System.Diagnostics.FileVersionInfo.GetVersionInfo _
                (System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart
            Major = MyVersion.ToString
            MyVersion = System.Diagnostics.FileVersionInfo.GetVersionInfo _
                (System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart
            Minor = MyVersion.ToString
            MyVersion = System.Diagnostics.FileVersionInfo.GetVersionInfo _
                (System.Reflection.Assembly.GetExecutingAssembly.Location).FileBuildPart
            Build = MyVersion.ToString
            Return Major & "." & Minor & "." & Build

        End Get
    End Property

    Public Sub Populatestartlocfl_box(ByVal Handle As Integer)
        ' Only shapefile layers are added. mKT3D must already hold a form here; when it does not,
        ' the Try in LayersAdded absorbs the error.
        If LayerIsShapefile(Handle) = True Then

            ' Uses the file name of the layer identified by Handle.
            mKT3D.startlocfl_box.Items.Add(g_MW.Layers(Handle).FileName)
        End If
    End Sub
    <CLSCompliant(False)> _
    Public Sub LegendDoubleClick(ByVal Handle As Integer, ByVal Location As MapWindow.Interfaces.ClickLocation, ByRef Handled As Boolean) Implements MapWindow.Interfaces.IPlugin.LegendDoubleClick

    End Sub
    <CLSCompliant(False)> _
    Public Sub LegendMouseDown(ByVal Handle As Integer, ByVal Button As Integer, ByVal Location As MapWindow.Interfaces.ClickLocation, ByRef Handled As Boolean) Implements MapWindow.Interfaces.IPlugin.LegendMouseDown
        If Not mKT3D Is Nothing Then
            If mKT3D.IsDisposed = False Then
                ' A legend press refreshes the form only when m_refresh is set and the run is not
                ' stochastic. Refresh errors are ignored.
                If m_refresh = True And Not stochastic Then
                    Try
                        mKT3D.do_refresh()
                    Catch ex As Exception
                    End Try

                End If
            End If
        End If
    End Sub
    <CLSCompliant(False)> _
    Public Sub LegendMouseUp(ByVal Handle As Integer, ByVal Button As Integer, ByVal Location As MapWindow.Interfaces.ClickLocation, ByRef Handled As Boolean) Implements MapWindow.Interfaces.IPlugin.LegendMouseUp
        If Not mKT3D Is Nothing Then
            If mKT3D.IsDisposed = False Then

            End If
        End If
    End Sub

    Public Sub LayerRemoved(ByVal Handle As Integer) Implements MapWindow.Interfaces.IPlugin.LayerRemoved

    End Sub

    Public Sub LayersCleared() Implements MapWindow.Interfaces.IPlugin.LayersCleared


    End Sub


End Class
