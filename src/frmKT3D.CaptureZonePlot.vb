' Displays capture-zone grids on the map and handles a set of menu and button actions on the main
' form. In stochastic mode, plot_capturezones lets the user pick events, then writes or loads one
' ASCII grid per event and adds each one to the map; in deterministic mode it opens a single grid
' the user chooses. The grid converters read the header dimensions first, size an array to match,
' and then call UTL_ read and write routines that report errors through a fixed-length msg buffer.
' Other handlers keep shared unit, project and note fields in step with their controls, or show a
' reused form while this one is hidden.
Imports System.Collections.Generic
Imports System.IO
Imports ZedGraph

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    Public Sub plot_capturezones()
        ' WellsNames is filled on first use, so the event and well lookups below have it ready.
        If WellsNames Is Nothing Then
            get_uniquewells()
        End If
        Dim gridfile, coltable As String
        Dim first, lastr As Integer
        Dim resdate As Date
        Dim mcoloer As MapWinGIS.GridColorScheme
        Dim layernum As Integer
        Dim selectedwell As Integer
        Dim capz As Integer
        Dim parf As String

        ' parf is the parameter file's bare name, the prefix of every capture grid name this
        ' method builds.
        parf = IO.Path.GetFileNameWithoutExtension(parfile)
        ' No parameter file has been loaded, so no grid names can be formed and nothing is
        ' plotted.
        If xparfile = "" Or xparfile = "noparfile" Then
            Return
        End If

        Dim st As String

        If stochastic Then
            do_stsbrtxt("Select events for run")
            Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)

            ' gridfiles is used one-based: with tot_num_event = 3, entries 1 to 3 take events
            ' m_events(0) to m_events(2), and entry 0 stays unset.
            ReDim gridfiles(tot_num_event)
            For ss = 1 To tot_num_event
                gridfiles(ss) = parf & "_" & m_events(ss - 1) & "_capture.asc"
            Next
            m_event_type = event_type.Capturezones
            ' A False result means the selector was cancelled, so the busy flag and the progress
            ' bar are reset before leaving.
            If Not event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) Then
                do_stsbrtxt("Ploting Canceled")
                busy = False
                TSPBar1.Visible = False
                Application.DoEvents()
                Return

            End If
            ' Relative names used later, such as the bare .mwleg legend name, resolve against this
            ' directory.
            IO.Directory.SetCurrentDirectory(defaultpath)

            ' This test reads m_event_type as it stands after the selector has returned. If the
            ' value is still Capturezones, the Else branch loads grids that were already written.
            If m_event_type = event_type.Importcbf Then
                capz = 1
                ' Each selected row of the selector's grid-file table yields one ASCII grid whose
                ' name is built from that row's date.
                For ff = 0 To mEvOpt.DGV_grdfiles.Rows.Count - 1
                    If CBool(mEvOpt.DGV_grdfiles.Rows(ff).Selected) = True Then
                        do_stsbrtxt("Writing ASCII grid File")
                        Application.DoEvents()

                        ' The date in the first cell, formatted as dd-MMM-yyyy, forms both the
                        ' well lookup key and the output file name.
                        resdate = CDate(mEvOpt.DGV_grdfiles.Rows(ff).Cells(0).Value)
                        st = resdate.ToString("dd-MMM-yyyy")
                        selectedwell = find_event_wells(st, weldriftdata, selected_wells, first, True)

                        If selectedwell > 0 Then
                        End If
                        gridfile = defaultpath & IO.Path.GetFileNameWithoutExtension(parfile) & "_" & resdate.ToString("dd-MMM-yyyy") & "_capture.asc"
                        Filter = "ASCII grid (*.asc)|*.asc"
                        capz = capz + 1
                        ' With overwrite checked, no save dialog appears and fileoverwrite decides
                        ' whether to go on. Otherwise the user confirms the path, and a cancel
                        ' resets the busy state.
                        If cb_overwrite.Checked Then
                            If Not fileoverwrite(gridfile) Then Return
                        Else
                            If Not filehandle(gridfile, Filter, "Select the output File") Then
                                busy = False
                                TSPBar1.Visible = False
                                do_stsbrtxt("Kriging Canceled")

                                Return
                            End If
                        End If
                        ' msg acts as a fixed-length buffer whose length goes to the routine with
                        ' it. Any text other than this exact padded OK means the write failed.
                        msg = "OK                                                                "
                        ' The zero-based row index ff is passed one-based as ff + 1.
                        UTL_writeASCIIASC(blank, icx, icy, ictm, icapdata(0, 0, 0), icxmin, icymin, icdx(0), icdy(0), ff + 1, msg, gridfile, Len(msg), Len(gridfile))
                        If msg <> "OK                                                                " Then
                            MsgBox(msg)
                            busy = False
                            Return
                        End If
                        ' The grid is loaded once so that its layer's coloring scheme can be
                        ' exported to the .mwleg file named after the grid. The layer is then
                        ' removed, and it comes back only when cb_add2Map is checked.
                        AddMap(gridfile)
                        layernum = g_MW.Layers.CurrentLayer
                        coltable = IO.Path.GetFileNameWithoutExtension(gridfile) & ".mwleg"
                        mcoloer = New MapWinGIS.GridColorScheme
                        Application.DoEvents()
                        ColoringSchemeTools.ImportScheme(mcoloer, coltable)
                        ColoringSchemeTools.ExportScheme(g_MW.Layers.Item(layernum), coltable)
                        g_MW.Layers.Remove(layernum)
                        If cb_add2Map.Checked Then


                            AddMap(gridfile)
                            do_groups(gridfile, parfile)
                            layernum = g_MW.Layers.CurrentLayer
                            ' Tagging the re-added layer as Capture marks it for later layer
                            ' handling.
                            g_MW.Layers(layernum).Tag = "Capture"

                        End If
                    End If
                Next
            Else
                ' The loop covers gridfiles(1) to gridfiles(num_selected_events), loading each
                ' grid straight from defaultpath.
                For lastr = 1 To num_selected_events
                    ' Any layer already showing the same file is deleted first, so repeated
                    ' plotting never stacks duplicate layers.
                    If find_layer(defaultpath & gridfiles(lastr)) Then
                        find_delete_layer(defaultpath & gridfiles(lastr))
                    End If
                    AddMap(defaultpath & gridfiles(lastr))
                    Application.DoEvents()
                    do_groups(defaultpath & gridfiles(lastr), parfile)
                Next
            End If
        Else
            ' These local msg and Filter shadow the shared fields of the same names for this
            ' branch only.
            Dim msg As String = "Select ASCII Grid File."
            Dim Filter As String = "ASCII Grid File(*.asc)|*.asc"

            ' The suggested file is <parf>_capture.asc in defaultpath. The shared gridfile keeps
            ' whatever the user finally picks.
            mPublics.gridfile = defaultpath & parf & "_capture.asc"
            Dim dlg As New OpenFileDialog

            dlg.Title = msg
            dlg.Filter = Filter
            dlg.FileName = mPublics.gridfile

            If dlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return
            mPublics.gridfile = dlg.FileName
            AddMap(mPublics.gridfile)
            do_groups(mPublics.gridfile, parfile)
        End If

        ' Only the stochastic path opened the event selector.
        If stochastic Then mEvOpt.Close()
    End Sub

    ''' <summary>
    ''' Converts one Surfer ASCII grid into an ASCII .asc grid and adds the result to the map.
    ''' </summary>
    Private Sub SurferGridToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SurferGridToolStripMenuItem.Click


        Dim curline As String
        Dim gmsg As String = "Select Surfer Grid File."
        Dim gfilter As String = "Surfer ASCII Grid File(*.grd)|*.grd"

        Dim dlg As New OpenFileDialog

        dlg.Title = gmsg
        dlg.Filter = gfilter
        dlg.FileName = gridfile

        If dlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return
        gridfile = dlg.FileName

        ' The file is opened on channel 1 only long enough to read the dimensions from the second
        ' header line. The full read is left to UTL_READSRFGRD.
        FileOpen(1, gridfile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        curline = LineInput(1) 'type of grid header Type: ASC
        curline = LineInput(1) 'ncols nrows

        nx = CShort(wordparse(curline, 0, 0))
        ny = CShort(wordparse(curline, 0, 0))
        FileClose(1)

        ' The array holds nx by ny cells in a single layer, and the reader fills it from catin(0,
        ' 0, 0), so it has to be sized before the call.
        ReDim catin(nx - 1, ny - 1, 0)
        msg = "OK                                                                "
        UTL_READSRFGRD(msg, gridfile, nx, ny, 1, catin(0, 0, 0), xmn, ymn, xsiz, ysiz, 1, Len(msg), Len(gridfile))
        If msg <> "OK                                                                " Then
            MsgBox(Trim(msg))
            Return
        End If

        Dim goutfile As String

        gfilter = "ArcMap ASCII Grid File(*.asc)|*.asc"
        ' The output keeps the source folder and name with the extension changed to .asc.
        gridfile = Path.ChangeExtension(gridfile, ".asc")
        goutfile = IO.Path.GetFileNameWithoutExtension(gridfile)
        If Not filehandle(goutfile, gfilter, "Select the output File") Then
            Return
        End If
        msg = "OK                                                                "
        do_stsbrtxt("Writing ASCII grid File")
        Application.DoEvents()
        UTL_writeASCIIASC(blank, nx, ny, 1, catin(0, 0, 0), xmn, ymn, xsiz, ysiz, 1, msg, goutfile, Len(msg), Len(goutfile))
        AddMap(goutfile)
    End Sub

    Private Sub BinaryFileTSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BinaryFileTSM.Click
        ' Binary export needs a loaded parameter file.
        If xparfile <> "" Then
            WriteKT3DData()
        End If
    End Sub

    ''' <summary>
    ''' Exports the current grid layer as a Surfer ASCII grid. In stochastic mode the whole job
    ''' passes to DoExportGRD.
    ''' </summary>
    Private Sub ASCIISurferGridToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ASCIISurferGridToolStripMenuItem.Click
        Dim nodata As Double
        If stochastic = False Then

            Dim nxsiz, nysiz As Double
            Dim nx, ny, inx, iny As Integer
            Dim filename As String = ""

            ' Only a grid layer can be exported. When the current layer is not a grid, the handler
            ' shows a message and stops.
            If LayerIsGridfile(g_MW.Layers.CurrentLayer) Then
                filename = g_MW.Layers(g_MW.Layers.CurrentLayer).GetGridObject.Filename
            ElseIf filename = "" Then
                MsgBox("Selct ASCII grid file to Export", MsgBoxStyle.Information)
                Return
            End If

            Dim fnum As Integer
            Dim curline As String
            Dim keyword As String
            Dim gridin(,,) As Double
            Dim gridout(,,) As Double
            Dim outputfilename As String

            fnum = FreeFile()
            FileOpen(fnum, filename, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            ' The first six header lines each hold a keyword and a value, read in order into nx,
            ' ny, rxmn, rymn, nxsiz and nysiz. The keywords are read but not checked.
            curline = LineInput(fnum)
            keyword = wordparse(curline, 0, 0)
            nx = wordparse(curline, 0, 0)
            curline = LineInput(fnum)
            keyword = wordparse(curline, 0, 0)
            ny = wordparse(curline, 0, 0)
            curline = LineInput(fnum)
            keyword = wordparse(curline, 0, 0)
            rxmn = wordparse(curline, 0, 0)
            curline = LineInput(fnum)
            keyword = wordparse(curline, 0, 0)
            rymn = wordparse(curline, 0, 0)
            curline = LineInput(fnum)
            keyword = wordparse(curline, 0, 0)
            nxsiz = wordparse(curline, 0, 0)
            curline = LineInput(fnum)
            keyword = wordparse(curline, 0, 0)
            nysiz = wordparse(curline, 0, 0)
            FileClose(fnum)

            'read in existing grid
            ReDim gridin(nx - 1, ny - 1, 0)
            ' gridout matches gridin in shape so that it can take the row-flipped copy.
            ReDim gridout(nx - 1, ny - 1, 0)
            inx = nx
            iny = ny
            ' This OK buffer is longer than the others; the comparison below uses the same padded
            ' literal, so the lengths agree.
            msg = "OK                                                                                            "
            UTL_READASCIIGRD(nodata, inx, iny, gridin(0, 0, 0), rxmn, rymn, nxsiz, nysiz, msg, filename, Len(msg), Len(filename))
            If msg <> "OK                                                                                            " Then
                MsgBox(Trim(msg))
                Return
            End If

            'flip the y direction
            Dim a, b As Integer
            ' Rows are written in reverse order. With ny = 4, input row 0 goes to output row 3 and
            ' input row 3 goes to output row 0, which turns the row order around for the Surfer
            ' output.
            For a = 0 To nx - 1
                For b = 0 To ny - 1
                    gridout(a, (ny - b - 1), 0) = gridin(a, b, 0)
                Next
            Next

            Filter = "Surfer ASCII grid (*.grd)|*.grd"
            outputfilename = Path.ChangeExtension(filename, "grd")
            ' With overwrite checked, the .grd path beside the source is used without a dialog.
            If cb_overwrite.Checked Then
            Else
                If Not filehandle(outputfilename, Filter, "Select the output File") Then
                    busy = False
                    TSPBar1.Visible = False
                    do_stsbrtxt("Exporting Canceled")

                    Return
                End If
            End If
            msg = "OK                                                                "
            UTL_WRITESRFGRD(msg, outputfilename, inx, iny, 1, gridout(0, 0, 0), rxmn, rymn, nxsiz, nysiz, 1, Len(msg), Len(outputfilename))
            If msg <> "OK                                                                " Then
                MsgBox(Trim(msg))
                Return
            End If
            ' Releases the output array once the file is written.
            gridout = Nothing
        Else
            DoExportGRD()
        End If
    End Sub

    Private Sub UsersManualToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsersManualToolStripMenuItem.Click
        ' The PDF opens through the shell's default viewer, from the KT3D_H2O folder under the
        ' plugin folder.
        System.Diagnostics.Process.Start(g_MW.Plugins.PluginFolder & "\KT3D_H2O\KT3D_H2O User Manual.pdf")
    End Sub

    Private Sub NewDataSetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewDataSetToolStripMenuItem.Click
        rb_header.Checked = True
        open_datafile()
    End Sub

    Private Sub cb_lu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_lu.SelectedIndexChanged
        linunit = cb_lu.Text
    End Sub

    Private Sub cb_vu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_vu.SelectedIndexChanged
        volunit = cb_vu.Text
        ' Both the volume and time handlers rebuild this label, so the rate unit follows either
        ' change; for example, m3 and day give m3/day.
        tb_pru.Text = volunit & "/" & timeunit
    End Sub

    Private Sub cb_tu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_tu.SelectedIndexChanged
        timeunit = cb_tu.Text
        tb_pru.Text = volunit & "/" & timeunit
    End Sub

    Private Sub RTB_Notes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTB_Notes.TextChanged
        ' The shared fields are kept in step with their text boxes on every edit.
        m_notes = RTB_Notes.Text
    End Sub

    Private Sub tb_project_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_project.TextChanged
        prjName = tb_project.Text
    End Sub

    Private Sub KrigingSuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KrigingSuToolStripMenuItem.Click
        RTB_summry.Text = m_summary
        click_tab("pnl_info")
    End Sub
    Private Sub btn_savelog_Click(sender As System.Object, e As System.EventArgs) Handles btn_savelog.Click
        do_save_log()
    End Sub

    ''' <summary>
    ''' Writes the kriging summary text to a file the user picks, named by default after the
    ''' parameter file.
    ''' </summary>
    Sub do_save_log()
        Filter = "ASCII file(*.txt)|*.txt"
        savedlg.Filter = Filter
        savedlg.FileName = IO.Path.GetFileNameWithoutExtension(xparfile)
        If savedlg.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        Try
            ' Channel 2 is closed on both the success path and the error path, so a failed write
            ' leaves no handle open.
            FileOpen(2, savedlg.FileName, OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)
            PrintLine(2, m_summary)
            FileClose(2)
        Catch ex As Exception
            MsgBox(ex.Message())
            FileClose(2)
        End Try
    End Sub

    Private Sub mnu_2dp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_2dp.Click
        get_ponddrift()
    End Sub

    Private Sub TSM_PondDriftData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_PondDriftData.Click
        plot_ponddrift()
    End Sub

    ''' <summary>
    ''' Batch form of the Surfer-to-ASCII conversion, driven by a list file that names one grid per
    ''' line.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim curline As String
        Dim gmsg As String = "Select Surfer Grid File."
        Dim gfilter As String = "Surfer ASCII Grid File(*.grd)|*.grd"
        ' blank is set once before the loop, so every .asc written here uses the same no-data
        ' value.
        blank = 1.70141001E+38

        Dim dlg As New OpenFileDialog

        dlg.Title = "Select the list of Surfer Grid Files."
        If dlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return
        FileOpen(11, dlg.FileName, OpenMode.Input, OpenAccess.Read, OpenShare.Default)


        ' Reads every name in the list file (relative to the list's folder) and writes each
        ' converted grid beside its source with an .asc extension.
        Do While Not EOF(11)
            gridfile = LineInput(11)
            ' Each listed name is taken as relative to the list file's own folder.
            gridfile = Path.Combine(Path.GetDirectoryName(dlg.FileName), gridfile)


            FileOpen(1, gridfile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            curline = LineInput(1) 'type of grid header Type: ASC
            curline = LineInput(1) 'ncols nrows

            nx = CShort(wordparse(curline, 0, 0))
            ny = CShort(wordparse(curline, 0, 0))
            FileClose(1)

            ' The array is re-sized for each file, so grids in the list may differ in size.
            ReDim catin(nx - 1, ny - 1, 0)
            msg = "OK                                                                "
            UTL_READSRFGRD(msg, gridfile, nx, ny, 1, catin(0, 0, 0), xmn, ymn, xsiz, ysiz, 1, Len(msg), Len(gridfile))
            If msg <> "OK                                                                " Then
                MsgBox(Trim(msg))
                Return
            End If

            Dim goutfile As String

            msg = "OK                                                                "
            goutfile = Path.ChangeExtension(gridfile, ".asc")

            ' No dialog is shown here: the output overwrites any file with the .asc name beside
            ' the source.
            UTL_writeASCIIASC(blank, nx, ny, 1, catin(0, 0, 0), xmn, ymn, xsiz, ysiz, 1, msg, goutfile, Len(msg), Len(goutfile))

        Loop
        FileClose(11)

    End Sub

    Private Sub mnu_IRRP_Click(sender As System.Object, e As System.EventArgs) Handles mnu_IRRP.Click
        get_IRRponddrift()
    End Sub

    Private Sub IrregularPondDriftToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TSM_IRRPondDriftData.Click
        plot_IRRPondDrift()
    End Sub

    Private Sub MathToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MathToolStripMenuItem.Click
        grid_math()
    End Sub

    Private Sub CalculateCaptFreqAreaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CalculateCaptFreqAreaToolStripMenuItem.Click
        run_calc_freqMap_area()
    End Sub

    Private Sub DGV_excel_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_excel.CellContentClick

    End Sub

    Private Sub CalculateGradientToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CalculateGradientToolStripMenuItem.Click
        ' A single gradient form is reused unless it has been disposed, in which case a new one is
        ' created.
        If mGrad Is Nothing OrElse mGrad.IsDisposed Then
            mGrad = New frmGradient
        End If
        ' This form stays hidden while the gradient form is in use.
        Me.Hide()
        mGrad.Show()
    End Sub

    Private Sub CapToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CapToolStripMenuItem.Click
        run_calc_capture_area()
    End Sub

    Private Sub TheisWellsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TheisWellsToolStripMenuItem.Click
        get_wellTheis()
    End Sub

    ''' <summary>
    ''' Opens the Theis well dialog that matches the mode, stochastic or deterministic, and returns
    ''' False only when the user cancels.
    ''' </summary>
    Function get_wellTheis() As Boolean
        If stochastic Then
            If mTheis_st Is Nothing OrElse mTheis_st.IsDisposed Then
                mTheis_st = New dlg_Theis_st
            End If
            ' append is reset each time, so the stochastic dialog always opens in non-append mode.
            mTheis_st.append = False
            ' newdrift is True only while no Theis well data exists yet.
            If theiswelldata Is Nothing Then
                mTheis_st.newdrift = True
            Else
                mTheis_st.newdrift = False
            End If
            If mTheis_st.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            Return True
        Else
            If mTheis Is Nothing OrElse mTheis.IsDisposed Then
                mTheis = New dlg_Theis
            End If
            If theiswelldata Is Nothing Then
                mTheis.newdrift = True
            Else
                mTheis.newdrift = False
            End If
            If mTheis.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            Return True
        End If
    End Function

    Private Sub ResidualsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ResidualsToolStripMenuItem.Click
        plot_residuals()
    End Sub

    Private Sub btn_getline1_Click(sender As System.Object, e As System.EventArgs) Handles btn_getline1.Click
        work_on_Line = 1
        lX1_s = CDbl(tb_lX1_S.Text)
        lX1_e = CDbl(tb_lX1_e.Text)
        lY1_s = CDbl(tb_lY1_S.Text)
        lY1_e = CDbl(tb_lY1_E.Text)
        lX_s = CDbl(tb_lX1_S.Text)
        lX_e = CDbl(tb_lX1_e.Text)
        lY_s = CDbl(tb_lY1_S.Text)
        lY_e = CDbl(tb_lY1_E.Text)
        If mBL Is Nothing OrElse mBL.IsDisposed Then
            mBL = New frmBoundLine
        End If
        Me.Hide()
        mBL.Show()
    End Sub

    Private Sub btn_getline2_Click(sender As System.Object, e As System.EventArgs) Handles btn_getline2.Click
        work_on_Line = 2
        lX2_s = CDbl(tb_lX2_S.Text)
        lX2_e = CDbl(tb_lX2_E.Text)
        lY2_s = CDbl(tb_lY2_S.Text)
        lY2_e = CDbl(tb_lY2_E.Text)
        lX_s = CDbl(tb_lX2_S.Text)
        lX_e = CDbl(tb_lX2_E.Text)
        lY_s = CDbl(tb_lY2_S.Text)
        lY_e = CDbl(tb_lY2_E.Text)
        If mBL Is Nothing OrElse mBL.IsDisposed Then
            mBL = New frmBoundLine
        End If
        Me.Hide()
        mBL.Show()
    End Sub

    Private Sub AddWellsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles tsm_Addwells.Click
        plot_Addwell()
    End Sub

    Private Sub BoundaryLinesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BoundaryLinesToolStripMenuItem.Click
        plot_bound_line()
    End Sub

    Private Sub AddWellsDrowdownToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddWellsDrowdownToolStripMenuItem.Click
        AddWellDD()
    End Sub

    Private Sub GetXYToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GetXYToolStripMenuItem.Click
        ' The XY form is reused unless it has been disposed, in which case a new one is created.
        If mXY Is Nothing OrElse mXY.IsDisposed Then
            mXY = New frmXY
        End If
        activefrm = -1
        mXY.Show()
    End Sub
End Class
