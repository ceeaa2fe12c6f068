' Runs one particle-tracking job for a grid file. It writes the particle input file, runs
' track_tread on a separate thread, and meanwhile polls shared mPublics state on the UI thread for
' progress and for the outcome. It then writes the results as a shapefile. For start-location mode
' 3 it also writes a capture grid whose cell codes are remapped. mPublics.test carries the
' outcome: 0 while running, 1 for cancel, 2 for an error described in mPublics.msg. The arrays the
' thread uses must be sized before it starts, and the current directory must be set before the
' relative file names are used.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports MapWindow
Imports MapWinGIS
Imports MapWindow.Interfaces

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after tracking ends without cancel or error and the outputs are written.
    ''' eventname and active_eventNum only affect the stochastic TT_parttrack file names and the
    ''' status text. The shapefile path is left in the pt_shapefile field, while the capture grid
    ''' path stays local.
    ''' </summary>
    Public Function run_track_file(ByVal gridfile As String, _
        Optional ByVal eventname As String = "", _
        Optional ByVal active_eventNum As Integer = 1) As Boolean
        ' Progress restarts at zero for this run, and the polling loop below shows estperc as the
        ' count done out of totpart.
        mPublics.estperc = 0
        ' Working copies are taken before update_par. The add-well option can then force
        ' temp_idrif10 to 1 without changing mPublics.idrif10.
        temp_idrif10 = mPublics.idrif10
        temp_idrif11 = mPublics.idrif11
        temp_idrif12 = mPublics.idrif12
        update_par()

        ' Outputs go to the folder of the parameter file, not the folder of the grid. Setting the
        ' current directory here matters because "Capture.asc" and the .mwleg legend are later
        ' opened by relative name.
        mPublics.defaultpath = IO.Path.GetDirectoryName(mPublics.xparfile) & "\"
        Directory.SetCurrentDirectory(mPublics.defaultpath)
        Dim path_base As String = IO.Path.GetFileNameWithoutExtension(gridfile)
        ptrack_out = ptrack_out_box.Text
        If cb_addWell.Checked = True And mPublics.idrifa > 0 Then
            temp_idrif10 = 1
        End If
        Dim expfil As String
        ' Example with path_base "site" and eventname "E1": stochastic TT_parttrack gives
        ' site_E1_capture.asc and site_E1.shp. Stochastic ME_parttrack gives site_capture.asc and
        ' site_PT.shp. Any other case uses site_capture.asc and builds the shapefile name through
        ' AppendExt.
        If mPublics.stochastic = True And mPublics.m_event_type = mPublics.event_type.TT_parttrack Then
            expfil = mPublics.defaultpath & path_base & "_" + eventname + "_capture.asc"
            pt_shapefile = mPublics.defaultpath & path_base & "_" + eventname + ".shp"
        ElseIf mPublics.stochastic = True And mPublics.m_event_type = mPublics.event_type.ME_parttrack Then
            expfil = mPublics.defaultpath & path_base & "_capture.asc"
            pt_shapefile = mPublics.defaultpath & path_base & "_PT.shp"
        Else
            expfil = mPublics.defaultpath & path_base & "_capture.asc"
            pt_shapefile = mPublics.defaultpath & path_base
            pt_shapefile = AppendExt(pt_shapefile, "_PT.shp")
        End If
        ' For an xparfile named run.xml this gives "run_PT.in", a relative name resolved in the
        ' folder set above. startloc is the same name and is what CreatePT_IN2 writes to.
        ptrack_in = Path.GetFileNameWithoutExtension(mPublics.xparfile) & "_PT.in"
        startloc = ptrack_in
        mPublics.defaultpath = Path.GetDirectoryName(mPublics.xparfile) & "\"
        Directory.SetCurrentDirectory(mPublics.defaultpath)
        Try
            ' Index 3 takes the Else branch, which also produces the remapped capture grid. Every
            ' other index produces only the shapefile.
            If cb_partloc_type.SelectedIndex <> 3 Then
                ' Index 1 first builds custom start locations into np and temparray, then passes
                ' fixed columns 0 and 1. The other indices pass prow and parray with one-based
                ' column choices from the combos, so SelectedIndex 0 becomes column 1.
                If cb_partloc_type.SelectedIndex = 1 Then
                    create_custom_start_loc(np, temparray)
                    If CreatePT_IN2(startloc, np, temparray, 0, 1, gridfile, mPublics.totpart, mPublics.nrx, mPublics.nry) Then
                        mPublics.m_summary = mPublics.m_summary & "Particle Input file created successfully." & vbCrLf
                    Else
                        mPublics.m_summary = mPublics.m_summary & "Error during creating Particle Input file." & vbCrLf
                        Return False
                    End If
                Else
                    If CreatePT_IN2(startloc, prow, parray, cb_xloc.SelectedIndex + 1, cb_yloc.SelectedIndex + 1, gridfile, mPublics.totpart, mPublics.nrx, mPublics.nry) Then
                        mPublics.m_summary = mPublics.m_summary & "Particle Input file created successfully." & vbCrLf
                    Else
                        mPublics.m_summary = mPublics.m_summary & "Error during creating Particle Input file." & vbCrLf
                        Return False
                    End If
                End If
                ' These shared arrays must exist at their final size before track_tread starts.
                ' Without shapes they are small 2 and 2x2 placeholders. With shapes they get
                ' totpart rows by nptp+1 columns, because VB upper bounds are inclusive: totpart
                ' 500 and nptp 100 gives 500 x 101. piRem is always nry by nrx.
                If cb_generateshapes.Checked = False Then
                    ReDim mPublics.Ip(1)
                    ReDim mPublics.xP(1, 1)
                    ReDim mPublics.yP(1, 1)
                    ReDim mPublics.tp(1, 1)
                    ReDim mPublics.piRem(mPublics.nry - 1, mPublics.nrx - 1)
                Else
                    ReDim mPublics.Ip(mPublics.totpart - 1)
                    ReDim mPublics.xP(mPublics.totpart - 1, mPublics.nptp)
                    ReDim mPublics.yP(mPublics.totpart - 1, mPublics.nptp)
                    ReDim mPublics.tp(mPublics.totpart - 1, mPublics.nptp)
                    ReDim mPublics.piRem(mPublics.nry - 1, mPublics.nrx - 1)
                End If

                ' IsBackground False makes this a foreground thread, so the process stays alive
                ' until it ends. The UI thread waits in the loop below rather than joining.
                m_tread = New System.Threading.Thread(AddressOf track_tread)
                m_tread.Name = "Tracking"
                m_tread.IsBackground = False
                m_tread.Start()
                busy = True
                do_cursor("s")
                Try
                    ' The loop keeps going while test is still 0 or the thread is alive. It
                    ' therefore ends only after the thread has stopped and test is nonzero. Each
                    ' pass sleeps about 1.1 s, alternates the status text between the tracking
                    ' count and the event line, and pumps messages so the form stays responsive.
                    While mPublics.test = 0 Or m_tread.IsAlive
                        System.Threading.Thread.Sleep(100)
                        do_stsbrtxt("Tracking...(" & mPublics.estperc & "/" & mPublics.totpart & ")" & "-(Press 'ESC' to cancel!!)")
                        ' Example: estperc 250 of totpart 1000 gives 25. If totpart is 0 the ratio
                        ' is NaN, CInt throws, and the Catch below handles it.
                        ReportProgress("", CInt((CDbl(mPublics.estperc) / CDbl(mPublics.totpart)) * 100), "")
                        Application.DoEvents()
                        System.Threading.Thread.Sleep(1000)
                        do_stsbrtxt("Kriging Event - " & eventname & " (" _
                                    & active_eventNum & "/" & mPublics.num_selected_events & ")")
                        Application.DoEvents()
                    End While
                    ' Only 1 (cancel) and 2 (error with mPublics.msg) stop here. Any other nonzero
                    ' test value falls through to writing outputs.
                    If mPublics.test = 1 Then
                        If m_tread.IsAlive Then
                            m_tread.Abort()
                        End If
                        busy = False
                        TSPBar1.Visible = False
                        do_stsbrtxt("Tracking Canceled")
                        mPublics.m_summary = mPublics.m_summary & "Tracking Canceled" & vbCrLf
                        TSPBar1.Visible = False
                        do_cursor("e")
                        Return False
                    ElseIf mPublics.test = 2 Then
                        MsgBox(mPublics.msg & vbCrLf & "Tracking Canceled", MsgBoxStyle.Critical, "ERROR")
                        mPublics.m_summary = mPublics.m_summary & "Tracking Canceled" & vbCrLf
                        do_stsbrtxt("Tracking Canceled")
                        do_cursor("e")
                        busy = False
                        TSPBar1.Visible = False
                        Return False
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message)
                    If m_tread.IsAlive Then
                        m_tread.Abort()
                    End If
                    busy = False
                    TSPBar1.Visible = False
                    do_cursor("e")
                    Return False
                End Try
                ' With overwrite checked, fileoverwrite must succeed. Otherwise filehandle_shp
                ' decides whether to proceed, and a False result is logged as canceled.
                If cb_overwrite.Checked = True Then
                    If fileoverwrite(pt_shapefile) = False Then
                        TSPBar1.Visible = False
                        ReportProgress("", 0, "")
                        busy = False
                        Application.DoEvents()
                        m_summary = m_summary & "Error Overwriting Existing File" & vbCrLf
                        Return False
                    End If
                Else
                    If Not filehandle_shp(pt_shapefile) Then
                        TSPBar1.Visible = False
                        ReportProgress("", 0, "")
                        busy = False
                        Application.DoEvents()
                        m_summary = m_summary & "Creating Shapefile Canceled" & vbCrLf
                        Return False
                    End If
                End If
                do_stsbrtxt("Generating Shape File")
                m_summary = m_summary & "Generating Shape File" & vbCrLf
                Application.DoEvents()
                ' In this branch the shapefile step is not conditioned on cb_generateshapes.
                ' create_shp receives whichever array sizes were chosen above.
                create_shp(pt_shapefile, er, xP, yP, tp, Ip, totpart)
                ' The shapefile is recorded as KT3D_parttrack_shape against the project file and
                ' xparfile.
                CreateXMLPar(g_MW.Project.FileName, xparfile, pt_shapefile, gridfile, fltype.KT3D_parttrack_shape)
                If cb_add2Map.Checked = True Then
                    mPublics.AddMap(pt_shapefile)
                    mPublics.do_groups(pt_shapefile, parfile)
                End If
            Else
                ' Mode 3 builds the input file the same way as the default modes, with prow,
                ' parray and the combo columns.
                If CreatePT_IN2(startloc, prow, parray, cb_xloc.SelectedIndex + 1, cb_yloc.SelectedIndex + 1, gridfile, mPublics.totpart, mPublics.nrx, mPublics.nry) Then
                    mPublics.m_summary = mPublics.m_summary & "Particle Input file created successfully." & vbCrLf
                Else
                    mPublics.m_summary = mPublics.m_summary & "Error during creating Particle Input file." & vbCrLf
                    Return False
                End If
                If cb_generateshapes.Checked = False Then
                    ReDim mPublics.Ip(1)
                    ReDim mPublics.xP(1, 1)
                    ReDim mPublics.yP(1, 1)
                    ReDim mPublics.tp(1, 1)
                    ReDim mPublics.piRem(mPublics.nry - 1, mPublics.nrx - 1)
                Else
                    ReDim mPublics.Ip(mPublics.totpart - 1)
                    ReDim mPublics.xP(mPublics.totpart - 1, mPublics.nptp)
                    ReDim mPublics.yP(mPublics.totpart - 1, mPublics.nptp)
                    ReDim mPublics.tp(mPublics.totpart - 1, mPublics.nptp)
                    ReDim mPublics.piRem(mPublics.nry - 1, mPublics.nrx - 1)
                End If
                busy = True
                do_cursor("s")
                m_tread = New System.Threading.Thread(AddressOf track_tread)
                m_tread.Name = "Tracking"
                m_tread.IsBackground = False
                m_tread.Start()
                Try
                    ' Same exit rule as the loop above, but it polls every 100 ms and shows only
                    ' the tracking count.
                    While mPublics.test = 0 Or m_tread.IsAlive
                        System.Threading.Thread.Sleep(100)
                        do_stsbrtxt("Tracking...(" & mPublics.estperc & "/" & mPublics.totpart & ")" & "-(Press 'ESC' to cancel!!)")
                        ReportProgress("", CInt((CDbl(mPublics.estperc) / CDbl(mPublics.totpart)) * 100), "")
                        Application.DoEvents()
                    End While
                    If mPublics.test = 1 Then
                        TSPBar1.Visible = False
                        If m_tread.IsAlive Then
                            m_tread.Abort()
                        End If

                        do_cursor("e")
                        busy = False
                        do_stsbrtxt("Tracking Canceled")
                        mPublics.m_summary = mPublics.m_summary & "Tracking Canceled" & vbCrLf
                        Return False
                    ElseIf mPublics.test = 2 Then
                        MsgBox(mPublics.msg & vbCrLf & "Tracking Canceled", MsgBoxStyle.Critical, "ERROR")
                        mPublics.m_summary = mPublics.m_summary & "Tracking Canceled" & vbCrLf
                        do_cursor("e")
                        do_stsbrtxt("Tracking Canceled")
                        busy = False
                        TSPBar1.Visible = False
                        Return False
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message)
                    If m_tread.IsAlive Then
                        m_tread.Abort()
                    End If
                    busy = False
                    TSPBar1.Visible = False
                    do_cursor("e")
                    ' On failure xP, yP and tp are released, while Ip and piRem keep their
                    ' allocation.
                    mPublics.xP = Nothing
                    mPublics.yP = Nothing
                    mPublics.tp = Nothing
                    Return False
                End Try
                Try
                    do_stsbrtxt("Generating Shape File")
                    Application.DoEvents()
                    ' Here the shapefile is written only when shapes were requested. It is then
                    ' added to the map whether or not cb_add2Map is checked.
                    If cb_generateshapes.Checked = True Then
                        If cb_overwrite.Checked = True Then
                            If fileoverwrite(pt_shapefile) = False Then
                                TSPBar1.Visible = False
                                ReportProgress("", 0, "")
                                busy = False
                                Application.DoEvents()
                                m_summary = m_summary & "Error Overwriting Existing Shapefile File" & vbCrLf
                                Return False
                            End If
                        Else
                            If Not filehandle_shp(pt_shapefile) Then
                                er = 1
                                TSPBar1.Visible = False
                                ReportProgress("", 0, "")
                                busy = False
                                Application.DoEvents()
                                m_summary = m_summary & "Creating Shapefile Canceled" & vbCrLf
                                Return False
                            End If
                        End If
                        create_shp(pt_shapefile, er, xP, yP, tp, Ip, totpart)
                        CreateXMLPar(g_MW.Project.FileName, xparfile, pt_shapefile, gridfile, fltype.KT3D_parttrack_shape)
                        mPublics.AddMap(pt_shapefile)
                        mPublics.do_groups(pt_shapefile, parfile)
                    End If
                    ' The capture grid target is cleared or confirmed before copying. Declining in
                    ' filehandle returns False without adding a line to m_summary.
                    If cb_overwrite.Checked = True Then
                        If fileoverwrite(expfil) = False Then
                            busy = False
                            TSPBar1.Visible = False
                            do_cursor("e")
                            m_summary = m_summary & "Error Overwriting Existing Capture Grid File" & vbCrLf
                            Return False
                        End If
                    Else
                        Filter = "ASCII grid (*.asc)|*.asc"
                        If filehandle(expfil, Filter) = False Then
                            busy = False
                            TSPBar1.Visible = False
                            do_stsbrtxt("Particle Tracking Canceled")
                            do_cursor("e")
                            Return False
                        End If
                    End If
                    ' "Capture.asc" is resolved in the current directory set at the start. The
                    ' two-argument File.Copy throws if expfil already exists, and that exception
                    ' lands in the Catch below.
                    File.Copy("Capture.asc", expfil)
                    Dim part_trackGrid As New MapWinGIS.Grid
                    ' The third argument True loads the grid into memory. Cell edits are written
                    ' back by Save.
                    part_trackGrid.Open(expfil, GridDataType.UnknownDataType, True, GridFileType.UseExtension)
                    ' MapWinGIS indexes Value as (column, row), matching i over columns and j over
                    ' rows. get_caption turns each cell value into a caption using selected_wells,
                    ' and get_newIREM maps that caption to a new code. A result of -1 leaves the
                    ' cell unchanged.
                    For i = 0 To part_trackGrid.Header.NumberCols - 1
                        For j = 0 To part_trackGrid.Header.NumberRows - 1
                            Dim cap As String
                            Dim new_irem As Integer
                            get_caption(part_trackGrid.Value(i, j), cap, selected_wells)
                            new_irem = get_newIREM(cap)
                            If new_irem <> -1 Then
                                part_trackGrid.Value(i, j) = new_irem
                            End If
                        Next
                    Next
                    part_trackGrid.Save()
                    part_trackGrid.Close()
                    ' The capture grid is registered against parfile, whereas the shapefile used
                    ' xparfile.
                    CreateXMLPar(g_MW.Project.FileName, parfile, expfil, gridfile, fltype.KT3D_capture_grid)
                    mPublics.AddMap(expfil)
                    ' The grid is added only briefly. Its layer's coloring scheme is exported to a
                    ' legend named after expfil, for example site_capture.mwleg in the current
                    ' directory, and then that layer is removed.
                    Dim ii As Integer = g_MW.Layers.CurrentLayer

                    Dim leg As String = Path.GetFileNameWithoutExtension(expfil) & ".mwleg"

                    Dim myschemeTMP As New MapWinGIS.GridColorScheme
                    ColoringSchemeTools.ImportScheme(myschemeTMP, leg)
                    ColoringSchemeTools.ExportScheme(g_MW.Layers(ii), leg)
                    g_MW.Layers.Remove(ii)

                    ' Only with cb_add2Map checked is the grid added again, grouped under parfile
                    ' and tagged "Capture".
                    If cb_add2Map.Checked = True Then
                        mPublics.AddMap(expfil)
                        mPublics.do_groups(expfil, parfile)
                        ii = g_MW.Layers.CurrentLayer
                        g_MW.Layers(ii).Tag = "Capture"
                        Dim myschme As MapWinGIS.GridColorScheme
                        ' The layer's scheme is read and assigned back to the same layer.
                        myschme = g_MW.Layers(g_MW.Layers.CurrentLayer).ColoringScheme
                        g_MW.Layers(g_MW.Layers.CurrentLayer).ColoringScheme = myschme

                    End If
                    do_cursor("e")
                Catch ex As Exception
                    MsgBox(ex.Message)
                    TSPBar1.Visible = False
                    ReportProgress("", 0, "")
                    do_cursor("e")
                    busy = False
                    Application.DoEvents()
                    m_summary = m_summary & ex.Message & vbCrLf
                    mPublics.xP = Nothing
                    mPublics.yP = Nothing
                    mPublics.tp = Nothing
                    Return False
                End Try
            End If
            do_cursor("e")
        Catch ex As Exception
            MsgBox(ex.Message)
            TSPBar1.Visible = False
            ReportProgress("", 0, "")
            busy = False
            Application.DoEvents()
            m_summary = m_summary & ex.Message & vbCrLf
            do_cursor("e")
            mPublics.xP = Nothing
            mPublics.yP = Nothing
            mPublics.tp = Nothing
            Return False
        End Try
        ' On success the map is refreshed, progress is shown at 100 and then reset to 0, busy is
        ' cleared, and xP, yP and tp are released.
        g_MW.Refresh()
        ReportProgress("", 100, "")
        do_stsbrtxt("Done with Particle Tracking")

        m_summary = m_summary & "Particle Tracking Finished Successfully" & vbCrLf
        TSPBar1.Visible = False
        ReportProgress("", 0, "")
        busy = False
        Application.DoEvents()
        mPublics.xP = Nothing
        mPublics.yP = Nothing
        mPublics.tp = Nothing
        Return True
    End Function
End Class
