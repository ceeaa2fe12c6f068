Imports System.Data.OleDb
Imports System.IO
Imports MapWinGIS
Imports MapWinUtility

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    Sub plot_colorflood()

        Dim i, j As Integer

        Dim run_date As DateTime
        Dim n As Integer

        ' xpartemp is the parameter file's name without folder or extension; every grid name below
        ' is built from it, e.g. parfile "site.par" and event "E2" give "site_E2.asc".
        Dim xpartemp As String = System.IO.Path.GetFileNameWithoutExtension(parfile)
        ' Nothing is plotted unless a parameter file has been set; mEvOpt is still closed at the
        ' end either way.
        If xparfile <> "" Then

            ' Stochastic runs plot one grid per chosen event; otherwise the user picks a single
            ' grid file.
            If stochastic = True Then

                do_stsbrtxt("Select events for run")
                ' Find_events fills tot_num_event and the zero-based m_events list that the event
                ' selector offers.
                Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
                ' gridfiles is indexed from 1 to tot_num_event and slot 0 is left empty, so entry
                ' i pairs with m_events(i - 1). With three events, gridfiles(1) to gridfiles(3)
                ' hold the names for m_events(0) to m_events(2).
                ReDim gridfiles(tot_num_event)
                For i = 1 To tot_num_event
                    gridfiles(i) = xpartemp & "_" & m_events(i - 1) & ".asc"
                Next
                ' m_event_type tells event_selector which kind of run the selection is for.
                m_event_type = event_type.Colorflood

                ' A False result means the selection was cancelled, so the busy flag and progress
                ' bar are reset before returning.
                If event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False Then
                    do_stsbrtxt("Ploting Canceled")
                    busy = False
                    TSPBar1.Visible = False
                    Application.DoEvents()
                    Exit Sub
                End If
                ' The grid names in gridfiles carry no folder, so the working directory is moved
                ' to defaultpath before they are used.
                Directory.SetCurrentDirectory(defaultpath)
                ' The Importkbf branch applies only when m_event_type holds that value after the
                ' selector returns; it was set to Colorflood just above.
                If m_event_type = event_type.Importkbf Then
                    ' Each selected row of the event-options grid becomes one output file, and j +
                    ' 1 passes that row's one-based position to the writer.
                    For j = 0 To mEvOpt.DGV_grdfiles.Rows.Count - 1
                        If mEvOpt.DGV_grdfiles.Rows(j).Selected = True Then
                            do_stsbrtxt("Writing ASCII grid File")
                            Application.DoEvents()
                            run_date = CDate(mEvOpt.DGV_grdfiles.Rows(j).Cells(0).Value)
                            ' The file name is the parameter file name plus the row's date,
                            ' written as two-digit day, abbreviated month and four-digit year.
                            gridfile = defaultpath & System.IO.Path.GetFileNameWithoutExtension(parfile) & "_" & run_date.ToString("dd-MMM-yyyy") & ".asc"
                            Filter = "ASCII grid (*.asc)|*.asc"
                            ' With overwrite ticked, fileoverwrite decides whether to go on;
                            ' otherwise filehandle lets the user confirm or change the output
                            ' name, and cancelling stops the whole plot.
                            If cb_overwrite.Checked = True Then
                                If Not (fileoverwrite(gridfile)) Then Exit Sub
                            Else
                                If Not (filehandle(gridfile, Filter, "Select the output File")) Then
                                    busy = False
                                    TSPBar1.Visible = False
                                    do_stsbrtxt("Kriging Canceled")
                                    Exit Sub
                                End If
                            End If


                            ' msg is a fixed-width status buffer whose length is passed to the
                            ' writer; success is detected by comparing it with this exact padded
                            ' "OK" text.
                            msg = "OK                                                                "
                            ' Scalar arguments here and in the other grid writes below are passed
                            ' as the first element (ikdata(0, 0, 0), idx(0), idy(0), catin(0, 0,
                            ' 0)), so the writer gets each array from its start.
                            UTL_writeASCIIASC(blank, ix, iy, itm, ikdata(0, 0, 0), ixmin, iymin, idx(0), idy(0), j + 1, msg, gridfile, Len(msg), Len(gridfile))


                            ' Any text other than the padded "OK" is the writer's error, which is
                            ' shown before stopping.
                            If msg <> "OK                                                                " Then
                                MsgBox(msg)
                                busy = False
                                Exit Sub
                            End If
                            ' do_groups files the new layer in the map legend against the
                            ' parameter file.
                            If cb_add2Map.Checked = True Then
                                AddMap(gridfile)
                                do_groups(gridfile, parfile)
                            End If
                        End If
                    Next
                Else
                    ' num_selected_events and the first entries of gridfiles are set by
                    ' event_selector; each chosen grid is added to the map.
                    For n = 1 To num_selected_events
                        ' An existing layer for the same file is removed first so re-plotting does
                        ' not leave duplicate layers.
                        If find_layer(defaultpath & gridfiles(n)) = True Then
                            find_delete_layer(defaultpath & gridfiles(n))
                        End If
                        AddMap(defaultpath & gridfiles(n))
                        ' DoEvents lets the map redraw between layers.
                        Application.DoEvents()
                        do_groups(defaultpath & gridfiles(n), parfile)

                    Next
                End If

            Else
                Dim title As String = "Select ASCII Grid File."
                Dim filespec As String = "ASCII Grid File(*.asc)|*.asc"
                ' The dialog starts at the default grid name in defaultpath; the user may choose
                ' any other file.
                gridfile = defaultpath & xpartemp & ".asc"

                Dim openDialog As OpenFileDialog = New OpenFileDialog
                openDialog.Title = title
                openDialog.Filter = filespec
                openDialog.FileName = gridfile

                ' Cancelling leaves without adding anything and without closing mEvOpt.
                If openDialog.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
                gridfile = openDialog.FileName
                AddMap(gridfile)
                do_groups(gridfile, parfile)
            End If
        End If
        If mEvOpt IsNot Nothing Then mEvOpt.Close()

    End Sub

    Sub plot_contours()

        Dim i As Integer
        Dim xpartemp As String = System.IO.Path.GetFileNameWithoutExtension(parfile)
        ' Returns at once when no parameter file is set.
        If xparfile = "" Then Exit Sub

        If stochastic = True Then

            do_stsbrtxt("Select events for run")
            Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
            ReDim gridfiles(tot_num_event)
            For i = 1 To tot_num_event
                gridfiles(i) = xpartemp & "_" & m_events(i - 1) & ".asc"
            Next
            ' The selector is opened with the ME_parttrack event type for contour plots.
            m_event_type = event_type.ME_parttrack

            If event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False Then
                do_stsbrtxt("Ploting Canceled")
                busy = False
                TSPBar1.Visible = False
                Application.DoEvents()
                Exit Sub
            End If

            Dim n As Integer
            Dim gridfile_name As String

            ' Contour shapefile names and gridfiles entries are relative, so both resolve inside
            ' defaultpath.
            Directory.SetCurrentDirectory(defaultpath)

            ' One contour dialog is created and reused for every selected event.
            Dim con_dia As New frmContour

            For n = 1 To num_selected_events
                ' The shapefile takes the grid's base name with "_contour.shp", e.g. "site_E2.asc"
                ' gives "site_E2_contour.shp".
                gridfile_name = Path.GetFileNameWithoutExtension(gridfiles(n)) & "_contour.shp"
                If cb_overwrite.Checked = True Then
                    ' Declining to overwrite, or cancelling the shapefile prompt, ends the whole
                    ' loop, not just this event.
                    If Not (fileoverwrite(gridfile_name)) Then
                        Application.DoEvents()
                        Exit Sub
                    End If
                Else
                    If Not (filehandle_shp(gridfile_name, False)) Then
                        Application.DoEvents()
                        Exit Sub
                    End If
                End If

                ' Without fixed contour levels the dialog is shown for each event so the user sets
                ' the levels; with them, contours are drawn straight from cntArray.
                If use_contInterval = False Then
                    con_dia.inputGridFile = gridfiles(n)
                    con_dia.txtOutputSF = gridfile_name
                    con_dia.addtomap = cb_add2Map.Checked
                    con_dia.ShowDialog()
                Else
                    Try
                        Dim tst As New MapWinGIS.Utils
                        ' The no-data value is read from the dialog's text box even though the
                        ' dialog is not shown in this branch; a non-numeric value makes
                        ' Double.Parse throw, which lands in the Catch.
                        Dim retval As Boolean = tst.GenerateContour(gridfiles(n), gridfile_name, 0, Double.Parse(con_dia.txtNoData.Text), False, cntArray, Nothing)
                        If retval Then
                            If cb_add2Map.Checked = True Then
                                AddMap(gridfile_name)
                            End If
                            ' On success the shapefile is recorded in the project's XML metadata
                            ' together with the grid it came from.
                            Call CreateXMLPar(g_MW.Project.FileName, parfile, gridfile_name, defaultpath & gridfiles(n), fltype.KT3D_contour_shape)
                            If stochastic = False Then
                                MsgBox("Done! The contour shapefile has been generated.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Done")
                            End If
                        Else
                            MsgBox("An error occurred generating the contour.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Failure")
                        End If
                    Catch ex As Exception
                        MsgBox("An error occurred generating the contour.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Failure")
                    End Try
                End If
                ' This grouping call passes xparfile, while the color-flood code passes parfile.
                do_groups(gridfile_name, xparfile)
            Next
        Else
            Dim title As String = "Select ASCII Grid File."
            Dim filespec As String = "ASCII Grid File(*.asc)|*.asc"
            gridfile = defaultpath & xpartemp & ".asc"

            Dim openDia As OpenFileDialog = New OpenFileDialog
            openDia.Title = title
            openDia.Filter = filespec
            openDia.FileName = gridfile

            If openDia.ShowDialog = DialogResult.Cancel Then Exit Sub

            ' The single-grid case uses the same dialog flow as one event in the loop above.
            Dim frmC As New frmContour

            frmC.inputGridFile = openDia.FileName

            ' The output name has no folder, so it resolves against the current working directory.
            Dim gridfile_name As String = Path.GetFileNameWithoutExtension(openDia.FileName) & "_contour.shp"
            If cb_overwrite.Checked = True Then
                If Not (fileoverwrite(gridfile_name)) Then
                    Application.DoEvents()
                    Exit Sub
                End If
            Else
                If Not (filehandle_shp(gridfile_name, False)) Then
                    Application.DoEvents()
                    Exit Sub
                End If
            End If

            frmC.txtOutputSF = gridfile_name
            frmC.addtomap = cb_add2Map.Checked
            frmC.ShowDialog()
            do_groups(gridfile_name, xparfile)
        End If
    End Sub

    Private Sub TSM_LineDriftData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_LineDriftData.Click
        plot_ls2ddrift()
    End Sub

    Private Sub TSM_WellDrif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_WellDrif.Click
        plot_welldrift()
    End Sub

    Private Sub TSM_DataPoints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_DataPoints.Click
        plot_datafl()
    End Sub

    Private Sub TSM_ColorFlood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_ColorFlood.Click
        plot_colorflood()
    End Sub

    ''' <summary>
    ''' Both the kriged-nodes and grid-mesh menu items plot the same grid points.
    ''' </summary>
    Private Sub TSM_KrigedNod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_KrigedNod.Click, TSM_GridMesh.Click
        plot_gridpoints()
    End Sub

    Sub plot_ls2ddrift()
        Dim num_selected_lines As Integer
        Dim i As Integer
        If xparfile = "" Then Exit Sub

        ' Stochastic runs write one line-drift shapefile per selected event.
        If stochastic = True Then
            m_event_type = event_type.Kriging
            If event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False Then
                Exit Sub
            End If
            ' Shapefiles are written beside the parameter file, so the working directory is moved
            ' there.
            Directory.SetCurrentDirectory(Path.GetDirectoryName(xparfile))
            For i = 1 To num_selected_events
                ' find_event_line copies the drift lines of one event into selected_lines and
                ' returns their count; events with none get no file.
                If (find_event_line(selected_events(i), Linedriftdata, selected_lines, num_selected_lines) > 0) Then
                    ' The event label sits between the base name and the "_LD" suffix, e.g.
                    ' "site_E2_LD.shp".
                    ls2d_shapefile = Path.GetFileNameWithoutExtension(xparfile) & "_" & selected_events(i) & "_LD.shp"
                    Call ls2ddrift_shp(ls2d_shapefile, selected_lines)
                End If
            Next
        Else
            ' Without events all line-drift data go into one shapefile.
            ls2d_shapefile = System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_LD.shp"
            Call ls2ddrift_shp(ls2d_shapefile, Linedriftdata)
        End If

    End Sub

    Sub plot_ponddrift()
        Dim xparfiletemp As String
        If xparfile = "" Then Exit Sub
        ' Pond drift is always written to a single "_PD" shapefile, even for stochastic runs.
        xparfiletemp = System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_PD.shp"
        Call ponddrift_shp(xparfiletemp, Ponddriftdata)

    End Sub

    Sub plot_welldrift()
        ' The grid extents are read from the text boxes on every call; CDbl throws if a box is not
        ' numeric.
        xmn = CDbl(tb_xmn.Text)
        xmx = CDbl(tb_xmx.Text)
        ymn = CDbl(tb_ymn.Text)
        ymx = CDbl(tb_ymx.Text)
        Dim i As Integer
        Dim kount As Integer


        If xparfile = "" Then Exit Sub

        If stochastic = True Then
            Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
            m_event_type = event_type.Kriging
            If event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False Then
                Exit Sub
            End If
            System.IO.Directory.SetCurrentDirectory(defaultpath)
            For i = 1 To num_selected_events
                ' find_event_wells gathers the drift wells of one event into selected_wells; kount
                ' receives their number.
                If (find_event_wells(selected_events(i), weldriftdata, selected_wells, kount, False) > 0) Then
                    welldrift_shapefile = System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_" & selected_events(i) & "_WD.shp"
                    plot_welldrift_shp(welldrift_shapefile, selected_wells)
                End If
            Next
        Else
            welldrift_shapefile = System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_WD.shp"
            plot_welldrift_shp(welldrift_shapefile, weldriftdata)
        End If

    End Sub

    Sub plot_Addwell()
        Dim i As Integer
        Dim kount As Integer

        ' update_par refreshes the run parameters before anything is plotted.
        mKT3D.update_par()

        If xparfile = "" Then Exit Sub

        If stochastic = True Then
            Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
            m_event_type = event_type.Kriging
            If event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False Then
                Exit Sub
            End If
            System.IO.Directory.SetCurrentDirectory(defaultpath)
            For i = 1 To num_selected_events
                ' find_event_Addwells gathers the pumping wells of one event into
                ' selected_Theiswells; only events with wells get a "_AW" shapefile.
                If (find_event_Addwells(selected_events(i), theiswelldata, selected_Theiswells, kount) > 0) Then
                    welldrift_shapefile = System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_" & selected_events(i) & "_AW.shp"
                    Call plot_AddWell_shp(welldrift_shapefile, selected_Theiswells)
                    If cb_add2Map.Checked = True Then
                        AddMap(welldrift_shapefile)
                        do_groups(welldrift_shapefile, parfile)
                    End If
                End If
            Next
        Else
            welldrift_shapefile = System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_AW.shp"
            ' Here kount is passed both as the event and as the count output.
            If (find_event_Addwells(kount, theiswelldata, selected_Theiswells, kount) > 0) Then
                welldrift_shapefile = System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_AW.shp"
                Call plot_AddWell_shp(welldrift_shapefile, selected_Theiswells)
                If cb_add2Map.Checked = True Then
                    AddMap(welldrift_shapefile)
                    do_groups(welldrift_shapefile, parfile)
                End If
            End If
        End If

    End Sub

    Sub AddWellDD()
        Dim i As Integer

        mKT3D.update_par()

        If xparfile = "" Then Exit Sub

        If stochastic = True Then
            Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
            m_event_type = event_type.Kriging
            If event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False Then
                Exit Sub
            End If
            System.IO.Directory.SetCurrentDirectory(defaultpath)
            For i = 1 To num_selected_events
                ' ReDim without Preserve gives each event a fresh zero-filled nx by ny grid with
                ' one layer.
                ReDim catin(nx - 1, ny - 1, 0)
                ' plot:=True makes calc_dd_st write and optionally map the drawdown grid for that
                ' event.
                calc_dd_st(selected_events(i), catin, plot:=True)
            Next
        Else
            ReDim catin(nx - 1, ny - 1, 0)
            ' The deterministic case fills the same grid through calc_dd.
            calc_dd(catin, plot:=True)
        End If

    End Sub

    ''' <summary>
    ''' The drawdown grid is returned through catin, which the caller must have sized nx by ny by 1;
    ''' plot decides whether it is also written to a file.
    ''' </summary>
    Sub calc_dd_st(ByVal m_event As Object, ByRef catin(,,) As Double, ByRef plot As Boolean)
        Dim grdname As String
        Dim kount As Integer
        Dim i, nparts As Integer

        Dim QS_parts(), thickness(), Tt() As Double

        ' If the event has no pumping wells, catin is left untouched and nothing is written.
        If (find_event_Addwells(m_event, theiswelldata, selected_Theiswells, kount) > 0) Then
            ' Columns of selected_Theiswells are wells, so the upper bound of the second dimension
            ' is the last well index; three wells give nparts = 2.
            nparts = selected_Theiswells.GetUpperBound(1)

            ReDim QS_parts(nparts)
            ReDim Tt(nparts)
            ReDim thickness(nparts)

            ' Rows 1 to 3 of each column hold the rate, time and thickness values; they are copied
            ' into separate arrays so each one can be passed as a single contiguous array.
            For i = 0 To nparts
                QS_parts(i) = selected_Theiswells(1, i)
                Tt(i) = selected_Theiswells(2, i)
                thickness(i) = selected_Theiswells(3, i)
            Next

            ' nparts + 1 is the number of wells; the routine sums their effect into catin using
            ' the grid extents and the aquifer values transm, storage and pumptime.
            AddWell_dll(xmn, xmx, ymn, ymx, nx, ny, transm, storage, pumptime, nparts + 1, QS_parts(0), Tt(0), thickness(0), catin(0, 0, 0))

            ' Callers that only need the values stop here, before any file prompt.
            If plot = False Then
                Exit Sub
            End If

            grdname = System.IO.Path.GetFileNameWithoutExtension(parfile)
            ' The output name joins the parameter base name, the event label and "_DD", e.g.
            ' "site_E2_DD.asc" in defaultpath.
            gridfile = defaultpath & grdname & "_" & m_event & "_DD.asc"

            Filter = "ASCII grid (*.asc)|*.asc"

            If cb_overwrite.Checked = True Then
                If Not (fileoverwrite(gridfile)) Then Exit Sub
            Else
                If Not (filehandle(gridfile, Filter, "Select the output File")) Then
                    busy = False
                    TSPBar1.Visible = False
                    do_stsbrtxt("Kriging Canceled")
                    ' m_summary collects one line per outcome so the run can be reported
                    ' afterwards.
                    m_summary &= "Kriging Canceled" & vbCrLf
                    Exit Sub
                End If
            End If

            msg = "OK                                                                "

            do_stsbrtxt("Writing ASCII grid File")
            Application.DoEvents()
            ' The grid is written with nx by ny cells, one layer, origin (xmn, ymn) and cell sizes
            ' xsiz and ysiz.
            UTL_writeASCIIASC(blank, nx, ny, 1, catin(0, 0, 0), xmn, ymn, xsiz, ysiz, 1, _
                    msg, gridfile, Len(msg), Len(gridfile))
            If msg <> "OK                                                                " Then
                MsgBox(msg)
                busy = False
                m_summary &= "Error during creating ASCII grid file" & vbCrLf
                Exit Sub
            End If
            m_summary &= Path.GetFileName(gridfile) & " created successfully" & vbCrLf
            ' When create_xml is set the grid is recorded in the project metadata, with the grid
            ' itself given as its own source.
            If create_xml = True Then
                CreateXMLPar(g_MW.Project.FileName, parfile, gridfile, gridfile, fltype.KT3D_ASCII_grid)
            End If
            If cb_add2Map.Checked = True Then
                AddMap(gridfile)
                do_groups(gridfile, parfile)
                m_summary &= Path.GetFileName(gridfile) & " added to the project map" & vbCrLf

            End If
        End If

    End Sub


End Class
