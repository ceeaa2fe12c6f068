' Builds the kriging input files and point shapefiles, samples an ASCII grid at each data point to
' make a residuals shapefile, opens the drift-definition dialogs, and handles several menu and
' grid events of the main form. Stochastic runs work per event: Find_events and event_selector fix
' the chosen events, and each one gets its own input file and shapefile named with the event id.
' Non-stochastic runs use a single ".in" file named after the parameter file. update_array copies
' the DGV_excel grid into marray before files are built. plot_residuals merges the sampled values
' back into marray and rebuilds the grid and combos. Form fields such as defaultpath, gridfile,
' datafl_shapefile, row, col and busy carry state between these steps.
Imports System.IO

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes the kriging input file or files and imports each one as a point shapefile, optionally
    ''' adding it to the map grouped under the parameter file.
    ''' </summary>
    Public Sub plot_datafl()
        'Plot the file used for the kriging
        Dim m_event As Integer

        ' With no parameter file loaded there is nothing to build, so the method returns at once.
        If xparfile = "" Then Exit Sub
        If stochastic = True Then

            ' Copies the current grid contents into marray before events are looked up and the
            ' input files are created.
            update_array(marray)
            Call Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
            m_event_type = event_type.Kriging
            ' m_event_type is set to Kriging before the selector is shown; a False result stops
            ' here before any file is written.
            If Not event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) Then Exit Sub

            'create datafile
            Directory.SetCurrentDirectory(defaultpath)
            ' selected_events is read from index 1 to num_selected_events, and one input file and
            ' one shapefile are made for each selected event.
            For m_event = 1 To num_selected_events
                ' On failure the progress bar is reset and hidden and busy is cleared. Files
                ' already written for earlier events stay on disk.
                If Not create_infile_st(selected_events, m_event, ndmax) Then
                    do_stsbrtxt("Error Creating Input file")
                    ReportProgress("", 100, "")
                    busy = False
                    TSPBar1.Visible = False
                    Exit Sub
                End If
                ' Named from datafl, not parfile. For example, datafl "wells.dat" with event id
                ' "E3" gives "wells_E3.shp".
                datafl_shapefile = Path.GetFileNameWithoutExtension(datafl) & "_" & selected_events(m_event) & ".shp"
                ' The stochastic branch imports from Data_array_st, while the single-run branch
                ' below uses Data_array.
                Call import_datafl_shp(datafl_shapefile, er, Data_array_st)
                ' The shapefile is created either way; the checkbox only decides whether it is
                ' added to the map and grouped.
                If cb_add2Map.Checked Then
                    AddMap(datafl_shapefile)
                    Call do_groups(datafl_shapefile, parfile)
                End If
            Next
        Else
            ' A single input file named after the parameter file, so "site.par" gives "site.in".
            datafile = Path.GetFileNameWithoutExtension(parfile) & ".in"
            If Not create_infile(datafile) Then
                do_stsbrtxt("Error Creating Input file")
                busy = False
                TSPBar1.Visible = False
                Exit Sub
            End If
            datafl_shapefile = Path.GetFileNameWithoutExtension(datafl) & ".shp"
            Call import_datafl_shp(datafl_shapefile, er, Data_array)
            If cb_add2Map.Checked Then
                AddMap(datafl_shapefile)
                Call do_groups(datafl_shapefile, parfile)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the grid value under each data point into a one-row array headed "Residuals". It
    ''' writes that array with the points to a "_res" shapefile, then merges it into marray and
    ''' rebuilds the grid view and column combos.
    ''' </summary>
    Public Sub plot_residuals()
        'Plot a shape file of the data with the residuals

        Dim value, x, y As Double
        Dim fext As String
        Dim extension_open As System.Windows.Forms.OpenFileDialog
        Dim stitle As String
        Dim gridfilter As String
        Dim m_event As Integer
        Dim res_array As Object(,)
        Dim nrx, nry As Integer
        Dim f_asc(,,) As Double
        Dim n As Integer
        Dim parname As String


        ' The base name of the parameter file is used to derive the expected grid file names.
        parname = Path.GetFileNameWithoutExtension(parfile)

        update_array(marray)
        'update the plotting arrays
        If xparfile = "" Then
            If mEvOpt IsNot Nothing Then mEvOpt.Close()
            Exit Sub
        End If

        If stochastic = True Then

            do_stsbrtxt("Select events for run")
            Call Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
            ' gridfiles is filled from index 1, while m_events is 0-based. With parname "site" and
            ' m_events(0) = "E1", gridfiles(1) becomes "site_E1.asc".
            ReDim gridfiles(tot_num_event)
            For m_event = 1 To tot_num_event
                gridfiles(m_event) = parname & "_" & m_events(m_event - 1) & ".asc"
            Next

            ' m_event_type is set to Colorflood before event_selector is called.
            m_event_type = event_type.Colorflood
            'Choose events for run
            If Not event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) Then
                do_stsbrtxt("Ploting Canceled")
                busy = False
                TSPBar1.Visible = False
                Application.DoEvents()
                Exit Sub
            End If


            Directory.SetCurrentDirectory(defaultpath)

            ' The per-event loop is skipped when m_event_type equals Importkbf at this point.
            If Not m_event_type = event_type.Importkbf Then
                For m_event = 1 To num_selected_events
                    fext = gridfiles(m_event)
                    ' A missing grid stops the whole loop, but shapefiles already written for
                    ' earlier events remain.
                    If Not File.Exists(gridfiles(m_event)) Then
                        MsgBox("File '" & gridfiles(m_event) & "' doesn't exist", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                        ReportProgress("", 100, "")
                        busy = False
                        TSPBar1.Visible = False
                        Exit Sub
                    End If

                    'create datafile
                    If Not create_infile_st(selected_events, m_event, ndmax) Then
                        ReportProgress("", 100, "")
                        busy = False
                        TSPBar1.Visible = False
                        Exit Sub

                    End If

                    ' Column 0 holds the header text. Columns 1 onward line up with the data
                    ' columns of Data_array_st, whose rows 1 and 2 hold x and y.
                    ReDim res_array(0, Data_array_st.GetUpperBound(1))

                    res_array(0, 0) = "Residuals"

                    'open the asc file
                    grid.Open(gridfiles(m_event))
                    ' n runs to one less than the upper bound and reads column n + 1, so every
                    ' data column is sampled. For an upper bound of 3, columns 1, 2 and 3 are
                    ' read.
                    For n = 0 To Data_array_st.GetUpperBound(1) - 1
                        x = Data_array_st(1, n + 1)
                        y = Data_array_st(2, n + 1)
                        ' ProjToCell turns the map coordinates into the form fields col and row,
                        ' and Value then reads that cell.
                        grid.ProjToCell(x, y, col, row)
                        value = grid.Value(col, row)
                        nry = grid.Header.NumberRows
                        res_array(0, n + 1) = value
                    Next n

                    ' For example, datafl "wells.dat" with event "E3" gives "wells_E3_res.shp".
                    datafl_shapefile = Path.GetFileNameWithoutExtension(datafl) & "_" & selected_events(m_event) & "_res.shp"

                    Call import_res_shp(datafl_shapefile, er, Data_array_st, res_array)
                    If cb_add2Map.Checked Then
                        AddMap(datafl_shapefile)
                        Call do_groups(datafl_shapefile, parfile)
                    End If

                    'called to update the drift values if they were updated in the .par file
                    Call update_array_res(marray, res_array, selected_events(m_event))
                    If header_exists Then
                        Call popul_dgv_w_header(marray)
                    Else
                        Call popul_dgv_n_header(marray)
                    End If
                    Call fill_combos()

                    ' Rebuilding the grid refills the combos, so the stored column indexes are
                    ' selected again to keep the same column choices.
                    cb_ixl.SelectedIndex = ixl
                    cb_iyl.SelectedIndex = iyl
                    cb_ivrl.SelectedIndex = ivrl
                    cb_wname.SelectedIndex = izl
                    cb_iextv.SelectedIndex = iextv

                    ' Each event's grid is closed at the end of its pass, before the next one is
                    ' opened.
                    grid.Close()
                Next
            End If
        Else
            'not stochastic kriging
            'choose a asc file in the .par folder to compare to
            stitle = "Select ASCII Grid File."
            gridfilter = "ASCII Grid File(*.asc)|*.asc"

            ' Defaults the dialog to the parameter file's own grid, for example defaultpath
            ' followed by "site.asc".
            gridfile = defaultpath & parname & ".asc"

            extension_open = New System.Windows.Forms.OpenFileDialog
            extension_open.Title = stitle
            extension_open.Filter = gridfilter
            extension_open.FileName = gridfile

            ' Cancelling exits before any input file or shapefile is made.
            If extension_open.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

            'open that grid file and get the values for f_asc
            gridfile = extension_open.FileName

            ReDim f_asc(mPublics.nrx - 1, mPublics.nry - 1, 0)
            nrx = mPublics.nrx
            nry = mPublics.nry

            msg = "OK                                                                                            "

            datafile = Path.GetFileNameWithoutExtension(parfile) & ".in"
            If Not create_infile(datafile) Then
                do_stsbrtxt("Error Creating Input file")
                ReportProgress("", 100, "")
                busy = False
                TSPBar1.Visible = False
                Exit Sub
            End If
            'end of creating infile

            ReDim res_array(0, Data_array.GetUpperBound(1))
            res_array(0, 0) = "Residuals"

            ' Sampling works as in the stochastic branch, but reads Data_array and a single grid
            ' chosen by the user.
            grid.Open(gridfile)

            For n = 0 To Data_array.GetUpperBound(1) - 1
                x = Data_array(1, n + 1)
                y = Data_array(2, n + 1)
                grid.ProjToCell(x, y, col, row)
                value = grid.Value(col, row)
                nry = grid.Header.NumberRows
                res_array(0, n + 1) = value
            Next n
            grid.Close()

            datafl_shapefile = Path.GetFileNameWithoutExtension(datafl) & "_res.shp"
            Call import_res_shp(datafl_shapefile, er, Data_array, res_array)
            If cb_add2Map.Checked Then
                AddMap(datafl_shapefile)
                Call do_groups(datafl_shapefile, parfile)
            End If
            'called to update the drift values if they were updated in the .par file
            Call update_array_res(marray, res_array, "")
            If header_exists Then
                Call popul_dgv_w_header(marray)
            Else
                Call popul_dgv_n_header(marray)
            End If
            Call fill_combos()

            cb_ixl.SelectedIndex = ixl
            cb_iyl.SelectedIndex = iyl
            cb_ivrl.SelectedIndex = ivrl
            cb_wname.SelectedIndex = izl
            cb_iextv.SelectedIndex = iextv
        End If
        If mEvOpt IsNot Nothing Then mEvOpt.Close()

    End Sub

    Private Sub mnu_2wd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_2wd.Click
        get_welldrift()
    End Sub

    ''' <summary>
    ''' Shows the stochastic or the plain well-drift dialog depending on the stochastic flag. It
    ''' returns False only on Cancel, and otherwise puts the file name held in q2dfile into
    ''' q2dfile_box.
    ''' </summary>
    Public Function get_welldrift() As Boolean

        If stochastic = True Then

            Dim dlg2dst As dlg_2DWellDrift_st
            dlg2dst = New dlg_2DWellDrift_st


            ' The stochastic dialog is opened in create mode here. append_Linedrift is the method
            ' that sets append to True for its own dialog.
            dlg2dst.append = False

            ' newdrift tells the dialog whether any well drift data exists yet.
            If weldriftdata Is Nothing Then
                dlg2dst.newdrift = True
            Else
                dlg2dst.newdrift = False
            End If

            If dlg2dst.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            q2dfile_box.Text = Path.GetFileName(q2dfile)
        Else
            Dim dlg2d As dlg_2DWellDrift
            dlg2d = New dlg_2DWellDrift

            If weldriftdata Is Nothing Then
                dlg2d.newdrift = True
            Else
                dlg2d.newdrift = False
            End If

            If dlg2d.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            q2dfile_box.Text = Path.GetFileName(q2dfile)

        End If

        Return True
    End Function

    ''' <summary>
    ''' Shows the pond-drift dialog for the current mode. In the Select Case only Cancel returns
    ''' False; OK and any other result fall through to True. No file box is updated.
    ''' </summary>
    Public Function get_ponddrift() As Boolean

        If stochastic = True Then

            Dim dlg2dpondst As dlg_2DPond_st
            dlg2dpondst = New dlg_2DPond_st

            dlg2dpondst.append = False
            If Ponddriftdata Is Nothing Then
                dlg2dpondst.newdrift = True
            Else
                dlg2dpondst.newdrift = False
            End If

            Select Case dlg2dpondst.ShowDialog()
                Case Windows.Forms.DialogResult.OK

                Case Windows.Forms.DialogResult.Cancel
                    Return False
            End Select
        Else
            Dim dlg2dpond As dlg_2DPond
            dlg2dpond = New dlg_2DPond

            If Ponddriftdata Is Nothing Then
                dlg2dpond.newdrift = True
            Else
                dlg2dpond.newdrift = False
            End If

            Select Case dlg2dpond.ShowDialog()
                Case Windows.Forms.DialogResult.OK

                Case Windows.Forms.DialogResult.Cancel
                    Return False
            End Select

        End If

        Return True
    End Function

    ''' <summary>
    ''' Follows the same pattern as get_ponddrift, but for the IRR pond drift dialogs, with newdrift
    ''' set from IRRPonddriftdata.
    ''' </summary>
    Public Function get_IRRponddrift() As Boolean

        If stochastic = True Then

            Dim dlg2ddpIRRst As dlg_IRRPondDrift_st
            dlg2ddpIRRst = New dlg_IRRPondDrift_st

            dlg2ddpIRRst.append = False
            If IRRPonddriftdata Is Nothing Then
                dlg2ddpIRRst.newdrift = True
            Else
                dlg2ddpIRRst.newdrift = False
            End If

            Select Case dlg2ddpIRRst.ShowDialog()
                Case Windows.Forms.DialogResult.OK

                Case Windows.Forms.DialogResult.Cancel
                    Return False
            End Select
        Else
            Dim dlg2ddpIRR As dlg_IRRPondDrift
            dlg2ddpIRR = New dlg_IRRPondDrift

            If IRRPonddriftdata Is Nothing Then
                dlg2ddpIRR.newdrift = True
            Else
                dlg2ddpIRR.newdrift = False
            End If

            Select Case dlg2ddpIRR.ShowDialog()
                Case Windows.Forms.DialogResult.OK

                Case Windows.Forms.DialogResult.Cancel
                    Return False
            End Select

        End If

        Return True
    End Function

    Private Sub mnu_2dl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_2dl.Click
        get_Linedrift()
    End Sub

    ''' <summary>
    ''' Shows the line-drift dialog for the current mode. It returns False on Cancel and otherwise
    ''' shows the file name held in ls2dfile in ls2dfile_box.
    ''' </summary>
    Public Function get_Linedrift() As Boolean
        If stochastic = True Then
            'call the create ls dialog
            Dim dlg2dLDst As dlg_2dLineDrift_st
            dlg2dLDst = New dlg_2dLineDrift_st

            dlg2dLDst.append = False
            If Linedriftdata Is Nothing Then
                dlg2dLDst.newdrift = True
            Else
                dlg2dLDst.newdrift = False
            End If

            Select Case dlg2dLDst.ShowDialog()
                Case Windows.Forms.DialogResult.OK

                Case Windows.Forms.DialogResult.Cancel
                    Return False
            End Select
            ls2dfile_box.Text = Path.GetFileName(ls2dfile)
        Else
            Dim dlg2dLD As dlg_2dLineDrift
            dlg2dLD = New dlg_2dLineDrift

            If Linedriftdata Is Nothing Then
                dlg2dLD.newdrift = True
            Else
                dlg2dLD.newdrift = False
            End If

            If dlg2dLD.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            ls2dfile_box.Text = Path.GetFileName(ls2dfile)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Matches get_Linedrift except that the stochastic dialog gets append = True. The
    ''' non-stochastic dialog is given no append setting, so that branch behaves the same in both
    ''' methods.
    ''' </summary>
    Public Function append_Linedrift() As Boolean

        'call the ls dialog to append drift information to an existing ls extension

        If stochastic = True Then
            'call the create ls dialog
            Dim dlg2dLDst As dlg_2dLineDrift_st
            dlg2dLDst = New dlg_2dLineDrift_st

            dlg2dLDst.append = True
            If Linedriftdata Is Nothing Then
                dlg2dLDst.newdrift = True
            Else
                dlg2dLDst.newdrift = False
            End If

            If dlg2dLDst.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            ls2dfile_box.Text = Path.GetFileName(ls2dfile)
        Else
            Dim dlg2dLD As dlg_2dLineDrift
            dlg2dLD = New dlg_2dLineDrift

            If Linedriftdata Is Nothing Then
                dlg2dLD.newdrift = True
            Else
                dlg2dLD.newdrift = False
            End If

            If dlg2dLD.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            ls2dfile_box.Text = Path.GetFileName(ls2dfile)
        End If

        Return True
    End Function

    Private Sub mnu_contour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_contour.Click
        ' Contours need a raster layer, so any other current layer only shows a message.
        If LayerIsGridfile(g_MW.Layers.CurrentLayer) Then
            Dim layerhandle As Integer = g_MW.Layers.CurrentLayer
            Dim frm As New frmContour
            frm.inputGridFile = g_MW.Layers(layerhandle).GetGridObject.Filename

            ' The output name is the grid's base name plus "_contour.shp". A False result from
            ' filehandle_shp stops before the contour form opens.
            Dim filename As String = Path.GetFileNameWithoutExtension(frm.inputGridFile) & "_contour.shp"
            Dim bOverwrite As Boolean = False
            If Not filehandle_shp(filename, bOverwrite) Then
                Application.DoEvents()
                Exit Sub
            End If
            frm.txtOutputSF = filename

            frm.addtomap = True
            ' The contour form is shown modeless, with its output preset to be added to the map.
            frm.Show()
        Else
            MsgBox("To generate contour shape file please select layer with Raster file", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim dlg As New frmIntro
        dlg.Show()

    End Sub

    Private Sub mnu_CaptureZone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        import_capture("", False)
    End Sub

    Private Sub mnuConvert_Excel2Shape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_Excel2Shape.Click
        Dim frm As New frmExcel2SHP
        frm.Show()

    End Sub

    ''' <summary>
    ''' When the menu opens, the well and line drift entries are enabled only if a drift file name
    ''' is shown in the matching text box.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        If q2dfile_box.Text = "" Then
            TSM_WellDrif.Enabled = False
        Else
            TSM_WellDrif.Enabled = True
        End If

        If ls2dfile_box.Text = "" Then
            TSM_LineDriftData.Enabled = False
        Else
            TSM_LineDriftData.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Only Percent is used. The key and message are ignored, and Percent must fall within the
    ''' progress bar's range.
    ''' </summary>
    Public Sub ReportProgress(ByVal KeyOfSender As String, ByVal Percent As Integer, ByVal Message As String)
        TSPBar1.Value = Percent
    End Sub

    ''' <summary>
    ''' Copies DGV_excel cell values into the 2-D array as (column, row). It returns True when rows
    ''' were copied. When the grid has only one row, it exits without assigning a result, so the
    ''' Boolean default of False is returned.
    ''' </summary>
    Public Function update_array(ByRef array As Object) As Boolean

        Application.DoEvents()
        ' Moving focus off the grid ends any cell edit in progress, so that value is committed
        ' before it is read.
        btn_datafl.Focus()
        ' The shared form field row is overwritten here with the grid row count minus one.
        row = DGV_excel.RowCount - 1
        If row = 0 Then Exit Function


        ' The array is sized to all grid columns and RowCount rows (indexes 0 to RowCount - 1).
        ReDim Preserve array(DGV_excel.ColumnCount - 1, DGV_excel.RowCount - 1)

        ' With a header, grid row j goes to array row j + 1, leaving row 0 for the header. Without
        ' one it goes to row j. The last grid row is never copied, so a 5-row grid copies rows 0
        ' to 3.
        If (header_exists = True) Then

            For j = 0 To DGV_excel.RowCount - 2
                For i = 0 To DGV_excel.ColumnCount - 1
                    array(i, j + 1) = DGV_excel.Rows(j).Cells(i).Value
                Next i
            Next j
        Else
            For j = 0 To DGV_excel.RowCount - 2
                For i = 0 To DGV_excel.ColumnCount - 1
                    array(i, j) = DGV_excel.Rows(j).Cells(i).Value
                Next i
            Next j
        End If
        Return True

    End Function

    Private Sub DGV_excel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV_excel.Leave
    End Sub

    Private Sub DGV_excel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV_excel.LostFocus

    End Sub

    Private Sub DGV_excel_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DGV_excel.RowPostPaint
        Dim max_row_len As Integer

        ' The digit count of the total row count sets the horizontal offset. For example, 150 rows
        ' give 3 digits and an x offset of 3 * 7 + 20 = 41.
        max_row_len = Len(CStr(sender.RowCount))

        Dim centerFormat = New StringFormat()
        centerFormat.Alignment = StringAlignment.Far
        Using b As New SolidBrush(sender.RowHeadersDefaultCellStyle.ForeColor)
            ' The row index is converted to a Double and 1 is added, so the rows are numbered from
            ' 1 and drawn right-aligned at that offset.
            e.Graphics.DrawString((CType(e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture), Double) + 1), DGV_excel.DefaultCellStyle.Font, b, e.RowBounds.Location.X + max_row_len * 7 + 20, e.RowBounds.Location.Y + 4, centerFormat)
        End Using
        centerFormat.Dispose()

    End Sub


    Private Sub DGV_excel_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DGV_excel.RowsAdded
        Dim max_row_len As Integer

        max_row_len = Len(CStr(sender.RowCount))
        ' The header is widened by 7 pixels per digit plus 22. For example, 1000 rows give 4 * 7 +
        ' 22 = 50, two pixels beyond the drawing offset in RowPostPaint.
        sender.RowHeadersWidth = max_row_len * 7 + 22
    End Sub

    Private Sub DGV_excel_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs)
        Dim max_row_len As Integer

        max_row_len = Len(CStr(DGV_excel.RowCount))
        DGV_excel.RowHeadersWidth = max_row_len * 7 + 22
    End Sub


    ''' <summary>
    ''' Tracks one particle from the point (px, py). It writes a particle-tracking input file named
    ''' after the parameter file with "_PT.in" against a kriged grid, then runs track_tread.
    ''' </summary>
    Public Sub run_track_grad(ByRef px As Object, ByRef py As Object)
        'Builds infile for pt_track part of KT3D
        'Reads ptrack_filename.out into datagridview
        'Plots on Mapwindow/Mapwinview

        Dim p_xy(1, 1) As Object
        Dim prec() As Double
        ReDim prec(1)
        Dim x As String

        ' The trailing backslash lets defaultpath be compared directly with the grid's folder plus
        ' "\" further down.
        defaultpath = Path.GetDirectoryName(xparfile) & "\"

        Directory.SetCurrentDirectory(Path.GetDirectoryName(defaultpath))
        ' Only column 1 of p_xy holds the start point; column 0 is left empty.
        p_xy(0, 1) = px
        p_xy(1, 1) = py
        totpart = 1
        np = totpart
        ptrack_in = Path.GetFileNameWithoutExtension(xparfile) & "_PT.in"
        startloc = ptrack_in

        ' A grid layer selected on the map takes priority. Otherwise a previously set gridfile is
        ' reused, and with neither the run stops.
        If LayerIsGridfile(g_MW.Layers.CurrentLayer) Then
            Dim layerhandle As Integer = g_MW.Layers.CurrentLayer
            gridfile = g_MW.Layers(layerhandle).GetGridObject.Filename

        Else
            If gridfile = "" Then
                MsgBox("To run Screen Particle Tracking please select layer with kriged grid", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If


        ' This is a plain string comparison of folder paths. The grid must sit in the same folder
        ' as the parameter file.
        If Path.GetDirectoryName(gridfile) & "\" <> defaultpath Then
            MsgBox("To run Screen Particle Tracking, selected layer gridfile " & vbCrLf & _
                   "(" & gridfile & ")" & " must be in same folder as " & vbCrLf & _
                   "(" & xparfile & ")" & " KT3D parameter file", MsgBoxStyle.Critical)
            Exit Sub
        End If


        update_par()

        nparticles = -1

        ' The current drift flags are copied to the temp_ fields before tracking starts.
        temp_idrif10 = idrif10
        temp_idrif11 = idrif11
        temp_idrif12 = idrif12

        x = ""

        nrx = nx
        nry = ny
        Call CreatePT_IN2(ptrack_in, np, p_xy, 0, 1, gridfile, totpart, nrx, nry)

        num_selected_events = 1

        ' The particle arrays are sized for totpart = 1 particle, with point indexes 0 to nptp for
        ' each.
        ReDim ip(totpart - 1)
        ReDim xp(totpart - 1, nptp)
        ReDim yp(totpart - 1, nptp)
        ReDim tp(totpart - 1, nptp)

        ' pirem is indexed rows by columns, using ny first and nx second.
        ReDim pirem(ny - 1, nx - 1)

        ' Exceptions that escape track_tread are shown in a message box rather than passed on to
        ' the caller.
        Try
            track_tread()
            ' track_tread catches its own errors and reports them through test and msg.
            If test = 2 Then MsgBox(msg & vbNewLine & "Tracking Canceled", MsgBoxStyle.Critical, "ERROR")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub


End Class
