' Runs a transient particle-tracking pass over several selected events and turns the result into
' map output. For each event it merges ADD well rows into that event's well drift rows, writes
' per-event well drift and line sink drift files plus the pond drift file, and records in maxIND
' which of these exist for the event. CreatePT_IN_TT then writes the tracking input file.
' track_tread runs on its own thread while the UI thread polls estperc and the shared flag test.
' The filled xp, yp, tp and ip arrays then become a path shapefile or, for location type 3, a
' capture grid. True means every step finished; a failed file write, an error or a cancel gives
' False.
Imports System.IO
Imports System.Threading
Imports System.Threading.Thread
Imports Microsoft.VisualBasic.FileIO
Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' selected_events is read from index 1 to num_selected_events, so slot 0 is never used. pirem
    ''' is ByRef because it is re-dimensioned here to nry by nrx before tracking, and the caller
    ''' receives that new array.
    ''' </summary>
    Public Function run_TranTrack(ByRef basename As String, ByRef pirem(,) As Integer, ByRef num_selected_events As Integer, ByRef selected_events() As Object) As Boolean
        Dim y As Integer
        Dim ievent, k As Integer
        Dim coldridt As Integer
        Dim coldrift As Integer
        Dim k2, hr As Integer
        Dim IdriftA_PTrack() As String
        Dim Idrift_PTrack() As String

        ' get all watellids
        get_uniquewells()
        ' pt_shapefile is built from defaultpath and basename, and AppendExt adds the _PT.shp
        ' suffix; the location-type 3 branch rebuilds it later.
        pt_shapefile = defaultpath & basename
        pt_shapefile = AppendExt(pt_shapefile, "_PT.shp")
        ' estperc is the counter the polling loop shows as estperc/totpart, so it starts at zero
        ' for each run.
        estperc = 0

        ' Both name arrays get upper bound num_selected_events so the event number indexes them
        ' directly; an event without that kind of drift data keeps Nothing in its slot.
        ReDim IdriftA_PTrack(num_selected_events)
        ReDim Idrift_PTrack(num_selected_events)

        Dim maxIND(,) As Integer
        ' maxIND has one column per event. Row 1 flags a well drift file, row 2 holds the line
        ' sink column index and row 3 flags a pond drift file. ReDim starts every entry at 0, so a
        ' kind of data an event lacks reads as 0, and row 0 and column 0 are never set.
        ReDim maxIND(3, num_selected_events)
        For ievent = 1 To num_selected_events
            '   if WDrift data file exists but no ADD Wells and no Line sink

            If idrif10 > 0 Then
                ' k is the value find_event_wells returns for this event. A positive value is
                ' taken to mean the event has well drift rows in selected_wells, and it is also
                ' the index where appended ADD wells begin.
                k = find_event_wells(selected_events(ievent), weldriftdata, selected_wells, coldridt, True)

                'find the maximum column index in the WellDrift array which correspond to the
                'current Selected Event
                If k > 0 Then
                    ' The name keeps only the base name of q2dfile with no directory, so the file
                    ' is relative to the current directory; q2dfile wells.dat and event 3 give
                    ' wells_3.txt.
                    IdriftA_PTrack(ievent) = System.IO.Path.GetFileNameWithoutExtension(q2dfile) & "_" & selected_events(ievent) & ".txt"
                    ' ADD Wells ( Count=2 )
                    If cb_addWell.Checked Then

                        ' ADD wells found for the event are appended after the drift rows. ReDim
                        ' Preserve can change only the last dimension, so the first stays 8 and
                        ' the column count grows. With k = 5 and three ADD wells (upper bound 2),
                        ' the upper bound becomes 7 and they land at 5, 6 and 7.
                        If find_event_Addwells(selected_events(ievent), theiswelldata, selected_Theiswells, k2) > 0 Then

                            'Completing selected_well_data.
                            'Increasing the size of selected_well_data array
                            ReDim Preserve selected_wells(8, k + selected_Theiswells.GetUpperBound(1))
                            ' add ADD data in array selected_well_data
                            For r As Integer = 0 To selected_Theiswells.GetUpperBound(1)
                                selected_wells(1, k + r) = selected_Theiswells(1, r)
                                selected_wells(2, k + r) = selected_Theiswells(2, r)
                                selected_wells(3, k + r) = selected_Theiswells(3, r)
                                ' Rows 4 and 5 are fixed at 1 for every appended ADD well. Row 3
                                ' keeps the well's own value, and its sign sets the flag in row 6.
                                selected_wells(4, k + r) = 1
                                selected_wells(5, k + r) = 1
                                ' A negative value in row 3 marks the well R, and zero or positive
                                ' marks it N; for example -250 gives R and 0 gives N.
                                If selected_Theiswells(3, r) < 0 Then
                                    selected_wells(6, k + r) = "R"
                                Else
                                    selected_wells(6, k + r) = "N"
                                End If
                                ' Row 7 is the key later matched against UniqueWells row 7, so an
                                ' ADD well only affects the unique well list when its id there
                                ' matches.
                                selected_wells(7, k + r) = selected_Theiswells(4, r)
                            Next
                            m_summary &= "ADD Wells added to Particle Tracking." & vbNewLine
                        End If
                    End If


                    Call check_welldrift_inout(selected_wells) 'sort by id numbers
                    ' Every unique well is first reset to N with row 3 set to 0.000001. It then
                    ' takes R and the row 3 value of any selected well with the same row 7 id that
                    ' is flagged R. If several match, the last one in selected_wells wins, and
                    ' unique wells with no R match keep N and 0.000001.
                    For i = 0 To UniqueWells.GetUpperBound(1)
                        UniqueWells(6, i) = "N"
                        UniqueWells(3, i) = 0.000001
                        For y = 0 To +selected_wells.GetUpperBound(1)
                            If selected_wells(7, y) = UniqueWells(7, i) Then
                                If selected_wells(6, y) = "R" Then
                                    UniqueWells(6, i) = "R"
                                    UniqueWells(3, i) = selected_wells(3, y)
                                End If
                            End If
                        Next
                    Next


                    ' A write failure ends the whole run with False at once, and files already
                    ' written for earlier events stay on disk.
                    If Not write_welldrift(IdriftA_PTrack(ievent), UniqueWells) Then
                        m_summary &= "Error during creating  WellDrift file < " & q2dfile & " >" & vbNewLine
                        Return False
                    Else
                        m_summary &= "Well Drift file created successfully." & vbNewLine
                        ' idrif10 is replaced by coldridt, the variable passed to find_event_wells
                        ' above, so the idrif10 > 0 test for later events uses this new value.
                        idrif10 = coldridt
                    End If
                    ' Set only after the write succeeds, marking for CreatePT_IN_TT that this
                    ' event has a well drift file.
                    maxIND(1, ievent) = 1

                Else

                    ' idrif10 is left as it is, so later events still look up their own
                    ' well drift rows.
                    coldrift = 0
                    m_summary &= "No Well Drift data found in this event." & vbNewLine
                    If cb_addWell.Checked Then

                        ' With no drift rows, a well drift file is still written for the event
                        ' when it has ADD wells; the merge, flag refresh and write below repeat
                        ' the steps of the branch above.
                        If find_event_Addwells(selected_events(ievent), theiswelldata, selected_Theiswells, k2) > 0 Then
                            IdriftA_PTrack(ievent) = System.IO.Path.GetFileNameWithoutExtension(q2dfile) & "_" & selected_events(ievent) & ".txt"
                            'Completing selected_well_data.
                            'Increasing the size of selected_well_data array
                            ReDim Preserve selected_wells(8, k + selected_Theiswells.GetUpperBound(1))
                            ' add ADD data in array selected_well_data
                            For r As Integer = 0 To selected_Theiswells.GetUpperBound(1)
                                selected_wells(1, k + r) = selected_Theiswells(1, r)
                                selected_wells(2, k + r) = selected_Theiswells(2, r)
                                selected_wells(3, k + r) = selected_Theiswells(3, r)
                                selected_wells(4, k + r) = 1
                                selected_wells(5, k + r) = 1
                                If selected_Theiswells(3, r) < 0 Then
                                    selected_wells(6, k + r) = "R"
                                Else
                                    selected_wells(6, k + r) = "N"
                                End If
                                selected_wells(7, k + r) = selected_Theiswells(4, r)
                            Next

                            Call check_welldrift_inout(selected_wells) 'sort by id numbers
                            For i = 0 To UniqueWells.GetUpperBound(1)
                                UniqueWells(6, i) = "N"
                                UniqueWells(3, i) = 0.000001
                                For y = 0 To +selected_wells.GetUpperBound(1)
                                    If selected_wells(7, y) = UniqueWells(7, i) Then
                                        If selected_wells(6, y) = "R" Then
                                            UniqueWells(6, i) = "R"
                                            UniqueWells(3, i) = selected_wells(3, y)
                                        End If
                                    End If
                                Next
                            Next

                            If Not write_welldrift(IdriftA_PTrack(ievent), UniqueWells) Then
                                maxIND(1, ievent) = 1
                                m_summary &= "Error during creating  WellDrift file < " & q2dfile & " >" & vbNewLine
                                Return False
                            Else
                                m_summary = m_summary & "Well Drift file created successfully." & vbNewLine
                                idrifA = 1

                                m_summary &= "ADD Wells added to Particle Tracking." & vbNewLine
                                maxIND(1, ievent) = 1
                            End If   'if  Write WellDrift file
                        End If     'if WellDriftFile and Add Wells have been assigned
                    End If      'End of checking Add Wells
                End If    'end if Well Drift file has been assigned
            ElseIf cb_addWell.Checked Then

                'Checking if well drift data has been assigned
                If idrif10 <= 0 Then
                    'Checking if Add well data has been assigned

                    '   if there is only ADD Wells but no WellDrift file
                    k = 0
                    ' Only ADD wells can feed the file here, so with k at 0 the ADD rows fill
                    ' selected_wells from index 0. The name is set even if no ADD wells are then
                    ' found for the event.
                    IdriftA_PTrack(ievent) = System.IO.Path.GetFileNameWithoutExtension(q2dfile) & "_" & selected_events(ievent) & ".txt"

                    If find_event_Addwells(selected_events(ievent), theiswelldata, selected_Theiswells, k2) > 0 Then

                        'Completing selected_well_data.
                        'Increasing the size of selected_well_data array
                        ReDim Preserve selected_wells(8, k + selected_Theiswells.GetUpperBound(1))
                        ' add ADD data in array selected_well_data
                        For r As Integer = 0 To selected_Theiswells.GetUpperBound(1)
                            selected_wells(1, k + r) = selected_Theiswells(1, r)
                            selected_wells(2, k + r) = selected_Theiswells(2, r)
                            selected_wells(3, k + r) = selected_Theiswells(3, r)
                            selected_wells(4, k + r) = 1
                            selected_wells(5, k + r) = 1
                            If selected_Theiswells(3, r) < 0 Then
                                selected_wells(6, k + r) = "R"
                            Else
                                selected_wells(6, k + r) = "N"
                            End If
                            selected_wells(7, k + r) = selected_Theiswells(4, r)
                        Next
                        Call check_welldrift_inout(selected_wells) 'sort by id numbers
                        For i = 0 To UniqueWells.GetUpperBound(1)
                            UniqueWells(6, i) = "N"
                            UniqueWells(3, i) = 0.000001
                            For y = 0 To +selected_wells.GetUpperBound(1)
                                If selected_wells(7, y) = UniqueWells(7, i) Then
                                    If selected_wells(6, y) = "R" Then
                                        UniqueWells(6, i) = "R"
                                        UniqueWells(3, i) = selected_wells(3, y)
                                    End If
                                End If
                            Next
                        Next

                        'checking if can write WellDriftFile
                        If Not write_welldrift(IdriftA_PTrack(ievent), UniqueWells) Then
                            m_summary &= "Error during creating  WellDrift file < " & q2dfile & " >" & vbNewLine
                            Return False
                        Else
                            idrifA = 1
                            m_summary &= "Well Drift file created successfully." & vbNewLine
                            m_summary &= "ADD Wells added to Particle Tracking." & vbNewLine
                            maxIND(1, ievent) = 1
                        End If  'checking if can write WellDriftFile

                    Else
                        ' No ADD wells for this event, so maxIND marks no well drift file, while
                        ' the name set above stays in IdriftA_PTrack.
                        maxIND(1, ievent) = 0
                    End If  'End checking if there are Add Wells for the event

                End If 'End checking if there is NO Well Drift data

            End If 'end checking if there is Well Drifa data assigned and if Add Wells data has been assigned

            'Checking if Line Sink data has been assigned
            ' and if we can find it for the given event
            If idrif11 > 0 Then
                ' find max drift column index in drift data file
                Dim indv As Integer = find_maxdrift(Linedriftdata, 4)
                ' indv is computed from all of Linedriftdata before the event filter is applied. A
                ' positive k from find_event_line means the event has line sinks in
                ' selected_lines.
                k = find_event_line(selected_events(ievent), Linedriftdata, selected_lines, indv)
                'find the maximum column index in the Linkdrift array which correspond to the
                'current Selected Event
                If k > 0 Then
                    ' Named like the well drift file, from the base name of ls2dfile: lines.dat
                    ' with event 2 gives lines_2.txt.
                    Idrift_PTrack(ievent) = System.IO.Path.GetFileNameWithoutExtension(ls2dfile) & "_" & selected_events(ievent) & ".txt"
                    If Not write_LineDriftN(Idrift_PTrack(ievent), selected_lines) Then
                        m_summary &= "Error during creating Line Sink Drift < " & ls2dfile & " > " & vbNewLine
                        Return False
                    Else
                        ' Row 2 of maxIND keeps the column index itself rather than a 1/0 flag.
                        ' idrif11 takes the same value, and later events enter this block only
                        ' while it stays above 0.
                        maxIND(2, ievent) = indv
                        m_summary &= "Line Sink Drift file created successfully." & vbNewLine
                        idrif11 = indv
                    End If 'End checking if there is a Line Sink Drift data file

                Else
                    maxIND(2, ievent) = 0
                    m_summary &= "No Line Sink Drift data found in this event." & vbNewLine
                End If

            End If 'end checking if there is line drift data assigned


            If temp_idrif12 > 0 Then

                Dim indv As Integer = find_maxdrift(Ponddriftdata, 4)
                ' The pond drift file is p2dfile itself and is written from all of Ponddriftdata
                ' on every pass, with the same arguments for each event.
                If Not write_ponddrift(p2dfile, Ponddriftdata) Then
                    m_summary &= "Error during creating Pond Drift < " & p2dfile & " > " & vbNewLine
                    Return False
                Else
                    m_summary &= "Pond Drift file created successfully." & vbNewLine
                    maxIND(3, ievent) = 1
                End If

            Else
                maxIND(3, ievent) = 0
            End If

        Next ievent  ' end going through the selected events

        ' new input file for track
        ptrack_in = System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_PT.in"

        ' Errors not caught by the inner handlers reach the outer Catch, which resets the progress
        ' display and cursor and records the message in m_summary.
        Try

            ' Location type 3 takes the capture-grid branch at Else; every other type tracks
            ' particles from a start list and writes a path shapefile.
            If cb_partloc_type.SelectedIndex() <> 3 Then


                ' Type 1 builds its start points with create_custom_start_loc into np and
                ' temparray and passes fixed column numbers 0 and 1. Other types use prow and
                ' parray with the x and y columns chosen in the combo boxes, shifted up by one.
                If cb_partloc_type.SelectedIndex() = 1 Then

                    Call create_custom_start_loc(np, temparray)

                    Call CreatePT_IN_TT(ptrack_in, np, temparray, 0, 1, gridfiles, IdriftA_PTrack, Idrift_PTrack,
                                        p2dfile, totpart, nrx, nry, num_selected_events, maxIND)
                Else
                    Call CreatePT_IN_TT(ptrack_in, prow, parray, cb_xloc.SelectedIndex + 1, cb_yloc.SelectedIndex + 1,
                                        gridfiles, IdriftA_PTrack, Idrift_PTrack, p2dfile, totpart, nrx, nry, num_selected_events, maxIND)
                End If

                ' The result arrays are sized before the thread starts, with one row per particle
                ' and nptp * num_selected_events + 1 points per path. With totpart = 10, nptp = 50
                ' and 3 events, xp is 10 by 151.
                ReDim ip(totpart - 1)
                ReDim xp(totpart - 1, nptp * num_selected_events)
                ReDim yp(totpart - 1, nptp * num_selected_events)
                ReDim tp(totpart - 1, nptp * num_selected_events)
                ' pirem is replaced by a zero-filled grid of nry rows by nrx columns, which the
                ' caller sees through the ByRef parameter.
                ReDim pirem(nry - 1, nrx - 1)

                ' track_tread runs as a foreground thread, so the process cannot end while it
                ' works; meanwhile the UI thread only polls shared state.
                m_tread = New Threading.Thread(AddressOf track_tread)
                m_tread.Name = "Tracking"
                m_tread.IsBackground = False
                m_tread.Start()

                ' to change the mouse cursor
                do_cursor("s")
                Try
                    Do
                        do_stsbrtxt("Tracking... (Press 'ESC' to cancel)")
                        ' The wait ends only when test is non-zero and the thread is no longer
                        ' alive, so ending it depends on test being set; values 1 and 2 are
                        ' handled below. Every 100 ms it refreshes the status text and progress,
                        ' and Application.DoEvents keeps the form responsive, including to ESC.
                        Do While test = 0 Or m_tread.IsAlive
                            Thread.Sleep(100)
                            do_stsbrtxt("Tracking...(" & estperc & "/" & totpart & ")" & "-(Press 'ESC' to cancel!!)")
                            ' Progress is the percentage of particles counted so far: estperc = 50
                            ' with totpart = 200 reports 25.
                            ReportProgress("", (estperc / totpart) * 100, "")
                            Application.DoEvents()
                        Loop
                        Exit Do
                    Loop
                    ' Exit Function leaves the Boolean result at its default False, so a cancel
                    ' reaches the caller as a failure. The thread is aborted only if it is still
                    ' alive.
                    If test = 1 Then     ' CANCELED
                        busy = False
                        TSPBar1.Visible = False
                        If m_tread.IsAlive Then
                            m_tread.Abort()
                        End If
                        do_stsbrtxt("Tracking Canceled")
                        do_cursor("e")
                        Exit Function
                    End If

                    ' test = 2 shows the shared msg text and also returns the default False
                    ' without writing any output.
                    If test = 2 Then
                        MsgBox(msg & vbNewLine & "Tracking Canceled", MsgBoxStyle.Critical, "ERROR")
                        do_stsbrtxt("Tracking Canceled")
                        busy = False
                        do_cursor("e")
                        TSPBar1.Visible = False
                        Exit Function
                    End If

                Catch ex As Exception
                    MsgBox(ex.Message)
                    do_cursor("e")
                    Return False
                End Try

                ' With overwrite checked, fileoverwrite decides whether pt_shapefile may be
                ' replaced; otherwise filehandle_shp deals with the target and er is set to 1 when
                ' it fails. Either refusal hides the progress bar and returns False.
                If cb_overwrite.Checked Then
                    If Not fileoverwrite(pt_shapefile) Then
                        TSPBar1.Visible = False
                        ReportProgress("", 0, "")
                        busy = False
                        Application.DoEvents()
                        Return False
                    End If
                Else
                    If Not filehandle_shp(pt_shapefile, False) Then
                        er = 1
                        TSPBar1.Visible = False
                        ReportProgress("", 0, "")
                        busy = False
                        Application.DoEvents()
                        Return False
                    End If
                End If
                ' create_shp turns the paths the thread left in xp, yp, tp and ip for totpart
                ' particles into the shapefile.
                create_shp(pt_shapefile, er, xp, yp, tp, ip, totpart)

                do_stsbrtxt("Generating Shape File")
                Application.DoEvents()

                ' The shapefile is recorded in the project XML together with xparfile and gridfile
                ' before it is optionally added to the map and grouped.
                XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, xparfile, pt_shapefile, gridfile, fltype.KT3D_parttrack_shape)
                If cb_add2Map.Checked Then
                    AddMap(pt_shapefile)
                    Call do_groups(pt_shapefile, parfile)
                End If

            Else
                'do only the stochastic points for track
                Dim parcaptfile As String
                ' Both cases write the capture grid to basename_capture.asc. Only the shapefile
                ' name differs: basename.shp when stochastic is set, basename_PT.shp otherwise.
                If stochastic Then
                    parcaptfile = defaultpath & basename & "_capture.asc"
                    pt_shapefile = defaultpath & basename & ".shp"
                    ptrack_in = System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_PT.in"
                Else
                    parcaptfile = defaultpath & basename & "_capture.asc"
                    pt_shapefile = defaultpath & basename
                    hr = 0
                    ptrack_in = System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_PT.in"
                    pt_shapefile = AppendExt(pt_shapefile, "_PT.shp")
                End If

                ' The capture branch writes the same kind of tracking input, always from prow and
                ' parray with the combo-selected columns.
                Call CreatePT_IN_TT(ptrack_in, prow, parray, cb_xloc.SelectedIndex + 1, cb_yloc.SelectedIndex + 1,
                                    gridfiles, IdriftA_PTrack, Idrift_PTrack, p2dfile, totpart, nrx, nry, num_selected_events, maxIND)

                'create temp data to call subrutine Track
                If cb_generateshapes.Checked = False Then
                    ' ReDim ip(1) gives two elements and xp(1, 1) a 2 by 2 array, far smaller than
                    ' the totpart-based sizes below. pirem gets the full nry by nrx grid either
                    ' way.
                    ReDim ip(1)
                    ReDim xp(1, 1)
                    ReDim yp(1, 1)
                    ReDim tp(1, 1)
                    ReDim pirem(nry - 1, nrx - 1)
                Else
                    ReDim ip(totpart - 1)
                    ReDim xp(totpart - 1, nptp * num_selected_events)
                    ReDim yp(totpart - 1, nptp * num_selected_events)
                    ReDim tp(totpart - 1, nptp * num_selected_events)
                    ReDim pirem(nry - 1, nrx - 1)
                End If
                Try
                    m_tread = New Threading.Thread(AddressOf track_tread)
                    m_tread.Name = "Tracking"
                    m_tread.IsBackground = False
                    m_tread.Start()

                    ' to change the mouse cursor
                    do_cursor("s")
                    Try
                        Do
                            do_stsbrtxt("Tracking... (Press 'ESC' to cancel)")
                            ' Same wait as in the shapefile branch: it ends only once test is
                            ' non-zero and the thread has stopped.
                            Do While test = 0 Or m_tread.IsAlive
                                Thread.Sleep(100)
                                do_stsbrtxt("Tracking...(" & estperc & "/" & totpart & ")" &
                                            "-(Press 'ESC' to cancel!!)")
                                ReportProgress("", (estperc / totpart) * 100, "")
                                Application.DoEvents()
                            Loop
                            Exit Do
                        Loop
                        ' A cancel or error exits with the default False before any shapefile or
                        ' capture grid is written.
                        If test = 1 Then     ' CANCELED
                            busy = False
                            TSPBar1.Visible = False
                            If m_tread.IsAlive Then
                                m_tread.Abort()
                            End If
                            do_stsbrtxt("Tracking Canceled")
                            Exit Function
                        End If

                        If test = 2 Then
                            MsgBox(msg & vbNewLine & "Tracking Canceled", MsgBoxStyle.Critical, "ERROR")
                            do_stsbrtxt("Tracking Canceled")
                            busy = False
                            TSPBar1.Visible = False
                            Exit Function
                        End If

                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Return False
                    End Try

                    ' Write shape file and check for overwrite
                    If cb_generateshapes.Checked Then
                        If cb_overwrite.Checked Then
                            If Not fileoverwrite(pt_shapefile) Then
                                TSPBar1.Visible = False
                                ReportProgress("", 0, "")
                                busy = False
                                Application.DoEvents()
                                Return False
                            End If
                        Else
                            If Not filehandle_shp(pt_shapefile, False) Then
                                er = 1
                                TSPBar1.Visible = False
                                ReportProgress("", 0, "")
                                busy = False
                                Application.DoEvents()
                                Return False
                            End If
                        End If

                        ' Here the project XML entry is written before create_shp, the reverse of
                        ' the order in the shapefile branch.
                        XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, xparfile, pt_shapefile, gridfile, fltype.KT3D_parttrack_shape)
                        create_shp(pt_shapefile, er, xp, yp, tp, ip, totpart)

                        If cb_add2Map.Checked Then
                            AddMap(pt_shapefile)
                            Call do_groups(pt_shapefile, parfile)
                        End If
                    End If
                    ' The capture grid path is settled here before Capture.asc is copied onto it
                    ' from the current directory. File.Copy without the overwrite flag throws if
                    ' the target already exists, and the enclosing Catch turns that into a message
                    ' and False.
                    If cb_overwrite.Checked Then
                        If Not fileoverwrite(parcaptfile) Then
                            Return False
                        End If
                    Else
                        Filter = "ASCII grid (*.asc)|*.asc"
                        If Not filehandle(parcaptfile, Filter, "Select the output File") Then
                            busy = False
                            TSPBar1.Visible = False
                            do_stsbrtxt("Particle Tracking Canceled")
                            Return False
                        End If
                    End If

                    ' create the stochastic grid file with Drift and NoDrift areas only
                    System.IO.File.Copy("Capture.asc", parcaptfile)
                    Dim parcap_grid As New MapWinGIS.Grid
                    Dim valuecap As Integer
                    ' The third Open argument loads the grid into memory. Every cell is then
                    ' recoded: get_caption turns the cell value into a caption using UniqueWells,
                    ' get_newIREM maps that caption to a code, and a code of -1 leaves the cell as
                    ' copied.
                    parcap_grid.Open(parcaptfile, MapWinGIS.GridDataType.UnknownDataType, True, MapWinGIS.GridFileType.UseExtension)
                    Dim caption As String
                    ' MapWinGIS Grid.Value takes the column first and then the row, so i runs over
                    ' columns and j over rows.
                    For i = 0 To parcap_grid.Header.NumberCols - 1
                        For j = 0 To parcap_grid.Header.NumberRows - 1
                            get_caption(parcap_grid.Value(i, j), caption, UniqueWells)
                            valuecap = get_newIREM(caption)
                            If valuecap <> -1 Then
                                parcap_grid.Value(i, j) = valuecap
                            End If

                        Next
                    Next

                    ' Save writes the recoded in-memory values back to parcaptfile before Close
                    ' releases the grid.
                    parcap_grid.Save()
                    parcap_grid.Close()

                    XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, parfile, parcaptfile, gridfile, fltype.KT3D_capture_grid)

                    ' The grid is added to the map just long enough to export that layer's
                    ' coloring scheme to the legend file, and then the layer is removed. lfile has
                    ' no directory, so the .mwleg file lands in the current directory.
                    AddMap(parcaptfile)
                    Dim indexlayer As Integer
                    indexlayer = g_MW.Layers.CurrentLayer
                    Dim lfile As String
                    lfile = System.IO.Path.GetFileNameWithoutExtension(parcaptfile) & ".mwleg"
                    Dim lscheme As New MapWinGIS.GridColorScheme
                    ColoringSchemeTools.ImportScheme(lscheme, lfile)
                    ColoringSchemeTools.ExportScheme(g_MW.Layers.Item(indexlayer), lfile)
                    g_MW.Layers.Remove(indexlayer)
                    g_MW.Refresh()

                    If cb_add2Map.Checked Then

                        ' When the grid is wanted on the map, it is added again, grouped with
                        ' parfile and tagged Capture. Its coloring scheme is then read and
                        ' assigned back to the same current layer.
                        AddMap(parcaptfile)
                        Call do_groups(parcaptfile, parfile)
                        indexlayer = g_MW.Layers.CurrentLayer
                        g_MW.Layers.Item(indexlayer).Tag = "Capture"
                        Dim cs As MapWinGIS.GridColorScheme
                        cs = g_MW.Layers.Item(g_MW.Layers.CurrentLayer).ColoringScheme

                        g_MW.Layers.Item(g_MW.Layers.CurrentLayer).ColoringScheme = cs
                    End If
                    g_MW.Refresh()

                Catch ex As Exception
                    MsgBox(ex.Message)
                    Return False
                End Try

            End If

        Catch ex As Exception
            ' On this path busy, the progress bar and the cursor are reset. The exception text is
            ' appended to m_summary so the run summary shows why tracking stopped.
            MsgBox(ex.Message)
            busy = False
            TSPBar1.Visible = False
            ReportProgress("", 0, "")
            busy = False
            Application.DoEvents()
            m_summary &= ex.Message & vbNewLine
            do_cursor("e")
            Return False
        End Try

        ' Progress jumps to 100 and is then cleared, so the bar ends hidden and empty. busy is
        ' cleared before True is returned.
        ReportProgress("", 100, "")
        do_stsbrtxt("Done with Particle Tracking")
        m_summary &= "Particle Tracking Finished Successfully" & vbNewLine
        TSPBar1.Visible = False
        ReportProgress("", 0, "")
        busy = False
        Application.DoEvents()
        Return True
    End Function
End Class
