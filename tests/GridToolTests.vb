Imports System.Reflection
Imports KT3D_H2O

''' <summary>
''' The plotting jobs and the grid tools, each run from the main window on
''' small input files made here; the files written are read back and looked for in the host's
''' layer list.
''' </summary>
Public Class GridToolTests

#Region "Helpers"
    ''' <summary>
    ''' Pairs the key of a form the test expects to see with the action that answers it; the helpers
    ''' below and the tests build the ordered step lists for AnswerInTurn from these pairs.
    ''' </summary>
    Private Shared Function Dlg(ByVal key As String, ByVal act As Action(Of Form)) As Tuple(Of String, Action(Of Form))
        Return Tuple.Create(key, act)
    End Function

    ''' <summary>Types the path into the (Mono, managed) open/save file dialog and presses its button.</summary>
    Private Shared Function FileAns(ByVal file As String) As Tuple(Of String, Action(Of Form))
        Return Dlg("DialogForm", ChooseFile(file))
    End Function

    ''' <summary>
    ''' Answers a message box by setting its DialogResult, which in Windows Forms closes a modal
    ''' form and hands that result back to the code that showed it; OK or Cancel steers the branch
    ''' the command takes next.
    ''' </summary>
    Private Shared Function Box(ByVal result As DialogResult) As Tuple(Of String, Action(Of Form))
        Return Dlg("MessageBoxForm", Sub(f) f.DialogResult = result)
    End Function

    ''' <summary>Opens the main window and makes a new single-event project in a new folder.</summary>
    Private Shared Function NewProject(ByVal name As String, ByRef dir As String) As frmKT3D
        ' The project file is created in the host's folder, which is handed back through dir so
        ' each test builds its input and output paths there; the assert checks that the global
        ' xparfile names the new project before any menu is used.
        Dim f = FileNew(name & ".xpar")
        dir = Host.Folder
        Assert.Equal(Path.Combine(dir, name & ".xpar"), xparfile)
        ' Every test built on this helper starts with these two check boxes set the same way; with
        ' add-to-map checked, the written outputs are looked for in the layer list by HasLayer at
        ' the end of the tests.
        UI.Run(Sub()
                   f.cb_overwrite.Checked = False
                   f.cb_add2Map.Checked = True
               End Sub)
        Return f
    End Function

    Private Shared Function HasLayer(ByVal file As String) As Boolean
        ' GetFullPath turns a relative name such as "h.asc" into an absolute one before the
        ' comparison, so a file written by relative name can still match a layer path.
        Return LayerFiles().Contains(Path.GetFullPath(file))
    End Function

    Private Shared Function ReadShp(ByVal file As String, ByVal type As MapWinGIS.ShpfileType) As MapWinGIS.Shapefile
        ' The geometry type is checked before any shape is read, and the file name is the assert
        ' message, so a failed open says which output is missing.
        Dim sf As New MapWinGIS.Shapefile
        Assert.True(sf.Open(file), file)
        Assert.Equal(type, sf.ShapefileType)
        Return sf
    End Function

    Private Shared Function FieldIndex(ByVal sf As MapWinGIS.Shapefile, ByVal name As String) As Integer
        ' Linear search by exact field name; a missing field throws with its name, so the test
        ' fails at the field instead of reading some other column.
        For j = 0 To sf.NumFields - 1
            If sf.Field(j).Name = name Then Return j
        Next
        Throw New Exception("no field " & name)
    End Function

    Private Shared Function ReadGrid(ByVal file As String) As MapWinGIS.Grid
        Dim g As New MapWinGIS.Grid
        Assert.True(g.Open(file), file)
        Return g
    End Function

    ''' <summary>Reads a .kbf/.cbf back: (nx, ny, ntime), the days and a(ix, iy north first, slice).</summary>
    Private Shared Function ReadPbf(ByVal file As String, ByRef days() As Integer) As Double(,,)
        ' A fixed-length buffer of 64 characters, "OK" plus 62 spaces, whose length is passed to
        ' each routine; after each call the test expects it to trim back to "OK".
        Dim msg As String = "OK" & Space(62)
        Dim xmin, ymin, rot, dx, dy As Double
        Dim nx, ny, nz, nt As Integer
        ' The size call comes first because a, xl, yl and days are all sized from nx, ny, nz and
        ' nt.
        UTL_readPBFSize(msg, xmin, ymin, rot, dx, dy, nx, ny, nz, nt, file, Len(msg), Len(file))
        Assert.Equal("OK", Trim(msg))
        ' One slice per layer and time step, so a file of two time steps and one layer gives
        ' slices 0 and 1, as ExportEventGrids and CombineBinaryFiles read them.
        Dim a(nx - 1, ny - 1, nt * nz - 1) As Double
        ' Upper bounds of nx - 2 and ny - 2 give nx - 1 and ny - 1 elements; Math.Max keeps at
        ' least one element so xl(0) and yl(0) exist even for a grid one cell wide.
        Dim xl(Math.Max(nx - 2, 0)), yl(Math.Max(ny - 2, 0)) As Double
        ReDim days(nt - 1)
        Dim nodata As Double
        ' The first element of each array is passed by reference as the start of the block to
        ' fill, so every array must already have its full size here.
        UTL_readPBF(nodata, nx, ny, nz, xl(0), yl(0), xmin, ymin, rot, nt, days(0), a(0, 0, 0), msg, file, Len(msg), Len(file))
        Assert.Equal("OK", Trim(msg))
        Return a
    End Function
#End Region

    ' Plot > Contours on a grid whose value is its x coordinate: the 25 line is x = 25; levels
    ' from 20 to 100 by 40 on a grid of -10 to 110 give those three lines and no other.
    <Fact>
    Public Sub ContoursOfAGrid()
        Dim dir As String = Nothing
        Dim f = NewProject("j39", dir)
        Dim grd = Path.Combine(dir, "h.asc"), shp = Path.Combine(dir, "h_contour.shp")
        ' With cell centres at x = 0, 10, 20, 30, 40 the values run from 0 to 40, so an interval
        ' of 25 leaves only the 25 level inside the grid; the four points asserted below match the
        ' four rows.
        WriteGrid(grd, Function(x, y) x, 5, 4, 10)
        ' Answers are queued in the order the command asks: input grid, output shapefile, the
        ' contour form, then message boxes; a(3) is the text of the first box, the one raised by
        ' the refused log option.
        Dim a = AnswerInTurn(FileAns(grd), FileAns(shp),
                        Dlg("frmContour", Sub(c)
                                              Dim fc = DirectCast(c, frmContour)
                                              fc.rdFl.Checked = True
                                              ' log levels on a grid whose minimum is 0: refused
                                              fc.cb_log.Checked = True
                                              Assert.False(fc.cb_log.Checked)
                                              fc.tb_FLInterval.Text = "25"
                                              fc.Button2.PerformClick()
                                          End Sub),
                        Box(DialogResult.OK), Box(DialogResult.OK))
        ' One click drives the whole queued chain of dialogs; the last message text confirms the
        ' shapefile was written.
        UI.Run(Sub() f.TSM_Contours.PerformClick())
        Assert.Contains("Log levels need a minimum above zero.", a(3))
        Assert.Contains("Done! The contour shapefile has been generated.", a.Last())

        Dim sf = ReadShp(shp, MapWinGIS.ShpfileType.SHP_POLYLINE)
        Assert.Equal(1, sf.NumShapes)
        Assert.Equal(25.0, CDbl(sf.CellValue(FieldIndex(sf, "ELEV"), 0)))
        Dim line = sf.Shape(0)
        Assert.Equal(4, line.numPoints)
        For p = 0 To line.numPoints - 1
            ' Each vertex lies on x = 25 to six decimals because the grid value equals x, so the
            ' 25 level falls halfway between the centres at 20 and 30.
            Assert.Equal(25.0, line.Point(p).x, 6)
        Next
        sf.Close()
        ' The command also writes a .xshp file beside the shapefile.
        Assert.True(File.Exists(Path.ChangeExtension(shp, ".xshp")))
        Assert.True(HasLayer(shp))

        Dim grd2 = Path.Combine(dir, "i.asc"), shp2 = Path.Combine(dir, "i_contour.shp")
        ' With centres at x = 0, 10, 20, 30 the values 4x - 10 are -10, 30, 70 and 110, so 20, 60
        ' and 100 each cross the grid.
        WriteGrid(grd2, Function(x, y) 4 * x - 10, 4, 3, 10)
        a = AnswerInTurn(FileAns(grd2), FileAns(shp2),
                    Dlg("frmContour", Sub(c)
                                          Dim fc = DirectCast(c, frmContour)
                                          fc.rdCI.Checked = True
                                          fc.tb_min.Text = "20" : fc.tb_max.Text = "100" : fc.Interval_box.Text = "40"
                                          fc.Button2.PerformClick()
                                      End Sub),
                    Box(DialogResult.OK))
        UI.Run(Sub() f.TSM_Contours.PerformClick())
        sf = ReadShp(shp2, MapWinGIS.ShpfileType.SHP_POLYLINE)
        ' The ELEV values are sorted before comparing, so the order in which lines are stored does
        ' not matter.
        Assert.Equal({20.0, 60.0, 100.0}, Enumerable.Range(0, sf.NumShapes).Select(Function(k) CDbl(sf.CellValue(FieldIndex(sf, "ELEV"), k))).OrderBy(Function(v) v))
        sf.Close()

        ' an interval of 0 is refused; 20 to 90 by 40 gives no level past 90
        File.Delete(shp2)
        a = AnswerInTurn(FileAns(grd2), FileAns(shp2),
                    Dlg("frmContour", Sub(c)
                                          Dim fc = DirectCast(c, frmContour)
                                          fc.rdCI.Checked = True
                                          fc.tb_min.Text = "20" : fc.tb_max.Text = "90" : fc.Interval_box.Text = "0"
                                          ' Calling the form's create routine directly with
                                          ' interval 0 raises the refusal box, answered by the
                                          ' first Box step, while the form stays open; the
                                          ' interval is then corrected and the run finished with
                                          ' the button.
                                          fc.doCreateContour(fc.txtOutputSF, False)
                                          fc.Interval_box.Text = "40"
                                          fc.Button2.PerformClick()
                                      End Sub),
                    Box(DialogResult.OK), Box(DialogResult.OK))
        UI.Run(Sub() f.TSM_Contours.PerformClick())
        Assert.Contains("numbers above zero for the interval", a(3))
        sf = ReadShp(shp2, MapWinGIS.ShpfileType.SHP_POLYLINE)
        ' A maximum of 90 stops the series 20, 60, 100 after 60.
        Assert.Equal({20.0, 60.0}, Enumerable.Range(0, sf.NumShapes).Select(Function(k) CDbl(sf.CellValue(FieldIndex(sf, "ELEV"), k))).OrderBy(Function(v) v))
        sf.Close()
    End Sub

    ' Plot > Well Drift, ADD Wells, Line Drift, Pond Drift, Irregular Ponds, Kriged Nodes and
    ' Color Flood.
    <Fact>
    Public Sub DriftFeaturesNodesAndFlood()
        Dim dir As String = Nothing
        Dim f = NewProject("j40", dir)
        Dim p = Path.Combine(dir, "j40")
        ' The global tables are set on the UI thread in the shape the drift dialogs leave them, so
        ' each plot command below reads them instead of opening a dialog.
        UI.Run(Sub()
                   ' as the drift dialogs leave them: one column per well / point / pond
                   weldriftdata = New Object(,) {{True, True}, {100.0, 300.0}, {200.0, 400.0}, {-50.0, 20.0}, {0.5, 0.5}, {1, 1}, {"R", "R"}, {"W1", "W2"}}
                   theiswelldata = New Object(,) {{True}, {150.0}, {250.0}, {-100.0}, {"A1"}, {"R"}, {"Extraction"}}
                   ' All three points carry line id L1, so they become one polyline of three
                   ' vertices, the last at (100, 60).
                   Linedriftdata = New Object(,) {{True, True, True}, {0.0, 50.0, 100.0}, {10.0, 10.0, 60.0}, {"L1", "L1", "L1"}, {1, 1, 1}, {"H", "H", "H"}}
                   ' Centre (500, 600) with radius 40 in the last row; the polygon checked below
                   ' has vertex 25 at (500, 640), the point directly north of the centre.
                   Ponddriftdata = New Object(,) {{True}, {500.0}, {600.0}, {"P1"}, {1}, {2.5}, {40.0}}
                   ' two outlines, of 4 and 3 vertices (rows: selected, x, y, pond id, drift, strength)
                   IRRPonddriftdata = New Object(,) {{True, True, True, True, True, True, True}, {0.0, 10.0, 10.0, 0.0, 50.0, 60.0, 55.0},
                                                     {0.0, 0.0, 10.0, 10.0, 0.0, 0.0, 9.0}, {1, 1, 1, 1, 2, 2, 2}, {1, 1, 1, 1, 1, 1, 1}, {2.0, 2.0, 2.0, 2.0, 3.0, 3.0, 3.0}}
                   f.TSM_Plot.PerformClick()
               End Sub)
        ' Each plot item is paired with the suffix of the shapefile it saves, so one loop answers
        ' every save dialog with the project path, the suffix and .shp.
        For Each item In {Tuple.Create(f.TSM_WellDrif, "_WD"), Tuple.Create(f.tsm_Addwells, "_AW"), Tuple.Create(f.TSM_LineDriftData, "_LD"),
                          Tuple.Create(f.TSM_PondDriftData, "_PD"), Tuple.Create(f.TSM_IRRPondDriftData, "_IRRP"), Tuple.Create(f.TSM_KrigedNod, "-kriged_points")}
            Dim a = AnswerInTurn(FileAns(p & item.Item2 & ".shp"))
            UI.Run(Sub()
                       ' as kriging leaves them: a 3 x 2 grid, iy = 0 the southern row
                       nx = 3 : ny = 2 : xmn = 0 : ymn = 0 : xsiz = 10 : ysiz = 10
                       catin = New Double(2, 1, 0) {{{1}, {4}}, {{2}, {5}}, {{3}, {6}}}
                       item.Item1.PerformClick()
                   End Sub)
        Next
        ' The answer uses the project folder while the grid is written by relative name; the final
        ' layer check on the combined path expects both to name the same file.
        Dim fl = AnswerInTurn(FileAns(Path.Combine(dir, "h.asc")))
        WriteGrid("h.asc", Function(x, y) 3 + x / 10 - y / 5, 2, 2, 10)
        UI.Run(Sub() f.TSM_ColorFlood.PerformClick())

        Dim sf = ReadShp(p & "_WD.shp", MapWinGIS.ShpfileType.SHP_POINT)
        Assert.Equal(2, sf.NumShapes)
        ' Shape 1 is the second column of weldriftdata, W2 at (300, 400).
        Assert.Equal(300.0, sf.Shape(1).Point(0).x)
        Assert.Equal(400.0, sf.Shape(1).Point(0).y)
        Assert.Equal("W2", CStr(sf.CellValue(FieldIndex(sf, "WellName"), 1)))
        sf.Close()
        sf = ReadShp(p & "_AW.shp", MapWinGIS.ShpfileType.SHP_POINT)
        Assert.Equal(1, sf.NumShapes)
        Assert.Equal(150.0, sf.Shape(0).Point(0).x)
        ' The ADD well's rate keeps its sign, -100 for extraction.
        Assert.Equal(-100.0, CDbl(sf.CellValue(FieldIndex(sf, "Q"), 0)))
        sf.Close()
        sf = ReadShp(p & "_LD.shp", MapWinGIS.ShpfileType.SHP_POLYLINE)
        Assert.Equal(1, sf.NumShapes)
        Assert.Equal(3, sf.Shape(0).numPoints)
        Assert.Equal(60.0, sf.Shape(0).Point(2).y)
        sf.Close()
        sf = ReadShp(p & "_PD.shp", MapWinGIS.ShpfileType.SHP_POLYGON)
        Assert.Equal(1, sf.NumShapes)
        Assert.Equal(500.0, sf.Shape(0).Point(25).x, 6)
        Assert.Equal(640.0, sf.Shape(0).Point(25).y, 6)
        Assert.Equal(40.0, CDbl(sf.CellValue(FieldIndex(sf, "Radius"), 0)))
        sf.Close()
        sf = ReadShp(p & "_IRRP.shp", MapWinGIS.ShpfileType.SHP_POLYGON)
        ' Pond ids 1 and 2 split the seven vertices, in table order, into outlines of 4 and 3
        ' points; vertex 2 of the second outline is (55, 9).
        Assert.Equal({4, 3}, {sf.Shape(0).numPoints, sf.Shape(1).numPoints})
        Assert.Equal(55.0, sf.Shape(1).Point(2).x)
        sf.Close()
        sf = ReadShp(p & "-kriged_points.shp", MapWinGIS.ShpfileType.SHP_POINT)
        Assert.Equal(6, sf.NumShapes)
        For k = 0 To 5
            Dim pt = sf.Shape(k).Point(0)
            ' With the origin at 0 and cells of 10, x/10 + 1 + 3y/10 equals ix + 1 + 3 × iy, the
            ' catin value at that node.
            Assert.Equal(pt.x / 10 + 1 + 3 * pt.y / 10, CDbl(sf.CellValue(FieldIndex(sf, "KrigVal"), k)))
        Next
        sf.Close()
        For Each s In {"_WD", "_AW", "_LD", "_PD", "_IRRP", "-kriged_points"}
            Assert.True(HasLayer(p & s & ".shp"), s)
        Next
        Assert.True(HasLayer(Path.Combine(dir, "h.asc")))
    End Sub

    ' Plot > Data points: data loaded from a text file, plotted, and the residuals
    ' against a grid sampled at each point.
    <Fact>
    Public Sub DataPointsAndResiduals()
        Dim dir As String = Nothing
        Dim f = NewProject("j41", dir)
        Dim data = Path.Combine(dir, "data.txt"), grd = Path.Combine(dir, "k.asc")
        File.WriteAllText(data, "X,Y,Head,Name" & vbCrLf & "5,5,12.5,A" & vbCrLf & "15,15,13,B" & vbCrLf & "25,5,11,C" & vbCrLf)
        ' The residual grid is 4 at (5, 5) and changes by +1 per 10 in x and by -3 per 10 in y.
        WriteGrid(grd, Function(x, y) 4 + (x - 5) / 10 - 3 * (y - 5) / 10, 3, 2, 10, 5, 5)
        Dim a = AnswerInTurn(FileAns(data))
        UI.Run(Sub() f.NewDataSetToolStripMenuItem.PerformClick())

        ' indicator kriging with its cut off value left empty: no data file, and the window goes on
        UI.Run(Sub()
                   ' The kriging type and the mean box are saved and restored so the later plot
                   ' runs with the project's own settings.
                   Dim k As Integer = f.cb_ktype.SelectedIndex
                   f.cb_ktype.SelectedIndex = 5 : f.skmean_box.Text = ""
                   f.TSM_DataPoints.PerformClick()
                   ' The error shows in the first status bar item and no dialog is queued, so the
                   ' command stops before asking for any file.
                   Assert.Equal("Error Creating Input file", f.stsbar.Items(0).Text)
                   f.cb_ktype.SelectedIndex = k : f.skmean_box.Text = "0"
               End Sub)

        a = AnswerInTurn(FileAns(Path.Combine(dir, "j41.shp")))
        UI.Run(Sub() f.TSM_DataPoints.PerformClick())
        Dim sf = ReadShp(Path.Combine(dir, "j41.shp"), MapWinGIS.ShpfileType.SHP_POINT)
        Assert.Equal(3, sf.NumShapes)
        Assert.Equal(15.0, sf.Shape(1).Point(0).x)
        sf.Close()
        Assert.True(HasLayer(Path.Combine(dir, "j41.shp")))

        Dim res = Path.Combine(dir, "j41_res.shp")
        a = AnswerInTurn(FileAns(grd), FileAns(res))
        UI.Run(Sub() f.ResidualsToolStripMenuItem.PerformClick())
        sf = ReadShp(res, MapWinGIS.ShpfileType.SHP_POINT)
        Assert.Equal(3, sf.NumShapes)
        ' Each pair is (grid value, residual), the residual being head minus grid value: A at (5,
        ' 5) 12.5 - 4 = 8.5, B at (15, 15) 13 - 2 = 11, C at (25, 5) 11 - 6 = 5.
        Dim expect = {Tuple.Create(4.0, 8.5), Tuple.Create(2.0, 11.0), Tuple.Create(6.0, 5.0)}
        For k = 0 To 2
            Assert.Equal(expect(k).Item1, CDbl(sf.CellValue(FieldIndex(sf, "GridedWL"), k)))
            Assert.Equal(expect(k).Item2, CDbl(sf.CellValue(FieldIndex(sf, "Residual"), k)))
        Next
        sf.Close()
        Assert.True(HasLayer(res))
    End Sub

    ' Theis drawdown of one ADD well; 10 m away u = r²S/(4Tt) = 0.01, W(u) = 4.03793.
    <Fact>
    Public Sub AddWellDrawdownGrid()
        Dim dir As String = Nothing
        Dim f = NewProject("j42", dir)
        UI.Run(Sub()
                   ' Cells of 10 from 0 to 40 put nodes on multiples of 10, so the well at (20,
                   ' 20) sits on a node and (30, 20) and (20, 30) are both 10 from it.
                   f.tb_xmn.Text = "0" : f.tb_xmx.Text = "40" : f.nx_box.Text = "5" : f.tb_xsiz.Text = "10"
                   f.tb_ymn.Text = "0" : f.tb_ymx.Text = "40" : f.ny_box.Text = "5" : f.tb_ysiz.Text = "10"
                   ' T = 100, S = 0.04 and t = 1 give u = 10² × 0.04 / (4 × 100 × 1) = 0.01.
                   f.tb_trans.Text = "100" : f.tb_storage.Text = "0.04" : f.tb_Time.Text = "1"
                   f.cb_overwrite.Checked = True
                   theiswelldata = New Object(,) {{True}, {20.0}, {20.0}, {-100.0}, {"A1"}, {"R"}, {"Extraction"}}
                   ' No answers are queued, so the drawdown grid must be written to the project's
                   ' _DD.asc without any dialog.
                   f.AddWellsDrowdownToolStripMenuItem.PerformClick()
               End Sub)
        Dim dd = Path.Combine(dir, "j42_DD.asc")
        Dim g = ReadGrid(dd)
        Assert.Equal(5, g.Header.NumberCols)
        Assert.Equal(10.0, g.Header.dX)
        Dim c, r As Integer
        g.ProjToCell(30, 20, c, r)
        ' s = Q W(u) / (4πT) = 100 × 4.037929 / (4π × 100) ≈ 0.3213 for the rate of magnitude 100,
        ' checked to four decimals; both nodes match because the value depends only on distance.
        Assert.Equal(100 * 4.037929 / (4 * Math.PI * 100), g.Value(c, r), 4)
        g.ProjToCell(20, 30, c, r)
        Assert.Equal(100 * 4.037929 / (4 * Math.PI * 100), g.Value(c, r), 4)
        Assert.True(HasLayer(dd))
    End Sub

    ' Surfer .grd to .asc from the menu (in a three-layer project), and the batch button on
    ' a list of grids.
    <Fact>
    Public Sub SurferGridToAscii()
        Dim dir As String = Nothing
        Dim f = NewProject("j43", dir)
        Dim grd = Path.Combine(dir, "a.grd"), asc = Path.Combine(dir, "a.asc")
        ' Surfer rows go south first
        File.WriteAllText(grd, "DSAA" & vbLf & "3 2" & vbLf & "0 20" & vbLf & "0 10" & vbLf & "1 6" & vbLf & "1 2 3" & vbLf & "4 5 6" & vbLf)
        Dim a = AnswerInTurn(FileAns(grd), FileAns(asc))
        UI.Run(Sub()
                   nz = 3   ' a project of three layers: the converted grid is still one layer
                   f.SurferGridToolStripMenuItem.PerformClick()
               End Sub)
        Dim g = ReadGrid(asc)
        Assert.Equal(3, g.Header.NumberCols)
        Assert.Equal(2, g.Header.NumberRows)
        Assert.Equal(10.0, g.Header.dX)
        ' ASCII grids store the north row first, so the north-west cell holds 4 and the south-east
        ' cell 3.
        Assert.Equal(4.0, g.Value(0, 0))   ' north-west
        Assert.Equal(3.0, g.Value(2, 1))   ' south-east
        Assert.True(HasLayer(asc))

        File.Copy(grd, Path.Combine(dir, "b.grd"))
        ' c.grd differs only in its north row, 7 8 9, so c.asc has 9 in its north-east cell.
        File.WriteAllText(Path.Combine(dir, "c.grd"), File.ReadAllText(grd).Replace("4 5 6", "7 8 9"))
        ' The list names grids relative to its own folder, and each is converted to an .asc beside
        ' it.
        File.WriteAllText(Path.Combine(dir, "grd.lst"), "b.grd" & vbCrLf & "c.grd" & vbCrLf)
        a = AnswerInTurn(FileAns(Path.Combine(dir, "grd.lst")))
        UI.Run(Sub() f.Button6.PerformClick())
        Assert.Equal(4.0, ReadGrid(Path.Combine(dir, "b.asc")).Value(0, 0))
        Assert.Equal(9.0, ReadGrid(Path.Combine(dir, "c.asc")).Value(2, 0))
    End Sub

    ' The current .asc layer to a Surfer .grd beside it.
    <Fact>
    Public Sub AsciiGridToSurfer()
        Dim dir As String = Nothing
        Dim f = NewProject("j44", dir)
        Dim asc = Path.Combine(dir, "g.asc")
        ' South row 1 2 3, north row 4 5 6, the same values as a.grd in SurferGridToAscii.
        WriteGrid(asc, Function(x, y) 1 + x / 10 + 3 * y / 10, 3, 2, 10)
        UI.Run(Sub()
                   ' The grid is added as a layer for the Surfer command to convert; with
                   ' overwrite checked and nothing queued, g.grd is written beside it with no
                   ' dialog.
                   Host.Main.Layers.Add(asc)
                   f.cb_overwrite.Checked = True
                   f.ASCIISurferGridToolStripMenuItem.PerformClick()
               End Sub)
        ' Splitting on spaces and line breaks compares tokens only, so spacing and line endings in
        ' the written file do not matter; the rows come back south first.
        Dim tok = File.ReadAllText(Path.Combine(dir, "g.grd")).Split({" "c, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal({"DSAA", "3", "2", "0", "20", "0", "10", "1", "6", "1", "2", "3", "4", "5", "6"}, tok)
    End Sub

    ' File > Export of the kriged grid as .kbf, .cbf, .tif and .grd.
    <Fact>
    Public Sub ExportKrigedGrid()
        Dim dir As String = Nothing
        Dim f = NewProject("j45", dir)
        UI.Run(Sub()
                   nx = 3 : ny = 2 : nz = 1 : xmn = 0 : ymn = 0 : xsiz = 10 : ysiz = 10 : zsiz = 1
                   catin = New Double(2, 1, 0) {{{1}, {4}}, {{2}, {5}}, {{3}, {6}}}
               End Sub)
        ' The format follows the extension typed into the save dialog; every pass exports the same
        ' catin grid.
        For Each ext In {".kbf", ".cbf", ".tif", ".grd"}
            Dim a = AnswerInTurn(FileAns(Path.Combine(dir, "out" & ext)))
            UI.Run(Sub() f.BinaryFileTSM.PerformClick())
        Next
        For Each ext In {".kbf", ".cbf"}
            Dim days() As Integer = Nothing
            Dim v = ReadPbf(Path.Combine(dir, "out" & ext), days)
            Assert.Equal(1, days.Length)
            ' catin(0, 1, 0) = 4 lies in the north row, so ReadPbf, north first, returns it at
            ' v(0, 0, 0).
            Assert.Equal(4.0, v(0, 0, 0))   ' north-west
            Assert.Equal(3.0, v(2, 1, 0))   ' south-east
        Next
        For Each ext In {".tif", ".grd"}
            Dim g = ReadGrid(Path.Combine(dir, "out" & ext))
            Assert.Equal(3, g.Header.NumberCols)
            Assert.Equal(4.0, g.Value(0, 0))
            Assert.Equal(3.0, g.Value(2, 1))
            ' The lower-left cell centre sits at xmn = 0, and the cell height is ysiz = 10.
            Assert.Equal(0.0, g.Header.XllCenter, 6)
            Assert.Equal(10.0, g.Header.dY, 6)
        Next
    End Sub

    ' Multi-event: File > Export .kbf of an .xpars project writes each selected event's grid
    ' north row first, as the single-event export does.
    <Fact>
    Public Sub ExportEventGrids()
        ' Two readings of well A at two times make a project of two events.
        Dim f = NewProjectFromData("j45m", ".xpars", {"X,Y,Head,Well,Date", "0,0,1,A,2020-01-15", "20,10,2,A,2020-06-15"})
        Dim out = Path.Combine(Host.Folder, "ev.kbf")
        ' The event grids are named after the project and each event: x + 10y for the first, 2x +
        ' 10y for the second, both 3 × 2 with cells of 10.
        WriteGrid("j45m_15-Jan-2020.asc", Function(x, y) x + 10 * y, 3, 2, 10)
        WriteGrid("j45m_15-Jun-2020.asc", Function(x, y) 2 * x + 10 * y, 3, 2, 10)
        Dim a = AnswerInTurn(FileAns(out), Dlg("frmEvOpt", Sub(d)
                                                           Dim e = DirectCast(d, frmEvOpt)
                                                           ' The event form fills its grid-file table after it
                                                           ' appears; selection waits until the table no longer
                                                           ' offers a new row, then selects every listed grid
                                                           ' and confirms.
                                                           WhenReady(Function() Not e.DGV_grdfiles.AllowUserToAddRows,
                                                                     Sub()
                                                                         e.DGV_grdfiles.SelectAll()
                                                                         e.btn_OK.PerformClick()
                                                                     End Sub)
                                                       End Sub))
        UI.Run(Sub() f.BinaryFileTSM.PerformClick())
        Dim days() As Integer = Nothing
        Dim v = ReadPbf(out, days)
        Assert.Equal(2, days.Length)
        ' First grid: NW (0, 10) is 100, SE (20, 0) is 20; second, in slice 1: NE (20, 10) is 40 +
        ' 100 = 140, SW (0, 0) is 0.
        Assert.Equal({100.0, 20.0, 140.0, 0.0}, {v(0, 0, 0), v(2, 1, 0), v(2, 0, 1), v(0, 1, 1)})   ' NW, SE of the first; NE, SW of the second
    End Sub

    ' Two one-slice .kbf files combined into a new two-slice file.
    <Fact>
    Public Sub CombineBinaryFiles()
        Dim dir As String = Nothing
        Dim f = NewProject("j46", dir)
        Dim k1 = Path.Combine(dir, "k1.kbf"), k2 = Path.Combine(dir, "k2.kbf"), out = Path.Combine(dir, "k12.kbf")
        ' Each tuple is file, day and scale: the second file holds the same pattern times 100 on
        ' day 20.
        For Each k In {Tuple.Create(k1, 10, 1.0), Tuple.Create(k2, 20, 100.0)}
            Dim grid As Double(,,) = {{{1 * k.Item3}, {4 * k.Item3}}, {{2 * k.Item3}, {5 * k.Item3}}, {{3 * k.Item3}, {6 * k.Item3}}}
            Dim dx() As Double = {10, 10}, dy() As Double = {10}
            Dim day() As Integer = {k.Item2}
            Dim msg As String = "OK" & Space(62)
            ' The title "Kriging Data" is 12 characters padded with 37 spaces to 49, the length
            ' passed after that of the file name; the message buffer is 64.
            UTL_writePBF(-9999, 3, 2, 1, dx(0), dy(0), 0, 0, 0, 1, day(0), grid(0, 0, 0), msg, k.Item1, "Kriging Data" & Space(37), "N", Len(msg), Len(k.Item1), 49, 1)
            Assert.Equal("OK", Trim(msg))
        Next
        ' The two file buttons and OK each open a file dialog in turn, answered in that order by
        ' the three FileAns steps after the form.
        Dim a = AnswerInTurn(Dlg("dlg_combine", Sub(d)
                                               Dim c = DirectCast(d, dlg_combine)
                                               c.btn_kbffile1.PerformClick()
                                               c.btn_kbffile2.PerformClick()
                                               c.btn_OK.PerformClick()
                                           End Sub),
                        FileAns(k1), FileAns(k2), FileAns(out))
        UI.Run(Sub() f.CombineBinaryFilesToolStripMenuItem.PerformClick())
        Dim days() As Integer = Nothing
        Dim v = ReadPbf(out, days)
        ' One day per slice, kept in input order.
        Assert.Equal({10, 20}, days)
        Assert.Equal(4.0, v(0, 0, 0))
        ' v(2, 1, 1) is the south-east cell of the second slice: 3 × 100.
        Assert.Equal(300.0, v(2, 1, 1))
    End Sub

    ' Grid math sums two .asc grids; a grid of another size gives the code's own message,
    ' and answered OK, the sum over the cells both grids share.
    <Fact>
    Public Sub GridMath()
        Dim dir As String = Nothing
        Dim f = NewProject("j47", dir)
        Dim ga = Path.Combine(dir, "a.asc"), gb = Path.Combine(dir, "b.asc"), gc = Path.Combine(dir, "c.asc"), out = Path.Combine(dir, "sum.asc")
        WriteGrid(ga, Function(x, y) 4 + x / 10 - 3 * y / 10, 3, 2, 10)
        WriteGrid(gb, Function(x, y) 40 + x - 3 * y, 3, 2, 10)
        WriteGrid(gc, Function(x, y) 5 + x / 10 - 4 * y / 10, 4, 2, 10)
        ' One grid-math session: the form picks both inputs, chooses the first operation and
        ' presses OK; a message box is answered only for the four-column gc, and an output file is
        ' asked for only when the run goes on.
        Dim run = Function(second As String, ok As Boolean) As List(Of String)
                      Dim steps As New List(Of Tuple(Of String, Action(Of Form)))
                      steps.Add(Dlg("dlg_gridmath", Sub(d)
                                                        Dim m = DirectCast(d, dlg_gridmath)
                                                        m.btn_kbffile1.PerformClick()
                                                        m.btn_kbffile2.PerformClick()
                                                        m.cb_operation.SelectedIndex = 0
                                                        m.cb_add2Map.Checked = True
                                                        m.btn_OK.PerformClick()
                                                        ' After a Cancel on the size message the form is
                                                        ' still open, so its cancel button ends the session
                                                        ' with no output.
                                                        If Not ok Then m.btn_cancel.PerformClick()
                                                    End Sub))
                      steps.Add(FileAns(ga))
                      steps.Add(FileAns(second))
                      If second = gc Then steps.Add(Box(If(ok, DialogResult.OK, DialogResult.Cancel)))
                      If ok Then steps.Add(FileAns(out))
                      Dim a = AnswerInTurn(steps.ToArray())
                      UI.Run(Sub() f.MathToolStripMenuItem.PerformClick())
                      Return a
                  End Function
        run(gb, True)
        Dim g = ReadGrid(out)
        ' Value(0, 1) is the south-west cell at (0, 0): 4 + 40 = 44; Value(2, 0) is the north-east
        ' at (20, 10): 3 + 30 = 33.
        Assert.Equal(44.0, g.Value(0, 1))
        Assert.Equal(33.0, g.Value(2, 0))
        Assert.True(HasLayer(out))

        File.Delete(out)
        Dim seen = run(gc, False)
        ' The last text seen is the column-count message, answered with Cancel, and no sum file
        ' exists afterwards.
        Assert.StartsWith("ERROR: Grids have a different number of Columns", seen.Last())
        Assert.False(File.Exists(out))

        run(gc, True)
        g = ReadGrid(out)
        ' Over the three shared columns, (0, 0) gives 4 + 5 = 9 and (20, 10) gives 3 + 3 = 6.
        Assert.Equal(9.0, g.Value(0, 1))
        Assert.Equal(6.0, g.Value(2, 0))
    End Sub

    ' Excel to point shapefile, from the table its (Jet OLE DB) reader would fill.
    <Fact>
    Public Sub TableToPointShapefile()
        Dim dir As String = Nothing
        Dim f = NewProject("j48", dir)
        Dim shp = Path.Combine(dir, "pts.shp")
        Dim x As frmExcel2SHP = Nothing
        UI.Run(Sub()
                   f.tsm_Excel2Shape.PerformClick()
                   ' The form opened by the menu is found among the open forms as the last of its
                   ' type.
                   x = Application.OpenForms.OfType(Of frmExcel2SHP).Last()
                   ' marray(column, row) as read_excel2007file fills it: row 0 the headers, column 0 the flags
                   Dim arr(,) As Object = {{True, True, True, True}, {"Name", "W1", "W2", "W3"}, {"X", 1.0, 2.0, 3.0}, {"Y", 10.0, 20.0, 30.0}}
                   ' marray, lcol and lrow are private, so reflection sets them as the reader
                   ' would leave them; 3 and 3 are the last column and row indices of the 4 × 4
                   ' array.
                   For Each fld In {Tuple.Create("marray", CObj(arr)), Tuple.Create("lcol", CObj(3)), Tuple.Create("lrow", CObj(3))}
                       GetType(frmExcel2SHP).GetField(fld.Item1, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(x, fld.Item2)
                   Next
                   x.popul_dgv_w_headern(arr)
                   x.fill_field_sel()
               End Sub)
        Dim a = AnswerInTurn(FileAns(shp), Box(DialogResult.OK))
        ' Convert asks for the output shapefile and then shows the completion box answered by the
        ' second step.
        UI.Run(Sub() x.btnConvert.PerformClick())
        Assert.Contains("Complete: The file has been converted and added to the map.", a.Last())
        Dim sf = ReadShp(shp, MapWinGIS.ShpfileType.SHP_POINT)
        Assert.Equal(3, sf.NumShapes)
        Assert.Equal(2.0, sf.Shape(1).Point(0).x)
        Assert.Equal(20.0, sf.Shape(1).Point(0).y)
        Assert.Equal("W2", CStr(sf.CellValue(FieldIndex(sf, "Name"), 1)))
        sf.Close()
        Assert.True(HasLayer(shp))
    End Sub

End Class
