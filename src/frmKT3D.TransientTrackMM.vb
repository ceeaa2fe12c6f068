' Builds the inputs for a transient particle-tracking run and then runs it, with one pass per
' selected event. For each event it may write a well-drift file and a line-drift file, and data_in
' records which events produced them. It then sets the names of the _PT.in start file, the output
' shapefile and, for start-location type 3, the capture grid, asking before overwriting.
' CreatePT_IN_TT writes the start file and sets totpart, nrx and nry, which size the result arrays
' that track_tread fills on a worker thread while the form polls the shared test flag. Results
' become a shapefile and/or capture grid, are registered in the project XML and can be added to
' the map.
Option Strict Off
Option Explicit On

Imports System.IO
Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

#Region "Designer Items"
#End Region

#Region "Private Variables"
#End Region

    ''' <summary>
    ''' Returns True on success. It returns False when the user cancels a file prompt or tracking,
    ''' when tracking reports an error or an exception occurs, and, through Exit Function, when a
    ''' drift file cannot be written, since the Boolean result defaults to False. pirem is
    ''' reallocated to nry by nrx for the caller.
    ''' </summary>
    Public Function run_TranTrackmm(ByRef basename As String, ByRef pirem(,) As Integer, ByRef num_selected_events As Integer, ByRef selected_events() As Object) As Boolean
        '******************************************************************************
        'This fucntion creates the Pt_in file for Transient Tracking by copying the track_mm file
        '****************************************************************************
        Dim capfile As String

        Dim nwells As Integer
        Dim nlines As Integer
        Dim mply_rctn As Integer

        ' Arrays run from 0 to num_selected_events, but only indexes 1 upward are filled, matching
        ' the 1-based event loop; unfilled slots stay Nothing and are still passed to
        ' CreatePT_IN_TT.
        Dim o_filename(num_selected_events) As String
        Dim l_filename(num_selected_events) As String
        ' Row 1 flags a well-drift file for each event and row 2 a line-drift file, where 1 means
        ' a file was written and 0 means none. Entries stay 0 when idrif10 or idrif11 is off.
        Dim data_in(2, num_selected_events) As Integer
        Dim well_rec As Integer
        Dim line_rec As Integer
        Dim layer As Integer
        Dim legendFilename As String

        For mply_rctn = 1 To num_selected_events

            If idrif10 Then
                'Create welldrift filename to find
                well_rec = find_event_wells(selected_events(mply_rctn), weldriftdata, selected_wells, nwells, True)
                If well_rec > 0 Then
                    ' Example: q2dfile "wells.q2d" with event "E2" gives "wells_E2.txt"; the name
                    ' carries no directory.
                    o_filename(mply_rctn) = Path.GetFileNameWithoutExtension(q2dfile) & "_" & selected_events(mply_rctn) & ".txt"
                    ' A failed write leaves with the default False without resetting busy or the
                    ' status bar.
                    If write_welldrift(o_filename(mply_rctn), selected_wells) = False Then Exit Function
                    data_in(1, mply_rctn) = 1
                Else
                    data_in(1, mply_rctn) = 0
                End If
            End If
            If idrif11 Then
                line_rec = find_event_line(selected_events(mply_rctn), Linedriftdata, selected_lines, nlines)
                If line_rec > 0 Then
                    l_filename(mply_rctn) = Path.GetFileNameWithoutExtension(ls2dfile) & "_" & selected_events(mply_rctn) & ".txt"
                    If write_LineDriftN(l_filename(mply_rctn), selected_lines) = False Then Exit Function
                    data_in(2, mply_rctn) = 1
                Else
                    data_in(2, mply_rctn) = 0
                End If


            End If

        Next mply_rctn
        ' Every branch below gives ptrack_in this same name, also without a directory.
        ptrack_in = Path.GetFileNameWithoutExtension(xparfile) & "_PT.in"
        'Initial start locations
        If Me.cb_partloc_type.SelectedIndex = 3 Then
            ' Stochastic runs use basename plus ".shp" directly, while the other branches append
            ' "_PT.shp" through AppendExt.
            If stochastic = True Then
                capfile = defaultpath & basename & "_capture.asc"
                pt_shapefile = defaultpath & basename & ".shp"
                ptrack_in = Path.GetFileNameWithoutExtension(xparfile) & "_PT.in"
            Else
                capfile = defaultpath & basename & "_capture.asc"
                pt_shapefile = defaultpath & basename
                Dim temp As Integer = 0
                'Test for permission to overwrite file
                ptrack_in = Path.GetFileNameWithoutExtension(xparfile) & "_PT.in"

                pt_shapefile = AppendExt(pt_shapefile, "_PT.shp")
            End If

            ' With overwrite checked, fileoverwrite handles the existing capture file; otherwise
            ' filehandle lets the user pick the output, and cancelling there resets busy and the
            ' progress bar before returning False.
            If Me.cb_overwrite.Checked Then
                If Not fileoverwrite(capfile) Then Return False
            Else
                If Not filehandle(capfile, Filter, "Select the output File") Then
                    er = 1
                    busy = False
                    TSPBar1.Visible = False
                    do_stsbrtxt("Particle Tracking Canceled")
                    Return False
                End If
            End If
        Else
            ptrack_in = Path.GetFileNameWithoutExtension(xparfile) & "_PT.in"
            pt_shapefile = defaultpath & basename
            pt_shapefile = AppendExt(pt_shapefile, "_PT.shp")
        End If

        ' startloc is the file that CreatePT_IN_TT writes the start locations into.
        startloc = ptrack_in

        ' A shapefile is prepared only when shapes are requested or the run is not a capture-grid
        ' run (type 3).
        If cb_generateshapes.Checked = True OrElse cb_partloc_type.SelectedIndex <> 3 Then
            If Me.cb_overwrite.Checked Then
                If Not fileoverwrite(pt_shapefile) Then Return False
            Else
                If Not filehandle_shp(pt_shapefile, False) Then
                    er = 1
                    Return False
                End If
            End If
        End If

        'Do the 2d start locations
        Try
            ' Type 1 uses generated custom start locations, with x and y from columns 0 and 1 of
            ' temparray; every other type uses parray with the columns chosen in cb_xloc and
            ' cb_yloc, shifted to 1-based.
            If Me.cb_partloc_type.SelectedIndex = 1 Then

                create_custom_start_loc(np, temparray)
                CreatePT_IN_TT(startloc, np, temparray, 0, 1, gridfiles, o_filename, l_filename, p2dfile, totpart, nrx, nry, num_selected_events, data_in)


                ' totpart from CreatePT_IN_TT gives one row per particle; the second bound allows
                ' nptp points per event plus index 0, e.g. nptp 10 and 3 events give columns 0 to
                ' 30.
                ReDim ip(totpart - 1)
                ReDim xp(totpart - 1, nptp * (num_selected_events))
                ReDim yp(totpart - 1, nptp * (num_selected_events))
                ReDim tp(totpart - 1, nptp * (num_selected_events))

                ReDim pirem(nry - 1, nrx - 1)
                ' track_tread runs as a foreground thread and fills ip, xp, yp, tp and pirem, so
                ' these shared arrays must be allocated before Start.
                m_tread = New System.Threading.Thread(AddressOf track_tread)
                m_tread.Name = "Tracking"
                m_tread.IsBackground = False
                m_tread.Start()

                Try

                    do_stsbrtxt("Tracking... (Press 'ESC' to cancel)")


                    ' Or evaluates both sides, so the loop ends only when test is nonzero and the
                    ' worker has finished; DoEvents keeps the form responsive so ESC can be
                    ' handled meanwhile.
                    While test = 0 Or m_tread.IsAlive
                        System.Threading.Thread.Sleep(100)
                        System.Windows.Forms.Application.DoEvents()
                    End While


                    ' test 1 means the user cancelled, and the worker is aborted if still alive;
                    ' test 2 means the worker reported an error in msg; any other nonzero value
                    ' continues to output.
                    If test = 1 Then
                        busy = False
                        TSPBar1.Visible = False
                        If m_tread.IsAlive Then m_tread.Abort()
                        do_stsbrtxt("Tracking Canceled")
                        Return False
                    ElseIf test = 2 Then
                        MsgBox(msg & vbCrLf & "Tracking Canceled", MsgBoxStyle.Critical, "ERROR")
                        do_stsbrtxt("Tracking Canceled")
                        busy = False
                        TSPBar1.Visible = False
                        Return False

                    End If
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Return False
                End Try

                ' Type 1 always writes and registers the shapefile here, which is why the XML
                ' registration after the branches excludes type 1.
                create_shp(pt_shapefile, er, xp, yp, tp, ip, totpart)
                XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, xparfile, pt_shapefile, gridfile, fltype.KT3D_parttrack_shape)
                If cb_add2Map.Checked Then
                    AddMap(pt_shapefile)
                    do_groups(pt_shapefile, parfile)
                End If
            Else
                'Create the PT.IN file
                CreatePT_IN_TT(startloc, prow, parray, cb_xloc.SelectedIndex + 1, cb_yloc.SelectedIndex + 1, gridfiles, o_filename, l_filename, p2dfile, totpart, nrx, nry, num_selected_events, data_in)

                ReDim ip(totpart - 1)
                ReDim xp(totpart - 1, nptp * (num_selected_events))
                ReDim yp(totpart - 1, nptp * (num_selected_events))
                ReDim tp(totpart - 1, nptp * (num_selected_events))

                ReDim pirem(nry - 1, nrx - 1)
                Try
                    m_tread = New System.Threading.Thread(AddressOf track_tread)
                    m_tread.Name = "Tracking"
                    m_tread.IsBackground = False
                    m_tread.Start()

                    Try

                        do_stsbrtxt("Tracking... (Press 'ESC' to cancel)")


                        While test = 0 Or m_tread.IsAlive
                            System.Threading.Thread.Sleep(100)
                            System.Windows.Forms.Application.DoEvents()
                        End While


                        If test = 1 Then
                            busy = False
                            TSPBar1.Visible = False
                            If m_tread.IsAlive Then m_tread.Abort()
                            do_stsbrtxt("Tracking Canceled")
                            Return False
                        ElseIf test = 2 Then
                            MsgBox(msg & vbCrLf & "Tracking Canceled", MsgBoxStyle.Critical, "ERROR")
                            do_stsbrtxt("Tracking Canceled")
                            busy = False
                            TSPBar1.Visible = False
                            Return False

                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Return False
                    End Try

                    ' In this branch a type 3 run writes no shapefile unless cb_generateshapes is
                    ' checked, matching the earlier overwrite check.
                    If cb_generateshapes.Checked = True OrElse cb_partloc_type.SelectedIndex <> 3 Then
                        create_shp(pt_shapefile, er, xp, yp, tp, ip, totpart)
                        If cb_add2Map.Checked Then
                            AddMap(pt_shapefile)
                            do_groups(pt_shapefile, parfile)
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Return False
                End Try
            End If
            If Me.cb_partloc_type.SelectedIndex <> 1 AndAlso (cb_generateshapes.Checked = True OrElse cb_partloc_type.SelectedIndex <> 3) Then
                XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, xparfile, pt_shapefile, gridfile, fltype.KT3D_parttrack_shape)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            busy = False
            Return False
        End Try

        'If user wants an asc output file then do this...
        If Me.cb_partloc_type.SelectedIndex = 3 Then
            ' Capture.asc is read from the current working directory; File.Copy without the
            ' overwrite argument throws if capfile already exists, and this function's handlers do
            ' not cover this call.
            System.IO.File.Copy("Capture.asc", capfile)
            XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, parfile, capfile, gridfile, fltype.KT3D_capture_grid)
            AddMap(capfile)
            ' The capture grid is added once so that its coloring scheme can be exported to a
            ' .mwleg legend named after capfile, relative to the current directory. The temporary
            ' layer is then removed and added again only when cb_add2Map is checked.
            layer = g_MW.Layers.CurrentLayer
            legendFilename = Path.GetFileNameWithoutExtension(capfile) & ".mwleg"
            Dim psclr As MapWinGIS.GridColorScheme = New MapWinGIS.GridColorSchemeClass
            ColoringSchemeTools.ImportScheme(psclr, legendFilename)
            ColoringSchemeTools.ExportScheme(g_MW.Layers.Item(layer), CType(legendFilename, String))
            g_MW.Layers.Remove(layer)

            g_MW.Refresh()
            If cb_add2Map.Checked Then
                AddMap(capfile)
                do_groups(capfile, parfile)
            End If
            g_MW.Refresh()

        End If

        Return True
    End Function


End Class
