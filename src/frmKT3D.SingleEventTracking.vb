' Runs one particle tracking event from the form. It checks the wells and the active parameter
' file, saves parameters, and picks a grid file from the current map layer or from the existing
' gridfile value. It then sizes the particle grid, builds the well drift and line drift inputs
' (optionally adding ADD wells), writes the drift files and calls run_track_file, logging times to
' m_summary. The routine shares module state such as busy, nparticles, idrif10, idrif11 and
' selected_wells, and uses TSPBar1 for progress. Each drift file is written before run_track_file
' is called.
#Region "Imports"
Imports System.IO 'Directory
Imports KT3D_H2O.mTools
Imports KT3D_H2O.mPublics
#End Region
Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

#Region "partial variables"

#End Region
#Region "Single Event Particle Tracking"

    'Function : run_pt
    'Purpose  : to perform a Particle tracking   
    ' using a single well's data
    '-----------------------------------------------
    Sub run_pt()
        ' No flags or UI have been changed yet, so this exit needs no cleanup.
        If get_uniquewells() = False Then Exit Sub

        ' A single-event run always counts exactly one selected event.
        num_selected_events = 1

        Dim xtempx As String
        xtempx = Path.GetFileNameWithoutExtension(parfile)

        ' The check is on xparfile. The "noparfile" value warns the user and clears busy, while an
        ' empty xparfile leaves silently without touching busy.
        If xparfile = "noparfile" Then
            MsgBox("No active KT3D_H2O parameter file", MsgBoxStyle.Exclamation, "Warning")
            busy = False
            Exit Sub
        ElseIf xparfile = "" Then
            Exit Sub
        End If

        ' update_par is called with save_type set to "save".
        save_type = "save"
        update_par()

        ' After this call, any relative paths used later resolve against defaultpath.
        Directory.SetCurrentDirectory(defaultpath)

        ' The progress bar is shown and busy is set here; the grid-selection exits just below undo
        ' both.
        TSPBar1.Visible = True
        TSPBar1.Value = 0
        busy = True

        Dim ii As Integer
        ' current active layer
        If LayerIsGridfile(g_MW.Layers.CurrentLayer) Then
            ii = g_MW.Layers.CurrentLayer
            If g_MW.Layers.Item(ii).Tag = "Capture" Then
                MsgBox("To run Single Event Particle Tracking please select layer with kriged grid", MsgBoxStyle.Information)
                busy = False
                TSPBar1.Visible = False
                Exit Sub
            End If
            gridfile = CType(g_MW.Layers.Item(ii).GetGridObject, MapWinGIS.IGrid).Filename

        ElseIf gridfile = "" Then
            MsgBox("To run Single Event Particle Tracking please select layer with kriged grid", MsgBoxStyle.Information)
            busy = False
            TSPBar1.Visible = False
            Exit Sub
        End If

        ' Indexes 0, 1 and 2 give -1 and index 3 gives 0; any other index (for example -1 with
        ' nothing selected) keeps the previous nparticles.
        If cb_partloc_type.SelectedIndex = 0 Or cb_partloc_type.SelectedIndex = 2 Then
            nparticles = -1
        ElseIf cb_partloc_type.SelectedIndex = 1 Then
            nparticles = -1
        ElseIf cb_partloc_type.SelectedIndex = 3 Then
            nparticles = 0
        End If

        Call grid_points(cb_clip.SelectedIndex)

        ' time_s is kept so the elapsed time can be computed after tracking.
        time_s = Now
        m_summary &= "Tracking Started: " & CStr(time_s) & vbCr & vbLf
        rxmn = CDbl(tb_rxmn.Text)
        rxmx = CDbl(tb_rxmx.Text)
        rymn = CDbl(tb_rymn.Text)
        rymx = CDbl(tb_rymx.Text)
        Dim nx, ny As Integer
        ' Example: rxmn 0, rxmx 100, rymn 0, rymx 50 and dr 10 give nx = 11, ny = 6 and np = 66.
        ' In the Else branch the locals shadow the module fields, so those fields are qualified
        ' with mPublics.
        If nparticles = 0 Then
            dr = CDbl(tb_dr.Text)
            nx = Int((rxmx - rxmn) / dr) + 1
            ny = Int((rymx - rymn) / dr) + 1
            np = nx * ny
        Else
            nx = mPublics.nx
            ny = mPublics.ny
        End If
        ' ReDim without Preserve clears pirem and sizes it rows by y and columns by x.
        ReDim pirem(ny - 1, nx - 1)

        'copy well DBL array to well single drift array
        Dim ii_well As Integer
        Dim n_active As Integer
        Dim ir As Integer
        Dim ir_well As Integer
        Dim idrif10_well As Integer
        Dim idrif10_adl As Integer  'need for ADDn wells
        Dim ii_line As Integer

        If idrif10 > 0 Then

            'handle the well drifts first
            idrif10_well = find_active_wells(weldriftdata, selected_wells, n_active, True)
            ' idrif10_well is used as the column offset where ADD wells are appended after the
            ' well columns already in selected_wells.
            If idrif10_well > 0 Then
                'addwell pt
                If cb_addWell.Checked = True Then
                    idrif10_adl = find_event_Addwells(ii_well, theiswelldata, selected_Theiswells, ii_well)

                    If idrif10_adl > 0 Then
                        ' ReDim Preserve may only grow the last dimension, so the row bound is
                        ' kept and columns are added. Example: idrif10_well 3 with two Theis wells
                        ' (upper bound 1) gives a last column of 4, so columns 3 and 4 are filled.
                        ReDim Preserve selected_wells(weldriftdata.GetUpperBound(0), idrif10_well + selected_Theiswells.GetUpperBound(1))
                        ' Rows 1 to 3 and row 7 are copied from the Theis array, rows 4 and 5 are
                        ' set to 1, and row 6 is "R" when Theis row 3 is negative, otherwise "N".
                        ' Row 0 is not written.
                        For ir = 0 To selected_Theiswells.GetUpperBound(1)
                            selected_wells(1, idrif10_well + ir) = selected_Theiswells(1, ir)
                            selected_wells(2, idrif10_well + ir) = selected_Theiswells(2, ir)
                            selected_wells(3, idrif10_well + ir) = selected_Theiswells(3, ir)
                            selected_wells(4, idrif10_well + ir) = 1
                            selected_wells(5, idrif10_well + ir) = 1
                            If selected_Theiswells(3, ir) < 0 Then
                                selected_wells(6, idrif10_well + ir) = "R"
                            Else
                                selected_wells(6, idrif10_well + ir) = "N"
                            End If
                            selected_wells(7, idrif10_well + ir) = selected_Theiswells(4, ir)
                        Next

                        m_summary = m_summary & "ADD Wells added to Particle Tracking." & vbCr & vbLf
                    End If
                End If
            Else
                ' With no active well drift, idrif10 and temp_idrif10 are zeroed, and ADD wells
                ' are placed starting at column idrif10_well.
                idrif10 = 0
                temp_idrif10 = 0

                m_summary = m_summary & "No Well Drift data found in this event." & vbCr & vbLf

                If cb_addWell.Checked = True Then
                    idrif10_adl = find_event_Addwells(ii_well, theiswelldata, selected_Theiswells, ii_well)

                    If idrif10_adl > 0 Then
                        ReDim Preserve selected_wells(weldriftdata.GetUpperBound(0), idrif10_well + selected_Theiswells.GetUpperBound(1))
                        For ir = 0 To selected_Theiswells.GetUpperBound(1)
                            selected_wells(1, idrif10_well + ir) = selected_Theiswells(1, ir)
                            selected_wells(2, idrif10_well + ir) = selected_Theiswells(2, ir)
                            selected_wells(3, idrif10_well + ir) = selected_Theiswells(3, ir)
                            selected_wells(4, idrif10_well + ir) = 1
                            selected_wells(5, idrif10_well + ir) = 1
                            If selected_Theiswells(3, ir) < 0 Then
                                selected_wells(6, idrif10_well + ir) = "R"
                            Else
                                selected_wells(6, idrif10_well + ir) = "N"
                            End If
                            selected_wells(7, idrif10_well + ir) = selected_Theiswells(4, ir)
                        Next

                        ' The combined array goes through check_welldrift_inout before it is
                        ' written.
                        Call Me.check_welldrift_inout(selected_wells)

                        If write_welldrift(q2dfile, selected_wells) = False Then
                            m_summary = m_summary & "Error during creating  WellDrift file < " & q2dfile & " >" & vbCr & vbLf
                            Exit Sub
                        Else
                            m_summary = m_summary & "Well Drift file created successfully." & vbCr & vbLf
                            ' idrifa is set only after the file has been written successfully.
                            idrifa = 1
                            m_summary = m_summary & "ADD Wells added to Particle Tracking." & vbCr & vbLf
                        End If
                    End If

                End If
            End If
            ' This write runs for both inner branches, and a False result leaves the routine.
            ' idrif10 is then reset from find_maxdrift, overriding the zero set above.
            If write_welldrift(q2dfile, selected_wells) = False Then Exit Sub
            idrif10 = find_maxdrift(weldriftdata, 5)
        Else
            'addwell pt
            If cb_addWell.Checked = True Then
                ' Without well drift, ADD wells start at column 0.
                idrif10_well = 0
                idrif10_adl = find_event_Addwells(ii_well, theiswelldata, selected_Theiswells, ii_well)

                If idrif10_adl > 0 Then
                    ' weldriftdata may be Nothing here, so the row bound falls back to 7, the
                    ' highest row the loop writes.
                    If weldriftdata Is Nothing Then
                        ReDim Preserve selected_wells(7, idrif10_well + selected_Theiswells.GetUpperBound(1))
                    Else
                        ReDim Preserve selected_wells(weldriftdata.GetUpperBound(0), idrif10_well + selected_Theiswells.GetUpperBound(1))
                    End If

                    For ir = 0 To selected_Theiswells.GetUpperBound(1)
                        selected_wells(1, idrif10_well + ir) = selected_Theiswells(1, ir)
                        selected_wells(2, idrif10_well + ir) = selected_Theiswells(2, ir)
                        selected_wells(3, idrif10_well + ir) = selected_Theiswells(3, ir)
                        selected_wells(4, idrif10_well + ir) = 1
                        selected_wells(5, idrif10_well + ir) = 1
                        If selected_Theiswells(3, ir) < 0 Then
                            selected_wells(6, idrif10_well + ir) = "R"
                        Else
                            selected_wells(6, idrif10_well + ir) = "N"
                        End If
                        selected_wells(7, idrif10_well + ir) = selected_Theiswells(4, ir)
                    Next

                    Call Me.check_welldrift_inout(selected_wells)

                    If write_welldrift(q2dfile, selected_wells) = False Then
                        m_summary = m_summary & "Error during creating  WellDrift file < " & q2dfile & " >" & vbCr & vbLf
                        Exit Sub
                    Else
                        idrifa = 1
                        m_summary = m_summary & "Well Drift file created successfully." & vbCr & vbLf
                        m_summary = m_summary & "ADD Wells added to Particle Tracking." & vbCr & vbLf
                    End If
                End If
            End If
        End If


        ' selected_lines is filled and written to ls2dfile, and idrif11 is then replaced by
        ' ii_line from find_active_lines.
        If idrif11 > 0 Then
            Call find_active_lines(Linedriftdata, selected_lines, ii_line)
            If write_LineDriftN(ls2dfile, selected_lines) = False Then Exit Sub
            idrif11 = ii_line
        End If

        Try
            ' If the tracking run reports failure, the cursor, busy and the progress bar are
            ' restored before leaving.
            If Not run_track_file(gridfile, "", 1) Then
                do_cursor("e")
                busy = False
                TSPBar1.Visible = False
                Exit Sub
            End If

            ' The elapsed time is the span from time_s to time_e.
            time_e = Now
            Dim time_d As TimeSpan
            time_d = time_e - time_s
            m_summary &= "Particle Tracking Ended: " & CStr(time_e) & vbCr & vbLf
            ' TimeSpan.Hours runs only from 0 to 23, so days are dropped. Milliseconds are not
            ' zero-padded: 1 h 2 min 3 s 5 ms prints "01:02:03.5".
            m_summary &= "Elapsed run time (hh:mm:ss):  " & Format(time_d.Hours, "00") _
                & ":" & Format(time_d.Minutes, "00") _
                & ":" & Format(time_d.Seconds, "00") _
                & "." & Format(time_d.Milliseconds)
            do_stsbrtxt("Done with Particle Tracking")
            ' DoEvents lets the status text repaint before the cleanup below.
            Application.DoEvents()

        Catch ex As Exception
            ' A caught exception is reported here, then control falls through to the same cleanup
            ' as a successful run.
            do_stsbrtxt(ex.Message)
            MsgBox(ex.Message)
        End Try

        TSPBar1.Visible = False
        ReportProgress("", 0, "")
        do_cursor("e")

        ' busy is cleared last, after the progress bar and cursor have been reset.
        busy = False
    End Sub

#End Region
End Class
