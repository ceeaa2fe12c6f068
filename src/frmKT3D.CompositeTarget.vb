' Produces and saves the form's result grids: a grid computed from selected added wells
' (optionally written as an ASCII grid), irrigation-pond drift shapefiles per event, a 0/1 map
' combining several ASCII grids against thresholds, and PBF files of kriged grids. The routines
' share form-level state: parfile, xparfile and defaultpath for paths, busy and the progress bar
' TSPBar1 for status, and m_summary for the run log. The grid readers and writers report through
' msg, a space-padded string preset to "OK" before each call and compared after it. Grid headers
' are parsed line by line with wordparse before the full read, so that later files can be checked
' against the first.
Imports System.IO
Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

#Region "PLOTTING tools, contour drawing and filling and so"
    ''' <summary>
    ''' Fills catin from the wells returned by find_event_Addwells, using the grid extent, transm,
    ''' storage and pumptime. When plot is True it also writes catin as an ASCII grid named after
    ''' parfile with a _DD suffix, logs the result and can add the file to the map.
    ''' </summary>
    Public Sub calc_dd(ByRef catin(,,) As Double, ByRef plot As Boolean)


        Dim event_index As Integer
        Dim searchstr As String = "dummy"
        Dim thesinf As Integer
        Dim Filename As String
        Dim thesiX(), thesiY(), thesiQ() As Double

        ' A positive return means wells were found and selected_Theiswells was filled: row 1 holds
        ' x, row 2 holds y and row 3 holds q, with one column per well.
        thesinf = find_event_Addwells(searchstr, theiswelldata, selected_Theiswells, event_index)

        If thesinf > 0 Then
            Dim j As Integer
            Dim lastRow As Integer = selected_Theiswells.GetUpperBound(1)
            ' lastRow is the upper bound of the well dimension, so the count passed on is lastRow
            ' + 1. For example, an upper bound of 2 means three wells and a count of 3.
            ReDim thesiX(lastRow), thesiY(lastRow), thesiQ(lastRow)

            For j = 0 To lastRow
                thesiX(j) = selected_Theiswells(1, j) 'x coord
                thesiY(j) = selected_Theiswells(2, j) 'y coord
                thesiQ(j) = selected_Theiswells(3, j) 'q
            Next

            ' First elements are passed so the routine can address each whole array from its
            ' start; catin(0, 0, 0) receives the computed grid in place.
            AddWell_dll(xmn, xmx, ymn, ymx, nx, ny, transm, storage, pumptime, lastRow + 1, thesiX(0), thesiY(0), thesiQ(0), catin(0, 0, 0))

            If plot Then

                Filename = Path.GetFileNameWithoutExtension(parfile)
                gridfile = defaultpath & Filename & "_DD.asc"
                Filter = "ASCII grid (*.asc)|*.asc"
                ' With overwrite checked, only a confirmation for the default name is asked.
                ' Otherwise the user picks the path, and a cancel resets busy and the progress bar
                ' before leaving.
                If cb_overwrite.Checked = True Then
                    If fileoverwrite(gridfile) = False Then
                        Exit Sub
                    End If
                Else

                    If filehandle(gridfile, Filter, "Select the output File") = False Then
                        busy = False
                        TSPBar1.Visible = False
                        do_stsbrtxt("Kriging Canceled")
                        m_summary &= "Kriging Canceled" & vbCrLf
                        Exit Sub
                    End If
                End If

                ' The writer replaces msg with error text on failure; the check below compares
                ' against this exact padded string, so both literals must keep the same width.
                msg = "OK                                                                "
                do_stsbrtxt("Writing ASCII grid File")
                Application.DoEvents()

                UTL_writeASCIIASC(blank, nx, ny, 1, catin(0, 0, 0), xmn, ymn, xsiz, ysiz, 1, msg, gridfile, Len(msg), Len(gridfile))

                If msg <> "OK                                                                " Then
                    MsgBox(msg)
                    busy = False
                    m_summary &= "Error during creating ASCII grid file" & vbCrLf
                    Exit Sub
                End If

                m_summary &= Path.GetFileName(gridfile) & " created successfully" & vbCrLf
                ' Registers the written grid in the project XML only when create_xml is set.
                If create_xml Then XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, parfile, gridfile, gridfile, fltype.KT3D_ASCII_grid)

                If cb_add2Map.Checked Then
                    AddMap(gridfile)
                    do_groups(gridfile, parfile)
                    m_summary &= Path.GetFileName(gridfile) & " added to the project map" & vbCrLf
                End If


            End If

        End If

    End Sub
    ''' <summary>
    ''' In stochastic mode the user picks events, and each event that has pond data gets its own
    ''' shapefile named after xparfile, the event and _IRRP.shp. Otherwise one shapefile is built
    ''' from all of IRRPonddriftdata. Without an xparfile it returns silently.
    ''' </summary>
    Public Sub plot_IRRPondDrift()
        If xparfile = "" Then Exit Sub

        Dim event_index As Integer
        Dim searchstr As Object
        Dim IRRPondsinf, j As Integer

        If stochastic Then
            Call Find_events(tot_num_event, m_events, (mKT3D.cb_iextv.SelectedIndex))
            m_event_type = event_type.Kriging

            ' A False return means the selection was cancelled, so nothing is imported.
            If event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False Then Exit Sub

            ' Shapefile names carry no folder, so the current directory must be defaultpath before
            ' the imports.
            Directory.SetCurrentDirectory(defaultpath)
            For j = 1 To num_selected_events
                searchstr = selected_events(j)
                IRRPondsinf = find_event_IRRPonds(searchstr, IRRPonddriftdata, selected_IRRPonds, event_index)

                If IRRPondsinf > 0 Then
                    IRRPonddrift_shapefile = Path.GetFileNameWithoutExtension(xparfile) & "_" & selected_events(j) & "_IRRP.shp"

                    import_IRRponddrift_shp(IRRPonddrift_shapefile, selected_IRRPonds)

                End If

            Next

        Else
            IRRPonddrift_shapefile = Path.GetFileNameWithoutExtension(xparfile) & "_IRRP.shp"
            import_IRRponddrift_shp(IRRPonddrift_shapefile, IRRPonddriftdata)
        End If

    End Sub

    ''' <summary>
    ''' Also handling MouseHover refreshes the enable states before the submenu is used. Each drift
    ''' item is enabled only when its data are loaded, and the frequency map only in stochastic
    ''' mode.
    ''' </summary>
    Private Sub TSM_Plot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Plot.MouseHover, TSM_Plot.Click
        If weldriftdata Is Nothing Then
            TSM_WellDrif.Enabled = False

        Else
            TSM_WellDrif.Enabled = True
        End If

        If Linedriftdata Is Nothing Then
            TSM_LineDriftData.Enabled = False
        Else
            TSM_LineDriftData.Enabled = True
        End If

        If Ponddriftdata Is Nothing Then
            TSM_PondDriftData.Enabled = False
        Else
            TSM_PondDriftData.Enabled = True
        End If

        If theiswelldata Is Nothing Then
            tsm_Addwells.Enabled = False
        Else
            tsm_Addwells.Enabled = True
        End If

        If IRRPonddriftdata Is Nothing Then
            TSM_IRRPondDriftData.Enabled = False

        Else
            TSM_IRRPondDriftData.Enabled = True
        End If

        If stochastic Then
            TSM_FreqMap.Enabled = True
        Else
            TSM_FreqMap.Enabled = False
        End If

    End Sub

    Private Sub TSM_Contours_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Contours.Click

        ' Clears use_contInterval before drawing, so plot_contours runs without the fixed-interval
        ' setting.
        use_contInterval = False

        plot_contours()

    End Sub

#End Region '"PLOTTING tools, contour drawing and filling and so"

#Region "Dialog box controls"
    ''' <summary>
    ''' Toggles between full height 505 with the status bar shown and a collapsed height of 67. Any
    ''' height other than exactly 505 counts as collapsed and is expanded.
    ''' </summary>
    Public Sub m_resize()
        If Me.Height = 505 Then
            stsbar.Visible = False
            Me.Height = 67
            Button5.Text = "▼"
        Else
            stsbar.Visible = True
            Me.Height = 505
            Button5.Text = "▲"
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        m_resize()
    End Sub

#End Region 'Dialog box controls

#Region "Dialog boxes (Functions)"
    Private Sub TSM_FreqMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_FreqMap.Click
        run_freqMap()
    End Sub


    Private Sub btn_open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_open.Click
        do_open_par()
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        click_tab(m_tab.opt)
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_Options.Click
        click_tab(m_tab.opt)
    End Sub
    ''' <summary>
    ''' One frmGridExtent instance is created lazily and reused; this form is hidden while it is
    ''' shown.
    ''' </summary>
    Private Sub btn_gridExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_gridExt.Click
        If mGE Is Nothing Then

            mGE = New KT3D_H2O.frmGridExtent
        End If

        Me.Hide()

        mGE.Show()

    End Sub

#End Region 'Dialog boxes (Functions)
    ''' <summary>
    ''' Builds a 0/1 map: a cell becomes 1 if any selected grid reaches that grid's own threshold
    ''' there. For example, a value of 3 against threshold 5 in one grid and 7 against threshold 6
    ''' in another gives 1. Column 1 of selected_grids holds the threshold and column 2 the path.
    ''' The result is written as _frequency.asc and always added to the map.
    ''' </summary>
    Public Sub run_CompositeTarget()
        Dim Filename As String
        Filename = Path.GetFileNameWithoutExtension(parfile)

        If xparfile = "noparfile" Or xparfile = "" Then
            MsgBox("No active KT3D_H2O parameter file", MsgBoxStyle.Exclamation, "Warning")
            busy = False
            Exit Sub
        End If

        Directory.SetCurrentDirectory(defaultpath)
        TSPBar1.Visible = True
        TSPBar1.Value = 0
        busy = True
        m_event_type = event_type.CompositeTarget

        If grid_selector(selected_grids, num_selected_grids, True) = False Then
            busy = False
            TSPBar1.Visible = False
            Exit Sub
        End If

        Dim gridfile1, gridfile2 As String
        ' selected_grids is indexed from 1, so (1, 2) is the path of the first selected grid,
        ' whose header sets the expected shape.
        gridfile2 = selected_grids(1, 2) 'first selected grid
        If File.Exists(gridfile2) = False Then MsgBox("File '" & gridfile2 & "' doesn't exist", MsgBoxStyle.Critical) : busy = False : TSPBar1.Visible = False : Exit Sub

        FileOpen(1, gridfile2, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        ' line 1
        Dim columns As Integer
        Dim rows As Integer
        Dim grid1(,,) As Double
        Dim grid2(,,) As Double
        Dim ndum, gxmn, gymn, gxsiz, gysiz As Double
        ' The header must list ncols, nrows, x origin, y origin and cell size in that order; on
        ' each line the keyword token is skipped and the second token is the value. rxmn, rymn and
        ' dr are form-level and are reused when writing.
        Dim sline As String = LineInput(1)
        Dim sdum As String = wordparse(sline, 0, 0)
        columns = wordparse(sline, 1, 0)
        ' line 2
        sline = LineInput(1)
        sdum = wordparse(sline, 0, 0)
        rows = wordparse(sline, 1, 0)
        ' line 3
        sline = LineInput(1)
        sdum = wordparse(sline, 0, 0)
        rxmn = wordparse(sline, 1, 0)
        ' line 4
        sline = LineInput(1)
        sdum = wordparse(sline, 0, 0)
        rymn = wordparse(sline, 1, 0)
        ' line 5
        sline = LineInput(1)
        sdum = wordparse(sline, 0, 0)
        dr = wordparse(sline, 1, 0)
        Dim dum1, dum2, i, j As Integer
        FileClose(1)


        ' grid1 starts at zero and accumulates across all files, so cells never marked stay 0;
        ' grid2 is reused for every read.
        ReDim grid1(columns - 1, rows - 1, 0)
        ReDim grid2(columns - 1, rows - 1, 0)
        For dum1 = 1 To num_selected_grids
            gridfile1 = selected_grids(dum1, 2)
            If File.Exists(gridfile1) = False Then
                MsgBox("File '" & gridfile1 & "' doesn't exist", MsgBoxStyle.Critical)
                busy = False
                TSPBar1.Visible = False
                Exit Sub
            End If

            ' The expected size is passed in dum2 and dum3; the comparison below then checks them,
            ' together with the origin and cell size, against the first file.
            dum2 = columns
            Dim dum3 As Integer = rows

            msg = "OK                                                                                            "
            ' reading the last file
            UTL_READASCIIGRD(ndum, dum2, dum3, grid2(0, 0, 0), gxmn, gymn, gxsiz, gysiz, msg, gridfile1, Len(msg), Len(gridfile1))
            ' stop at the first problem
            If Trim(msg) <> "OK" Then MsgBox(Trim(msg)) : Exit Sub

            ' Both cell sizes must equal dr, so every grid must have square cells matching the
            ' first file.
            If dum2 <> columns Or dum3 <> rows Or rxmn <> gxmn Or rymn <> gymn Or dr <> gxsiz Or dr <> gysiz Then

                MsgBox("File '" & gridfile1 & vbCrLf & "' is different thant file '" & gridfile2, MsgBoxStyle.Critical, "ERROR!!")
                busy = False
                TSPBar1.Visible = False
                Exit Sub
            End If


            Try
                For j = 0 To rows - 1
                    For i = 0 To columns - 1
                        If grid2(i, j, 0) >= selected_grids(dum1, 1) Then
                            ' Rows are stored in reverse: with rows = 4, file row 0 lands in row
                            ' 3. Once set to 1, a cell is never reset by a later grid.
                            grid1(i, rows - j - 1, 0) = 1
                        End If
                    Next i
                Next j
                Application.DoEvents()

            Catch ex As Exception
                do_stsbrtxt(ex.Message)
                MsgBox(ex.Message)
            End Try

        Next dum1
        gridfile1 = defaultpath & Filename & "_frequency.asc"
        Filter = "ASCII grid (*.asc)|*.asc"
        ' filehandle may replace gridfile1 with the user's choice; a cancel sets er to 1 and
        ' abandons the write.
        If filehandle(gridfile1, Filter, "Select the output File") = False Then
            er = 1
            busy = False
            TSPBar1.Visible = False
            do_stsbrtxt("Generating Frequency Map Canceled")
            Exit Sub
        End If

        msg = "OK                                                                                            "
        UTL_writeASCIIASC(blank, columns, rows, 1, grid1(0, 0, 0), rxmn, rymn, dr, dr, 0, msg, gridfile1, Len(msg), Len(gridfile1))
        If Trim(msg) <> "OK" Then
            MsgBox(Trim(msg))
            Exit Sub
        End If
        AddMap(gridfile1)
        do_groups(gridfile1, parfile)

        do_stsbrtxt("Done")
        Application.DoEvents()
        TSPBar1.Visible = False

        Call ReportProgress("", 0, "")
        busy = False

    End Sub

    ''' <summary>
    ''' Writes kriging results to outfile as a PBF. In stochastic mode it reads each selected
    ''' event's ASCII grid, flips its rows and writes one record per event tagged with a day count.
    ''' Otherwise it writes catin once. On success the status bar ends at "Done" and busy is
    ''' cleared.
    ''' </summary>
    Public Sub DoSave_kbf(ByVal outfile As String)

        Dim Filename As String
        Filename = Path.GetFileNameWithoutExtension(parfile)
        Dim gridfile As String

        If xparfile = "noparfile" Or xparfile = "" Then
            MsgBox("No active KT3D_H2O parameter file", MsgBoxStyle.Exclamation, "Warning")
            busy = False
            Exit Sub
        End If

        Directory.SetCurrentDirectory(defaultpath)
        TSPBar1.Visible = True
        TSPBar1.Value = 0
        busy = True
        Dim xmin, ymin As Double
        Dim nodata, gxmn, gymn As Double
        Dim cols, rows As Integer
        Dim refdate, eventdate As DateTime

        Dim t0 As Double = 0D
        Dim nlay As Integer = 1

        If stochastic Then

Start:
            Call Find_events(tot_num_event, m_events, (mKT3D.cb_iextv.SelectedIndex))
            ' gridfiles is 1-based: m_events(j - 1) maps to gridfiles(j), named from the parfile
            ' base, the event and .asc.
            ReDim gridfiles(tot_num_event)
            For j As Integer = 1 To tot_num_event
                gridfiles(j) = Filename & "_" & m_events(j - 1) & ".asc"
            Next
            m_event_type = event_type.ME_parttrack
            If event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False Then

                busy = False
                TSPBar1.Visible = False
                Application.DoEvents()
                Exit Sub

            End If


            ' The header of the first event file is assumed for every event. The fifth and sixth
            ' header values become xmin and ymin, which are later used as the node spacings.
            gridfile = gridfiles(1)
            If File.Exists(gridfile) = False Then MsgBox("File '" & gridfile & "' doesn't exist", MsgBoxStyle.Critical) : Exit Sub

            FileOpen(1, gridfile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            Dim dum As String
            Dim sline2 As String = LineInput(1)
            dum = wordparse(sline2, 0, 0)
            cols = wordparse(sline2, 1, 0)
            sline2 = LineInput(1)
            dum = wordparse(sline2, 0, 0)
            rows = wordparse(sline2, 1, 0)
            sline2 = LineInput(1)
            dum = wordparse(sline2, 0, 0)
            rxmn = wordparse(sline2, 1, 0)
            sline2 = LineInput(1)
            dum = wordparse(sline2, 0, 0)
            rymn = wordparse(sline2, 1, 0)
            sline2 = LineInput(1)
            dum = wordparse(sline2, 0, 0)
            xmin = wordparse(sline2, 1, 0)
            sline2 = LineInput(1)
            dum = wordparse(sline2, 0, 0)
            ymin = wordparse(sline2, 1, 0)
            FileClose(1)


            ' Fixed reference DateTime; boh(0) holds the whole days from it to each event date,
            ' which tags that record.
            refdate = New DateTime(627667488000000000L)
            Dim boh(0) As Integer
            For j As Integer = 1 To num_selected_events
                gridfile = gridfiles(j)
                If File.Exists(gridfile) = False Then MsgBox("File '" & gridfile & "' doesn't exist", MsgBoxStyle.Critical) : Exit Sub

                Dim r, i As Integer
                eventdate = selected_events(j)


                boh(0) = DateDiff(DateInterval.Day, refdate, eventdate)
                Dim grid(,,) As Double
                ReDim grid(cols - 1, rows - 1, 0)
                r = cols
                i = rows

                msg = "OK                                                                                            "

                UTL_READASCIIGRD(nodata, r, i, grid(0, 0, 0), gxmn, gymn, xmin, ymin, msg, gridfile, Len(msg), Len(gridfile))
                ' A read error returns to Start, which rebuilds the event list and asks for a new
                ' selection.
                If msg <> "OK                                                                                            " Then MsgBox(Trim(msg)) : GoTo Start

                Dim ll, mm As Integer
                ' The file gives the rows north first; the writer takes iy = 0 as the southern row.
                For ll = 0 To r - 1
                    ' Swaps only up to the middle, so an odd row count leaves the centre row in
                    ' place. For example, i = 5 swaps 0 with 4 and 1 with 3, and row 2 stays.
                    For mm = 0 To i \ 2 - 1
                        Dim v As Double = grid(ll, mm, 0)
                        grid(ll, mm, 0) = grid(ll, i - mm - 1, 0)
                        grid(ll, i - mm - 1, 0) = v
                    Next
                Next

                ' n nodes need n - 1 gaps, so the spacing arrays are one shorter than the grid,
                ' and every gap gets the same spacing.
                Dim x(r - 2), y(i - 2) As Double

                For ll = 0 To r - 2
                    x(ll) = xmin
                Next

                For mm = 0 To i - 2
                    y(mm) = ymin
                Next

                t0 = 0
                nlay = 1
                msg = "OK                                                                                            "
                ' The first event uses mode "N" to start the file and later events use "A" to
                ' append. The title is padded to 49 characters to match the length passed.
                If j = 1 Then
                    UTL_writePBF(blank, cols, rows, nlay, x(0), y(0), rxmn, rymn, t0, 1, boh(0), grid(0, 0, 0), msg, outfile, "Kriging Data                                     ", "N", Len(msg), Len(outfile), 49, Len("N"))
                Else
                    UTL_writePBF(blank, cols, rows, nlay, x(0), y(0), rxmn, rymn, t0, 1, boh(0), grid(0, 0, 0), msg, outfile, "Kriging Data                                     ", "A", Len(msg), Len(outfile), 49, Len("A"))

                End If

                If msg <> "OK                                                                                            " Then MsgBox(Trim(msg)) : Exit Sub

            Next j
        Else

            ' catin holds the current kriged grid; if it is Nothing there is nothing to write.
            If catin Is Nothing Then
                MsgBox("You don't have any kriged results to save ?!?", MsgBoxStyle.Information) : Exit Sub
            Else

                ' Uniform spacings xsiz and ysiz fill the gap arrays; unlike the stochastic
                ' branch, this branch writes nz layers.
                Dim xx(nx - 2) As Double
                Dim yy(ny - 2) As Double
                For i As Integer = 0 To nx - 2
                    xx(i) = xsiz
                Next
                For j As Integer = 0 To ny - 2
                    yy(j) = ysiz
                Next
                t0 = 0

                msg = "OK                                                                                            "
                Dim boh(0) As Integer
                UTL_writePBF(blank, nx, ny, nz, xx(0), yy(0), xmn, ymn, t0, 1, boh(0), catin(0, 0, 0), msg, outfile, "Kriging Data                                     ", "N", Len(msg), Len(outfile), 49, Len("N"))
                If msg <> "OK                                                                                            " Then MsgBox(Trim(msg)) : Exit Sub
            End If

        End If
        do_stsbrtxt("Done")
        Application.DoEvents()
        TSPBar1.Visible = False
        Call ReportProgress("", 0, "")
        busy = False
    End Sub


End Class
