' Sets up and runs particle tracking from one start point on the form's kriged head grid, and
' writes a plain-text tracking input file. run_track_click works in one of two modes. Without the
' stochastic flag, it checks that the current grid layer sits beside the parameter file and writes
' the well-drift and line-drift files. It then writes the tracking input, reads the grid header,
' sizes the result arrays, runs track_tread and builds shapes from the tracks. With the flag set,
' it builds per-event grid names, lets the user pick events and hands off to run_TranTrack_Click.
' All steps share form-level state such as idrif10, q2dfile, nrx/nry and busy, so the order of
' calls matters.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports MapWinUtility

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the map coordinates of a single start point and tracks one particle. Success and error
    ''' paths both end by hiding the progress bar, restoring the cursor and clearing busy, except
    ''' where noted below.
    ''' </summary>
    Public Sub run_track_click(ByRef px As Object, ByRef py As Object)
        ptrack_out = ptrack_out_box.Text


        ' Stops before any state changes if get_uniquewells returns False.
        If get_uniquewells() = False Then Exit Sub

        Dim pointinfo(1, 1) As Object
        Dim T(1) As Double
        ' The same check is made again, so the run goes on only if both calls return True.
        If get_uniquewells() = False Then Exit Sub
        ' The working directory becomes the parameter file's folder, so ptrack_in (a bare file
        ' name) and the fixed names written into the input file resolve there.
        defaultpath = System.IO.Path.GetDirectoryName(xparfile) & "\"
        System.IO.Directory.SetCurrentDirectory(System.IO.Path.GetDirectoryName(defaultpath))

        ' Row 0 holds x and row 1 holds y. Column 1 is the only particle; column 0 is left empty.
        pointinfo(0, 1) = px
        pointinfo(1, 1) = py
        totpart = 1
        np = totpart
        ptrack_in = System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_PT.in"
        startloc = ptrack_in

        Dim i As Integer
        Dim answer As String
        Dim k As Integer, wellIdx As Integer, tot_wells As Integer, temp_tot_wells As Integer, num_wells As Integer
        Dim tot_lines As Integer

        If Not stochastic Then
            ' 2d
            If LayerIsGridfile(g_MW.Layers.CurrentLayer) = True Then
                i = g_MW.Layers.CurrentLayer
                With g_MW.Layers.Item(i)
                    Dim gs As MapWinGIS.Grid
                    gs = .GetGridObject
                    gridfile = gs.Filename
                End With
            ElseIf gridfile = "" Then
                MsgBox("To run Screen Particle Tracking please select layer with kriged grid", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' This is an exact string compare of folder paths, so the grid folder written in any
            ' other form fails even when it is the same folder.
            If Path.GetDirectoryName(gridfile) & "\" <> defaultpath Then
                MsgBox("To run Screen Particle Tracking, selected layer gridfile " & vbCrLf & _
                       "(" & gridfile & ") must be in same folder as " & vbCrLf & "(" & _
                        xparfile & ") KT3D parameter file", MsgBoxStyle.Critical)
                Exit Sub
            End If

            update_par()

            nparticles = -1
            ' With well drift on, active drift wells are gathered first, and ADD wells are
            ' appended after them.
            If (idrif10 > 0) Then
                tot_wells = find_active_wells(weldriftdata, selected_wells, temp_tot_wells, True)
                If tot_wells > 0 Then
                    'ADD Wells to WelDrift Arrays
                    If cb_addWell.Checked = True Then
                        num_wells = find_event_Addwells(k, theiswelldata, selected_Theiswells, k)
                        If num_wells > 0 Then
                            ' ReDim Preserve can grow only the last dimension, so the row count
                            ' stays that of weldriftdata. For example, tot_wells = 3 and a Theis
                            ' upper bound of 1 (two wells) give a last column of 4, and the new
                            ' wells go in columns 3 and 4.
                            ReDim Preserve selected_wells(weldriftdata.GetUpperBound(0), tot_wells + selected_Theiswells.GetUpperBound(1))
                            For wellIdx = 0 To selected_Theiswells.GetUpperBound(1)
                                selected_wells(1, tot_wells + wellIdx) = selected_Theiswells(1, wellIdx)
                                selected_wells(2, tot_wells + wellIdx) = selected_Theiswells(2, wellIdx)
                                selected_wells(3, tot_wells + wellIdx) = selected_Theiswells(3, wellIdx)
                                ' Rows 4 and 5 are set to 1 and row 6 is "R" when the row 3 value
                                ' is negative, else "N". Row 7 takes Theis row 4.
                                selected_wells(4, tot_wells + wellIdx) = 1
                                selected_wells(5, tot_wells + wellIdx) = 1
                                If selected_Theiswells(3, wellIdx) < 0 Then
                                    selected_wells(6, tot_wells + wellIdx) = "R"
                                Else
                                    selected_wells(6, tot_wells + wellIdx) = "N"
                                End If
                                selected_wells(7, tot_wells + wellIdx) = selected_Theiswells(4, wellIdx)
                            Next
                            m_summary = m_summary & "ADD Wells added to Particle Tracking." & vbCrLf
                        End If
                    End If
                Else
                    ' With no active drift wells, well drift is turned off in both idrif10 and its
                    ' temp copy before any ADD wells are tried.
                    idrif10 = 0
                    temp_idrif10 = 0
                    m_summary = m_summary & "No Well Drift data found in this event." & vbCrLf

                    If cb_addWell.Checked = True Then
                        num_wells = find_event_Addwells(k, theiswelldata, selected_Theiswells, k)
                        If num_wells > 0 Then
                            ReDim Preserve selected_wells(weldriftdata.GetUpperBound(0), tot_wells + selected_Theiswells.GetUpperBound(1))
                            For wellIdx = 0 To selected_Theiswells.GetUpperBound(1)
                                selected_wells(1, tot_wells + wellIdx) = selected_Theiswells(1, wellIdx)
                                selected_wells(2, tot_wells + wellIdx) = selected_Theiswells(2, wellIdx)
                                selected_wells(3, tot_wells + wellIdx) = selected_Theiswells(3, wellIdx)
                                selected_wells(4, tot_wells + wellIdx) = 1
                                selected_wells(5, tot_wells + wellIdx) = 1
                                If selected_Theiswells(3, wellIdx) < 0 Then
                                    selected_wells(6, tot_wells + wellIdx) = "R"
                                Else
                                    selected_wells(6, tot_wells + wellIdx) = "N"
                                End If
                                selected_wells(7, tot_wells + wellIdx) = selected_Theiswells(4, wellIdx)
                            Next
                            ' Run on the merged array before writing; on a write failure the
                            ' summary notes it and the method returns without resetting busy or
                            ' the cursor.
                            check_welldrift_inout(selected_wells) 'need to recode because added theis wells removed by creating new weldriftdata_files
                            If write_welldrift(q2dfile, selected_wells) = False Then
                                m_summary = m_summary & "Error during creating  WellDrift file < " & q2dfile & " >" & vbCrLf
                                Exit Sub
                            Else
                                m_summary = m_summary & "Well Drift file created successfully." & vbCrLf
                                idrifa = 1  'dis files written
                                m_summary = m_summary & "ADD Wells added to Particle Tracking." & vbCrLf
                            End If

                        End If
                    End If

                End If

                ' Reached after both sub-branches, so the file is written again from
                ' selected_wells. A failure here returns with no summary line.
                If write_welldrift(q2dfile, selected_wells) = False Then Exit Sub

                ' idrif10 is replaced by find_maxdrift's result on weldriftdata with 5, whatever
                ' value it held before.
                idrif10 = find_maxdrift(weldriftdata, 5)
            Else

                If cb_addWell.Checked = True Then
                    ' With well drift off, only ADD wells are written. tot_wells = 0 makes them
                    ' fill from column 0.
                    tot_wells = 0
                    num_wells = find_event_Addwells(k, theiswelldata, selected_Theiswells, k)
                    If num_wells > 0 Then
                        ' With no drift data to copy a shape from, the row upper bound is fixed at
                        ' 7 to match rows 1 to 7 filled below.
                        If weldriftdata Is Nothing Then
                            ReDim Preserve selected_wells(7, tot_wells + selected_Theiswells.GetUpperBound(1))
                        Else
                            ReDim Preserve selected_wells(weldriftdata.GetUpperBound(0), tot_wells + selected_Theiswells.GetUpperBound(1))
                        End If
                        For wellIdx = 0 To selected_Theiswells.GetUpperBound(1)
                            selected_wells(1, tot_wells + wellIdx) = selected_Theiswells(1, wellIdx)
                            selected_wells(2, tot_wells + wellIdx) = selected_Theiswells(2, wellIdx)
                            selected_wells(3, tot_wells + wellIdx) = selected_Theiswells(3, wellIdx)
                            selected_wells(4, tot_wells + wellIdx) = 1
                            selected_wells(5, tot_wells + wellIdx) = 1
                            If selected_Theiswells(3, wellIdx) < 0 Then
                                selected_wells(6, tot_wells + wellIdx) = "R"
                            Else
                                selected_wells(6, tot_wells + wellIdx) = "N"
                            End If
                            selected_wells(7, tot_wells + wellIdx) = selected_Theiswells(4, wellIdx)
                        Next
                        check_welldrift_inout(selected_wells) 'need to recode because added theis wells removed by creating new weldriftdata_files
                        If write_welldrift(q2dfile, selected_wells) = False Then
                            m_summary = m_summary & "Error during creating  WellDrift file < " & q2dfile & " >" & vbCrLf
                            Exit Sub
                        Else
                            idrifa = 1  'dis files written
                            m_summary = m_summary & "Well Drift file created successfully." & vbCrLf
                            m_summary = m_summary & "ADD Wells added to Particle Tracking." & vbCrLf
                        End If
                    End If
                End If


            End If
            If idrif11 > 0 Then
                ' tot_lines comes back from find_active_lines and becomes the new idrif11 once the
                ' line-drift file is written.
                find_active_lines(Linedriftdata, selected_lines, tot_lines)
                If write_LineDriftN(ls2dfile, selected_lines) = False Then Exit Sub
                idrif11 = tot_lines
            End If

            ' The temp copies keep the drift settings as they stand for this run.
            temp_idrif10 = idrif10
            temp_idrif11 = idrif11
            temp_idrif12 = idrif12
            answer = ""
            ' nrx and nry are set from nx and ny before CreatePT_IN2, and again before
            ' get_headerASC, so each call starts from the same values.
            nrx = nx
            nry = ny
            Call CreatePT_IN2(ptrack_in, np, pointinfo, 0, 1, gridfile, totpart, nrx, nry)
            nrx = nx
            nry = ny
            ' Returns without the final resets if get_headerASC returns False.
            If get_headerASC(gridfile, nrx, nry, xmn, ymn, dr, dr) = False Then Exit Sub

            cb_generateshapes.Checked = True
            num_selected_events = 1
            ' Arrays are sized from totpart (1 here) and nptp; for example, nptp = 100 gives xp(0,
            ' 0 to 100). pirem uses nry and nrx as they stand after get_headerASC.
            ReDim ip(totpart - 1)
            ReDim xp(totpart - 1, nptp)
            ReDim yp(totpart - 1, nptp)
            ReDim tp(totpart - 1, nptp)
            ReDim pirem(nry - 1, nrx - 1)
            ' On an exception the message is shown, the progress bar, cursor and busy flag are
            ' reset, and the method returns.
            Try
                track_tread()
            Catch ex As Exception
                MsgBox(ex.Message)
                TSPBar1.Visible = False
                Call ReportProgress("", 0, "")
                do_cursor("e")
                busy = False
                Exit Sub
            End Try
            ' Builds shapes from the filled xp, yp, tp and ip arrays for the one particle.
            Call create_shp_screen(gridfile, xp, yp, tp, ip, totpart)
            do_stsbrtxt("Done with Particle Tracking")
            ' Lets the status text repaint before the progress bar is hidden.
            System.Windows.Forms.Application.DoEvents()
            TSPBar1.Visible = False
            Call ReportProgress("", 0, "")
            do_cursor("e")
            busy = False
        Else
            Dim PTFile As String
            ' In stochastic mode, grid names come from the parameter file name instead of a map
            ' layer.
            PTFile = Path.GetFileNameWithoutExtension(parfile)
            update_par()

            do_stsbrtxt("Select events for run")
            Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
            ' gridfiles is 1-based and index 0 stays empty. For example, PTFile "run" and event
            ' "E2" give "run_E2.asc" in slot 1.
            ReDim gridfiles(tot_num_event)
            For j = 1 To tot_num_event
                gridfiles(j) = PTFile & "_" & m_events(j - 1) & ".asc"
            Next
            m_event_type = event_type.ME_parttrack
            ' Index 1 of the type box selects the TT event type; every other index keeps ME.
            If cb_PTType.SelectedIndex = 1 Then
                m_event_type = event_type.TT_parttrack
            End If
            ' On cancel, busy and the progress bar are reset here, and the method returns.
            If event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False Then
                do_stsbrtxt("Particle Tracking Canceled")
                busy = False
                TSPBar1.Visible = False
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            End If
            ' On failure only the status text is set; busy and the cursor are left as they are.
            If run_TranTrack_Click(pointinfo, PTFile, pirem, selected_events) = False Then
                do_stsbrtxt("Error During Particle Tracking Procedure")
                Exit Sub
            End If
            do_stsbrtxt("Done with Particle Tracking")
            ' Every stochastic path returns inside its branch, so the lines after End If run only
            ' after the non-stochastic path, repeating its resets.
            Exit Sub
        End If
        TSPBar1.Visible = False
        Call ReportProgress("", 0, "")
        do_cursor("e")
        busy = False
    End Sub


    ''' <summary>
    ''' Writes the tracking input text file. It starts with the grid size and origin and a
    ''' stress-period line, then tracking settings, aquifer values, tolerances and the particle
    ''' start points. Any exception closes the file and shows a message instead of being thrown.
    ''' </summary>
    Public Sub CreatePT_IN_old(ByVal filein As String, _
                               ByVal ncol As Integer, _
                               ByVal nrow As Integer, _
                               ByVal xmn As Double, _
                               ByVal ymn As Double, _
                               ByVal iback As Integer, _
                               ByVal nptp As Integer, _
                               ByVal stepsize As Double, _
                               ByVal xprad As Double, _
                               ByVal nrads As Integer, _
                               ByVal nout As Integer, _
                               ByVal maxtime As Double, _
                               ByVal cond As Double, _
                               ByVal porosity As Double, _
                               ByVal thick As Double, _
                               ByVal alpl As Double, _
                               ByVal alpt As Double, _
                               ByVal PorZ As Integer, _
                               ByVal roerr As Double, _
                               ByVal tiny As Double, _
                               ByVal safety As Double, _
                               ByVal eps As Double, _
                               ByVal vsmall As Double, _
                               ByVal np As Integer, _
                               ByVal xpstart() As Double, _
                               ByVal ypstart() As Double, _
                               ByVal inputGridFile As String)

        '03/31/09 using Kriged bulldown grid for bool and 2d files
        Try
            ' File number 11 is used for all writes and is closed on both success and error. A
            ' caller must not have unit 11 open elsewhere.
            FileOpen(11, filein, OpenMode.Output, OpenAccess.Write)
            PrintLine(11, "# Input file")
            line = "ngrd 1"
            PrintLine(11, line)
            line = "ncol " & ncol
            PrintLine(11, line)
            line = "nrow " & nrow
            PrintLine(11, line)
            line = "xmn " & xmn
            PrintLine(11, line)
            line = "ymn " & ymn
            PrintLine(11, line)
            line = "zmn 0."
            PrintLine(11, line)
            line = "# Grid File information using 1 line for each 'stress period'"
            PrintLine(11, line)

            'Stress periods events grids
            If (idrif10 = 1 Or idrif10 = -1) Then
                line = inputGridFile & " " & q2dfile & "  nosinks.dat " & Format(maxtime, "#0.0000")
            Else
                line = inputGridFile & " nowells.dat " & " nosinks.dat " & Format(maxtime, "#0.0000")
            End If
            PrintLine(11, line)
            line = "# Tracking information"
            PrintLine(11, line)
            ' The settings are written on one line, separated by spaces, in the order shown, with
            ' maxtime in the same four-decimal form.
            line = iback & " " & nptp & " " & stepsize & " " & xprad & " " & nrads & " " & nout & " " & Format(maxtime, "#0.0000")
            PrintLine(11, line)

            line = cond & " " & porosity & " " & thick
            PrintLine(11, line)
            line = alpl & " " & alpt & " " & PorZ
            PrintLine(11, line)
            line = roerr & " " & tiny & " " & safety & " " & eps & " " & vsmall
            PrintLine(11, line)
            line = "# Particle Locations "
            PrintLine(11, line)
            line = "nparticles " & np
            PrintLine(11, line)
            ' Start points are read from index 1 to np, so element 0 of xpstart and ypstart is
            ' never written. For example, np = 2 writes xpstart(1), ypstart(1) and then
            ' xpstart(2), ypstart(2).
            For i = 1 To np
                line = xpstart(i) & " " & ypstart(i)
                PrintLine(11, line)
            Next

            FileClose(11)
        Catch e As Exception
            ' Closing in the handler frees unit 11 even after a part-written file.
            FileClose(11)
            MsgBox("Error writing tracking input file < " & filein & " >" & vbCrLf & e.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

End Class
