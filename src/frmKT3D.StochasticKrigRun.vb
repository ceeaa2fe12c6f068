' Runs kriging for each event the user selects and keeps a text summary of the run. The run first
' refreshes the parameter file and picks the events. Then, for each event, it writes the data and
' drift input files and starts Kriging on its own thread while this thread polls the shared test
' and estperc values. Ordinary kriging results go to ASCII grid files, one per layer.
' Cross-validation results go back into the table through update_array. The drift settings idrif10
' to idrif13 are rewritten per event and put back from their temp_ copies on every exit after they
' are saved, and m_summary is written to a log only when the run ends normally.
Imports System.Data.OleDb
Imports System.Threading
Imports System.IO
Imports System.Runtime.InteropServices
Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: the parameter file is updated and events are chosen before any input
    ''' file is built, and the drift settings are copied to temp_idrif10..13 only after event
    ''' selection.
    ''' </summary>
    Public Sub run_runkt3d1_st()
        'prepare the processing window

        Try
            ' Relative file names used later, including the log, resolve against defaultpath. If
            ' it cannot be set, the run stops with a message.
            System.IO.Directory.SetCurrentDirectory(defaultpath)
            ' "noparfile" is the value that marks that no parameter file is active. It is checked
            ' inside the Try, so both this case and a bad defaultpath end the run before anything
            ' is changed.
            If xparfile = "noparfile" Then
                MsgBox("No active parfile", MsgBoxStyle.Exclamation, "Warning")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Warning")
            Exit Sub
        End Try

        ' Resets the progress bar to 1 percent; it later reports per-node progress during kriging
        ' and per-event progress after each event.
        Call ReportProgress("", 1, "")
        busy = True
        TSPBar1.Visible = True
        ' time_s is used twice: as the start stamp in the summary and for the elapsed time at the
        ' end.
        time_s = Now
        Call do_stsbrtxt("Updating PAR file")
        update_par()

        ' In VB, joining text to a Nothing string treats it as empty, so the summary starts fresh
        ' with the project line.
        m_summary = Nothing
        m_summary = m_summary & "Project: " & prjName & vbCrLf
        m_summary = m_summary & "KT3D_H2O file: " & System.IO.Path.GetFileName(xparfile) & vbCrLf
        m_summary = m_summary & "User: " & System.Environment.UserName & vbCrLf
        m_summary = m_summary & "Kriging Started: " & time_s & vbCrLf
        If cb_overwrite.Checked Then
            m_summary = m_summary & "Option ""Overwrite Existing Files"" selected" & vbCrLf
        End If
        m_summary = m_summary & "Kriging Parameters updated successfully" & vbCrLf
        m_summary = m_summary & "Default Project Folder" & vbCrLf
        m_summary = m_summary & Path.GetDirectoryName(xparfile) & vbCrLf

        ' tempn prefixes every grid file name; for a parfile "site.par" and event "E1" the
        ' single-layer grid becomes defaultpath & "site_E1.asc".
        Dim tempn As String = System.IO.Path.GetFileNameWithoutExtension(parfile)
        er = 0
        Call update_array(marray)
        Call do_stsbrtxt("Select events for run")

        'select event for Kriging
        Call Find_events(tot_num_event, m_events, iextv)
        m_event_type = event_type.Kriging
        ' A False result means the selection was cancelled. Only busy and the progress bar are
        ' reset here, not end_run_st, because the temp_ drift copies have not been taken yet.
        If event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False Then
            Call do_stsbrtxt("Kriging Canceled")
            m_summary = m_summary & "Kriging Canceled" & vbCrLf
            busy = False
            TSPBar1.Visible = False
            Application.DoEvents()
            Exit Sub
        End If
        m_summary = m_summary & "Total Number of Events selected: " & num_selected_events & vbCrLf
        ' postdefined_variance is 1 only when chkVar is checked and 0 otherwise.
        postdefined_variance = 0
        er = 0
        If chkVar.Checked Then
            postdefined_variance = 1
        End If
        iktopt = 0
        ' A grid with more than one layer (nz > 1) is run in 3D; a single layer is run in 2D.
        If nz > 1 Then
            idim = 3
        Else
            idim = 2
        End If
        System.IO.Directory.SetCurrentDirectory(defaultpath)
        ' These copies keep the user's drift settings, because the loop overwrites idrif10..13
        ' with counts for each event. The drift checks in the loop test the temp_ values so that
        ' one event's result does not switch drift off for the next.
        temp_idrif10 = idrif10
        temp_idrif11 = idrif11
        temp_idrif12 = idrif12
        temp_idrif13 = idrif13
        If idrif10 <> 0 Then
            m_summary = m_summary & "2D Well Drift is selected." & vbCrLf
            ' If the selected events fail the well-drift check, the run ends here and the saved
            ' drift settings are restored.
            If check_event_wells(selected_events, weldriftdata) = False Then end_run_st() : Exit Sub
        End If

        If idrif11 <> 0 Then
            m_summary = m_summary & "Line Sink Drift is selected." & vbCrLf
        End If
        If idrif12 <> 0 Then
            m_summary = m_summary & "Circular Pond Sink Drift is selected." & vbCrLf
        End If
        If idrif13 <> 0 Then
            m_summary = m_summary & "Irregular Pond Sink Drift is selected." & vbCrLf
        End If
        m_summary = m_summary & "__________________________________________________" & vbCrLf
        For ievent = 1 To num_selected_events
            m_summary = m_summary & "Kriging Event - " & selected_events(ievent) & " (" & ievent & "/" & num_selected_events & ")" & vbCrLf
            Call do_stsbrtxt("Creating Data file")
            datafile = System.IO.Path.GetFileNameWithoutExtension(parfile) & ".in"
            ' A False result stops the whole run. After it returns, Data_array_st is read for this
            ' event's point count and duplicates.
            If create_infile_st(selected_events, ievent, ndmax) = False Then
                m_summary = m_summary & "Error Creating Input data" & vbCrLf
                Call do_stsbrtxt("Error Creating Input file")
                Call ReportProgress("", 100, "")
                busy = False
                TSPBar1.Visible = False
                end_run_st()
                Exit Sub
            End If
            ' An upper bound of 1 in the second dimension is treated as a single data point. Only
            ' this event is skipped; the loop goes on to the next one.
            If Data_array_st.GetUpperBound(1) = 1 Then
                MsgBox("Event '" & selected_events(ievent) & "' has only one data point and will not be evaluated", MsgBoxStyle.Information)
                m_summary = m_summary & "Event '" & selected_events(ievent) & "' has only one data point and will not be evaluated" & vbCrLf
            Else
                ' Duplicate locations cancel the whole run, not just this event.
                If check_duplicates_st(Data_array_st, True) = False Then
                    m_summary = m_summary & "Kriging Canceled" & vbCrLf
                    end_run_st()
                    Exit Sub
                End If
                m_summary = m_summary & "Checking for colocated data: <Passed>." & vbCrLf
                If WriteASCII_datafile_VB(datafl, Data_array_st) = False Then
                    m_summary = m_summary & "Error during creating datafile < " & datafl & " >" & vbCrLf
                    end_run_st()
                    Exit Sub
                Else
                    m_summary = m_summary & "Kriging Input file created successfully." & vbCrLf
                End If
                ' Setting ndmin equal to ndmax makes the minimum and maximum number of data used
                ' the same value.
                ndmin = ndmax
                '################################ drift section
                If temp_idrif10 > 0 Then
                    Dim uniqwellno As Integer
                    Dim iwellnum As Integer = find_event_wells(selected_events(ievent), weldriftdata, selected_wells, uniqwellno, False)
                    If iwellnum > 0 Then
                        If check_colocat_st(Data_array_st, selected_wells) = False Then
                            m_summary = m_summary & "Kriging Canceled" & vbCrLf
                            end_run_st()
                            Exit Sub
                        End If
                        m_summary = m_summary & "Checking for colocated monitoring and drift data: <Passed>." & vbCrLf
                        ' The co-location check runs before check_welldrift_inout and the file
                        ' write, so wells sitting on data points cancel the run before q2dfile is
                        ' written.
                        check_welldrift_inout(selected_wells)
                        If write_welldrift(q2dfile, selected_wells) = False Then
                            m_summary = m_summary & "Error during creating  WellDrift file < " & q2dfile & " >" & vbCrLf
                            end_run_st()
                            Exit Sub
                        End If
                        m_summary = m_summary & "Well Drift file created successfully." & vbCrLf
                        idrif10 = uniqwellno
                    Else 'if no well drift in this event then set it to false
                        idrif10 = 0
                        m_summary = m_summary & "No Well Drift data found in this event." & vbCrLf
                    End If
                End If
                If temp_idrif11 > 0 Then
                    ' maxdrift is taken over all line drift data, not only this event's, and is
                    ' the value given to idrif11 when the event has line drift.
                    Dim maxdrift As Integer = find_maxdrift(Linedriftdata, 4)
                    Dim iLinenum As Integer = find_event_line(selected_events(ievent), Linedriftdata, selected_lines, maxdrift)
                    If iLinenum > 0 Then
                        If write_LineDriftN(ls2dfile, selected_lines) = False Then
                            m_summary = m_summary & "Error during creating Line Sink Drift < " & ls2dfile & " > " & vbCrLf
                            end_run_st()
                            Exit Sub
                        End If
                        m_summary = m_summary & "Line Sink Drift file created successfully." & vbCrLf
                        idrif11 = maxdrift
                    Else 'if no line sink drift in this event then set it to false
                        idrif11 = 0
                        m_summary = m_summary & "No Line Sink Drift data found in this event." & vbCrLf
                    End If
                End If
                ' For circular ponds the drift file is written and idrif12 is set to uniq_pondID
                ' whatever iPondnum returns.
                If temp_idrif12 > 0 Then
                    Dim uniq_pondID As Integer
                    Dim iPondnum As Integer = find_event_Ponds(selected_events(ievent), Ponddriftdata, selected_Ponds, uniq_pondID)
                    If iPondnum > 0 Then
                    End If
                    If write_ponddrift(p2dfile, selected_Ponds) = False Then
                        temparray = Nothing
                        m_summary = m_summary & "Error during creating Pond Drift < " & p2dfile & " > " & vbCrLf
                        end_run_st()
                        Exit Sub
                    End If
                    m_summary = m_summary & "Pond Drift file created successfully." & vbCrLf
                    temparray = Nothing
                    idrif12 = uniq_pondID
                Else
                    ' When circular-pond drift is not positive, a zero setting stays zero and a
                    ' negative setting is left as it is.
                    If temp_idrif12 >= 0 Then
                        idrif12 = 0
                    End If
                End If
                ' A positive irregular-pond setting is resolved per event. A negative one writes
                ' IRRpfile from selected_IRRPonds as they stand and uses the absolute value, e.g.
                ' -2 gives idrif13 = 2.
                If temp_idrif13 > 0 Then
                    Dim uniq_pondID As Integer
                    Dim iIRRPondnum As Integer = find_event_IRRPonds(selected_events(ievent), IRRPonddriftdata, selected_IRRPonds, uniq_pondID)
                    If iIRRPondnum > 0 Then
                        If write_IRRponddrift(IRRpfile, selected_IRRPonds) = False Then
                            m_summary = m_summary & "Error during creating  PondDrift file < " & IRRpfile & " >" & vbCrLf
                            end_run_st()
                            Exit Sub
                        End If
                        m_summary = m_summary & "Irregular Pond Drift file created successfully." & vbCrLf
                        idrif13 = uniq_pondID
                    Else 'if no pond drift in this event then set it to false
                        idrif13 = 0
                        m_summary = m_summary & "No Pond Drift data found in this event." & vbCrLf
                    End If
                Else
                    If temp_idrif13 < 0 Then
                        If write_IRRponddrift(IRRpfile, selected_IRRPonds) = False Then
                            m_summary = m_summary & "Error during creating  PondDrift file < " & IRRpfile & " >" & vbCrLf
                            end_run_st()
                            Exit Sub
                        End If
                        m_summary = m_summary & "Irregular Pond Drift file created successfully." & vbCrLf
                        idrif13 = Math.Abs(temp_idrif13)
                    End If
                End If
                ' outfl is the file read back for cross-validation further down; both names follow
                ' the parfile base name, e.g. "site.in" and "site.out".
                datafl = System.IO.Path.GetFileNameWithoutExtension(parfile) & ".in"
                outfl = System.IO.Path.GetFileNameWithoutExtension(parfile) & ".out"
                'clip grid option
                If Me.cb_clip2.SelectedIndex > 0 Then
                    Clipgrid(Me.cb_clip2.SelectedIndex)
                End If
                ' The parameter file is written after all drift values for this event are final
                ' and before the kriging thread starts.
                write_parf(parfile, datafl, outfl)
                Call do_stsbrtxt("Kriging Event - " & selected_events(ievent) & " (" & ievent & "/" & num_selected_events & ")")
                Application.DoEvents()
                ' catin is sized to one nx by ny layer before Kriging runs.
                ReDim catin(nx - 1, ny - 1, 0)
                m_tread = New Thread(AddressOf Kriging)
                m_tread.Name = "Krig"
                ' As a foreground thread, Kriging keeps the process alive until it returns.
                m_tread.IsBackground = False
                m_tread.Start()
                ' The loop goes on while test is still 0 or the thread is still running. It
                ' updates the status about every two seconds, and DoEvents keeps the form
                ' responsive so Esc can be handled. For example, with nx = 100, ny = 50 and
                ' estperc = 2500, the bar shows 50.
                Do While test = 0 Or m_tread.IsAlive
                    System.Threading.Thread.Sleep(1000)
                    Call do_stsbrtxt("Kriging...(" & estperc & "/" & nx * ny & ")-(" & "Press 'ESC' to cancel!!)")
                    Call ReportProgress("", CInt(estperc / (nx * ny) * 100), "")
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(1000)
                    Call do_stsbrtxt("Kriging Event - " & selected_events(ievent) & " (" & ievent & "/" & num_selected_events & ")")
                    Application.DoEvents()
                Loop

                ' test = 1 is a user cancel. test = 2 is an error whose text is in msg. Both end
                ' the whole run without writing the log.
                If test = 1 Then
                    If m_tread.IsAlive Then m_tread.Abort()
                    Call do_stsbrtxt("Kriging Canceled")
                    m_summary = m_summary & "Kriging Canceled" & vbCrLf
                    busy = False
                    TSPBar1.Visible = False
                    end_run_st()
                    Exit Sub
                End If
                If test = 2 Then
                    MsgBox(msg & vbCrLf & "Kriging Canceled", MsgBoxStyle.Critical, "ERROR")
                    Call do_stsbrtxt("Kriging Canceled")
                    m_summary = m_summary & "Kriging Canceled" & vbCrLf
                    busy = False
                    TSPBar1.Visible = False
                    end_run_st()
                    Exit Sub
                End If
                ' koption 0 writes grid files, and 1 or 3 merges cross-validation results. Any
                ' other value leaves the results unused for this event.
                If koption = 0 Then    'ordinary kriging
                    If cb_addWell.Checked = True Then
                        ' When the well option is checked, the dmat values are subtracted from
                        ' every estimate node of every layer, and only for ordinary kriging.
                        Dim dmat(nx - 1, ny - 1, 0) As Double
                        ' dmat holds one layer for this event, and the same values are subtracted
                        ' from each layer of catin.
                        Call calc_dd_st(selected_events(ievent), dmat, False)
                        For ix As Integer = 0 To nx - 1
                            For iy As Integer = 0 To ny - 1
                                For iz As Integer = 0 To nz - 1
                                    catin(ix, iy, iz) = catin(ix, iy, iz) - dmat(ix, iy, 0)
                                Next
                            Next
                        Next
                    End If
                    ' Each layer j gets its own file; j is passed to the writers so they take that
                    ' layer out of catin.
                    For j = 1 To nz
                        If nz = 1 Then
                            gridfile = defaultpath & tempn & "_" & selected_events(ievent) & ".asc"
                        Else
                            ' Layered file names carry the event name and the layer number.
                            gridfile = defaultpath & tempn & "_" & selected_events(ievent) & "L-" & j & ".asc"
                        End If
                        Filter = "ASCII grid (*.asc)|*.asc"
                        ' With overwrite checked, fileoverwrite handles an existing file.
                        ' Otherwise filehandle asks for the output file, and a refusal cancels the
                        ' run.
                        If cb_overwrite.Checked Then
                            If fileoverwrite(gridfile) = False Then
                                end_run_st()
                                Exit Sub
                            End If
                        Else
                            If filehandle(gridfile, Filter, "Select the output File") = False Then
                                busy = False
                                TSPBar1.Visible = False
                                Call do_stsbrtxt("Kriging Canceled")
                                m_summary = m_summary & "Kriging Canceled" & vbCrLf
                                end_run_st()
                                Exit Sub
                            End If
                        End If
                        Dim grid As String
                        ' The Surfer grid shares the ASCII grid's name with a .grd extension and
                        ' is written only when cb_srf is checked.
                        grid = System.IO.Path.ChangeExtension(gridfile, "grd")
                        If cb_srf.Checked Then
                            ' msg is a fixed-width buffer preset to "OK" plus padding. The writer
                            ' replaces it on failure, so any other content counts as an error. The
                            ' buffer and name lengths are passed along with them, and catin(0, 0,
                            ' 0) passes the start of the grid array.
                            msg = "OK                                                                "
                            UTL_WRITESRFGRD(msg, grid, nx, ny, nz, catin(0, 0, 0), xmn, ymn, xsiz, ysiz, j, Len(msg), Len(grid))
                            If msg <> "OK                                                                " Then MsgBox(Trim(msg)) : end_run_st() : Exit Sub
                        End If
                        msg = "OK                                                                "
                        Call do_stsbrtxt("Writing ASCII grid File")
                        Application.DoEvents()
                        UTL_writeASCIIASC(blank, nx, ny, nz, catin(0, 0, 0), xmn, ymn, xsiz, ysiz, j, msg, gridfile, Len(msg), Len(gridfile))
                        If msg <> "OK                                                                " Then
                            MsgBox(msg)
                            busy = False
                            m_summary = m_summary & "Error during creating ASCII grid file" & vbCrLf
                            end_run_st()
                            Exit Sub
                        End If
                        m_summary = m_summary & System.IO.Path.GetFileName(gridfile) & " created successfully" & vbCrLf
                        '**************************************
                        ' create XML file
                        '**************************************
                        If create_xml = True Then
                            ' The grid is entered in the project XML only when create_xml is set.
                            XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, parfile, gridfile, gridfile, fltype.KT3D_ASCII_grid)
                        End If
                        '**************************************
                        selected_wells = Nothing
                        If cb_add2Map.Checked Then
                            AddMap(gridfile)
                            'update groups
                            Call do_groups(gridfile, parfile)
                            m_summary = m_summary & System.IO.Path.GetFileName(gridfile) & " added to the project map" & vbCrLf
                        End If
                    Next

                ElseIf koption = 1 Or koption = 3 Then  'cross validation
                    ' Cross-validation reads outfl into tmparray and merges it into marray for
                    ' this event only. The table view is then rebuilt with or without a header.
                    ' The combos are refilled and set back to the stored column indices, since
                    ' fill_combos repopulates them.
                    Dim tmparray = New Object(1, 1) {}
                    read_cross_infile(outfl, tmparray, lcol, lrow)
                    update_array(marray, tmparray, selected_events(ievent))
                    If header_exists = True Then
                        popul_dgv_w_header(marray)
                    Else
                        popul_dgv_n_header(marray)
                    End If
                    fill_combos()
                    cb_ixl.SelectedIndex = ixl
                    cb_iyl.SelectedIndex = iyl
                    cb_ivrl.SelectedIndex = ivrl
                    cb_wname.SelectedIndex = izl
                    cb_iextv.SelectedIndex = iextv
                End If
            End If
            ' After each event the bar shows the share of events done, e.g. event 2 of 4 gives 50.
            ReportProgress("", CInt(ievent / num_selected_events * 100), "")
            m_summary = m_summary & "__________________________________________________" & vbCrLf
        Next
        ' The user's drift settings come back once every event is done, so the next run starts
        ' from them rather than from the last event's counts.
        idrif10 = temp_idrif10
        idrif11 = temp_idrif11
        idrif12 = temp_idrif12
        idrif13 = temp_idrif13
        Call do_stsbrtxt("Kriging Ended Successfully")
        m_summary = m_summary & "Kriging Ended Successfully" & vbCrLf
        busy = False
        TSPBar1.Visible = False
        Application.DoEvents()
        time_e = Now
        ' Milliseconds are formatted with no pattern, so a run of 3 minutes 7 seconds 45 ms reads
        ' 00:03:07.45.
        Dim elaptime As TimeSpan = time_e - time_s
        m_summary = m_summary & "Kriging Ended: " & time_e & vbCrLf
        m_summary = m_summary & "Elapsed run time (hh:mm:ss):  " & _
                                Format(elaptime.Hours, "00") & ":" & Format(elaptime.Minutes, "00") & ":" & _
                                Format(elaptime.Seconds, "00") & "." & Format(elaptime.Milliseconds, "")
        Try
            ' The log goes to the current directory, which was set to defaultpath, and is named
            ' after the active parfile, e.g. "site_kriginglog.txt". FileClose also runs after an
            ' error so file number 2 is released.
            FileOpen(2, System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_kriginglog.txt", OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)
            PrintLine(2, m_summary)
            FileClose(2)
        Catch ex As Exception
            MsgBox(ex.Message)
            FileClose(2)
        End Try
    End Sub
    ''' <summary>
    ''' Ends a multi-event run early: the saved drift settings come back and the form is no longer
    ''' busy.
    ''' </summary>
    Private Sub end_run_st()
        ' The summary is not written to the log here, so a run that ends early leaves no log file
        ' from this run.
        idrif10 = temp_idrif10
        idrif11 = temp_idrif11
        idrif12 = temp_idrif12
        idrif13 = temp_idrif13
        busy = False
        TSPBar1.Visible = False
    End Sub
    ''' <summary>
    ''' Merges cross-validation results for one event into the table array. It finds the Estimate,
    ''' Est.Variance and Error: Est-True columns by their row-0 headers. When none of the three is
    ''' found, three columns are appended after the last one.
    ''' </summary>
    Private Sub update_array(ByRef array_m(,) As Object, ByVal cross_array(,) As Object, ByVal selected_event As Object)
        Application.DoEvents()
        Dim Errcol As Integer, kriegcol As Integer, varcol As Integer, m As Integer
        Dim numCol As Integer = array_m.GetUpperBound(0)
        Dim numRow As Integer = array_m.GetUpperBound(1)
        ' Arrays are reference types, so tmparray points to the same array. After the ReDim it
        ' still holds the old contents, which are copied into the new array_m.
        Dim tmparray(numCol, numRow) As Object
        tmparray = array_m
        For i = 1 To numCol
            If array_m(i, 0) = "Estimate" Then
                kriegcol = i
            End If
            If array_m(i, 0) = "Est.Variance" Then
                varcol = i
            End If
            If array_m(i, 0) = "Error: Est-True" Then
                Errcol = i
            End If
        Next
        If kriegcol = 0 And varcol = 0 And Errcol = 0 Then
            kriegcol = numCol + 1
            varcol = numCol + 2
            Errcol = numCol + 3
            ReDim array_m(numCol + 3, numRow)
        End If

        Array.Copy(tmparray, array_m, (numCol + 1) * (numRow + 1))

        array_m(kriegcol, 0) = "Estimate"
        array_m(varcol, 0) = "Est.Variance"
        array_m(Errcol, 0) = "Error: Est-True"
        Dim gridrow_row As Integer = DGV_excel.RowCount - 1
        m = 0
        For i = 1 To numRow
            ' Only rows whose event column matches are changed. A row flagged True in column 0
            ' takes the next cross_array row in order, with columns 5, 6 and 7 giving estimate,
            ' variance and error; e.g. the third flagged row reads cross_array(·, 3). Unflagged
            ' rows of the event get zeros.
            If array_m(iextv, i) = selected_event Then
                If array_m(0, i) = True Then
                    m = m + 1
                    array_m(kriegcol, i) = CDbl(cross_array(5, m))
                    array_m(varcol, i) = CDbl(cross_array(6, m))
                    array_m(Errcol, i) = CDbl(cross_array(7, m))
                Else
                    array_m(kriegcol, i) = 0.0
                    array_m(varcol, i) = 0.0
                    array_m(Errcol, i) = 0.0
                End If
            End If
        Next
    End Sub

End Class
