' Runs a legacy multi-event kriging job from this form, plus a few helpers for it. calc_totPart
' turns the range boxes into a node count, and do_refresh reloads form settings from an XML
' sidecar file next to the current grid layer. run_runkt3d1_st_old updates the parameter file,
' lets the user pick events, and then handles each event in turn. For each one it writes the data
' and drift files, saves the par file, calls Kriging, and writes one ASCII grid per Z slice, with
' an optional SRF grid. The run temporarily overwrites idrif10 and idrif11, and every exit inside
' the event loop goes through finish_kt3d_run to restore them and clear busy and the progress bar.
Imports System.Xml
Imports System.IO
Imports MapWinGIS.TableClass
Imports MapWinUtility

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nodes per axis are floor(range / dr) + 1, with dr first rounded to two decimals. For
    ''' example, x from 0 to 100 and y from 0 to 50 with dr 10 gives 11 × 6 = 66. Non-numeric text,
    ''' or a zero step that makes the count overflow CInt, raises an exception here.
    ''' </summary>
    Sub calc_totPart()
        rxmn = CDbl(tb_rxmn.Text)
        rxmx = CDbl(tb_rxmx.Text)
        rymn = CDbl(tb_rymn.Text)
        rymx = CDbl(tb_rymx.Text)
        dr = CDbl(FormatNumber(tb_dr.Text, 2))

        Dim nx As Integer = CInt(Int((rxmx - rxmn) / dr) + 1)
        Dim ny As Integer = CInt(Int((rymx - rymn) / dr) + 1)
        tb_totPart.Text = CStr(nx * ny)

    End Sub
    ''' <summary>
    ''' Half-typed input would throw inside calc_totPart, so the exception is swallowed and the
    ''' total keeps its last value until the text parses.
    ''' </summary>
    Private Sub tb_rxmx_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_rxmx.TextChanged
        Try
            Call calc_totPart()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same swallowed recalculation as for the x maximum.
    ''' </summary>
    Private Sub tb_rymn_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_rymn.TextChanged
        Try
            Call calc_totPart()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same swallowed recalculation as for the x maximum.
    ''' </summary>
    Private Sub tb_rymx_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_rymx.TextChanged
        Try
            Call calc_totPart()
        Catch ex As Exception

        End Try
    End Sub


    Sub add_group()
        Dim num_g As Integer
        num_g = g_MW.Layers.Groups.Count
        For i As Integer = 0 To num_g
        Next i
        ' Only the layer at position 0 is moved, into the group whose handle is 1.
        g_MW.Layers.Item(0).GroupHandle = 1

    End Sub

    ''' <summary>
    ''' Loads form settings from a sidecar file named after the current layer's data file. Only grid
    ''' layers reach the load; a shapefile layer builds a name and then returns.
    ''' </summary>
    Sub do_refresh()
        Dim currentLayer As Integer
        currentLayer = g_MW.Layers.CurrentLayer
        Dim fname As String

        If LayerIsGridfile(g_MW.Layers.CurrentLayer) Then
            ' This also sets the module-level gridfile to the current grid's path.
            gridfile = CType(g_MW.Layers(currentLayer).GetGridObject, MapWinGIS.IGrid).Filename
            Dim basename As String
            basename = Path.GetFileNameWithoutExtension(gridfile)
            ' The sidecar sits in the grid's own folder with the extension replaced by .xasc.
            fname = Path.Combine(Path.GetDirectoryName(gridfile), basename & ".xasc")
        Else
            Dim g_shape = New MapWinGIS.Shapefile
            g_shape = g_MW.Layers(currentLayer).GetObject
            Dim basename = Path.GetFileNameWithoutExtension(g_shape.Filename)
            fname = basename & ".xshp"
            Exit Sub
        End If
        ' With no sidecar file present, the form is left unchanged.
        If Not File.Exists(fname) Then
            Exit Sub
        End If

        Call do_refreshform_xml(fname, False)
    End Sub

    ''' <summary>
    ''' Runs an external program with redirected standard output and echoes each output line to the
    ''' console, tb_minv and a buffer, calling DoEvents so the form stays responsive.
    ''' </summary>
    Private Sub TestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myProcess As New Process()
        myProcess.StartInfo.RedirectStandardOutput = True
        myProcess.StartInfo.UseShellExecute = False
        myProcess.StartInfo.FileName = "X:\1059_SolomonRiver\CBB2RCH\test.exe"
        myProcess.Start()

        Dim l As String
        Dim c As Integer

        Dim strm As StreamReader
        strm = myProcess.StandardOutput

        Dim br As New System.Text.StringBuilder("")
        ' Read returns -1 at end of stream, which ends the loop; otherwise the character it
        ' consumed is put back in front of the rest of the line below.
        c = strm.Read() 'reads one char
        While c <> -1
            l = ChrW(c) & strm.ReadLine()
            Console.WriteLine(l)
            br.Append(l & vbCrLf)
            tb_minv.Text = l
            c = strm.Read()
            Application.DoEvents()

        End While
        MsgBox(br.ToString)

        ' After the output stream is exhausted, this loop keeps the UI pumping until the process
        ' has exited.
        While Not myProcess.HasExited
            br.Append(strm.ReadLine() & vbCrLf)
            l = strm.Read()
            l = "Working"
            tb_minv.Text = l
            Application.DoEvents()
        End While
        MsgBox("done")
        strm.Close()
        myProcess.Dispose()
    End Sub

    ''' <summary>
    ''' Kriges each user-selected event from the active par file and writes grids for every Z slice.
    ''' </summary>
    Sub run_runkt3d1_st_old()
        Dim k As Integer
        Dim bname As String
        Dim grdfile As String

        Dim idrif10_save As Integer 'temp variables for use in kt3d (parfile variables)
        Dim idrif11_save As Integer

        Try
            ' If the default folder cannot be set, the run stops with a message before progress is shown.
            Directory.SetCurrentDirectory(defaultpath)
            ' "noparfile" marks that no par file has been loaded, so the run stops before anything
            ' is shown as busy.
            If xparfile = "noparfile" Then 'If parfile isn't left as the original default (ImportParfile) then finish processing, 
                MsgBox("No active parfile", MsgBoxStyle.Exclamation, "Warning")
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Warning")
            Exit Sub
        End Try
        Call ReportProgress("", 1, "")
        busy = True
        TSPBar1.Visible = True

        Call do_stsbrtxt("Updating PAR file")
        update_par()
        bname = Path.GetFileNameWithoutExtension(parfile)
        er = 0

        ' If update_par leaves parfile empty, the run ends quietly after hiding the progress bar.
        If parfile = "" Then
            busy = False
            TSPBar1.Visible = False
            Exit Sub

        End If

        Call update_array(marray)
        Dim sewells As Integer

        Call do_stsbrtxt("Select events for run")
        Call find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
        m_event_type = event_type.Kriging
        ' event_selector fills selected_events and num_selected_events; cancelling returns False
        ' and stops before any file is written.
        Dim ok As Boolean = event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True)
        If Not ok Then
            Call do_stsbrtxt("Kriging Canceled")
            busy = False
            TSPBar1.Visible = False
            Application.DoEvents()
            Exit Sub
        End If

        Dim i As Integer
        Dim chkvar1 As Long
        chkvar1 = 0

        er = 0

        If chkVar.Checked = True Then chkvar1 = 1
        iktopt = 0

        ' A grid with more than one Z level is kriged in three dimensions.
        If nz > 1 Then
            idim = 3
        Else
            idim = 2
        End If

        Directory.SetCurrentDirectory(defaultpath)
        ' Inside the loop, idrif10 and idrif11 are replaced per event by the number of wells or
        ' lines found. The originals are kept here so later events, and every exit path, can
        ' restore them.
        idrif10_save = idrif10
        idrif11_save = idrif11

        For i = 1 To num_selected_events
            Call do_stsbrtxt("Creating Data file")
            ' The data file takes the par file's base name with an .in extension.
            datafile = Path.GetFileNameWithoutExtension(parfile) & ".in"

            If Not create_infile_st(selected_events, i, ndmax) Then
                Call do_stsbrtxt("Error Creating Input file")
                Call ReportProgress("", 100, "")
                busy = False
                TSPBar1.Visible = False
                Call finish_kt3d_run(idrif10_save, idrif11_save)
                Exit Sub
            End If

            'the subroutine create_infile will fill the data array and return ndmax as the number of records written to the data.in file

            '********************** well driff section ****************************
            'if a well is in the parfile then create a welldriff file for kt3d to use
            If WriteASCII_datafile_VB(datafl, Data_array_st) = False Then
                Call finish_kt3d_run(idrif10_save, idrif11_save)
                Exit Sub
            End If

            ' ndmin is set to the record count reported by create_infile_st for this event.
            ndmin = ndmax

            'if welld file is active(non -999
            If idrif10_save > 0 Then
                ' Well drift is handled only when the original par file enabled it. An event with
                ' no matching wells sets idrif10 to 0 for its run.
                k = find_event_wells(selected_events(i), weldriftdata, selected_wells, sewells, False)
                If k > 0 Then
                    If write_welldrift(q2dfile, selected_wells) = False Then
                        Call finish_kt3d_run(idrif10_save, idrif11_save)
                        Exit Sub
                    End If
                    idrif10 = sewells
                Else
                    idrif10 = 0
                End If
            End If

            ' Line drift follows the same pattern as well drift, using the line count for idrif11.
            If idrif11_save > 0 Then
                Dim swells As Integer
                k = find_event_line(selected_events(i), Linedriftdata, selected_lines, swells)
                If k > 0 Then
                    If write_LineDriftN(ls2dfile, selected_lines) = False Then
                        Call finish_kt3d_run(idrif10_save, idrif11_save)
                        Exit Sub
                    End If
                    idrif11 = swells
                Else
                    idrif11 = 0
                End If
            End If


            'end of parfile stuff
            save_type = "save"
            If do_save_PAR(save_type) = False Then
                busy = False
                Call finish_kt3d_run(idrif10_save, idrif11_save)
                Exit Sub
            End If

            Call do_stsbrtxt("Kriging Event - " & selected_events(i) & " (" & CStr(i) & "/" & num_selected_events & ")")

            Application.DoEvents()

            ' Each event is kriged from its own par and data files before its grids are written.
            write_parf(parfile, datafl, outfl)
            ' The result array is sized nx by ny by one layer before Kriging fills it.
            ReDim catin(nx - 1, ny - 1, 0)
            Kriging()
            ' Only test = 3 lets the run continue. The value 2 also shows the message text; any
            ' other value stops without a dialog.
            If test <> 3 Then
                If test = 2 Then MsgBox(msg & vbCrLf & "Kriging Canceled", MsgBoxStyle.Critical, "ERROR")
                Call finish_kt3d_run(idrif10_save, idrif11_save)
                Exit Sub
            End If


            For j = 1 To nz                     'for every Z slice

                '************* create an output file section ****************
                If nz = 1 Then
                    ' defaultpath is concatenated directly, so it must end with a separator. For
                    ' example, par "site", event "E5" and one layer give site_E5.asc; with nz 3,
                    ' slice 2 gives site_E5L-2.asc.
                    gridfile = defaultpath & bname & "_" & selected_events(i) & ".asc"
                Else
                    gridfile = defaultpath & bname & "_" & selected_events(i) & "L-" & j & ".asc"
                End If

                'Set the Dialog filter
                Filter = "ASCII grid (*.asc)|*.asc"

                'does the user want to overwrite, or set new name?
                If cb_overwrite.Checked = True Then
                    If fileoverwrite(gridfile) = False Then
                        Call finish_kt3d_run(idrif10_save, idrif11_save)
                        Exit Sub
                    End If
                Else
                    If filehandle(gridfile, Filter, "Select the output File") = False Then 'ok button not checked or no filename
                        er = 1
                        busy = False
                        TSPBar1.Visible = False
                        Call do_stsbrtxt("Kriging Canceled")
                        Call finish_kt3d_run(idrif10_save, idrif11_save)
                        Exit Sub 'break out of loop
                    End If
                End If

                'get a name for the gridfile output from kt3d
                grdfile = Path.ChangeExtension(gridfile, "grd")

                'write an SRF grid, if requested
                If cb_srf.Checked = True Then
                    ' msg is a fixed-width buffer whose length is passed along. The routine writes
                    ' any error into it, so anything other than the same space-padded "OK" means
                    ' failure.
                    msg = "OK                                                                "
                    UTL_WRITESRFGRD(msg, grdfile, nx, ny, nz, catin(0, 0, 0), xmn, ymn, xsiz, ysiz, j, Len(msg), Len(grdfile))
                    If msg <> "OK                                                                " Then
                        MsgBox(Trim(msg))
                        Call finish_kt3d_run(idrif10_save, idrif11_save)
                        Exit Sub
                    End If
                End If
                'now write out the grid file
                msg = "OK                                                                "

                'write out the grid file
                Call do_stsbrtxt("Writing ASCII grid File")
                Application.DoEvents()

                ' Writes slice j of catin to gridfile, reporting status through the same padded
                ' msg buffer.
                UTL_writeASCIIASC(blank, nx, ny, nz, catin(0, 0, 0), xmn, ymn, xsiz, ysiz, j, msg, gridfile, Len(msg), Len(gridfile))

                If msg <> "OK                                                                " Then
                    MsgBox(msg)
                    busy = False
                    Call finish_kt3d_run(idrif10_save, idrif11_save)
                    Exit Sub
                End If

                'add to xml
                If create_xml = True Then
                    ' Records the par file and output grid in the project's XML file.
                    XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, parfile, gridfile, gridfile, fltype.KT3D_ASCII_grid)
                End If

                selected_wells = Nothing

                'add new grid to map?
                If cb_add2Map.Checked = True Then
                    AddMap(gridfile)
                    do_groups(gridfile, parfile)        'add gridfile to the group as well
                End If

            Next j
            ' Progress is the share of finished events, so 2 of 4 gives 50.
            Call ReportProgress("", CInt((i / num_selected_events * 100)), "")
        Next i

        ' On success the drift settings return to their par-file values, just as they do on early
        ' exits.
        idrif10 = idrif10_save
        idrif11 = idrif11_save
        Call do_stsbrtxt("Kriging Ended Successfully")
        busy = False
        TSPBar1.Visible = False
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Shared exit path that restores the saved drift counts and clears the busy state and progress
    ''' bar.
    ''' </summary>
    Private Sub finish_kt3d_run(ByVal idrif10_save As Integer, ByVal idrif11_save As Integer)
        idrif10 = idrif10_save
        idrif11 = idrif11_save
        busy = False
        TSPBar1.Visible = False
    End Sub


End Class
