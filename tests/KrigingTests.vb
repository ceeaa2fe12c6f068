Imports KT3D_H2O

''' <summary>
''' The kriging jobs, run as a new user does: open a data file (which starts a new
''' project), set the grid and variogram boxes, press btn_krig, answer the dialogs.
''' </summary>
Public Class KrigingTests

    ' Wells on the nodes of a 50 m grid with origin 1000, 2000: lattice (i, j) is at 1000 + 50 i, 2000 + 50 j.
    Private Shared ReadOnly Lat As Integer(,) = {{2, 3}, {5, 17}, {8, 9}, {11, 2}, {14, 14}, {17, 6}, {19, 18},
                                                 {3, 11}, {7, 4}, {10, 19}, {13, 8}, {16, 12}, {18, 1}, {1, 16}, {9, 14}}

    Private Shared Function X(ByVal k As Integer) As Double
        Return 1000 + 50 * Lat(k, 0)
    End Function
    Private Shared Function Y(ByVal k As Integer) As Double
        Return 2000 + 50 * Lat(k, 1)
    End Function
    ' A data row "x,y,value,well".
    Private Shared Function Row(ByVal k As Integer, ByVal v As Double) As String
        Return Fmt(X(k)) & "," & Fmt(Y(k)) & "," & Fmt(v) & ",W" & k
    End Function

    ' The project folder of the running test.
    Private dir As String

    ' weldriftdata as the well drift dialog fills it: one selected well, Q 500, radius 12, drift term 1.
    Private Shared Function OneWell(ByVal wx As Double, ByVal wy As Double) As Object(,)
        Dim w(7, 0) As Object
        w(0, 0) = True : w(1, 0) = wx : w(2, 0) = wy : w(3, 0) = 500.0
        w(4, 0) = 12 : w(5, 0) = 1 : w(6, 0) = "N" : w(7, 0) = "PW1"
        Return w
    End Function

    ''' <summary>
    ''' A new project named name (.xpar or .xpars) in a new folder, made by opening the data file
    ''' (rows "x,y,value,well[,date]") from a window with no project; then a 21 x 21 grid of 50 m
    ''' from (1000, 2000) and a spherical variogram (sill 1.5, range 800, no nugget).
    ''' </summary>
    Private Function NewProject(ByVal name As String, ByVal ext As String, ByVal rows As IEnumerable(Of String)) As frmKT3D
        Dim f As frmKT3D = NewProjectFromData(name, ext, {If(ext = ".xpars", "X,Y,Head,Well,Date", "X,Y,Head,Well")}.Concat(rows))
        dir = Host.Folder
        UI.Run(Sub()
                   f.nx_box.Text = "21" : f.ny_box.Text = "21"
                   f.tb_xmn.Text = "1000" : f.tb_ymn.Text = "2000"
                   f.tb_xsiz.Text = "50" : f.tb_ysiz.Text = "50"
                   f.tb_xmx.Text = "2000" : f.tb_ymx.Text = "3000"
                   f.radius_box.Text = "5000" : f.radius1_box.Text = "5000"
                   f.it_combo.SelectedIndex = 0
                   f.tb_cc.Text = "1.5" : f.tb_c0.Text = "0"
                   f.tb_aa.Text = "800" : f.tb_aa1.Text = "800"
                   f.cb_ktype.SelectedIndex = 1
               End Sub)
        Return f
    End Function

    ' The grid written, read back: value of node (ix, iy), iy = 0 the southern row.
    Private Shared Function Nodes(ByVal file As String) As Func(Of Double, Double, Double)
        Dim hd As Dictionary(Of String, Double) = Nothing
        Dim v = ReadAsc(file, hd)
        Assert.Equal({1000.0, 2000.0, 50.0, 50.0}, {hd("XLLCENTER"), hd("YLLCENTER"), hd("DX"), hd("DY")})
        Return Function(ix, iy) v(1000 + 50 * ix, 2000 + 50 * iy)
    End Function

    ' Runs btn_krig, answering the output-file dialog with the proposed grid.
    Private Sub Krige(ByVal f As frmKT3D, ByVal asc As String)
        UI.Answer("Select the output File", ChooseFile(asc))
        UI.Run(Sub() f.btn_krig.PerformClick())
    End Sub

    ' Ordinary kriging of 15 wells writes <name>.asc, adds it to the map, and honours every datum.
    <Fact>
    Public Sub OrdinaryKrigingWritesGridThatHonoursTheData()
        Dim h = Function(k As Integer) 100 + 3 * Math.Sin(k * 1.7) + 0.001 * X(k)
        Dim f = NewProject("ok1", ".xpar", Enumerable.Range(0, 15).Select(Function(k) Row(k, h(k))))
        Dim asc As String = Path.Combine(dir, "ok1.asc")
        Krige(f, asc)
        Assert.True(File.Exists(Path.Combine(dir, "ok1.in")) And File.Exists(Path.Combine(dir, "ok1.par")))
        Dim g = Nodes(asc)
        For k As Integer = 0 To 14
            Assert.Equal(h(k), g(Lat(k, 0), Lat(k, 1)), 6)
        Next
        ' between the data the surface is smooth, not flat or blank
        Assert.InRange(g(0, 0), 95.0, 110.0)
        Assert.Contains(asc, LayerFiles())
        ' without a header row the data file gets the well names too
        f = NewHeadProject("ok2", ".xpar", {"100,100,100.2,A", "900,100,99.4,B", "100,900,100.1,C"}, False)
        UI.Run(Sub() f.cb_wname.SelectedIndex = 4)
        Krige(f, Path.Combine(Host.Folder, "ok2.asc"))
        Assert.Equal({"A", "B", "C"}, File.ReadAllLines(Path.Combine(Host.Folder, "ok2.in")).Skip(5).Select(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Last()))
    End Sub

    ' Universal kriging with linear drift in X and Y reproduces a linear trend at every node.
    <Fact>
    Public Sub UniversalKrigingReproducesLinearTrend()
        Dim h = Function(xx As Double, yy As Double) 10 + 0.02 * xx - 0.01 * yy
        Dim f = NewProject("uk1", ".xpar", Enumerable.Range(0, 15).Select(Function(k) Row(k, h(X(k), Y(k)))))
        UI.Run(Sub()
                   f.idrif1_box.Text = "1" : f.idrif2_box.Text = "1"
                   f.ListViewDrift.Items(0).Checked = True : f.ListViewDrift.Items(1).Checked = True
               End Sub)
        Dim asc As String = Path.Combine(dir, "uk1.asc")
        Krige(f, asc)
        Dim g = Nodes(asc)
        For ix As Integer = 0 To 20
            For iy As Integer = 0 To 20
                Assert.Equal(h(1000 + 50 * ix, 2000 + 50 * iy), g(ix, iy), 6)
            Next
        Next
    End Sub

    ' "Add wells" subtracts the Theis drawdown of the ADD wells from the kriged grid, from every
    ' layer of a two-layer run: 10 m from the well u = r²S/(4Tt) = 0.01, W(u) = 4.03793.
    <Fact>
    Public Sub AddWellsLowerEveryLayer()
        Dim f = NewProject("aw1", ".xpar", Enumerable.Range(0, 15).Select(Function(k) Row(k, 100 + 0.001 * X(k))))
        UI.Run(Sub()
                   f.zmn_box.Text = "0" : f.nz_box.Text = "2" : f.zsiz_box.Text = "1"
                   f.radius2_box.Text = "5000" : f.tb_aa2.Text = "800"
                   f.tb_trans.Text = "100" : f.tb_storage.Text = "0.04" : f.tb_Time.Text = "1"
                   theiswelldata = New Object(,) {{True}, {1510.0}, {2500.0}, {-100.0}, {"A1"}, {"R"}, {"Extraction"}}
               End Sub)
        Dim node = Function(name As String) Nodes(Path.Combine(dir, name))(10, 10)
        For Each run As String In {"p", "q"}
            UI.Run(Sub() f.cb_addWell.Checked = run = "q")
            AnswerInTurn(Tuple.Create(Of String, Action(Of Form))("Select the output File", ChooseFile(Path.Combine(dir, run & "1.asc"))),
                         Tuple.Create(Of String, Action(Of Form))("Select the output File", ChooseFile(Path.Combine(dir, run & "2.asc"))))
            UI.Run(Sub() f.btn_krig.PerformClick())
        Next
        For Each l As String In {"1.asc", "2.asc"}
            Assert.InRange(node("p" & l), 101.0, 102.0)
            Assert.Equal(node("p" & l) - 100 * 4.037929 / (4 * Math.PI * 100), node("q" & l), 4)
        Next
    End Sub

    ' A pumping well entered in the well-drift dialog (idrif10) bends the surface down to
    ' the well; ordinary kriging without it stays at the level of the surrounding wells. The run
    ' gives the same after the project is saved and opened again (the table then read back as text).
    <Fact>
    Public Sub WellDriftBendsSurfaceTowardPumpingWell()
        Dim wx As Double = 1512.5, wy As Double = 2512.5
        Dim h = Function(xx As Double, yy As Double) 50 + 2 * Math.Log(Math.Sqrt((xx - wx) ^ 2 + (yy - wy) ^ 2))
        Dim f = NewProject("wd1", ".xpar", Enumerable.Range(0, 15).Select(Function(k) Row(k, h(X(k), Y(k)))))
        Dim asc As String = Path.Combine(dir, "wd1.asc")
        Krige(f, asc)
        Dim plain As Double = Nodes(asc)(10, 10)
        RunDialog(f.mnu_2wd, "dlg_2DWellDrift", WriteFile("w.txt", "X,Y,Q,Name,Drift,Type", Fmt(wx) & "," & Fmt(wy) & ",500,PW1,1,N"))
        UI.Run(Sub()
                   f.idrif10_box.Text = "1" : f.ListViewDrift.Items(9).Checked = True
               End Sub)
        For Each name As String In {"wd1", "wd1b"}
            If name = "wd1b" Then SaveAndOpen(f, "wd1b.xpar")
            File.Delete(asc)
            Krige(f, asc)
            Assert.StartsWith("1", File.ReadAllText(Path.Combine(dir, name & "_WD.txt")).TrimStart())
            Dim drift As Double = Nodes(asc)(10, 10)
            ' node (10, 10) is (1500, 2500), 17.7 m from the well
            Assert.Equal(h(1500, 2500), drift, 4)
            Assert.True(drift < plain - 2, "with drift " & drift & ", without " & plain)
        Next
    End Sub

    ' A line sink, a circular pond and an irregular pond entered in their dialogs
    ' reach the run: it writes <project>_LD.txt, _PD.txt and _IRP.txt and a grid that honours the
    ' data; the same after the project is saved and opened again. A new project made next has none.
    <Fact>
    Public Sub LinePondAndIrregularPondDriftsReachTheGrid()
        Dim f = NewProject("ld1", ".xpar", Enumerable.Range(0, 15).Select(Function(k) Row(k, 100 + 0.01 * X(k) + Math.Sin(k))))
        RunDialog(f.mnu_2dl, "dlg_2dLineDrift", WriteFile("l.txt", "X,Y,LineID,Drift,Head", "1025,2975,L1,1,10", "1975,2975,L1,1,12"))
        RunDialog(f.mnu_2dp, "dlg_2DPond", WriteFile("p.txt", "X,Y,PondID,Drift,Strength,Radius", "1525,2275,P1,1,0.5,20"))
        RunDialog(f.mnu_IRRP, "dlg_IRRPondDrift", WriteFile("i.txt", "X,Y,PondID,Drift,Strength", "1225,2725,P1,1,0.5", "1275,2725,P1,1,0.5", "1250,2775,P1,1,0.5"))
        UI.Run(Sub()
                   f.idrif11_box.Text = "1" : f.idrif12_box.Text = "1" : f.idrif13_box.Text = "1"
                   For i As Integer = 10 To 12
                       f.ListViewDrift.Items(i).Checked = True
                   Next
               End Sub)
        For Each name As String In {"ld1", "ld1b"}
            If name = "ld1b" Then SaveAndOpen(f, "ld1b.xpar")
            Dim asc As String = Path.Combine(dir, name & ".asc")
            Krige(f, asc)
            Assert.All({"_LD.txt", "_PD.txt", "_IRP.txt"}, Sub(w) Assert.True(File.Exists(Path.Combine(dir, name & w)), name & w))
            Assert.Equal(100 + 0.01 * X(5) + Math.Sin(5), Nodes(asc)(Lat(5, 0), Lat(5, 1)), 6)
        Next
        ' a new project made after it starts with none of these drift terms
        f = NewProject("ld2", ".xpar", Enumerable.Range(0, 15).Select(Function(k) Row(k, 100.0 + k)))
        Krige(f, Path.Combine(dir, "ld2.asc"))
        Assert.Equal(105.0, Nodes(Path.Combine(dir, "ld2.asc"))(Lat(5, 0), Lat(5, 1)), 6)
    End Sub

    ' Cross-validation (koption 1) opens dlg_cross with an estimate and error per datum; under
    ' a linear drift the leave-one-out estimate of a linear field is exact. OK loads them into the sheet,
    ' each on its own datum also after the grid is sorted, and keeps the column picks, so the next
    ' run kriges the grid.
    <Fact>
    Public Sub CrossValidationShowsEstimateAndErrorPerDatum()
        Dim h = Function(xx As Double, yy As Double) 10 + 0.02 * xx - 0.01 * yy
        Dim f = NewProject("cv1", ".xpar", Enumerable.Range(0, 15).Select(Function(k) Row(k, h(X(k), Y(k)))))
        UI.Run(Sub()
                   f.idrif1_box.Text = "1" : f.idrif2_box.Text = "1"
                   f.cb_koption.SelectedIndex = 1
               End Sub)
        Dim rows As New List(Of Double())
        UI.Answer("dlg_cross", Sub(dlg)
                                   Dim c = CType(dlg, dlg_cross)
                                   For Each r As DataGridViewRow In c.DGV_excel.Rows
                                       If Not r.IsNewRow Then rows.Add({CDbl(r.Cells(1).Value), CDbl(r.Cells(2).Value), CDbl(r.Cells(3).Value), CDbl(r.Cells(5).Value), CDbl(r.Cells(7).Value)})
                                   Next
                                   c.DGV_excel.Sort(c.DGV_excel.Columns(3), System.ComponentModel.ListSortDirection.Descending)
                                   c.cb_addshape.Checked = False : c.cb_load.Checked = True
                                   c.OK_Button.PerformClick()
                               End Sub)
        UI.Run(Sub() f.btn_krig.PerformClick())
        Assert.Equal(15, rows.Count)
        For k As Integer = 0 To 14
            Assert.Equal(X(k), rows(k)(0)) : Assert.Equal(Y(k), rows(k)(1))
            Assert.Equal(h(X(k), Y(k)), rows(k)(3), 6)
            Assert.Equal(0.0, rows(k)(4), 6)
        Next
        Dim est As Integer = Enumerable.Range(0, mPublics.marray.GetUpperBound(0) + 1).First(Function(i) "Estimate".Equals(mPublics.marray(i, 0)))
        Assert.Equal(h(X(3), Y(3)), CDbl(mPublics.marray(est, 4)), 6)
        Assert.Equal(h(X(1), Y(1)), CDbl(mPublics.marray(est, 2)), 6)
        UI.Run(Sub() f.cb_koption.SelectedIndex = 0)
        Krige(f, Path.Combine(dir, "cv1.asc"))
        Assert.Equal(h(1000, 2000), Nodes(Path.Combine(dir, "cv1.asc"))(0, 0), 6)
    End Sub

    ' A multi-event (.xpars) project with two events writes one grid per event (each
    ' honouring its own data) and the kriging log; the run summary shows in pnl_info and saves.
    <Fact>
    Public Sub MultiEventRunWritesGridPerEventAndSummary()
        Dim h = Function(k As Integer, ev As Integer) 80 + 2 * Math.Cos(k) + 5 * ev
        Dim rows = Enumerable.Range(0, 30).Select(Function(i) Row(i Mod 15, h(i Mod 15, i \ 15)) & "," & If(i < 15, "2020-01-15", "2020-06-15"))
        Dim f = NewProject("st1", ".xpars", rows)
        UI.Run(Sub()
                   Assert.True(mPublics.stochastic)
                   f.cb_overwrite.Checked = True : f.cb_add2Map.Checked = True
               End Sub)
        ' frmEvOpt shows while its Load still fills the events; pick them once the list is complete
        UI.Answer("frmEvOpt", Sub(ev)
                                  Dim e = CType(ev, frmEvOpt)
                                  WhenReady(Function() Not e.DGV_grdfiles.AllowUserToAddRows,
                                            Sub()
                                                For Each r As DataGridViewRow In e.DGV_grdfiles.Rows
                                                    r.Selected = r.Cells(0).Value IsNot Nothing
                                                Next
                                                e.btn_OK.PerformClick()
                                            End Sub)
                              End Sub)
        UI.Run(Sub() f.btn_krig.PerformClick())
        Dim layers = LayerFiles()
        Dim events() As String = {"15-Jan-2020", "15-Jun-2020"}
        For ev As Integer = 0 To 1
            Dim asc As String = Path.Combine(dir, "st1_" & events(ev) & ".asc")
            Assert.Contains(asc, layers)
            Dim g = Nodes(asc)
            For k As Integer = 0 To 14
                Assert.Equal(h(k, ev), g(Lat(k, 0), Lat(k, 1)), 6)
            Next
        Next
        Assert.Contains("Kriging Ended Successfully", File.ReadAllText(Path.Combine(dir, "st1_kriginglog.txt")))

        ' run summary
        Dim log As String = Path.Combine(dir, "summary.txt")
        UI.Run(Sub()
                   f.KrigingSuToolStripMenuItem.PerformClick()
                   Assert.Equal("pnl_info", LCase(f.PM_Tabs.SelectedPanel.Name))
                   Assert.Contains("st1_15-Jun-2020.asc created successfully", f.RTB_summry.Text)
               End Sub)
        UI.Answer("DialogForm", ChooseFile(log))
        UI.Run(Sub() f.btn_savelog.PerformClick())
        Assert.Contains("Total Number of Events selected: 2", File.ReadAllText(log))
    End Sub

    ' Two wells at one place stop the run with the code's message and no grid; with the double
    ' unticked the run kriges the data left (and only those); a datum on a drift well stops it again.
    <Fact>
    Public Sub ColocatedDataGiveMessageNotGrid()
        Dim rows = Enumerable.Range(0, 15).Select(Function(k) Row(k, 100 + k)).ToList()
        rows.Add(Row(4, 99))
        Dim f = NewProject("co1", ".xpar", rows)
        Dim asc As String = Path.Combine(dir, "co1.asc")
        Dim box = AnswerText()
        UI.Run(Sub() f.btn_krig.PerformClick())
        Assert.Contains("Colocated data found at X = " & X(4), String.Join(" ", box))
        Assert.False(File.Exists(asc))

        UI.Run(Sub() f.DGV_excel.Rows(15).Cells(0).Value = False)
        Krige(f, asc)
        Assert.Equal(104.0, Nodes(asc)(Lat(4, 0), Lat(4, 1)), 6)
        File.Delete(asc)
        Dim n As Integer = LayerFiles().Count

        UI.Run(Sub()
                   mPublics.weldriftdata = OneWell(X(2), Y(2))
                   f.idrif10_box.Text = "1"
               End Sub)
        box = AnswerText()
        UI.Run(Sub() f.btn_krig.PerformClick())
        Assert.Contains("drift well PW1", String.Join(" ", box))
        Assert.False(File.Exists(asc))
        Assert.Equal(n, LayerFiles().Count)
    End Sub
End Class
