Imports KT3D_H2O

''' <summary>
''' The particle-tracking and capture-zone jobs, run as a user does: a new project,
''' a head grid on the map (51 x 51 nodes, 20 m, from (0, 0)), the tracking boxes, btn_track (or the
''' menu item, the map click), the dialogs answered; then the files written are read back.
''' K 100 and porosity 0.2 throughout, so a gradient of 0.001 gives a seepage velocity of 0.5.
''' </summary>
Public Class TrackingTests

    ' The project folder of the running test.
    Private dir As String

    ' The regional gradient: 0.001 down to the east.
    Private Shared Function Uniform(ByVal x As Double, ByVal y As Double) As Double
        Return 100 - 0.001 * x
    End Function

    ' The regional gradient with the cone of a well at (500, 500); its stagnation point is 50 m
    ' downgradient, its capture zone reaches about 80 m aside at the well, 160 m far upgradient.
    Private Shared Function Cone(ByVal x As Double, ByVal y As Double) As Double
        Return Uniform(x, y) + 0.05 * Math.Log(Math.Max(Math.Sqrt((x - 500) ^ 2 + (y - 500) ^ 2), 1))
    End Function

    ' weldriftdata as the well drift dialog fills it: the recovery well W1 at (500, 500).
    Private Shared Function OneWell(Optional ByVal ev As String = Nothing) As Object(,)
        Dim w(If(ev Is Nothing, 7, 8), 0) As Object
        w(0, 0) = True : w(1, 0) = 500.0 : w(2, 0) = 500.0 : w(3, 0) = -1000.0
        w(4, 0) = 2.5 : w(5, 0) = 1 : w(6, 0) = "R" : w(7, 0) = "W1"
        If ev IsNot Nothing Then w(8, 0) = ev
        Return w
    End Function

    ' Three recovery wells PA, PB, PC at (500, 200), (500, 500), (500, 800) and the regional
    ' gradient with their three cones.
    Private Shared Function ThreeWells() As Object(,)
        Dim w(7, 2) As Object
        For i As Integer = 0 To 2
            w(0, i) = True : w(1, i) = 500.0 : w(2, i) = 200.0 + 300 * i : w(3, i) = -1000.0
            w(4, i) = 2.5 : w(5, i) = 1 : w(6, i) = "R" : w(7, i) = "P" & "ABC"(i)
        Next
        Return w
    End Function

    Private Shared Function Cones(ByVal x As Double, ByVal y As Double) As Double
        Return Uniform(x, y) + 0.05 * Enumerable.Range(0, 3).Sum(Function(i) Math.Log(Math.Max(Math.Sqrt((x - 500) ^ 2 + (y - 200 - 300 * i) ^ 2), 1)))
    End Function

    ' The capture run of ThreeWells on head.asc from the release grid 300..700 x 200..800.
    Private Function CaptureThreeWells(ByVal f As frmKT3D) As String
        WriteGrid("head.asc", AddressOf Cones)
        mPublics.weldriftdata = ThreeWells()
        Return TrackReleaseGrid(f, 300, 700, 200, 800)
    End Function

    ' The points of every shape of a shapefile.
    Private Shared Function Tracks(ByVal file As String) As List(Of MapWinGIS.Point())
        Dim sf As New MapWinGIS.Shapefile
        Assert.True(sf.Open(file), file)
        Dim l As New List(Of MapWinGIS.Point())
        For i As Integer = 0 To sf.NumShapes - 1
            Dim sh As MapWinGIS.Shape = sf.Shape(i)
            l.Add(Enumerable.Range(0, sh.numPoints).Select(Function(k) sh.Point(k)).ToArray())
        Next
        sf.Close()
        Return l
    End Function

    ' A point shapefile with the points (x0, y0, x1, y1, ...).
    Private Sub WritePoints(ByVal name As String, ByVal ParamArray xy() As Double)
        Dim sf As New MapWinGIS.Shapefile
        Assert.True(sf.CreateNew(Path.Combine(dir, name), MapWinGIS.ShpfileType.SHP_POINT))
        sf.StartEditingShapes(True)
        Dim fld As New MapWinGIS.Field With {.Name = "ID", .Type = MapWinGIS.FieldType.INTEGER_FIELD, .Width = 10}
        sf.EditInsertField(fld, 0)
        For i As Integer = 0 To xy.Length \ 2 - 1
            Dim sh As New MapWinGIS.Shape With {.ShapeType = MapWinGIS.ShpfileType.SHP_POINT}
            sh.InsertPoint(New MapWinGIS.Point With {.x = xy(2 * i), .y = xy(2 * i + 1)}, 0)
            sf.EditInsertShape(sh, i)
            sf.EditCellValue(0, i, i + 1)
        Next
        sf.StopEditingShapes(True, True)
        sf.Close()
    End Sub

    ' Answers frmEvOpt, once its Load has filled it, with every event row selected (the transient
    ' tracker's end-time row left out and set to endtime).
    Private Shared Sub SelectEvents(Optional ByVal endtime As Object = Nothing)
        UI.Answer("frmEvOpt", Sub(ev)
                                  Dim e = CType(ev, frmEvOpt)
                                  WhenReady(Function() Not e.DGV_grdfiles.AllowUserToAddRows,
                                            Sub()
                                                For Each r As DataGridViewRow In e.DGV_grdfiles.Rows
                                                    r.Selected = r.Index < e.DGV_grdfiles.Rows.Count - If(endtime Is Nothing, 0, 1)
                                                Next
                                                If endtime IsNot Nothing Then e.DGV_grdfiles.Rows(e.DGV_grdfiles.Rows.Count - 1).Cells(1).Value = endtime
                                                e.btn_OK.PerformClick()
                                            End Sub)
                              End Sub)
    End Sub

    ' A new head project (Host.NewHeadProject) of the wells A-D, on a gradient of about 0.001 down to the east.
    Private Function NewProject(ByVal name As String, Optional ByVal ext As String = ".xpar", Optional ByVal header As Boolean = True) As frmKT3D
        Dim f = NewHeadProject(name, ext, {"100,100,100.2,A", "900,100,99.4,B", "100,900,100.1,C", "900,900,99.3,D"}, header)
        dir = Host.Folder
        Return f
    End Function

    ' Tracks from the release grid x0..x1 by y0..y1 (100 m) on head.asc, added to the map again, with
    ' the well drift on and the tracks drawn; returns the capture grid written.
    Private Function TrackReleaseGrid(ByVal f As frmKT3D, ByVal x0 As Integer, ByVal x1 As Integer, ByVal y0 As Integer, ByVal y1 As Integer) As String
        UI.Run(Sub()
                   Host.Main.Layers.Add(Path.Combine(dir, "head.asc"))
                   f.idrif10_box.Text = "1" : f.cb_partloc_type.SelectedIndex = 3 : f.cb_generateshapes.Checked = True
                   f.tb_rxmn.Text = CStr(x0) : f.tb_rxmx.Text = CStr(x1) : f.tb_rymn.Text = CStr(y0) : f.tb_rymx.Text = CStr(y1)
                   f.tb_dr.Text = "100"
                   f.btn_track.PerformClick()
               End Sub)
        Return Path.Combine(dir, "head_capture.asc")
    End Function

    ' A data file without a header row (the "No header" choice): the capture run of the three wells
    ' PA, PB, PC gives each well's zone its own code, 11, 12 and 13 in the order of their names.
    <Fact>
    Public Sub WellsKeepTheirCodesWithoutHeader()
        Dim f = NewProject("pt5", header:=False)
        Dim hd As Dictionary(Of String, Double) = Nothing
        Dim c = ReadAsc(CaptureThreeWells(f), hd)
        Assert.Equal({11.0, 12, 13}, {c(400, 200), c(400, 500), c(400, 800)})
    End Sub

    ' The capture run of the three wells leaves on the capture layer a colour scheme with a break
    ' for each well's code in its colour (PA 11, PB 12, PC 13) and for each caption's code (Boundary
    ' 1), and writes it to <capture>.mwleg; a colour chosen for PB in Edit Capture Colors and
    ' applied reaches the layer and the legend.
    <Fact>
    Public Sub CaptureLayerTakesWellColours()
        Dim f = NewProject("pt6")
        Dim cap As String = CaptureThreeWells(f), leg As String = Path.ChangeExtension(cap, ".mwleg")
        Dim layer As Integer = LayerFiles().LastIndexOf(cap)
        Dim ole = Function(c As Object) CUInt(Drawing.ColorTranslator.ToOle(c))
        Dim breaks = Function(sc As MapWinGIS.GridColorScheme) Enumerable.Range(0, sc.NumBreaks).ToDictionary(Function(i) sc.Break(i).LowValue, Function(i) sc.Break(i).LowColor)
        Dim legend = Function()
                         Dim sc As New MapWinGIS.GridColorScheme
                         Assert.True(MapWinUtility.ColoringSchemeTools.ImportScheme(sc, leg))
                         Return breaks(sc)
                     End Function
        Dim want As New Dictionary(Of Double, UInteger)
        UI.Run(Sub()
                   For i As Integer = 0 To 2
                       Assert.Equal("P" & "ABC"(i), CStr(mPublics.WellsColors(0, i)))
                       want(11 + i) = ole(mPublics.WellsColors(1, i))
                   Next
                   want(1) = ole(mPublics.capDescColors(1, Array.IndexOf(mPublics.captDesc, "Boundary")))
               End Sub)
        For Each b In {breaks(Host.Main.Layers.Item(Host.Main.Layers.GetHandle(layer)).ColoringScheme), legend()}
            Assert.Equal(want, want.Keys.ToDictionary(Function(k) k, Function(k) b(k)))
        Next

        UI.Run(Sub()
                   f.EditCaptureColorsToolStripMenuItem.PerformClick()
                   PickCaptureColour(1, Drawing.Color.FromArgb(23, 145, 201))
                   mPublics.mCaptCol.btn_apply.PerformClick()
               End Sub)
        want(12) = 23 + 145 * 256 + 201 * 65536
        For Each b In {breaks(Host.Main.Layers.Item(Host.Main.Layers.GetHandle(layer)).ColoringScheme), legend()}
            Assert.Equal(want, want.Keys.ToDictionary(Function(k) k, Function(k) b(k)))
        Next
    End Sub

    ' Single-event tracking from a regular release grid (300..700, 100 m) on a head
    ' grid with a recovery well: btn_track writes <grid>_PT.shp and <grid>_capture.asc and adds both
    ' to the map; the particles released at and 100 m upgradient of the well are captured by it
    ' (code 11), one released 200 m aside leaves the grid (code 1). The capture zones menu adds the
    ' chosen capture grid to the map; the capture statistics give W1's area as its cells times
    ' the cell area, also when the data have no header row.
    <Fact>
    Public Sub SingleEventRegularGridCapturesAtWell()
        Dim f = NewProject("pt1")
        WriteGrid("head.asc", AddressOf Cone)
        mPublics.weldriftdata = OneWell()
        Dim shp As String = Path.Combine(dir, "head_PT.shp"), cap As String = TrackReleaseGrid(f, 300, 700, 300, 700)
        Dim t = Tracks(shp)
        Assert.Equal(25, t.Count)
        Assert.Equal(300, t(0)(0).x, 6) : Assert.Equal(300, t(0)(0).y, 6)
        Dim hd As Dictionary(Of String, Double) = Nothing
        Dim c = ReadAsc(cap, hd)
        Assert.Equal(10000, hd("DX") * hd("DY"))
        Assert.Equal(11, c(500, 500)) : Assert.Equal(11, c(400, 500)) : Assert.Equal(11, c(300, 500))
        Assert.Equal(1, c(300, 300)) : Assert.Equal(1, c(600, 500))
        ' the track from (400, 500) ends at the well
        Dim w = t(2 * 5 + 1)
        Assert.Equal(500, w(w.Length - 1).x, 6) : Assert.Equal(500, w(w.Length - 1).y, 6)
        Dim layers = LayerFiles()
        Assert.Contains(shp, layers) : Assert.Contains(cap, layers)

        ' with the capture grid the current layer, tracking is refused and leaves the window idle:
        ' a move over the map shows the position in its status bar again
        Dim refused = UI.AnswerText()
        UI.Run(Sub()
                   f.btn_track.PerformClick()
                   f.stsbar.Items(0).Text = ""
                   Dim px, py As Double
                   Host.Main.View.ProjToPixel(500, 300, px, py)
                   Host.Main.Plugin.MapMouseMove(CInt(px), CInt(py), False)
                   Assert.StartsWith("X: ", f.stsbar.Items(0).Text)
               End Sub)
        Assert.Contains("kriged grid", refused.Single())

        ' capture zones menu
        UI.Answer("Select ASCII Grid File", ChooseFile(cap))
        UI.Run(Sub() f.tsm_CaptureZones.PerformClick())
        Assert.Equal(layers.Where(Function(l) l = cap).Count() + 1, LayerFiles().Where(Function(l) l = cap).Count())

        ' capture statistics
        Dim n11 As Integer = Enumerable.Range(0, 5).Sum(Function(i) Enumerable.Range(0, 5).Count(Function(j) c(300 + 100 * i, 300 + 100 * j) = 11))
        Dim rows As New Dictionary(Of String, String)
        Dim total As String = ""
        Dim stats = Sub()
                        UI.Answer("Select ASCII Grid File", ChooseFile(cap))
                        UI.Answer("dlg_CaptureStat", Sub(d)
                                                         Dim st = CType(d, dlg_CaptureStat)
                                                         For Each r As DataGridViewRow In st.DGV_excel.Rows
                                                             If r.Cells(0).Value IsNot Nothing Then rows(CStr(r.Cells(0).Value)) = CStr(r.Cells(1).Value)
                                                         Next
                                                         total = st.tb_tot_capArea.Text
                                                         st.DialogResult = DialogResult.Cancel
                                                     End Sub)
                        UI.Run(Sub() f.CapToolStripMenuItem.PerformClick())
                    End Sub
        stats()
        Assert.Equal(CStr(n11 * 10000), rows("W1"))
        Assert.Equal(CStr(n11 * 10000), total)
        Assert.True(rows.ContainsKey("Boundary"))
        UI.Run(Sub()
                   f.tsm_grid.PerformClick()
                   f.rb_noheader.PerformClick()
               End Sub)
        stats()
        Assert.Equal(CStr(n11 * 10000), rows("W1"))
    End Sub

    ' Start locations from a point layer on the map (adding it lists it in
    ' startlocfl_box, choosing it there reads its points); on the uniform gradient a particle tracked
    ' forward for t = 100 moves v t = 50 down the gradient, tracked backward 50 up it.
    <Fact>
    Public Sub StartPointsFromLayerMoveByVelocityTimesTime()
        Dim f = NewProject("pt2")
        WriteGrid("head.asc", AddressOf Uniform)
        WritePoints("starts.shp", 200, 500, 400, 300)
        Dim shp As String = Path.Combine(dir, "head_PT.shp")
        For Each dirn As Integer In {0, 1}
            UI.Run(Sub()
                       If dirn = 0 Then
                           Host.Main.Layers.Add(Path.Combine(dir, "starts.shp"))
                           Host.Main.Layers.Add(Path.Combine(dir, "head.asc"))
                           f.cb_partloc_type.SelectedIndex = 0
                           f.startlocfl_box.SelectedItem = f.startlocfl_box.Items.Cast(Of Object).Last(Function(o) CStr(o).EndsWith("starts.shp"))
                           f.tb_maxtime.Text = "100"
                       End If
                       f.track_type.SelectedIndex = dirn
                       f.btn_track.PerformClick()
                   End Sub)
            Dim t = Tracks(shp)
            Assert.Equal(2, t.Count)
            Dim sign As Double = If(dirn = 0, 1, -1)
            Dim p = t(0)
            Assert.Equal(200, p(0).x, 6) : Assert.Equal(500, p(0).y, 6)
            Assert.Equal(200 + sign * 50, p(p.Length - 1).x, 3) : Assert.Equal(500, p(p.Length - 1).y, 3)
            p = t(1)
            Assert.Equal(400 + sign * 50, p(p.Length - 1).x, 3) : Assert.Equal(300, p(p.Length - 1).y, 3)
        Next

        StartsWithoutHeader(f)
        UI.Run(Sub() f.btn_track.PerformClick())
        Assert.Equal({100.0, 300.0}, Tracks(shp).Select(Function(q) q(0).x))
    End Sub

    ' Shift+right-click on the map tracks one particle from the clicked point into
    ' <grid>_screen_pt.shp; on the uniform gradient it moves 50 down the gradient in t = 100.
    <Fact>
    Public Sub ShiftRightClickTracksFromClickedPoint()
        Dim f = NewProject("pt3")
        WriteGrid("head.asc", AddressOf Uniform)
        UI.Run(Sub()
                   Host.Main.Layers.Add(Path.Combine(dir, "head.asc"))
                   f.tb_maxtime.Text = "100"
                   Dim px, py As Double
                   Host.Main.View.ProjToPixel(300, 500, px, py)
                   Host.Main.Plugin.MapMouseDown(2, 1, CInt(px), CInt(py), False)
               End Sub)
        Dim t = Tracks(Path.Combine(dir, "head_screen_pt.shp"))
        Assert.Single(t)
        Dim p = t(0)
        Assert.InRange(p(0).x, 280, 320) : Assert.InRange(p(0).y, 480, 520)
        Assert.Equal(p(0).x + 50, p(p.Length - 1).x, 3) : Assert.Equal(p(0).y, p(p.Length - 1).y, 3)
    End Sub

    ' Custom start locations digitised on the map: choosing "Custom" hides the main window and
    ' opens frmCustomPL; each right-click with its polyline tool marks a point that Add keeps;
    ' Create shape writes PL_points.shp and adds it to the map; OK hands the points to the main
    ' window's start-location table (parray) and shows it again.
    <Fact>
    Public Sub CustomLocationsDigitisedOnMap()
        Dim f = NewProject("pt4")
        WriteGrid("head.asc", AddressOf Uniform)
        Dim pts = {New Double() {300, 300}, New Double() {300, 600}, New Double() {700, 450}}
        UI.Run(Sub()
                   Host.Main.Layers.Add(Path.Combine(dir, "head.asc"))
                   f.cb_partloc_type.SelectedIndex = 2
                   Assert.False(f.Visible)
                   mPublics.mPL.TSBtn_polyline.PerformClick()
                   For Each c In pts
                       Dim px, py As Double
                       Host.Main.View.ProjToPixel(c(0), c(1), px, py)
                       Host.Main.Plugin.MapMouseDown(2, 0, CInt(px), CInt(py), False)
                       mPublics.mPL.btn_add.PerformClick()
                   Next
               End Sub)
        Dim shp As String = Path.Combine(dir, "PL_points.shp")
        UI.Answer("Select the output File", ChooseFile(shp))
        UI.Run(Sub() mPublics.mPL.btn_createshape.PerformClick())
        Dim t = Tracks(shp)
        Assert.Equal(3, t.Count)
        For i As Integer = 0 To 2
            Assert.InRange(t(i)(0).x, pts(i)(0) - 3, pts(i)(0) + 3) : Assert.InRange(t(i)(0).y, pts(i)(1) - 3, pts(i)(1) + 3)
        Next
        Assert.Contains(shp, LayerFiles())
        UI.Run(Sub()
                   mPublics.mPL.btn_OK.PerformClick()
                   Assert.True(f.Visible)
                   Assert.Equal(3, mPublics.prow)
                   For i As Integer = 0 To 2
                       Assert.Equal(t(i)(0).x, CDbl(mPublics.parray(1, i + 1)), 6) : Assert.Equal(t(i)(0).y, CDbl(mPublics.parray(2, i + 1)), 6)
                   Next
               End Sub)
    End Sub

    ' Multi-event: on an .xpars project with two events (the recovery well W1 pumps in the
    ' first only) the multi-event tracker tracks the release grid on each event's head grid into
    ' <par>_<event>_capture.asc, maps the share of events that capture each release cell into
    ' <par>_frequency.asc and writes the capture log.
    <Fact>
    Public Sub MultiEventTracksEachEventAndMapsFrequency()
        Dim f = NewProject("me1", ".xpars")
        WriteGrid("me1_15-Jan-2020.asc", AddressOf Cone)
        WriteGrid("me1_15-Jun-2020.asc", AddressOf Uniform)
        UI.Run(Sub()
                   Assert.True(mPublics.stochastic)
                   mPublics.weldriftdata = OneWell("15-Jan-2020")
                   f.idrif10_box.Text = "1"
                   f.cb_PTType.SelectedIndex = 0
                   f.cb_partloc_type.SelectedIndex = 3
                   f.tb_rxmn.Text = "300" : f.tb_rxmx.Text = "700" : f.tb_rymn.Text = "300" : f.tb_rymx.Text = "700"
                   f.tb_dr.Text = "100"
               End Sub)
        SelectEvents()
        Dim warn = UI.AnswerBox(DialogResult.OK)
        UI.Answer("Select the output File", ChooseFile(Path.Combine(dir, "me1_frequency.asc")))
        UI.Run(Sub() f.btn_track.PerformClick())
        ' the code's warning that the second event has no pumping well, answered OK to go on
        Assert.StartsWith("Warning", warn.Single())
        Dim a As Dictionary(Of String, Double) = Nothing
        Dim c1 = ReadAsc(Path.Combine(dir, "me1_15-Jan-2020_capture.asc"), a)
        Dim c2 = ReadAsc(Path.Combine(dir, "me1_15-Jun-2020_capture.asc"), a)
        Dim fr = ReadAsc(Path.Combine(dir, "me1_frequency.asc"), a)
        Assert.Equal(11, c1(400, 500)) : Assert.Equal(1, c1(300, 300))
        Assert.Equal(1, c2(400, 500))
        Assert.Equal(0.5, fr(400, 500)) : Assert.Equal(0.5, fr(500, 500)) : Assert.Equal(0, fr(300, 300))
        Assert.Contains("Total Number of Events selected: 2", File.ReadAllText(Path.Combine(dir, "me1_capturelog.txt")))
    End Sub

    ' Transient: the transient tracker carries a particle through both events' head grids in
    ' turn: gradient 0.001 (v 0.5) until the second event 152 days later, then 0.002 (v 1.0) until
    ' the end time 30 days after that, so it moves 76 + 30 = 106 down the gradient (<par>_PT.shp).
    <Fact>
    Public Sub TransientTrackerCrossesStressPeriods()
        Dim f = NewProject("tt1", ".xpars")
        WriteGrid("tt1_15-Jan-2020.asc", AddressOf Uniform)
        WriteGrid("tt1_15-Jun-2020.asc", Function(x, y) 100 - 0.002 * x)
        WritePoints("starts.shp", 100, 500)
        UI.Run(Sub()
                   Host.Main.Layers.Add(Path.Combine(dir, "starts.shp"))
                   f.cb_PTType.SelectedIndex = 1
                   f.cb_partloc_type.SelectedIndex = 0
                   f.startlocfl_box.SelectedItem = f.startlocfl_box.Items.Cast(Of Object).Last(Function(o) CStr(o).Replace("\"c, "/"c) = Path.Combine(dir, "starts.shp"))
               End Sub)
        SelectEvents(New Date(2020, 7, 15))
        UI.Run(Sub() f.btn_track.PerformClick())
        Dim t = Tracks(Path.Combine(dir, "tt1_PT.shp"))
        Assert.Single(t)
        Dim p = t(0)
        Assert.Equal(100, p(0).x, 6)
        Assert.Equal(206, p(p.Length - 1).x, 3) : Assert.Equal(500, p(p.Length - 1).y, 3)

        ' start locations from a text file without a header row: each of its lines is a particle
        StartsWithoutHeader(f)
        SelectEvents(New Date(2020, 7, 15))
        UI.Run(Sub() f.btn_track.PerformClick())
        Assert.Equal({100.0, 300.0}, Tracks(Path.Combine(dir, "tt1_PT.shp")).Select(Function(q) q(0).x))
    End Sub

    ' Chooses starts.txt, two start locations (100, 500) and (300, 500) with no header row, on
    ' the particle sheet and marks it "No header".
    Private Sub StartsWithoutHeader(ByVal f As frmKT3D)
        Dim txt As String = Path.Combine(dir, "starts.txt")
        File.WriteAllText(txt, "100,500" & vbCrLf & "300,500" & vbCrLf)
        UI.Run(Sub()
                   f.cb_partloc_type.SelectedIndex = 0
                   f.startlocfl_box.Items.Add(txt)
                   f.startlocfl_box.SelectedItem = txt
                   f.click_tab("pnl_partrack")
                   f.rb_noheader.Checked = True
                   f.rb_noheader.PerformClick()
               End Sub)
    End Sub

    ' A single-event track counts one event and chooses none; in a session that has chosen no
    ' events yet (as at the start), the event selector opened next still fills and the transient
    ' tracker runs.
    <Fact>
    Public Sub EventSelectorOpensAfterSingleEventTrack()
        mPublics.selected_events = Nothing
        ShiftRightClickTracksFromClickedPoint()
        TransientTrackerCrossesStressPeriods()
    End Sub

    ' On two events' capture grids (3 x 3 cells of 100 m; W1 captures give 11, W2
    ' 12): the frequency map gives each cell's share of events captured by any well; the per-well
    ' map for W2 alone (combined) the share captured by W2; the composite target the cells at or
    ' above each grid's cutoff; the frequency-area table the area of each frequency class.
    <Fact>
    Public Sub CaptureFrequencyMapsAndAreas()
        Dim f = NewProject("fq1", ".xpars")
        ' the cells of 3 x 3 of 100 m, rows north first
        Dim cells = Function(rows As String()) New Func(Of Double, Double, Double)(Function(x, y) CDbl(rows(2 - CInt(y / 100)).Split(" "c)(CInt(x / 100))))
        WriteGrid("fq1_15-Jan-2020_capture.asc", cells({"11 11 1", "12 1 1", "1 1 1"}), 3, 3, 100)
        WriteGrid("fq1_15-Jun-2020_capture.asc", cells({"11 1 1", "12 12 1", "1 1 1"}), 3, 3, 100)
        UI.Run(Sub()
                   Dim w(8, 3) As Object
                   For i As Integer = 0 To 3
                       w(0, i) = True : w(1, i) = 50.0 + 100 * (i Mod 2) : w(2, i) = 150.0 : w(3, i) = -1000.0
                       w(4, i) = 2.5 : w(5, i) = 1 : w(6, i) = "R" : w(7, i) = "W" & (i Mod 2 + 1)
                       w(8, i) = If(i < 2, "15-Jan-2020", "15-Jun-2020")
                   Next
                   mPublics.weldriftdata = w
               End Sub)
        Dim a As Dictionary(Of String, Double) = Nothing
        ' frequency map
        SelectEvents()
        UI.Answer("Select the output File", ChooseFile(Path.Combine(dir, "fq1_frequency.asc")))
        UI.Run(Sub() f.TSM_FreqMap.PerformClick())
        Dim fr = ReadAsc(Path.Combine(dir, "fq1_frequency.asc"), a)
        Assert.Equal({1, 0.5, 0, 1, 0.5, 0, 0, 0, 0}, {fr(0, 200), fr(100, 200), fr(200, 200), fr(0, 100), fr(100, 100), fr(200, 100), fr(0, 0), fr(100, 0), fr(200, 0)})
        Assert.Contains(Path.Combine(dir, "fq1_frequency.asc"), LayerFiles())
        ' per-well frequency map
        UI.Answer("dlgSelectWells", Sub(d)
                                        Dim s = CType(d, dlgSelectWells)
                                        For i As Integer = 0 To s.clb_wells.Items.Count - 1
                                            s.clb_wells.SetItemChecked(i, CStr(s.clb_wells.Items(i)) = "W2")
                                        Next
                                        s.cb_CombWels.Checked = True
                                        s.OK_Button.PerformClick()
                                    End Sub)
        SelectEvents()
        UI.Answer("Select the output File", ChooseFile(Path.Combine(dir, "fq1_combined_frequency.asc")))
        UI.Run(Sub() f.FrequencyMapperWellToolStripMenuItem.PerformClick())
        Dim w2 = ReadAsc(Path.Combine(dir, "fq1_combined_frequency.asc"), a)
        Assert.Equal({0, 0, 1, 0.5}, {w2(0, 200), w2(100, 200), w2(0, 100), w2(100, 100)})
        ' The composite target marks the cells where the first grid reaches 11 or the second 12
        UI.Answer("frmEvOpt", Sub(ev)
                                  Dim e = CType(ev, frmEvOpt)
                                  WhenReady(Function() e.DGV_grdfiles.Columns(1).HeaderText = "CutOff Value",
                                            Sub()
                                                ' the events listed from the last run are deleted, two cutoff rows entered
                                                For i As Integer = e.DGV_grdfiles.Rows.Count - 1 To 2 Step -1
                                                    If Not e.DGV_grdfiles.Rows(i).IsNewRow Then e.DGV_grdfiles.Rows.RemoveAt(i)
                                                Next
                                                For i As Integer = 0 To 1
                                                    e.DGV_grdfiles.Rows(i).Cells(0).Value = True
                                                    e.DGV_grdfiles.Rows(i).Cells(1).Value = CStr(11 + i)
                                                    e.DGV_grdfiles.Rows(i).Cells(3).Value = "fq1_" & {"15-Jan-2020", "15-Jun-2020"}(i) & "_capture.asc"
                                                Next
                                                e.btn_OK.PerformClick()
                                            End Sub)
                              End Sub)
        UI.Answer("Select the output File", ChooseFile(Path.Combine(dir, "fq1_target.asc")))
        UI.Run(Sub() f.tsm_CompositeTZ.PerformClick())
        Dim ct = ReadAsc(Path.Combine(dir, "fq1_target.asc"), a)
        Assert.Equal({1, 1, 0, 1, 1, 0, 0, 0, 0}, {ct(0, 200), ct(100, 200), ct(200, 200), ct(0, 100), ct(100, 100), ct(200, 100), ct(0, 0), ct(100, 0), ct(200, 0)})
        ' In classes of 10 %, (40 %, 50 %] holds 2 cells of 10000, (90 %, 100 %] 2 cells
        Dim areas As New List(Of String)
        SelectEvents()
        ' the dialog picks the events in its Load, so its table is read once that has filled it
        UI.Answer("dlg_FreqMapArea", Sub(d)
                                         Dim s = CType(d, dlg_FreqMapArea)
                                         WhenReady(Function() s.tb_totalArea.Text <> "",
                                                   Sub()
                                                       For Each r As DataGridViewRow In s.DGV_excel.Rows
                                                           areas.Add(CStr(r.Cells(0).Value) & "=" & CStr(r.Cells(1).Value))
                                                       Next
                                                       areas.Add(s.tb_tot_capArea.Text)
                                                       s.DialogResult = DialogResult.Cancel
                                                   End Sub)
                                     End Sub)
        UI.Run(Sub() f.CalculateCaptFreqAreaToolStripMenuItem.PerformClick())
        Assert.Contains("50.0=20,000", areas) : Assert.Contains("100.0=20,000", areas)
        Assert.Equal("40,000", areas.Last())
    End Sub

    ' The recovery well entered in the well-drift dialog captures the particle released at
    ' it (code 11), before and after the project is saved and opened again.
    <Fact>
    Public Sub WellFromDialogCapturesAfterReopen()
        Dim f = NewProject("pt9")
        WriteGrid("head.asc", AddressOf Cone)
        RunDialog(f.mnu_2wd, "dlg_2DWellDrift", WriteFile("w.txt", "X,Y,Q,Name,Drift,Type", "500,500,-1000,W1,1,R"))
        For Each reopen As Boolean In {False, True}
            If reopen Then SaveAndOpen(f, "pt9b.xpar")
            File.Delete(Path.Combine(dir, "head_capture.asc"))
            Dim cap As String = TrackReleaseGrid(f, 400, 500, 500, 500)
            Dim hd As Dictionary(Of String, Double) = Nothing
            Assert.Equal(11, ReadAsc(cap, hd)(500, 500))
        Next
    End Sub
End Class
