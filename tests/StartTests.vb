Public Class StartTests
    ' J01, J02: the host loads the plug-in, its menu opens the main window, and every panel can be selected.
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
End Class
