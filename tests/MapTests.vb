Imports System.Reflection
Imports KT3D_H2O

''' <summary>
''' The map jobs: grid extent, X/Y pick, boundary lines, gradient, clip to a polygon, capture
''' colours and averaging grids, run as a user does: a new project,
''' a grid on the map, the menu or button, clicks on the host's map (its MapMouseDown/Up), the
''' dialogs answered; then the boxes, globals and files written are read back.
''' </summary>
Public Class MapTests

    ' The project folder of the running test.
    Private dir As String

    ' A new head project (Host.NewHeadProject) of the wells A-E, on h = 100 - 0.001 x.
    Private Function NewProject(ByVal name As String, Optional ByVal ext As String = ".xpar") As frmKT3D
        Dim f = NewHeadProject(name, ext, {"100,100,99.9,A", "900,100,99.1,B", "100,900,99.9,C", "900,900,99.1,D", "500,500,99.5,E"})
        dir = Host.Folder
        Return f
    End Function

    ' A new project (NewProject) with head.asc, h = 100 - 0.001 x, written and added to the map.
    Private Function NewProjectOnHeadMap(ByVal name As String) As frmKT3D
        Dim f = NewProject(name)
        WriteGrid("head.asc", Function(x, y) 100 - 0.001 * x)
        UI.Run(Sub() Host.Main.Layers.Add(Path.Combine(dir, "head.asc")))
        Return f
    End Function

    ' The pixel of the map point (x, y) on the host's map.
    Private Shared Function Pixel(ByVal x As Double, ByVal y As Double) As Drawing.Point
        Dim px, py As Double
        Host.Main.View.ProjToPixel(x, y, px, py)
        Return New Drawing.Point(CInt(px), CInt(py))
    End Function

    ' The map point of a pixel.
    Private Shared Function MapXY(ByVal p As Drawing.Point) As Double()
        Dim x, y As Double
        Host.Main.View.PixelToProj(p.X, p.Y, x, y)
        Return {x, y}
    End Function

    ' The host's map panel gets the mouse events evs ("Down Up", "Move") of button b at the map
    ' point (x, y), as from the user's mouse.
    Private Shared Sub Mouse(ByVal evs As String, ByVal b As MouseButtons, ByVal x As Double, ByVal y As Double)
        Dim p = Pixel(x, y)
        For Each ev As String In evs.Split(" "c)
            GetType(Control).GetMethod("OnMouse" & ev, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Host.Main.Controls("pnlMap"), {New MouseEventArgs(b, 1, p.X, p.Y, 0)})
        Next
    End Sub

    ' The grid extent button hides the main window and shows frmGridExtent with the current
    ' extent outlined on the map and in its boxes; on the map a left click starts a rectangle, the
    ' moves draw it and put its corners in the boxes, a right-click ends it (later moves leave the
    ' boxes); OK writes the extent to the main window, with the cell sizes for its nodes.
    <Fact>
    Public Sub GridExtentDrawnOnMapAndWrittenBack()
        Dim f = NewProjectOnHeadMap("ge")
        UI.Run(Sub()
                   f.tsm_grid.PerformClick()
                   f.btn_gridExt.PerformClick()
                   Dim ge = mPublics.mGE
                   Assert.False(f.Visible)
                   Assert.Equal(0, CDbl(ge.tb_left.Text), 6) : Assert.Equal(1000, CDbl(ge.tb_right.Text), 6)
                   Assert.Equal(0, CDbl(ge.tb_bot.Text), 6) : Assert.Equal(1000, CDbl(ge.tb_top.Text), 6)
                   Mouse("Down Up", MouseButtons.Left, 100, 800)
                   Mouse("Move", MouseButtons.None, 900, 200)
                   Mouse("Down Up", MouseButtons.Right, 900, 200)
                   Mouse("Move", MouseButtons.None, 500, 500)
                   Dim a = MapXY(Pixel(100, 800)), b = MapXY(Pixel(900, 200))
                   Dim t = {ge.tb_left.Text, ge.tb_right.Text, ge.tb_bot.Text, ge.tb_top.Text}
                   Dim e = {a(0), b(0), b(1), a(1)}
                   For i = 0 To 3 : Assert.Equal(e(i), CDbl(t(i)), 6) : Next
                   ge.btn_OK.PerformClick()
                   Assert.True(f.Visible)
                   Assert.Equal(t, {f.tb_xmn.Text, f.tb_xmx.Text, f.tb_ymn.Text, f.tb_ymx.Text})
                   Assert.Equal((b(0) - a(0)) / 50, CDbl(f.tb_xsiz.Text), 6) : Assert.Equal((a(1) - b(1)) / 50, CDbl(f.tb_ysiz.Text), 6)
               End Sub)
    End Sub

    ' Custom start locations drawn on the map (frmCustomPL): a left click starts a shape, a
    ' right-click ends it. Polyline: three left clicks and a right-click give 3 segments, and with
    ' 1 particle per segment Add keeps the 4 vertices and the 3 midpoints. Polygon: the same clicks
    ' give its 4 vertices; random starts in one that covers no map pixel end with the code's
    ' message. Regular polygon (3 sides): a left click at the centre and a move give
    ' the vertices round it through the pointer. Rectangle: a left click at one corner and a move
    ' to the other give its 4 corners.
    <Fact>
    Public Sub CustomShapesDrawnOnMap()
        Dim f = NewProjectOnHeadMap("cs")
        UI.Run(Sub()
                   f.cb_partloc_type.SelectedIndex = 2
                   Dim pl = mPublics.mPL
                   Dim pts = {({200.0, 200.0}), ({200.0, 800.0}), ({800.0, 800.0}), ({800.0, 200.0})}
                   Dim v = pts.Select(Function(p) MapXY(Pixel(p(0), p(1)))).ToArray()
                   Dim clicks = Sub()
                                    For i = 0 To 3
                                        Mouse("Down Up", If(i < 3, MouseButtons.Left, MouseButtons.Right), pts(i)(0), pts(i)(1))
                                    Next
                                End Sub
                   ' the vertices of the shape ended last are the map points p
                   Dim vertices = Sub(p As Double()())
                                      Assert.Equal(p.Length, mPublics.m_polyline_points)
                                      For i = 0 To p.Length - 1
                                          Assert.Equal(p(i)(0), mPublics.m_polyline(i, 0), 6) : Assert.Equal(p(i)(1), mPublics.m_polyline(i, 1), 6)
                                      Next
                                  End Sub
                   clicks()
                   Assert.Equal("3", pl.tb_segm.Text)
                   pl.tb_pps.Text = "1"
                   pl.btn_add.PerformClick()
                   Assert.Equal(6, mPublics.all_part.GetUpperBound(1))
                   For k = 0 To 6
                       Dim a = v(k \ 2), b = v((k + 1) \ 2)
                       Assert.Equal((a(0) + b(0)) / 2, mPublics.all_part(0, k), 6) : Assert.Equal((a(1) + b(1)) / 2, mPublics.all_part(1, k), 6)
                   Next

                   pl.TSBtn_polygon.PerformClick()
                   clicks()
                   vertices(v)
                   For i = 0 To 3
                       Mouse("Down Up", If(i < 3, MouseButtons.Left, MouseButtons.Right), 500, 500)
                   Next
                   pl.cb_gridnodes.Checked = False
                   pl.tb_rndPart.Text = "3"
                   pl.btn_add.PerformClick()
                   Assert.StartsWith("No map pixel", pl.TSLabel1.Text)

                   pl.TSBtn_RegPolygon.PerformClick()
                   Mouse("Down Up", MouseButtons.Left, 500, 500)
                   Mouse("Move", MouseButtons.None, 700, 500)
                   Mouse("Down Up", MouseButtons.Right, 700, 500)
                   Dim c = MapXY(Pixel(500, 500)), r = MapXY(Pixel(700, 500))
                   Dim t = {0, 240, 120}.Select(Function(d) New Double() {c(0) + (r(0) - c(0)) * Math.Cos(d * Math.PI / 180), c(1) + (r(0) - c(0)) * Math.Sin(d * Math.PI / 180)})
                   vertices(t.ToArray())

                   pl.TSBtn_Rectangle.PerformClick()
                   Mouse("Down Up", MouseButtons.Left, 300, 700)
                   Mouse("Move", MouseButtons.None, 600, 200)
                   Mouse("Down Up", MouseButtons.Right, 600, 200)
                   Dim g = MapXY(Pixel(300, 700)), h = MapXY(Pixel(600, 200))
                   vertices({g, ({h(0), g(1)}), h, ({g(0), h(1)})})
                   pl.btn_OK.PerformClick()   ' hands the added starts to the main window
               End Sub)
    End Sub

    ' The point clicked on the map fills frmXY's boxes; asked for by the Theis wells dialog, OK
    ' adds it as a new well row there and shows that dialog again. Picked from the menu Get XY,
    ' no dialog waits for it: the Theis table stays as it was and stays hidden.
    <Fact>
    Public Sub PickedPointGoesToTheDialogThatAskedForIt()
        Dim f = NewProjectOnHeadMap("xy")
        UI.Answer("dlg_Theis", Sub(d) CType(d, dlg_Theis).btn_getline1.PerformClick())
        UI.Run(Sub()
                   mPublics.theiswelldata = New Object(,) {{True}, {100.0}, {100.0}, {-500.0}, {"T1"}, {"R"}, {"Extraction"}}
                   f.TheisWellsToolStripMenuItem.PerformClick()
               End Sub)
        UI.Run(Sub()
                   Dim p = Pixel(300, 700)
                   Host.Main.Plugin.MapMouseDown(1, 0, p.X, p.Y, False)
                   Dim xy = MapXY(p)
                   Assert.Equal(xy(0), CDbl(mPublics.mXY.tb_XS.Text), 6) : Assert.Equal(xy(1), CDbl(mPublics.mXY.tb_XE.Text), 6)
                   Dim n As Integer = mPublics.mTheis.dgv_well.Rows.Count
                   mPublics.mXY.btn_OK.PerformClick()
                   Dim dgv = mPublics.mTheis.dgv_well
                   Assert.Equal(n + 1, dgv.Rows.Count)
                   Dim r = dgv.Rows.Cast(Of DataGridViewRow).Last(Function(w) w.Cells(1).Value IsNot Nothing)
                   Assert.Equal(xy(0), CDbl(r.Cells(1).Value), 6) : Assert.Equal(xy(1), CDbl(r.Cells(2).Value), 6)
                   Assert.True(mPublics.mTheis.Visible)
                   mPublics.mTheis.Hide()

                   f.GetXYToolStripMenuItem.PerformClick()
                   p = Pixel(600, 200)
                   Host.Main.Plugin.MapMouseDown(1, 0, p.X, p.Y, False)
                   Assert.Equal(MapXY(p)(0), CDbl(mPublics.mXY.tb_XS.Text), 6)
                   mPublics.mXY.btn_OK.PerformClick()
                   Assert.Equal(n + 1, dgv.Rows.Count)
                   Assert.False(mPublics.mTheis.Visible)
                   mPublics.mTheis.Close()
               End Sub)
    End Sub

    ' Line 1's "get" button shows frmBoundLine with the line's ends; a press and release on
    ' the map draws the new line and fills the boxes with its map ends; OK puts them into line 1's
    ' boxes. The plot menu writes <project>_BL.shp with that line and adds it to the map.
    <Fact>
    Public Sub BoundaryLineDrawnOnMapAndPlotted()
        Dim f = NewProjectOnHeadMap("bl")
        Dim a, b As Double()
        UI.Answer("Select the output File", ChooseFile(Path.Combine(dir, "bl_BL.shp")))
        UI.Run(Sub()
                   f.tsm_drift.PerformClick()
                   f.tb_lX1_S.Text = "100" : f.tb_lY1_S.Text = "100" : f.tb_lX1_e.Text = "100" : f.tb_lY1_E.Text = "900"
                   f.btn_getline1.PerformClick()
                   Assert.Equal({"100", "100", "100", "900"}, {mPublics.mBL.tb_XS.Text, mPublics.mBL.tb_YS.Text, mPublics.mBL.tb_XE.Text, mPublics.mBL.tb_YE.Text})
                   Dim p1 = Pixel(200, 150), p2 = Pixel(250, 850)
                   Host.Main.Plugin.MapMouseDown(1, 0, p1.X, p1.Y, False)
                   Host.Main.Plugin.MapMouseUp(1, 0, p2.X, p2.Y, False)
                   a = MapXY(p1) : b = MapXY(p2)
                   Assert.Equal(a(0), CDbl(mPublics.mBL.tb_XS.Text), 6) : Assert.Equal(a(1), CDbl(mPublics.mBL.tb_YS.Text), 6)
                   Assert.Equal(b(0), CDbl(mPublics.mBL.tb_XE.Text), 6) : Assert.Equal(b(1), CDbl(mPublics.mBL.tb_YE.Text), 6)
                   mPublics.mBL.btn_OK.PerformClick()
                   Assert.True(f.Visible)
                   Assert.Equal(a(0), CDbl(f.tb_lX1_S.Text), 6) : Assert.Equal(b(1), CDbl(f.tb_lY1_E.Text), 6)
                   f.BoundaryLinesToolStripMenuItem.PerformClick()
               End Sub)
        Dim shp As String = Path.Combine(dir, "bl_BL.shp")
        Dim sf As New MapWinGIS.Shapefile
        Assert.True(sf.Open(shp))
        Assert.Equal(1, sf.NumShapes)
        Dim sh As MapWinGIS.Shape = sf.Shape(0)
        Assert.Equal(a(0), sh.Point(0).x, 6) : Assert.Equal(a(1), sh.Point(0).y, 6)
        Assert.Equal(b(0), sh.Point(1).x, 6) : Assert.Equal(b(1), sh.Point(1).y, 6)
        sf.Close()
        Assert.Contains(shp, LayerFiles())
    End Sub

    ' With the gradient tool open, a right-click on a head grid falling 0.001 to the
    ' north-east (3:4) tracks a particle down the gradient from the clicked point and gives the
    ' start and end points, their heads, the gradient 0.001 and the azimuth 36.9 degrees, and
    ' plots the heads along the path. On a grid falling due east the azimuth is 90.
    <Fact>
    Public Sub GradientAlongTrackedPath()
        Dim f = NewProject("gr")
        Dim h = Function(x As Double, y As Double) 100 - 0.0006 * x - 0.0008 * y
        WriteGrid("head.asc", h)
        WriteGrid("east.asc", Function(x As Double, y As Double) 100 - 0.001 * x)
        UI.Run(Sub()
                   Host.Main.Layers.Add(Path.Combine(dir, "head.asc"))
                   f.tb_maxtime.Text = "800"
                   f.CalculateGradientToolStripMenuItem.PerformClick()
                   Assert.False(f.Visible)
                   Dim p = Pixel(300, 300)
                   Host.Main.Plugin.MapMouseDown(2, 0, p.X, p.Y, False)
                   Dim g = mPublics.mGrad
                   Dim xy = MapXY(p)
                   Assert.Equal(xy(0), CDbl(g.tb_SX.Text), 6) : Assert.Equal(xy(1), CDbl(g.tb_SY.Text), 6)
                   ' 0.5 m per time unit for 800: 400 m down the gradient
                   Assert.Equal(xy(0) + 240, CDbl(g.tb_EX.Text), 0) : Assert.Equal(xy(1) + 320, CDbl(g.tb_EY.Text), 0)
                   Assert.InRange(CDbl(g.tb_sz.Text), h(xy(0), xy(1)) - 0.02, h(xy(0), xy(1)) + 0.02)
                   Assert.InRange(CDbl(g.tb_gradient.Text), 0.00093, 0.00107)
                   Assert.InRange(CDbl(g.tb_azimuth.Text), 36.5, 37.3)
                   Assert.Single(g.ZG.GraphPane.CurveList)
                   Assert.True(g.ZG.GraphPane.CurveList(0).Points.Count > 1)
                   Host.Main.Layers.Add(Path.Combine(dir, "east.asc"))
                   Host.Main.Plugin.MapMouseDown(2, 0, p.X, p.Y, False)
                   Assert.Equal(90.0, CDbl(g.tb_azimuth.Text), 1)
                   g.btn_OK.PerformClick()
                   Assert.True(f.Visible)
               End Sub)
    End Sub

    ' A polygon layer (the triangle x > 50, y > 50, x + y < 1050) chosen in cb_clip2 clips the
    ' kriging to the nodes inside it (the others blank, the mask in clipgrid.txt); chosen in
    ' cb_clip it clips the tracking release grid (100 m) into parttrack.asc, whose extent goes
    ' back into the release grid boxes.
    <Fact>
    Public Sub ClipToPolygon()
        Dim f = NewProject("cl")
        Dim sf As New MapWinGIS.Shapefile
        Dim tri As String = Path.Combine(dir, "tri.shp")
        Assert.True(sf.CreateNew(tri, MapWinGIS.ShpfileType.SHP_POLYGON))
        sf.StartEditingShapes(True)
        sf.EditInsertField(New MapWinGIS.Field With {.Name = "ID", .Type = MapWinGIS.FieldType.INTEGER_FIELD, .Width = 10}, 0)
        Dim sh As New MapWinGIS.Shape With {.ShapeType = MapWinGIS.ShpfileType.SHP_POLYGON}
        For Each pt In {({50.0, 50.0}), ({50.0, 1000.0}), ({1000.0, 50.0}), ({50.0, 50.0})}
            sh.InsertPoint(New MapWinGIS.Point With {.x = pt(0), .y = pt(1)}, sh.numPoints)
        Next
        sf.EditInsertShape(sh, 0)
        sf.EditCellValue(0, 0, 1)
        sf.StopEditingShapes(True, True)
        sf.Close()
        Dim inside = Function(x As Double, y As Double) x > 50 And y > 50 And x + y < 1050
        UI.Run(Sub()
                   Host.Main.Layers.Add(tri)
                   f.nx_box.Text = "11" : f.ny_box.Text = "11" : f.tb_xsiz.Text = "100" : f.tb_ysiz.Text = "100"
                   GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.cb_clip2, {EventArgs.Empty})
                   f.cb_clip2.SelectedIndex = f.cb_clip2.Items.IndexOf("tri")
               End Sub)
        Dim asc As String = Path.Combine(dir, "cl.asc")
        UI.Answer("Select the output File", ChooseFile(asc))
        UI.Run(Sub() f.btn_krig.PerformClick())
        Dim hd As Dictionary(Of String, Double) = Nothing
        Dim g = ReadAsc(asc, hd)
        Dim mask = File.ReadAllLines(Path.Combine(dir, "clipgrid.txt"))
        For ix As Integer = 0 To 10
            For iy As Integer = 0 To 10
                Assert.True(inside(100 * ix, 100 * iy) = (g(100 * ix, 100 * iy) <> hd("NODATA_VALUE")), "node " & ix & "," & iy)
                Assert.Equal(If(inside(100 * ix, 100 * iy), 1, 0), CDbl(mask(1 + iy * 11 + ix)))
            Next
        Next

        UI.Run(Sub()
                   f.tb_rxmn.Text = "0" : f.tb_rxmx.Text = "1000" : f.tb_rymn.Text = "0" : f.tb_rymx.Text = "1000" : f.tb_dr.Text = "100"
                   f.cb_clip.SelectedIndex = f.cb_clip.Items.IndexOf("tri")
                   f.grid_points(f.cb_clip.SelectedIndex)
               End Sub)
        Dim r = ReadAsc(Path.Combine(dir, "parttrack.asc"), hd)
        Dim n As Integer = 0
        For x As Double = hd("XLLCENTER") To hd("XLLCENTER") + 100 * (hd("NCOLS") - 1) Step 100
            For y As Double = hd("YLLCENTER") To hd("YLLCENTER") + 100 * (hd("NROWS") - 1) Step 100
                Assert.Equal(If(inside(x, y), 1, hd("NODATA_VALUE")), r(x, y))
                If inside(x, y) Then n += 1
            Next
        Next
        Assert.Equal(45, n)
        UI.Run(Sub()
                   Assert.Equal(hd("XLLCENTER"), CDbl(f.tb_rxmn.Text)) : Assert.Equal(hd("XLLCENTER") + 100 * (hd("NCOLS") - 1), CDbl(f.tb_rxmx.Text))
                   Assert.Equal(hd("YLLCENTER"), CDbl(f.tb_rymn.Text)) : Assert.Equal(hd("YLLCENTER") + 100 * (hd("NROWS") - 1), CDbl(f.tb_rymx.Text))
               End Sub)

        ' tracked as polylines, the particles released inside give one track each, numbered by
        ' their place in the release grid (those outside have no steps and no track)
        WriteGrid("head.asc", Function(x, y) 100 - 0.001 * x)
        UI.Run(Sub()
                   Host.Main.Layers.Add(Path.Combine(dir, "head.asc"))
                   f.cb_partloc_type.SelectedIndex = 3 : f.cb_generateshapes.Checked = True
                   f.btn_track.PerformClick()
               End Sub)
        Assert.True(sf.Open(Path.Combine(dir, "head_PT.shp")))
        Assert.Equal(45, sf.NumShapes)
        Assert.Equal(45, Enumerable.Range(0, 45).Select(Function(k) CInt(sf.CellValue(0, k))).Distinct().Count())
        sf.Close()
    End Sub

    ' Edit capture colours lists the wells, then the capture categories, each with its
    ' colour; a right-click on a colour opens dlgColorP, whose Choose picks a new colour; OK keeps
    ' it for that well in WellsColors.
    <Fact>
    Public Sub CaptureColourChosenForWell()
        Dim f = NewProject("cc")
        UI.Run(Sub()
                   Dim w(7, 1) As Object
                   For i As Integer = 0 To 1
                       w(0, i) = True : w(1, i) = 300.0 + 400 * i : w(2, i) = 500.0 : w(3, i) = -500.0
                       w(4, i) = 1 : w(5, i) = 1 : w(6, i) = "R" : w(7, i) = "W" & (i + 1)
                   Next
                   mPublics.weldriftdata = w : mPublics.theiswelldata = Nothing
                   mPublics.WellsNames = Nothing : mPublics.WellsColors = Nothing
               End Sub)
        UI.Run(Sub()
                   f.EditCaptureColorsToolStripMenuItem.PerformClick()
                   Dim cc = mPublics.mCaptCol
                   Assert.Equal(2 + mPublics.captDesc.Length, cc.DGV_grdfiles.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Cells(0).Value IsNot Nothing))
                   Assert.Equal("W2", CStr(cc.DGV_grdfiles.Rows(1).Cells(0).Value))
                   Assert.Equal(mPublics.captDesc(0), cc.DGV_grdfiles.Rows(2).Cells(0).Value)
                   PickCaptureColour(1, Drawing.Color.FromArgb(255, 10, 20, 30))
                   cc.btn_OK.PerformClick()
                   Assert.Equal(Drawing.Color.FromArgb(255, 10, 20, 30).ToArgb(), CType(mPublics.WellsColors(1, 1), Drawing.Color).ToArgb())
                   Assert.Equal("W2", CStr(mPublics.WellsColors(0, 1)))
               End Sub)
    End Sub

    ' On a multi-event project, Averaging grids averages the selected events' grids
    ' <par>_<event>.asc node by node into the chosen file and adds it to the map; grids of
    ' different sizes give the event selector's own message, and nothing is written.
    <Fact>
    Public Sub AveragingGridsOfEvents()
        Dim f = NewProject("av", ".xpars")
        WriteGrid("av_15-Jan-2020.asc", Function(x, y) x + 2 * y)
        WriteGrid("av_15-Jun-2020.asc", Function(x, y) 3 * x)
        ' the event selector, once its Load has filled it, with every event chosen: OK (then Cancel
        ' when OK leaves it open)
        Dim sel = Sub(cancel As Boolean) UI.Answer("frmEvOpt", Sub(ev)
                                                                   Dim e = CType(ev, frmEvOpt)
                                                                   WhenReady(Function() Not e.DGV_grdfiles.AllowUserToAddRows,
                                                                             Sub()
                                                                                 For Each r As DataGridViewRow In e.DGV_grdfiles.Rows
                                                                                     r.Selected = True
                                                                                 Next
                                                                                 e.btn_OK.PerformClick()
                                                                                 If cancel Then e.DialogResult = DialogResult.Cancel
                                                                             End Sub)
                                                               End Sub)
        Dim mean As String = Path.Combine(dir, "av_mean.asc")
        sel(False)
        UI.Answer("Select the output File", ChooseFile(mean))
        UI.Run(Sub() f.AveragingGridsToolStripMenuItem.PerformClick())
        Dim hd As Dictionary(Of String, Double) = Nothing
        Dim g = ReadAsc(mean, hd)
        Assert.Equal({51.0, 51.0, 0, 0, 20}, {hd("NCOLS"), hd("NROWS"), hd("XLLCENTER"), hd("YLLCENTER"), hd("DX")})
        For Each x As Double In {0, 20, 500, 1000}
            For Each y As Double In {0, 40, 1000}
                Assert.Equal(2 * x + y, g(x, y), 9)
            Next
        Next
        Assert.Contains(mean.Replace("\"c, "/"c), LayerFiles())

        WriteGrid("av_15-Jun-2020.asc", Function(x, y) 3 * x, 50)
        File.Delete(mean)
        Dim box = AnswerText(DialogResult.OK)
        sel(True)
        UI.Run(Sub() f.AveragingGridsToolStripMenuItem.PerformClick())
        Assert.Contains("Incorrect number of columns in file 'av_15-Jun-2020.asc'", String.Join(" ", box))
        Assert.False(File.Exists(mean))
    End Sub
End Class
