Public Class DriftTests
    ' Well drift from a text file: table filled, weldriftdata set, <project>_WD.txt written.
    <Fact>
    Public Sub WellDriftWritesWD()
        Dim f = FileNew("j14")
        KT3D_H2O.weldriftdata = Nothing
        RunDialog(f.mnu_2wd, "dlg_2DWellDrift", WriteFile("w.txt", "X,Y,Q,Name,Drift,Type", "100,200,50,W1,1,R", "300,400,60,W2,1,N"))
        Assert.Equal(300.0, CDbl(KT3D_H2O.weldriftdata(1, 1)))
        Assert.Equal("W2", CStr(KT3D_H2O.weldriftdata(7, 1)))
        Assert.Equal("R", CStr(KT3D_H2O.weldriftdata(6, 0)))
        UI.Run(Sub() Assert.Equal("j14_WD.txt", f.q2dfile_box.Text))
        Dim lines = File.ReadAllLines(KT3D_H2O.q2dfile)
        Assert.Equal("2", lines(0).Trim())
        Assert.StartsWith("300", lines(2).Trim())
    End Sub

    ' Well drift, append entry: "new well drift data" with no wells yet shows the dialog once.
    <Fact>
    Public Sub NewWellDriftSetAsksOnce()
        Dim f = FileNew("j14b")
        KT3D_H2O.weldriftdata = Nothing
        RunDialog(f.tsm_NewWellDriftData, "dlg_2DWellDrift", WriteFile("w.txt", "X,Y,Q,Name,Drift,Type", "100,200,50,W1,1,R"))
        Assert.Equal(0, KT3D_H2O.weldriftdata.GetUpperBound(1))
        Assert.True(File.Exists("j14b_WD.txt"))
    End Sub

    ' Line-sink drift: two points of one line; the run writes <project>_LD.txt from the table.
    <Fact>
    Public Sub LineDriftFillsTable()
        Dim f = FileNew("j15")
        KT3D_H2O.Linedriftdata = Nothing
        RunDialog(f.mnu_2dl, "dlg_2dLineDrift", WriteFile("l.txt", "X,Y,LineID,Drift,Head", "0,0,L1,1,10", "100,0,L1,1,12"))
        Assert.Equal(12.0, CDbl(KT3D_H2O.Linedriftdata(5, 1)))
        Assert.EndsWith("j15_LD.txt", KT3D_H2O.ls2dfile)
        Assert.True(KT3D_H2O.write_LineDriftN(KT3D_H2O.ls2dfile, KT3D_H2O.Linedriftdata))
        Assert.Equal("1", File.ReadAllLines(KT3D_H2O.ls2dfile)(0).Trim())
    End Sub

    ' Circular pond drift: table filled, p2dfile named <project>_PD.txt and written by the run's writer.
    <Fact>
    Public Sub PondDriftFillsTable()
        Dim f = FileNew("j16")
        KT3D_H2O.Ponddriftdata = Nothing
        RunDialog(f.mnu_2dp, "dlg_2DPond", WriteFile("p.txt", "X,Y,PondID,Drift,Strength,Radius", "50,60,P1,1,0.5,10", "150,160,P2,1,0.7,20"))
        Assert.Equal(20.0, CDbl(KT3D_H2O.Ponddriftdata(6, 1)))
        Assert.Equal("j16_PD.txt", KT3D_H2O.p2dfile)
        Assert.True(KT3D_H2O.write_ponddrift(KT3D_H2O.p2dfile, KT3D_H2O.Ponddriftdata))
        Assert.Equal("2", File.ReadAllLines(KT3D_H2O.p2dfile)(0).Trim())
    End Sub

    ' Irregular pond drift: one pond outline of three points, <project>_IRRP.txt.
    <Fact>
    Public Sub IrregularPondDriftFillsTable()
        Dim f = FileNew("j17")
        KT3D_H2O.IRRPonddriftdata = Nothing
        RunDialog(f.mnu_IRRP, "dlg_IRRPondDrift", WriteFile("i.txt", "X,Y,PondID,Drift,Strength", "0,0,P1,1,0.5", "10,0,P1,1,0.5", "10,10,P1,1,0.5"))
        Assert.Equal(10.0, CDbl(KT3D_H2O.IRRPonddriftdata(2, 2)))
        Assert.EndsWith("j17_IRRP.txt", KT3D_H2O.IRRpfile)
        Assert.True(KT3D_H2O.write_IRRponddrift(KT3D_H2O.IRRpfile, KT3D_H2O.IRRPonddriftdata))
        Assert.Equal("1", File.ReadAllLines(KT3D_H2O.IRRpfile)(0).Trim())
    End Sub

    ' Theis "ADD" wells: the table fills theiswelldata, a negative rate is an extraction well.
    <Fact>
    Public Sub TheisWellsFillData()
        Dim f = FileNew("j18")
        KT3D_H2O.theiswelldata = Nothing
        RunDialog(f.TheisWellsToolStripMenuItem, "dlg_Theis", WriteFile("t.txt", "X,Y,Q,Name,Type", "500,600,-250,T1,N", "700,800,100,T2,N"))
        Assert.Equal(700.0, CDbl(KT3D_H2O.theiswelldata(1, 1)))
        Assert.Equal("Extraction", CStr(KT3D_H2O.theiswelldata(6, 0)))
        Assert.Equal("Injection", CStr(KT3D_H2O.theiswelldata(6, 1)))
    End Sub
End Class
