Public Class StartTests
    ' The host loads the plug-in, its menu opens the main window, and every panel can be selected.
    <Fact>
    Public Sub MenuOpensMainWindowWithEveryPanel()
        Dim f As KT3D_H2O.frmKT3D = Host.Open()
        Assert.NotNull(f)
        UI.Run(Sub()
                   Assert.True(f.Visible)
                   For Each tab As String In {"pnl_grid", "pnl_var", "pnl_drift", "pnl_partrack", "pnl_st", "pnl_opt", "pnl_info"}
                       f.click_tab(tab)
                       Assert.Equal(tab, LCase(f.PM_Tabs.SelectedPanel.Name))
                   Next
               End Sub)
    End Sub

    ' The data sheet (open after File > New, on the Grid panel) follows the panel: the particle
    ' table with the Tracking panel, the data table again with the Grid panel.
    <Fact>
    Public Sub DataSheetFollowsPanel()
        Dim f As KT3D_H2O.frmKT3D = Host.FileNew("sheet")
        UI.Run(Sub()
                   Assert.True(KT3D_H2O.showdata)
                   For Each p In {Tuple.Create("pnl_partrack", "pnl_PT", CBool(KT3D_H2O.pheader_exists)), Tuple.Create("pnl_grid", "pnl_kt3D_data", KT3D_H2O.header_exists)}
                       f.click_tab(p.Item1)
                       Assert.Equal(p.Item2, f.PM1.SelectedPanel.Name)
                       Assert.Equal(p.Item3, f.rb_header.Checked)
                   Next
               End Sub)
    End Sub
End Class

Public Class StartLayerTests
    ' A shapefile added to the host is listed, reaches LayersAdded and lands in the start-location list.
    <Fact>
    Public Sub AddedShapefileReachesThePlugin()
        Dim f As KT3D_H2O.frmKT3D = Host.Open()
        Dim d As String = Host.NewFolder("layers")
        Dim sf As New MapWinGIS.Shapefile
        Assert.True(sf.CreateNew(Path.Combine(d, "pts.shp"), MapWinGIS.ShpfileType.SHP_POINT))
        Dim shp As New MapWinGIS.Shape
        shp.Create(MapWinGIS.ShpfileType.SHP_POINT)
        shp.InsertPoint(New MapWinGIS.Point With {.x = 1, .y = 2}, 0)
        sf.EditInsertShape(shp, 0)
        sf.StopEditingShapes(True, True)
        sf.Close()
        UI.Run(Sub()
                   Host.Main.Layers.Add(Path.Combine(d, "pts.shp"))
                   Assert.Contains(f.startlocfl_box.Items.Cast(Of Object), Function(o) o.ToString().EndsWith("pts.shp"))
               End Sub)
    End Sub
End Class

Public Class ResourceTests
    ' The forms whose designers read images from their resources open, and the tool-strip pickers open from their buttons.
    <Fact>
    Public Sub FormsLoadTheirResourcesAndPickersOpen()
        Dim f As KT3D_H2O.frmKT3D = Host.Open()
        UI.Run(Sub()
                   For Each t As Type In GetType(KT3D_H2O.frmKT3D).Assembly.GetTypes().Where(Function(x) GetType(Form).IsAssignableFrom(x) AndAlso x.GetConstructor(Type.EmptyTypes) IsNot Nothing)
                       If t Is GetType(KT3D_H2O.frmKT3D) OrElse t.Name = "ContextMenuForm" Then Continue For
                       Dim frm As Form = CType(Activator.CreateInstance(t), Form)
                       frm.Dispose()
                   Next
                   For Each b As ToolStripItem In {CType(f.LineStyleButton1, ToolStripItem), f.LineWidthButton1, f.PointStyleButton1}
                       b.PerformClick()
                       Assert.Contains(Application.OpenForms.Cast(Of Form), Function(o) o.GetType().Name = "ContextMenuForm" AndAlso o.Visible)
                       For Each o As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "ContextMenuForm").ToList()
                           o.Hide()
                       Next
                   Next
               End Sub)
    End Sub
End Class
