Imports System.Xml

''' <summary>Steps the project, data and drift tests share: press a dialog's button, load a data file.</summary>
Friend Module ProjSteps
    ''' <summary>UI thread: once the dialog key is up with its table filled (its Load reads the file
    ''' first), clicks its button named button.</summary>
    Public Sub PressWhenFilled(ByVal key As String, ByVal button As String)
        WhenOpen(key, Sub(d)
                          If AllControls(d).OfType(Of DataGridView).Any(Function(g) g.Rows.Count > 1) Then
                              Press(d, button)
                          Else
                              PressWhenFilled(key, button)
                          End If
                      End Sub)
    End Sub

    ''' <summary>Clicks menu; the drift dialog dlg opens its "Select Data File." picker, which gets data,
    ''' then OK is pressed on the filled table.</summary>
    Public Sub RunDialog(ByVal menu As ToolStripItem, ByVal dlg As String, ByVal data As String)
        UI.Answer("Select Data File", ChooseFile(data, Sub() PressWhenFilled(dlg, "OK_Button")))
        UI.Run(Sub() menu.PerformClick())
    End Sub

    ''' <summary>File > Save as name (in the project's folder), then File > Open of that file.</summary>
    Public Sub SaveAndOpen(ByVal f As KT3D_H2O.frmKT3D, ByVal name As String)
        Dim p As String = Path.Combine(Host.Folder, name)
        UI.Answer("DialogForm", ChooseFile(p))
        UI.Run(Sub() f.mnu_Save.PerformClick())
        UI.Answer("Select the PARAMETER File", ChooseFile(p))
        UI.Run(Sub() f.mnu_Open.PerformClick())
    End Sub

    ''' <summary>Clicks the button named name on form f.</summary>
    Public Sub Press(ByVal f As Form, ByVal name As String)
        CType(f.Controls.Find(name, True)(0), Button).PerformClick()
    End Sub

    ''' <summary>Writes a text file in the current folder and returns its full path.</summary>
    Public Function WriteFile(ByVal name As String, ByVal ParamArray lines() As String) As String
        File.WriteAllLines(name, lines)
        Return Path.GetFullPath(name)
    End Function

    ''' <summary>Loads the data file p through the data button (File dialog answered).</summary>
    Public Sub LoadData(ByVal f As KT3D_H2O.frmKT3D, ByVal p As String)
        UI.Answer("Select Data File", ChooseFile(p))
        UI.Run(Sub() f.btn_datafl.PerformClick())
    End Sub

    Public Function XmlAttr(ByVal file As String, ByVal xpath As String, ByVal attr As String) As String
        Dim x As New XmlDocument
        x.Load(file)
        Return x.SelectSingleNode(xpath).Attributes(attr).Value
    End Function
End Module

Public Class ProjectTests
    ' File > New writes the single-event project file and names its data and output files; a
    ' second New with a refused name (oops.txt) leaves the open project's names as they were.
    <Fact>
    Public Sub NewProjectWritesXpar()
        Dim f = FileNew("j03")
        Dim x As New XmlDocument
        x.Load("j03.xpar")
        Assert.Equal(KT3D_H2O.fltype.KT3D_parfile, x.SelectSingleNode("/KT3D_H2O/FileProperties/FileType").InnerText)
        Assert.False(KT3D_H2O.stochastic)
        Assert.Equal("j03.in", KT3D_H2O.datafl)
        Assert.Equal("j03.out", KT3D_H2O.outfl)
        UI.Run(Sub() Assert.Contains("j03", f.lbl_kt3d.Text))
        Dim box = AnswerText()
        UI.Answer("Enter name of KT3D Parameter File", ChooseFile(Path.GetFullPath("oops.txt")))
        UI.Run(Sub() f.mnu_New.PerformClick())
        Assert.Equal({"Bad File extension"}, box)
        Assert.Equal({Path.GetFullPath("j03.xpar"), Path.GetFullPath("j03.par")}, {KT3D_H2O.xparfile, KT3D_H2O.parfile})
    End Sub

    ' File > Open reads a project back into the globals and the form; Min and Max data as
    ' saved (3 and 6), not the number of data rows (7). A multi-event project whose data have no
    ' header row keeps all its points.
    <Fact>
    Public Sub OpenProjectFillsForm()
        Dim f = FileNew("j04")
        LoadData(f, WriteFile("d.txt", {"X,Y,Head,Name"}.Concat(Enumerable.Range(1, 7).Select(Function(i) i & "," & 2 * i & ",1,W" & i)).ToArray()))
        UI.Run(Sub()
                   f.ndmin_box.Text = "3"
                   f.ndmax_box.Text = "6"
               End Sub)
        UI.Answer("DialogForm", ChooseFile(Path.GetFullPath("j04b.xpar")))
        UI.Run(Sub() f.mnu_Save.PerformClick())
        Dim x As New XmlDocument
        x.Load("j04b.xpar")
        x.SelectSingleNode("//X_Grid_Def").Attributes("nx").Value = "33"
        x.Save("j04b.xpar")
        UI.Run(Sub() f.nx_box.Text = "5")
        UI.Answer("Select the PARAMETER File", ChooseFile(Path.GetFullPath("j04b.xpar")))
        UI.Run(Sub() f.mnu_Open.PerformClick())
        Assert.Equal({33, 3, 6}, {KT3D_H2O.nx, KT3D_H2O.ndmin, KT3D_H2O.ndmax})
        UI.Run(Sub() Assert.Equal({"33", "3", "6"}, {f.nx_box.Text, f.ndmin_box.Text, f.ndmax_box.Text}))
        Assert.EndsWith("j04b.par", KT3D_H2O.parfile)

        Dim g = NewHeadProject("j04c", ".xpars", {"100,100,100.2,A", "900,100,99.4,B"}, False)
        SaveAndOpen(g, "j04d.xpars")
        Assert.Equal(4, KT3D_H2O.marray.GetUpperBound(1))
    End Sub

    ' File > Save as .xpars switches to the multi-event mode and writes the edited boxes.
    <Fact>
    Public Sub SaveAsXparsWritesBoxes()
        Dim f = FileNew("j05")
        UI.Run(Sub() f.nx_box.Text = "40")
        UI.Answer("DialogForm", ChooseFile(Path.GetFullPath("j05b.xpars")))
        UI.Run(Sub() f.mnu_Save.PerformClick())
        Assert.True(KT3D_H2O.stochastic)
        Assert.Equal("40", XmlAttr("j05b.xpars", "//X_Grid_Def", "nx"))
    End Sub

    ' Closing asks to save; Cancel keeps the window open, Exit with No asks once and closes it.
    <Fact>
    Public Sub CloseAsksToSave()
        Dim f = FileNew("j06")
        Dim seen = AnswerText(DialogResult.Cancel)
        UI.Run(Sub() f.Close())
        Assert.Contains("Do you want to save parameter file", String.Join(" ", seen))
        UI.Run(Sub() Assert.False(f.IsDisposed))
        Dim first = UI.AnswerBox(DialogResult.No)
        Dim second = UI.AnswerBox(DialogResult.No)
        UI.Run(Sub() f.ExitToolStripMenuItem.PerformClick())
        Assert.Equal(1, first.Count + second.Count)
        UI.Run(Sub() Assert.True(f.IsDisposed))
        UI.Run(Sub() MsgBox("spent"))   ' takes the second answer that was not needed
    End Sub

    ' Import settings from a grid's .xasc sidecar (written by the code's own writer).
    <Fact>
    Public Sub ImportXascSidecar()
        Dim f = FileNew("j07")
        KT3D_H2O.nx = 27
        KT3D_H2O.XmlProjectFile.CreateXMLPar("", KT3D_H2O.parfile, "grid", "grid.asc", KT3D_H2O.fltype.KT3D_ASCII_grid)
        KT3D_H2O.nx = 5
        UI.Run(Sub() f.nx_box.Text = "5")
        UI.Answer("Select XML Data File", ChooseFile(Path.GetFullPath("grid.xasc")))
        UI.Run(Sub() f.XMLDataToolStripMenuItem.PerformClick())
        UI.Run(Sub() Assert.Equal("27", f.nx_box.Text))
    End Sub

    ' With "refresh" ticked, a click on a grid layer in the legend refills the form from its .xasc.
    <Fact>
    Public Sub LegendClickRefreshesFromGridLayer()
        Dim f = FileNew("j08")
        KT3D_H2O.nx = 19
        KT3D_H2O.XmlProjectFile.CreateXMLPar("", KT3D_H2O.parfile, "g8", "g8.asc", KT3D_H2O.fltype.KT3D_ASCII_grid)
        KT3D_H2O.nx = 5
        WriteFile("g8.asc", "ncols 2", "nrows 2", "xllcorner 0", "yllcorner 0", "cellsize 10", "NODATA_value -9999", "1 2", "3 4")
        UI.Run(Sub()
                   f.nx_box.Text = "5"
                   f.cb_refresh.Checked = True
                   Dim lyr = Host.Main.Layers.Add(Path.GetFullPath("g8.asc"))
                   Host.Main.Plugin.LegendMouseDown(lyr.Handle, 1, Nothing, False)
                   f.cb_refresh.Checked = False
                   Assert.Equal("19", f.nx_box.Text)
               End Sub)
    End Sub

    ' .in, .txt and point .shp data files each fill the data array and the data sheet.
    <Fact>
    Public Sub LoadDataFiles()
        Dim f = FileNew("j09")
        LoadData(f, WriteFile("d.in", "wells", "3", "X", "Y", "Head", "10 20 5.5", "30 40 6.5"))
        Assert.Equal(2, KT3D_H2O.lrow)
        Assert.Equal(6.5, CDbl(KT3D_H2O.marray(3, 2)))
        UI.Run(Sub() Assert.Equal("6.5", CStr(f.DGV_excel.Rows(1).Cells(3).Value)))
        LoadData(f, WriteFile("d.txt", "X,Y,Head,Name", "1,2,3,A", "4,5,6,B", "7,8,9,C"))
        Assert.Equal(3, KT3D_H2O.lrow)
        Assert.Equal("C", CStr(KT3D_H2O.marray(4, 3)))
        UI.Run(Sub() Assert.Equal("9", CStr(f.DGV_excel.Rows(2).Cells(3).Value)))
        Dim shp As Object = Activator.CreateInstance(Type.GetType("MapWinGIS.Shapefile, MapWinGIS"))
        shp.CreateNew(Path.GetFullPath("pts.shp"), 1)   ' SHP_POINT
        For i As Integer = 0 To 1
            Dim s As Object = Activator.CreateInstance(Type.GetType("MapWinGIS.Shape, MapWinGIS"))
            s.Create(1)
            Dim p As Object = Activator.CreateInstance(Type.GetType("MapWinGIS.Point, MapWinGIS"))
            p.x = 100 + i : p.y = 200 + i
            s.InsertPoint(p, 0)
            shp.EditInsertShape(s, i)
        Next
        shp.StopEditingShapes(True, True)
        shp.Close()
        LoadData(f, Path.GetFullPath("pts.shp"))
        Assert.Equal(2, KT3D_H2O.lrow)
        Assert.Equal(201.0, CDbl(KT3D_H2O.marray(2, 2)))
        UI.Run(Sub() Assert.Equal("201", CStr(f.DGV_excel.Rows(1).Cells(2).Value)))
    End Sub

    ' A non-numeric grid box gets the code's message; the grid boxes keep each other consistent;
    ' "Update grid" with no data leaves them as they are.
    <Fact>
    Public Sub GridBoxesValidateAndAgree()
        Dim f = FileNew("j10")
        UI.Run(Sub()
                   f.Activate()
                   f.click_tab("pnl_grid")
                   f.tb_xmn.Text = "0"
                   f.tb_xmx.Text = "abc"
                   f.ValidateChildren()
                   Assert.Equal("Entered value must be a number", f.ErrorProvider1.GetError(f.tb_xmx))
                   f.tb_xmx.Text = "1000"
                   f.nx_box.Focus()
                   f.nx_box.Text = "11"
                   Assert.Equal("100", f.tb_xsiz.Text)
                   f.tb_xsiz.Focus()
                   f.tb_xsiz.Text = "50"
                   Assert.Equal("21", f.nx_box.Text)
                   f.btn_updgrd.PerformClick()
                   Assert.Equal({"0", "1000", "50"}, {f.tb_xmn.Text, f.tb_xmx.Text, f.tb_xsiz.Text})
               End Sub)
    End Sub

    ' Multi-event project: new variable data from a text file are appended to the data array.
    <Fact>
    Public Sub AppendVariableData()
        Dim f = FileNew("j11.xpars")
        LoadData(f, WriteFile("d.txt", "X,Y,Head,Name,Event", "1,2,3,A,2020-01-15", "4,5,6,B,2020-01-15"))
        Dim add = WriteFile("add.txt", "X,Y,Head,Name,Event", "1,2,7,A,2020-02-15")
        UI.Answer("Select Data File", ChooseFile(add, Sub() PressWhenFilled("dlg_Append_st", "OK_Button")))
        UI.Run(Sub() f.tsm_NewVariableData.PerformClick())
        Assert.Equal(3, KT3D_H2O.marray.GetUpperBound(1))
        Assert.Equal(7.0, CDbl(KT3D_H2O.marray(3, 3)))
        Assert.Equal(#2/15/2020#, CDate(KT3D_H2O.marray(5, 3)))
    End Sub

    ' The event selector returns the events picked in its list.
    <Fact>
    Public Sub EventSelectorReturnsSelection()
        Dim f = FileNew("j49.xpars")
        LoadData(f, WriteFile("d.txt", "X,Y,Head,Name,Event", "1,2,3,A,2020-01-15", "4,5,6,B,2020-02-15", "7,8,9,C,2020-03-15"))
        KT3D_H2O.m_event_type = KT3D_H2O.event_type.Kriging
        KT3D_H2O.Find_events(KT3D_H2O.tot_num_event, KT3D_H2O.m_events, 5)
        Assert.Equal(3, KT3D_H2O.tot_num_event)
        Dim pick As Action(Of Form) = Nothing
        pick = Sub(d)   ' the list is filled with DoEvents inside Load: wait till it is complete
                   Dim g As DataGridView = d.Controls.Find("DGV_grdfiles", True)(0)
                   If g.AllowUserToAddRows Then WhenOpen("frmEvOpt", pick) : Return
                   g.ClearSelection()
                   g.Rows(1).Selected = True
                   Press(d, "btn_OK")
               End Sub
        UI.Run(Sub() WhenOpen("frmEvOpt", pick))
        Dim ok As Boolean
        UI.Run(Sub() ok = KT3D_H2O.event_selector(KT3D_H2O.selected_events, KT3D_H2O.tot_num_event, KT3D_H2O.m_events, KT3D_H2O.num_selected_events, KT3D_H2O.breaktimes, KT3D_H2O.maxtime))
        Assert.True(ok)
        Assert.Equal(1, KT3D_H2O.num_selected_events)
        Assert.Equal(CStr(KT3D_H2O.m_events(1)), CStr(KT3D_H2O.selected_events(1)))
        Assert.Equal(#2/15/2020#, CDate(KT3D_H2O.selected_events(1)))
    End Sub

    ' Help > About opens frmIntro with the version.
    <Fact>
    Public Sub AboutShowsVersion()
        Dim f = Host.Open()
        UI.Run(Sub()
                   f.AboutToolStripMenuItem.PerformClick()
                   Dim about = Application.OpenForms.OfType(Of KT3D_H2O.frmIntro).Single()
                   Assert.Contains("Version", about.lbl_version.Text)
                   about.Close()
               End Sub)
    End Sub

    ' "Variogram Analysis..." opens frmVar: experimental variogram from gamvdll, model from
    ' vmodel; OK brings the edited model back to the variogram panel.
    <Fact>
    Public Sub VariogramFormRunsAndAppliesModel()
        Dim f = FileNew("j51")
        LoadData(f, WriteFile("d.txt", "X,Y,Head", "0,0,1", "10,0,2", "20,0,3", "0,10,2", "10,10,3", "20,10,4", "0,20,3", "10,20,4", "20,20,5"))
        ' frmVar shows while its Load (which lets events run) still runs the model: answer once it has
        UI.Answer("frmVar", Sub(v) WhenReady(Function() File.Exists("modelv.out"),
                                             Sub()
                                                 Assert.True(File.Exists("gamv.out"))
                                                 v.Controls.Find("cc_box", True)(0).Text = "2.5"
                                                 Press(v, "btn_OK")
                                             End Sub))
        UI.Run(Sub()
                   f.click_tab("pnl_var")
                   f.btn_EditVar.PerformClick()
               End Sub)
        Assert.Equal("2.5", CStr(KT3D_H2O.m_cc))
        UI.Run(Sub() Assert.Equal("2.5", f.tb_cc.Text))
    End Sub
End Class
