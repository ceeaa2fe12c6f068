' Runs particle tracking for a set of events chosen by the user and writes a plain-text run
' summary as it goes. run_pt_st saves the parameters, lists the events and builds one ASCII grid
' name for each event, then lets the user pick events. It then either hands all the picked events
' to run_TranTrack in one call, or loops over them one at a time. In the loop, each event gets its
' own well drift and line sink drift files before run_track_file runs, and the drift flags set by
' one event carry into the next through the temp_idrif copies. When particles start on a regular
' grid, the capture counts from each event are averaged into a frequency map, and the summary is
' saved as a capture log in the working folder.
Option Strict Off
Option Explicit On

Imports ZedGraph
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel

Imports System.Security.Permissions
Imports MapWinUtility

Partial Public Class frmKT3D
	Inherits System.Windows.Forms.Form
	

	''' <summary>
	''' Returns early with no message when no parameter file name is set or the unique well list
	''' can't be built, and with a warning when the name is "noparfile". Cancelling the event
	''' selector, or failing to write a drift file, ends the run before the capture log is written.
	''' </summary>
	Public Sub run_pt_st()

        Dim i, j As Integer
        Dim a, b As Integer
        Dim ndrift As Integer
        Dim nadd As Integer
        Dim wi, nd As Integer
        Dim rmax As Integer
        Dim zz As Double

        If xparfile = "" Then Exit Sub

        save_type = "save"

        '' update the kt3dxpf file !!!!
        update_par()


        '' GET THE UNIQUE LIST OF WELLS IN qDRIFTFILE
        If Not get_uniquewells() Then Exit Sub
        ' Starting from Nothing works because VB string concatenation treats Nothing as an empty
        ' string, so the project line below starts the log.
        m_summary = Nothing

        If cb_PTType.SelectedIndex = 0 Then ' track using event
        End If

        Dim event_filename As String

        ' Grid names are built from parfile, not xparfile; for example, a parameter file site.par
        ' and event 12 give site_12.asc.
        event_filename = System.IO.Path.GetFileNameWithoutExtension(parfile)

        If xparfile = "noparfile" Then
            MsgBox("No active KT3D_H2O parameter file", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Warning")
            busy = False
            Exit Sub
        End If
        ' Relative paths used later, including the capture log, resolve against this folder.
        System.IO.Directory.SetCurrentDirectory(defaultpath)

        TSPBar1.Visible = True
        TSPBar1.Value = 0
        busy = True
        ' time_s is kept so the elapsed run time can be computed at the end.
        time_s = Now

        m_summary = m_summary & "Project: " & prjName & vbCrLf
        m_summary = m_summary & "KT3D_H2O file: " & System.IO.Path.GetFileName(xparfile) & vbCrLf
        m_summary = m_summary & "User: " & System.Environment.UserName & vbCrLf
        m_summary = m_summary & "Tracking Started: " & time_s & vbCrLf
        If cb_overwrite.Checked Then
            m_summary = m_summary & "Option ""Overwrite Existing Files"" selected" & vbCrLf
        End If
        m_summary = m_summary & "Kriging Parameters updated successfuly" & vbCrLf
        m_summary = m_summary & "Default Project Folder" & vbCrLf
        m_summary = m_summary & System.IO.Path.GetDirectoryName(xparfile) & vbCrLf

        '##############  Find selectedevent ###################
        Call do_stsbrtxt("Select events for run")


        ' Find_events fills tot_num_event and the zero-based m_events list; the grid names below
        ' pair one-based gridfiles(i) with m_events(i - 1).
        Call Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)

        ''EVENT TYPE
        m_event_type = event_type.ME_parttrack
        If cb_PTType.SelectedIndex = 1 Then ' track using unique wells
            m_event_type = event_type.TT_parttrack
        End If

        ' Index 0 of gridfiles is never filled.
        ReDim gridfiles(tot_num_event)
        For i = 1 To tot_num_event
            gridfiles(i) = event_filename & "_" & m_events(i - 1) & ".asc"
        Next


        ' event_selector fills selected_events starting at index 1 and sets num_selected_events; a
        ' False return is treated as a cancel.
        If Not event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) Then
            Call do_stsbrtxt("Particle Tracking Canceled")
            busy = False
            TSPBar1.Visible = False
            System.Windows.Forms.Application.DoEvents()

            Exit Sub
        End If

        If num_selected_events < 1 Then
            MsgBox("No Selected Events")
            Exit Sub
        End If

        m_summary = m_summary & "Total Number of Events selected: " & num_selected_events & vbCrLf

        ' The temp copies decide which drift branches run for the current event, because idrif10
        ' and idrif11 themselves are overwritten with each event's drift counts.
        temp_idrif10 = idrif10
        temp_idrif11 = idrif11
        temp_idrif12 = 0


        '   IF ANY DRIFT WAS SELECTED MAKE SURE THAT  CORRDINATES WERE NOT CHANGED
        If idrif10 <> 0 Then
            m_summary = m_summary & "2D Well Drift is selected." & vbCrLf
            ' If check_event_wells fails, the run stops before any tracking.
            If Not check_event_wells(selected_events, weldriftdata) Then
                Exit Sub
            End If
        End If

        If idrif11 <> 0 Then
            m_summary = m_summary & "Line Sink Drift is selected." & vbCrLf
        End If

        If idrif12 <> 0 Then
            m_summary = m_summary & "Pond Drift is selected." & vbCrLf
        End If

        ' V3
        If cb_partloc_type.SelectedIndex = 0 Or cb_partloc_type.SelectedIndex = 2 Then
            nparticles = -1
        ElseIf cb_partloc_type.SelectedIndex = 1 Then
            nparticles = -1
        ElseIf cb_partloc_type.SelectedIndex = 3 Then
            nparticles = 0
            Call grid_points(cb_clip.SelectedIndex)
        End If



        rxmn = CDbl(tb_rxmn.Text)
        rxmx = CDbl(tb_rxmx.Text)
        rymn = CDbl(tb_rymn.Text)
        rymx = CDbl(tb_rymx.Text)
        If nparticles = 0 Then
            dr = CDbl(tb_dr.Text)
            ' The +1 counts the node at rxmn; for example, rxmn = 0, rxmx = 95 and dr = 10 give
            ' Int(9.5) + 1 = 10 columns.
            nrx = Int((rxmx - rxmn) / dr) + 1
            nry = Int((rymx - rymn) / dr) + 1
            np = nrx * nry
        Else
            nrx = nx
            nry = ny
        End If

        ' Holds one layer of capture counts per node, indexed (column, row); it adds up across
        ' events and is only written for placement type 3.
        Dim pircube(nrx - 1, nry - 1, 0) As Double


        '##############  START TRANSIENT PARTICLE TRACKING ###################

        If (m_event_type = event_type.TT_parttrack) Then
            '##############  START TRANSIENT PARTICLE TRACKING ###################
            If Not run_TranTrack(event_filename, pirem, num_selected_events, selected_events) Then
                Call do_stsbrtxt("Error During Particle Tracking Procedure")
                m_summary = m_summary & "Error during Transient Particle Tracking Procedure" & vbCrLf
                Call do_cursor("e")
                TSPBar1.Visible = False
                TSPBar1.Value = 0
                Exit Sub
            End If
            ' Transient tracking handles every selected event inside the single run_TranTrack call
            ' and returns here, so this path never reaches the per-event loop, the frequency map
            ' or the capture log.
            m_summary = m_summary & "Transient Particle tracking finished successfully." & vbCrLf
            Call do_stsbrtxt("Done with Particle Tracking")
            Call do_cursor("e")

            Exit Sub
            '##############  END TRANSIENT PARTICLE TRACKING ###################
        End If

        '*******************************************************************
        '   Search for the well data file for the selected events that have
        '####################################################################

        '   Loop through the selected events Temp_selected_events starts from 1 (not 0)
        For wi = 1 To num_selected_events
            m_summary = m_summary & "__________________________________________________" & vbCrLf
            m_summary = m_summary & "Tracking Event - " & selected_events(wi) & " (" & wi & "/" & num_selected_events & ")" & vbCrLf
            ' nd counts only the added wells that pass the bounds check; they are stored from
            ' index a onward, after the a drift wells.
            nd = 0
            If temp_idrif10 > 0 Then
                ' find_event_wells returns how many drift wells this event has, and its ndrift
                ' value later becomes idrif10.
                a = find_event_wells(selected_events(wi), weldriftdata, selected_wells, ndrift, True)
                '   Search for the proper event in weldriftdata. Exit if found.
                '   Loop through the drift file until the proper event is found.
                '   Write the x,y, and time to weljn.dat then read the next
                '   event if the next event is the same skip it.
                If a > 0 Then
                    If cb_addWell.Checked Then
                        b = find_event_Addwells(selected_events(wi), theiswelldata, selected_Theiswells, nadd)
                        If b > 0 Then
                            ' ReDim Preserve can only resize the last dimension, which here is the
                            ' well index. For example, with a = 3 drift wells at slots 0..2 and
                            ' two added wells (upper bound 1), the new bound is 4, so the added
                            ' wells go to slots 3 and 4. A well dropped by the bounds check leaves
                            ' its slot unset.
                            ReDim Preserve selected_wells(8, a + selected_Theiswells.GetUpperBound(1))

                            For j = 0 To selected_Theiswells.GetUpperBound(1)
                                ' Added wells outside the xmn..xmx, ymn..ymx window are skipped
                                ' and use no slot.
                                If selected_Theiswells(1, j) < xmn _
                                   Or selected_Theiswells(1, j) > xmx _
                                   Or selected_Theiswells(2, j) < ymn _
                                   Or selected_Theiswells(2, j) > ymx Then
                                    Continue For
                                End If
                                selected_wells(1, a + nd) = selected_Theiswells(1, j)
                                selected_wells(2, a + nd) = selected_Theiswells(2, j)
                                selected_wells(3, a + nd) = selected_Theiswells(3, j)
                                ' Columns 4 and 5 are set to 1. Column 6 marks a negative rate in
                                ' column 3 as "R" and any other rate as "N"; for example, a rate
                                ' of -50 gives "R".
                                selected_wells(4, a + nd) = 1
                                selected_wells(5, a + nd) = 1
                                If selected_Theiswells(3, j) < 0 Then
                                    selected_wells(6, a + nd) = "R"
                                Else
                                    selected_wells(6, a + nd) = "N"
                                End If
                                selected_wells(7, a + nd) = selected_Theiswells(4, j)

                                nd = nd + 1
                            Next
                            m_summary = m_summary & "ADD Wells added to Particle Tracking." & vbCrLf
                        End If
                    End If   ' Add Wells CheckBox
                    ' check_welldrift_inout runs on the combined list before it is written to
                    ' q2dfile for this event.
                    Call check_welldrift_inout(selected_wells)
                    If Not write_welldrift(q2dfile, selected_wells) Then

                        m_summary = m_summary & "Error during creating  WellDrift file < " & q2dfile & " >" & vbCrLf
                        Exit Sub
                    End If
                    m_summary = m_summary & "Well Drift file created successfully." & vbCrLf

                    ' idrif10 now holds this event's drift count and is copied to temp_idrif10 at
                    ' the end of the iteration.
                    idrif10 = ndrift
                    ' No Drift found in this event
                Else
                    ' Both flags are cleared here, so after the copy at the end of the loop, later
                    ' events also skip the well drift search.
                    idrif10 = 0
                    temp_idrif10 = 0
                    m_summary = m_summary & "No Well Drift data found in this event." & vbCrLf

                    If cb_addWell.Checked Then
                        b = find_event_Addwells(selected_events(wi), theiswelldata, selected_Theiswells, nadd)
                        If b > 0 Then
                            ReDim Preserve selected_wells(8, a + selected_Theiswells.GetUpperBound(1))
                            ' nd restarts at zero, so the added wells are placed starting from
                            ' index a.
                            nd = 0
                            For j = 0 To selected_Theiswells.GetUpperBound(1)
                                If selected_Theiswells(1, j) < xmn _
                                   Or selected_Theiswells(1, j) > xmx _
                                   Or selected_Theiswells(2, j) < ymn _
                                   Or selected_Theiswells(2, j) > ymx Then
                                    Continue For
                                End If
                                selected_wells(1, a + nd) = selected_Theiswells(1, j)
                                selected_wells(2, a + nd) = selected_Theiswells(2, j)
                                selected_wells(3, a + nd) = selected_Theiswells(3, j)
                                selected_wells(4, a + nd) = 1
                                selected_wells(5, a + nd) = 1
                                If selected_Theiswells(3, j) < 0 Then
                                    selected_wells(6, a + nd) = "R"
                                Else
                                    selected_wells(6, a + nd) = "N"
                                End If
                                selected_wells(7, a + nd) = selected_Theiswells(4, j)

                                nd = nd + 1
                            Next
                            Call check_welldrift_inout(selected_wells)
                            If Not write_welldrift(q2dfile, selected_wells) Then

                                m_summary = m_summary & "Error during creating  WellDrift file < " & q2dfile & " >" & vbCrLf
                                Exit Sub
                            End If
                            m_summary = m_summary & "Well Drift file created successfully." & vbCrLf
                            ' idrifa is set only in the branches where the written file holds
                            ' added wells alone.
                            idrifa = 1
                            m_summary = m_summary & "ADD Wells added to Particle Tracking." & vbCrLf
                        End If
                    End If   ' Add Wells CheckBox

                End If
            ElseIf cb_addWell.Checked Then

                ' With no well drift active, the added wells alone fill selected_wells, starting
                ' at index 0.
                a = 0
                b = find_event_Addwells(selected_events(wi), theiswelldata, selected_Theiswells, nadd)
                If b > 0 Then
                    ReDim Preserve selected_wells(8, a + selected_Theiswells.GetUpperBound(1))
                    nd = 0
                    For j = 0 To selected_Theiswells.GetUpperBound(1)
                        If selected_Theiswells(1, j) < xmn _
                            Or selected_Theiswells(1, j) > xmx _
                            Or selected_Theiswells(2, j) < ymn _
                            Or selected_Theiswells(2, j) > ymx Then
                            Continue For
                        End If
                        selected_wells(1, a + nd) = selected_Theiswells(1, j)
                        selected_wells(2, a + nd) = selected_Theiswells(2, j)
                        selected_wells(3, a + nd) = selected_Theiswells(3, j)
                        selected_wells(4, a + nd) = 1
                        selected_wells(5, a + nd) = 1
                        If selected_Theiswells(3, j) < 0 Then
                            selected_wells(6, a + nd) = "R"
                        Else
                            selected_wells(6, a + nd) = "N"
                        End If
                        selected_wells(7, a + nd) = selected_Theiswells(4, j)

                        nd = nd + 1
                    Next

                    Call check_welldrift_inout(selected_wells)
                    If Not write_welldrift(q2dfile, selected_wells) Then
                        m_summary = m_summary & "Error during creating  WellDrift file < " & q2dfile & " >" & vbCrLf
                        Exit Sub
                    End If

                    idrifa = 1
                    m_summary = m_summary & "Well Drift file created successfully." & vbCrLf
                    m_summary = m_summary & "ADD Wells added to Particle Tracking." & vbCrLf
                End If


            End If

            '    Find the drift files for this event
            '    set up the file names and then read or write the parameter files.
            If temp_idrif11 > 0 Then
                ' rmax comes from find_maxdrift over the whole line drift table and is passed to
                ' find_event_line; it is stored in idrif11 only when this event has line sinks.
                rmax = find_maxdrift(Linedriftdata, 4)


                '  open line drift file
                a = find_event_line(selected_events(wi), Linedriftdata, selected_lines, rmax)

                If a > 0 Then
                    '   Line Drift data read from the line drift file. The memory
                    '    utilized  in this manner while clunky is faster to access
                    '    for this application.  It will take up some memory. A drift
                    '   file could be read everytime at the expense of execution speed.
                    If Not write_LineDriftN(ls2dfile, selected_lines) Then
                        m_summary = m_summary & "Error during creating Line Sink Drift < " & ls2dfile & " > " & vbCrLf
                        Exit Sub
                    End If
                    m_summary = m_summary & "Line Sink Drift file created successfully." & vbCrLf
                    idrif11 = rmax

                Else
                    idrif11 = 0
                    m_summary = m_summary & "No Line Sink Drift data found in this event." & vbCrLf
                End If
            End If

            'no pond sink drift.

            Try
                TSPBar1.Style = ProgressBarStyle.Continuous
                TSPBar1.Visible = True
                ' The bar shows the share of events started; for example, event 3 of 4 shows 75.
                TSPBar1.Value = (wi / num_selected_events) * 100
                busy = True
                Call do_stsbrtxt("Tracking Event - " & selected_events(wi) & " (" & wi & "/" & num_selected_events & ")")
                System.Windows.Forms.Application.DoEvents()

                '##############  START INDIVIDUAL PARTICLE TRACKING ###################
                If Not run_track_file(gridfiles(wi), selected_events(wi), wi) Then
                    ' A False return from run_track_file ends the whole run, not just this event.
                    Call do_cursor("e")
                    Exit Sub
                End If

                ' pirem is indexed (row, column) while pircube is (column, row). A cell adds one
                ' count for this event when its pirem value is above 10.
                If cb_partloc_type.SelectedIndex = 3 Then
                    For i0 = 0 To nry - 1
                        For j0 = 0 To nrx - 1
                            If pirem(i0, j0) > 10 Then
                                pircube(j0, i0, 0) = pircube(j0, i0, 0) + 1
                            End If
                        Next
                    Next
                End If
                System.Windows.Forms.Application.DoEvents()

            Catch ee As Exception
                ' An exception only reports its message, and the loop goes on with the next event.
                Call do_stsbrtxt(ee.Message)
                MsgBox(ee.Message)
            End Try
            ' This copy at the end of each event means that what this event set in idrif10,
            ' idrif11 and idrif12 decides which drift branches the next event runs.
            temp_idrif10 = idrif10
            temp_idrif11 = idrif11
            temp_idrif12 = idrif12
            '#######################  END - HERE -       ##################
        Next


        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' for "one at a time" Calculate a frequency map once you are complete

        m_summary = m_summary & "__________________________________________________" & vbCrLf
        ' The frequency map is built only for grid placement with more than one event. Dividing
        ' turns counts into fractions; for example, a cell counted in 3 of 4 events becomes 0.75.
        If cb_partloc_type.SelectedIndex = 3 And num_selected_events > 1 Then
            For i0 = 0 To nry - 1
                For j0 = 0 To nrx - 1
                    pircube(j0, i0, 0) = pircube(j0, i0, 0) / num_selected_events
                Next
            Next

            Dim zfile As String = defaultpath & event_filename & "_frequency.asc"
            Filter = "ASCII grid (*.asc)|*.asc"
            ' filehandle lets the user confirm or change the output name, and cancelling ends the
            ' run without the capture log.
            If Not filehandle(zfile, Filter, "Select the output File") Then
                busy = False
                TSPBar1.Visible = False
                Call do_cursor("e")
                Call do_stsbrtxt("Particle Tracking Canceled")
                Exit Sub
            End If
            zz = 0

            ' msg is padded to a fixed length, and that length is passed along, so the writer can
            ' overwrite the text in place; anything other than the unchanged padded "OK" is shown
            ' as an error.
            msg = "OK                                                                                            "
            ' Passes the first element of pircube with nrx by nry cells and one layer, origin
            ' (rxmn, rymn) and cell size dr in both directions.
            UTL_writeASCIIASC(blank, nrx, nry, 1, pircube(0, 0, 0), rxmn, rymn, dr, dr, 1, msg, zfile, Len(msg), Len(zfile))

            If msg <> "OK                                                                                            " Then
                MsgBox(Trim(msg))
                Call do_cursor("e")

                Exit Sub
            End If
            m_summary = m_summary & "Frequancy Map created successfully." & vbCrLf
            ' The new grid is added to the map and then grouped with the parameter file.
            Call AddMap(zfile)
            do_groups(zfile, parfile)

        End If

        time_e = Now
        Dim total_runtime As System.TimeSpan
        total_runtime = time_e - time_s
        m_summary = m_summary & "Particle Tracking Ended: " & time_e & vbCrLf
        ' Hours, minutes and seconds are each padded to two digits; for example, 1 h 5 min 7 s
        ' gives 01:05:07.
        m_summary = m_summary & "Elapsed run time (hh:mm:ss):  " & Format(total_runtime.Hours, "00") _
                & ":" & Format(total_runtime.Minutes, "00") _
                & ":" & Format(total_runtime.Seconds, "00") _
                & "." & Format(total_runtime.Milliseconds, "")

        ' save summary

        Try

            ' File number 2 opens for output, so it replaces any earlier log of the same name in
            ' the working folder. The Catch also closes number 2, so it is released after a
            ' failure.
            FileOpen(2, System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_capturelog.txt", OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)
            PrintLine(2, m_summary)
            FileClose(2)
        Catch ex As Exception
            MsgBox(ex.Message)
            FileClose(2)
        End Try


        TSPBar1.Visible = False
        ' Clears the progress display, and busy is reset last, once the run is fully done.
        ReportProgress("", 0, "")
        Call do_cursor("e")
        busy = False

    End Sub
End Class
