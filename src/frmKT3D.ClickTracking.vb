' Runs a particle-tracking pass for the selected events, writes a legend XML file beside a grid,
' and writes a start-location text file from a loaded table. For tracking, each event first gets
' its well, line sink and pond drift inputs written through mTools, and a per-event flag table
' records which kinds were written. Those file names and flags then go to CreatePT_IN_TT. After
' that the shared particle arrays in mPublics are sized, track_tread runs, and create_shp_screen
' turns the results into shapes. Much of the state is shared in mPublics (selected_wells,
' UniqueWells, idrif10, idrif11, m_summary), so values left by one event change how the next event
' is handled.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports MapWinUtility
Imports MapWinGIS
Imports ZedGraph
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.ArgumentException

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

#Region "    Added Code"
#End Region

    ''' <summary>
    ''' Returns True only when every step completes; success is never set to True, so any failed
    ''' drift write or caught exception returns False. If mTools.get_uniquewells() returns False,
    ''' nothing runs and the result is False. Events are indexed 1 to num_selected_events, so
    ''' selected_events needs at least that upper bound, and index 0 of the per-event arrays is
    ''' unused.
    ''' </summary>
    Public Function run_TranTrack_Click(ByRef pcoord As Object(,), ByRef basename As String, ByRef pirem As Integer(,), ByRef selected_events As Object()) As Boolean
        Dim success As Boolean
        Dim numAddWells As Integer, maxWellDrift As Integer
        If mTools.get_uniquewells() Then
            Dim driftFlags As Integer(,)
            Dim lineDriftFiles As String()
            Dim wellDriftFiles(mPublics.num_selected_events) As String
            ReDim lineDriftFiles(mPublics.num_selected_events)
            ' Row 1 of driftFlags is 0 or 1 for a written well drift file, row 2 holds the max
            ' line drift or 0, and row 3 holds the max pond drift or 0; the column is the event
            ' number.
            ReDim driftFlags(3, mPublics.num_selected_events)
            Dim ev, nWells, j, k, nWellsAdd, maxLineDrift, maxPondDrift As Integer

            For ev = 1 To mPublics.num_selected_events
                If mPublics.idrif10 > 0 Then
                    nWells = mTools.find_event_wells(selected_events(ev), mPublics.weldriftdata, mPublics.selected_wells, maxWellDrift, True)
                    If nWells > 0 Then
                        ' Example: q2dfile "wells.q2d" and event "E1" give "wells_E1.txt". The
                        ' directory is dropped, so this is a relative path.
                        wellDriftFiles(ev) = Path.GetFileNameWithoutExtension(mPublics.q2dfile) & "_" & selected_events(ev) & ".txt"
                        If cb_addWell.Checked Then
                            If mTools.find_event_Addwells(selected_events(ev), mPublics.theiswelldata, mPublics.selected_Theiswells, numAddWells) > 0 Then
                                ' ReDim Preserve can only change the last dimension, so the well
                                ' columns are extended, and the ADD wells fill columns from index
                                ' nWells onward, one column per ADD well.
                                ReDim Preserve mPublics.selected_wells(8, nWells + mPublics.selected_Theiswells.GetUpperBound(1))
                                For j = 0 To mPublics.selected_Theiswells.GetUpperBound(1)
                                    mPublics.selected_wells(1, nWells + j) = mPublics.selected_Theiswells(1, j)
                                    mPublics.selected_wells(2, nWells + j) = mPublics.selected_Theiswells(2, j)
                                    mPublics.selected_wells(3, nWells + j) = mPublics.selected_Theiswells(3, j)
                                    ' Rows 4 and 5 are 1 for every ADD well. Row 6 is "R" when the
                                    ' row-3 value is negative (for example -50) and "N" otherwise.
                                    ' Row 7 carries the key that is matched against UniqueWells
                                    ' below.
                                    mPublics.selected_wells(4, nWells + j) = 1
                                    mPublics.selected_wells(5, nWells + j) = 1
                                    If mPublics.selected_Theiswells(3, j) < 0 Then
                                        mPublics.selected_wells(6, nWells + j) = "R"
                                    Else
                                        mPublics.selected_wells(6, nWells + j) = "N"
                                    End If
                                    mPublics.selected_wells(7, nWells + j) = mPublics.selected_Theiswells(4, j)
                                Next
                                mPublics.m_summary += "ADD Wells added to Particle Tracking." & vbCrLf
                            End If
                        End If
                        check_welldrift_inout(mPublics.selected_wells)
                        ' Each unique well is reset to "N" with row 3 at 0.000001, then takes "R"
                        ' and the row-3 value from any selected well with the same row-7 key that
                        ' is marked "R". If several match, the last one wins: two "R" wells with
                        ' key 12 and values -10 then -20 leave -20.
                        For i = 0 To mPublics.UniqueWells.GetUpperBound(1)
                            mPublics.UniqueWells(6, i) = "N"
                            mPublics.UniqueWells(3, i) = 0.000001
                            For k = 0 To mPublics.selected_wells.GetUpperBound(1)
                                If mPublics.selected_wells(7, k) = mPublics.UniqueWells(7, i) AndAlso mPublics.selected_wells(6, k) = "R" Then
                                    mPublics.UniqueWells(6, i) = "R"
                                    mPublics.UniqueWells(3, i) = mPublics.selected_wells(3, k)
                                End If
                            Next
                        Next
                        ' A failed write ends the whole run with False, and no later event is
                        ' processed.
                        If Not mTools.write_welldrift(wellDriftFiles(ev), mPublics.UniqueWells) Then
                            mPublics.m_summary = mPublics.m_summary & "Error during creating  WellDrift file < " & mPublics.q2dfile & " >" & vbCrLf
                            Return success
                        End If
                        mPublics.m_summary += "Well Drift file created successfully." & vbCrLf
                        ' idrif10 is overwritten with this event's maxWellDrift, and the next
                        ' event tests idrif10 > 0 again. If this value is 0, later events skip
                        ' well drift data and can only use ADD wells.
                        mPublics.idrif10 = maxWellDrift
                        driftFlags(1, ev) = 1
                    Else
                        ' With no drift wells for this event, ADD wells alone can still produce a
                        ' well drift file; their columns again start at nWells.
                        mPublics.m_summary += "No Well Drift data found in this event." & vbCrLf
                        If cb_addWell.Checked Then
                            If mTools.find_event_Addwells(selected_events(ev), mPublics.theiswelldata, mPublics.selected_Theiswells, numAddWells) > 0 Then
                                wellDriftFiles(ev) = Path.GetFileNameWithoutExtension(mPublics.q2dfile) & "_" & selected_events(ev) & ".txt"
                                ReDim Preserve mPublics.selected_wells(8, nWells + mPublics.selected_Theiswells.GetUpperBound(1))
                                For j = 0 To mPublics.selected_Theiswells.GetUpperBound(1)
                                    mPublics.selected_wells(1, nWells + j) = mPublics.selected_Theiswells(1, j)
                                    mPublics.selected_wells(2, nWells + j) = mPublics.selected_Theiswells(2, j)
                                    mPublics.selected_wells(3, nWells + j) = mPublics.selected_Theiswells(3, j)
                                    mPublics.selected_wells(4, nWells + j) = 1
                                    mPublics.selected_wells(5, nWells + j) = 1
                                    If mPublics.selected_Theiswells(3, j) < 0 Then
                                        mPublics.selected_wells(6, nWells + j) = "R"
                                    Else
                                        mPublics.selected_wells(6, nWells + j) = "N"
                                    End If
                                    mPublics.selected_wells(7, nWells + j) = mPublics.selected_Theiswells(4, j)
                                Next
                                check_welldrift_inout(mPublics.selected_wells)
                                For i = 0 To mPublics.UniqueWells.GetUpperBound(1)
                                    mPublics.UniqueWells(6, i) = "N"
                                    mPublics.UniqueWells(3, i) = 0.000001
                                    For k = 0 To mPublics.selected_wells.GetUpperBound(1)
                                        If mPublics.selected_wells(7, k) = mPublics.UniqueWells(7, i) AndAlso mPublics.selected_wells(6, k) = "R" Then
                                            mPublics.UniqueWells(6, i) = "R"
                                            mPublics.UniqueWells(3, i) = mPublics.selected_wells(3, k)
                                        End If
                                    Next
                                Next
                                If Not mTools.write_welldrift(wellDriftFiles(ev), mPublics.UniqueWells) Then
                                    driftFlags(1, ev) = 1
                                    mPublics.m_summary = mPublics.m_summary & "Error during creating  WellDrift file < " & mPublics.q2dfile & " >" & vbCrLf
                                    Return success
                                End If
                                mPublics.m_summary += "Well Drift file created successfully." & vbCrLf
                                ' In the ADD-only case idrifa is set to 1 and idrif10 is left
                                ' unchanged.
                                mPublics.idrifa = 1
                                mPublics.m_summary += "ADD Wells added to Particle Tracking." & vbCrLf
                                driftFlags(1, ev) = 1
                            End If
                        End If
                    End If
                ElseIf cb_addWell.Checked Then
                    nWellsAdd = 0
                    wellDriftFiles(ev) = Path.GetFileNameWithoutExtension(mPublics.q2dfile) & "_" & selected_events(ev) & ".txt"
                    If mTools.find_event_Addwells(selected_events(ev), mPublics.theiswelldata, mPublics.selected_Theiswells, numAddWells) > 0 Then
                        ReDim Preserve mPublics.selected_wells(8, nWellsAdd + mPublics.selected_Theiswells.GetUpperBound(1))
                        For j = 0 To mPublics.selected_Theiswells.GetUpperBound(1)
                            mPublics.selected_wells(1, nWellsAdd + j) = mPublics.selected_Theiswells(1, j)
                            mPublics.selected_wells(2, nWellsAdd + j) = mPublics.selected_Theiswells(2, j)
                            mPublics.selected_wells(3, nWellsAdd + j) = mPublics.selected_Theiswells(3, j)
                            mPublics.selected_wells(4, nWellsAdd + j) = 1
                            mPublics.selected_wells(5, nWellsAdd + j) = 1
                            If mPublics.selected_Theiswells(3, j) < 0 Then
                                mPublics.selected_wells(6, nWellsAdd + j) = "R"
                            Else
                                mPublics.selected_wells(6, nWellsAdd + j) = "N"
                            End If
                            mPublics.selected_wells(7, nWellsAdd + j) = mPublics.selected_Theiswells(4, j)
                        Next
                        check_welldrift_inout(mPublics.selected_wells)
                        For i = 0 To mPublics.UniqueWells.GetUpperBound(1)
                            mPublics.UniqueWells(6, i) = "N"
                            mPublics.UniqueWells(3, i) = 0.000001
                            For k = 0 To mPublics.selected_wells.GetUpperBound(1)
                                If mPublics.selected_wells(7, k) = mPublics.UniqueWells(7, i) AndAlso mPublics.selected_wells(6, k) = "R" Then
                                    mPublics.UniqueWells(6, i) = "R"
                                    mPublics.UniqueWells(3, i) = mPublics.selected_wells(3, k)
                                End If
                            Next
                        Next
                        If Not mTools.write_welldrift(wellDriftFiles(ev), mPublics.UniqueWells) Then
                            mPublics.m_summary = mPublics.m_summary & "Error during creating  WellDrift file < " & mPublics.q2dfile & " >" & vbCrLf
                            Return success
                        End If
                        mPublics.idrifa = 1
                        mPublics.m_summary += "Well Drift file created successfully." & vbCrLf
                        mPublics.m_summary += "ADD Wells added to Particle Tracking." & vbCrLf
                        driftFlags(1, ev) = 1
                    Else
                        ' With no ADD wells the flag is 0, yet wellDriftFiles(ev) keeps the name
                        ' set above even though no file was written.
                        driftFlags(1, ev) = 0
                    End If
                End If

                If mPublics.idrif11 > 0 Then
                    ' The max line drift is taken from the whole Linedriftdata and passed to
                    ' find_event_line. On a match it is stored in idrif11 and driftFlags(2, ev),
                    ' so, like idrif10, idrif11 gates the line drift step for later events.
                    maxLineDrift = mTools.find_maxdrift(mPublics.Linedriftdata, 4)
                    If mTools.find_event_line(selected_events(ev), mPublics.Linedriftdata, mPublics.selected_lines, maxLineDrift) > 0 Then
                        lineDriftFiles(ev) = Path.GetFileNameWithoutExtension(mPublics.ls2dfile) & "_" & selected_events(ev) & ".txt"
                        If Not mTools.write_LineDriftN(lineDriftFiles(ev), mPublics.selected_lines) Then
                            mPublics.m_summary = mPublics.m_summary & "Error during creating Line Sink Drift < " & mPublics.ls2dfile & " > " & vbCrLf
                            Return success
                        End If
                        mPublics.m_summary += "Line Sink Drift file created successfully." & vbCrLf
                        mPublics.idrif11 = maxLineDrift
                        driftFlags(2, ev) = maxLineDrift
                    Else
                        driftFlags(2, ev) = 0
                        mPublics.m_summary += "No Line Sink Drift data found in this event." & vbCrLf
                    End If
                End If

                ' temp_idrif12 is a form field, not part of mPublics. The whole Ponddriftdata is
                ' written to the same p2dfile for every event, so that file is rewritten each time
                ' with the same data.
                If temp_idrif12 > 0 Then
                    maxPondDrift = mTools.find_maxdrift(mPublics.Ponddriftdata, 4)
                    If Not mTools.write_ponddrift(mPublics.p2dfile, mPublics.Ponddriftdata) Then
                        mPublics.m_summary = mPublics.m_summary & "Error during creating Pond Drift < " & mPublics.p2dfile & " > " & vbCrLf
                        Return success
                    End If
                    mPublics.m_summary += "Pond Drift file created successfully." & vbCrLf
                    driftFlags(3, ev) = maxPondDrift
                Else
                    driftFlags(3, ev) = 0
                End If
            Next

            ' Example: xparfile "run.xpar" gives "run_PT.in", and startloc and ptrack_in share
            ' this name.
            ptrack_in = Path.GetFileNameWithoutExtension(mPublics.xparfile) & "_PT.in"
            startloc = ptrack_in
            Try
                ReportProgress("", 5, "")
                do_stsbrtxt("Creating Starting Locations File")
                Application.DoEvents()
                mPublics.nparticles = -1
                ' The per-event file name arrays and driftFlags are passed whole. Name entries
                ' stay Nothing for events where no name was set.
                CreatePT_IN_TT(startloc, 1, pcoord, 0, 1, mPublics.gridfiles, wellDriftFiles, lineDriftFiles, mPublics.p2dfile, mPublics.totpart, mPublics.nrx, mPublics.nry, mPublics.num_selected_events, driftFlags)
                ' The particle arrays are sized only after CreatePT_IN_TT, so they use totpart,
                ' nrx and nry as they stand after that call. Each particle gets nptp *
                ' num_selected_events + 1 columns; for example, nptp 50 and 3 events give 151.
                ' pirem gets one cell per grid row and column.
                ReDim mPublics.ip(mPublics.totpart - 1)
                ReDim mPublics.xp(mPublics.totpart - 1, mPublics.nptp * mPublics.num_selected_events)
                ReDim mPublics.yp(mPublics.totpart - 1, mPublics.nptp * mPublics.num_selected_events)
                ReDim mPublics.tp(mPublics.totpart - 1, mPublics.nptp * mPublics.num_selected_events)
                ReDim pirem(mPublics.nry - 1, mPublics.nrx - 1)
                cb_generateshapes.Checked = True
                ReportProgress("", 10, "")
                do_stsbrtxt("Running Particle Tracking")
                Application.DoEvents()
                ' A tracking error shows its message and returns False from here; busy is cleared
                ' only by the outer handler.
                Try
                    track_tread()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly)
                    success = False
                    Return success
                End Try
                ' Progress goes 5, 10, 90, 100. DoEvents after each status text lets the form
                ' repaint between the long calls.
                ReportProgress("", 90, "")
                do_stsbrtxt("Creating Shape File")
                Application.DoEvents()
                create_shp_screen(basename, mPublics.xp, mPublics.yp, mPublics.tp, mPublics.ip, mPublics.totpart)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly)
                busy = False
                success = False
                Return success
            End Try
            mPublics.g_MW.Refresh()
            ReportProgress("", 100, "")
            do_stsbrtxt("Done with Particle Tracking")
            Application.DoEvents()
            Return True
        End If
        Return success
    End Function

    ''' <summary>
    ''' Returns True in every case, even when saving fails; a failure is only logged. The legend
    ''' content comes from LegendInfo.AddLayerElement for the given file name, under a
    ''' ColoringScheme root element.
    ''' </summary>
    Friend Function SaveASCLayerProps(ByVal filename As String) As Boolean
        Dim doc As New System.Xml.XmlDocument
        Dim mainScheme As System.Xml.XmlNode
        ' The legend is saved beside the grid, with the grid's name and a ".mwleg"
        ' extension.
        Dim propsFile As String = Path.ChangeExtension(filename, ".mwleg")
        mainScheme = doc.CreateElement("ColoringScheme")
        LegendInfo.AddLayerElement(doc, filename, mainScheme)
        doc.AppendChild(mainScheme)
        Try
            doc.Save(propsFile)
        Catch ex As Exception
            Dim msg As String = ex.ToString()
            Dim fi As FileInfo
            Dim di As DirectoryInfo
            Try
                If File.Exists(propsFile) Then
                    fi = New FileInfo(propsFile)
                    If (fi.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                        msg = "File is read-only: " & propsFile
                    End If
                ElseIf Directory.Exists(Path.GetDirectoryName(propsFile)) Then
                    di = New DirectoryInfo(Path.GetDirectoryName(propsFile))
                    If (di.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                        msg = "Directory is read-only: " & Path.GetDirectoryName(propsFile)
                    End If
                End If
            Catch
            End Try
            Logger.Dbg("Unable to save shapefile properties (mwsr file): " & msg)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Writes a count line, then one x and y pair per row of parray, with the two columns chosen by
    ''' the cb_xloc and cb_yloc combo boxes. File number 2 must not already be open, because
    ''' FileOpen fails on a file number that is in use.
    ''' </summary>
    Public Sub create_startloc_from_array(ByVal asciifilename As Object)
        FileOpen(2, CStr(asciifilename), OpenMode.Output)
        ' The count line is the number of rows written. With a header they are 1 to prow (prow
        ' lines); without one they are 0 to prow (prow + 1 lines). Example: prow = 10 gives 10 or
        ' 11 rows.
        Print(2, mPublics.prow + If(mPublics.pheader_exists, 0, 1))
        PrintLine(2)
        ' Row 0 is skipped when the table has a header, matching the count written above.
        For i = If(mPublics.pheader_exists, 1, 0) To mPublics.prow
            ' Combo index 0 maps to parray column 1, so column 0 of parray is never read here.
            ' TAB() separates x from y on the same line, and PrintLine ends the line.
            Print(2, mPublics.parray(cb_xloc.SelectedIndex + 1, i), TAB())
            Print(2, mPublics.parray(cb_yloc.SelectedIndex + 1, i))
            PrintLine(2)
        Next
        FileClose(2)
    End Sub

End Class
