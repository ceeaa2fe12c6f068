' Fills the KT3D_H2O form's controls from stored run parameters, keeps particle-tracking options
' in step with the chosen settings, and builds a capture-zone frequency map. run_freqMap finds the
' events and lets the user pick some. For each chosen event it reads a capture grid, from imported
' arrays or from per-event ASCII grid files, and counts the cells whose value is above 10. It then
' divides the counts by the number of selected events and writes the result as a new ASCII grid
' that is added to the map. The methods share module-level state such as busy, msg, the grid
' origin and cell-size fields, and the progress bar.
Imports System.Math
Imports System.IO
Imports ZedGraph
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports MapWinInterfaces


Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies module-level parameter values into the form's text boxes and combo boxes, relying on
    ''' implicit number-to-string conversion; combo selections take stored values directly as list
    ''' indices.
    ''' </summary>
    Public Sub refresh_form_st_old()
        outfl_box.Text = outfl
        datafl_box.Text = datafl
        lbl_kt3d.Text = "KT3D_H2O -" & Path.GetFileNameWithoutExtension(xparfile)
        Label33.Text = "Event"
        dbg_lvl_comb.SelectedIndex = idbg
        dbgfl_box.Text = dbgfl
        cb_koption.SelectedIndex = koption
        tmin_box.Text = tmin
        tmax_box.Text = tmax
        jackfl_box.Text = jackfl
        ixlj_box.Text = ixlj
        iylj_box.Text = iylj
        izlj_box.Text = izlj
        ivrlj_box.Text = ivrlj
        iextvj_box.Text = iextvj
        nx_box.Text = nx
        ny_box.Text = ny
        nz_box.Text = nz
        tb_xmn.Text = xmn
        tb_ymn.Text = ymn
        zmn_box.Text = zmn
        ' The x and y maxima are the centres of the last cells: with xmn=0.5, xsiz=1 and nx=10 the
        ' box shows 9.5.
        tb_xmx.Text = xmn + xsiz * (nx - 1)
        tb_ymx.Text = ymn + ysiz * (ny - 1)
        ' The z maximum adds nz whole cells instead of nz-1: with zmn=0, zsiz=2 and nz=3 it shows
        ' 6.
        zmx_box.Text = zmn + zsiz * nz
        tb_xsiz.Text = xsiz
        tb_ysiz.Text = ysiz
        zsiz_box.Text = zsiz
        nxdis_box.Text = nxdis
        nydis_box.Text = nydis
        nzdis_box.Text = nzdis
        noct_box.Text = noct
        ndmin_box.Text = ndmin
        ndmax_box.Text = ndmax
        radius_box.Text = radius
        radius1_box.Text = radius1
        radius2_box.Text = radius2
        sang1_box.Text = sang1
        sang2_box.Text = sang2
        sang3_box.Text = sang3
        nst_box.Text = nst
        ' Only the first variogram structure (index 1) is shown; the combo index is it(1)-1, so
        ' structure type 1 selects the first entry.
        it_box.Text = it(1)
        it_combo.SelectedIndex = it(1) - 1
        tb_cc.Text = cc(1)
        tb_ang1.Text = ang1(1)
        tb_ang2.Text = ang2(1)
        tb_ang3.Text = ang3(1)
        tb_aa.Text = aa(1)
        tb_aa1.Text = aa1(1)
        tb_aa2.Text = aa2(1)
        tb_c0.Text = c0
        cb_ktype.SelectedIndex = ktype
        cb_itrend.SelectedIndex = itrend
        skmean_box.Text = skmean
        extfl_box.Text = extfl
        iextve_Box.Text = iextve
        idrif1_box.Text = idrif1
        idrif2_box.Text = idrif2
        idrif3_box.Text = idrif3
        idrif4_box.Text = idrif4
        idrif5_box.Text = idrif5
        idrif6_box.Text = idrif6
        idrif7_box.Text = idrif7
        idrif8_box.Text = idrif8
        idrif9_box.Text = idrif9
        idrif10_box.Text = idrif10
        idrif11_box.Text = idrif11
        idrif12_box.Text = idrif12

        ' Drift list items 0 to 11 mirror idrif(1..12, 1); a positive flag checks the item, so the
        ' list must hold at least 12 items.
        For i = 0 To 11
            If idrif(i + 1, 1) > 0 Then
                ListViewDrift.Items(i).Checked = True
            Else
                ListViewDrift.Items(i).Checked = False
            End If
        Next
        iback_box.Text = iback
        nptp_box.Text = nptp
        stepsize_box.Text = stepsize
        transmis_box.Text = cond
        porosity_box.Text = porosity
        tb_nparticles.Text = nparticles
        If nparticles > 0 Then cb_partloc_type.Enabled = True  'Leave disabled if not yet specified in setup
        tb_xprad.Text = xprad
        tb_nrads.Text = nrads
        nout_box.Text = nout
        tb_maxtime.Text = maxtime
        tb_courant.Text = courant
        tb_SinkS.Text = SinkS
        Roerr_box.Text = roerr
        Tiny_box.Text = tiny
        Safety_box.Text = safety
        eps_box.Text = eps
        vsmall_box.Text = vsmall
        ptrack_out_box.Text = Path.GetFileNameWithoutExtension(xparfile) & "_PT.out"
        q2dfile_box.Text = q2dfile
        ls2dfile_box.Text = ls2dfile


        ' Lists are cleared and colnames(0) is added first, so combo index i always matches column
        ' i and the stored column numbers can be used as SelectedIndex.
        cb_ixl.Items.Clear()
        cb_iyl.Items.Clear()
        cb_wname.Items.Clear()
        cb_ivrl.Items.Clear()
        cb_iextv.Items.Clear()

        cb_ixl.Items.Add(colnames(0))
        cb_iyl.Items.Add(colnames(0))
        cb_wname.Items.Add(colnames(0))
        cb_ivrl.Items.Add(colnames(0))
        cb_iextv.Items.Add(colnames(0))

        For i = 1 To lcol
            ' With a header, each column entry also shows marray(i, 0) in parentheses.
            If Not header_exists Then
                cb_ixl.Items.Add(colnames(i))
                cb_iyl.Items.Add(colnames(i))
                cb_wname.Items.Add(colnames(i))
                cb_ivrl.Items.Add(colnames(i))
                cb_iextv.Items.Add(colnames(i))
            Else
                cb_ixl.Items.Add(colnames(i) & " (" & marray(i, 0) & ")")
                cb_iyl.Items.Add(colnames(i) & " (" & marray(i, 0) & ")")
                cb_wname.Items.Add(colnames(i) & " (" & marray(i, 0) & ")")
                cb_ivrl.Items.Add(colnames(i) & " (" & marray(i, 0) & ")")
                cb_iextv.Items.Add(colnames(i) & " (" & marray(i, 0) & ")")
            End If
        Next
        ' A stored index past the end of a list throws, so the assignments stop there; with the
        ' empty Catch, the combos after it stay unselected, because Clear left them at -1.
        Try
            cb_ixl.SelectedIndex = ixl
            cb_iyl.SelectedIndex = iyl
            cb_wname.SelectedIndex = izl
            cb_ivrl.SelectedIndex = ivrl
            cb_iextv.SelectedIndex = iextv
        Catch e As Exception
        End Try


    End Sub
    ''' <summary>
    ''' create_xml simply mirrors the checkbox state.
    ''' </summary>
    Private Sub cb_createXML_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_createXML.CheckedChanged
        If cb_createXML.Checked Then
            create_xml = True
        Else
            create_xml = False
        End If
    End Sub

    ''' <summary>
    ''' For stochastic runs with particle-tracking type 0, forces track_type to its first entry,
    ''' locks the x/y location pickers and shows the custom-grid panel. Otherwise that panel is
    ''' shown only for particle-location types 1 or 3, and the pickers are re-enabled.
    ''' </summary>
    Sub set_PT_options() Handles cb_PTType.SelectedIndexChanged
        If stochastic = True AndAlso cb_PTType.SelectedIndex = 0 Then
            track_type.SelectedIndex = 0

            cb_xloc.Enabled = False
            cb_yloc.Enabled = False

            PM_customP.Visible = True
            PM_customP.SelectedIndex = pnl_Index("pnl_customgrid", PM_customP)
            If showdata Then
                If Not pheader_exists Then
                    rb_noheader.Checked = True
                Else
                    rb_header.Checked = True
                End If
                ' When data is being shown, the routine sets the header radio button, clears
                ' showeddata and returns before do_parttype; every other path reaches do_parttype.
                showeddata = False
                Exit Sub
            End If
        Else
            If cb_partloc_type.SelectedIndex = 1 Or cb_partloc_type.SelectedIndex = 3 Then
                PM_customP.Visible = True
            Else
                PM_customP.Visible = False
            End If
            cb_xloc.Enabled = True
            cb_yloc.Enabled = True
        End If

        do_parttype()

    End Sub
    Public Sub run_freqMap()
        Dim data_file, par_file, temp_file, output_file, line As String
        Dim idx As Integer
        Dim NCXGRID1 As Integer
        Dim NCYGRID1 As Integer
        Dim gridmap(,,) As Double
        Dim gridfreq(,,) As Double
        Dim ix, iy As Integer
        Dim tempfile As String
        Dim datetmp As Date
        Dim ex As Exception
        Dim Fname As Integer
        Dim NCXGRID As Integer
        Dim NCYGRID As Integer
        Dim STHTOP As Double
        Dim GRID As Double
        Dim XUNDEF As Double
        Dim gxmn, gymn As Double

        par_file = Path.GetFileNameWithoutExtension(parfile)

        ' Without an active parameter file there is no prefix for the grid file names, so the run
        ' stops here.
        If xparfile = "noparfile" Or xparfile = "" Then
            MsgBox("No active KT3D_H2O parameter file", MsgBoxStyle.Exclamation, "Warning")
            busy = False
            Exit Sub
        End If

        ' The event grid names built below carry no directory, so File.Exists and the readers
        ' resolve them against defaultpath set here.
        Directory.SetCurrentDirectory(defaultpath)
        TSPBar1.Visible = True
        TSPBar1.Value = 0
        busy = True
        Call do_stsbrtxt("Select events for run")
        ' Fills tot_num_event and the zero-based m_events from the event column chosen in
        ' cb_iextv.
        Call Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)

        ' gridfiles is one-based to match idx; index 0 is left empty. With par_file "run1" and
        ' event "E5" the name is "run1_E5_capture.asc".
        ReDim gridfiles(tot_num_event)
        For idx = 1 To tot_num_event
            gridfiles(idx) = par_file & "_" & m_events(idx - 1) & "_capture.asc"
        Next idx

        m_event_type = event_type.Capturezones
        'Using the stored event data, select specific events for the analysis:
        If Not event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) Then
            busy = False
            TSPBar1.Visible = False
            Exit Sub
        End If

        ReDim gridfreq(1, 1, 1)  'need to have some initial dimension so it can be passed into writeasciiasc sub
        ReDim gridmap(1, 1, 1) 'need to have some initial dimension so it can be passed into readascgrd before being redimension

        If m_event_type = event_type.Importcbf Then
            ' The imported-capture branch sizes both grids from icx and icy with a single layer.
            ReDim gridfreq(icx - 1, icy - 1, 0) ' now ready to redimension
            ReDim gridmap(icx - 1, icy - 1, 0)
            idx = 0
            For Fname = 0 To mEvOpt.DGV_grdfiles.Rows.Count - 1  'READ ALL ACTIVE ASC GRID DATA
                ' Only rows whose first cell reads "True" are counted; the row index Fname is also
                ' the third index into icapdata.
                If mEvOpt.DGV_grdfiles.Rows(Fname).Cells(0).Value = "True" Then
                    datetmp = mEvOpt.DGV_grdfiles.Rows(Fname).Cells(1).Value
                    Try
                        For iy = 0 To icy - 1
                            For ix = 0 To icx - 1
                                ' A cell adds one to the count for an event when its value is
                                ' above 10.
                                If icapdata(ix, iy, Fname) > 10 Then gridfreq(ix, iy, 0) = gridfreq(ix, iy, 0) + 1
                            Next ix
                        Next iy
                        Call Application.DoEvents()
                    Catch ex
                        Call do_stsbrtxt(ex.Message)
                        MsgBox(ex.Message)
                    End Try
                End If
            Next
            ' Here ix runs over rows and iy over columns, but gridfreq is still indexed as
            ' (column, row). Dividing by num_selected_events turns counts into fractions: a cell
            ' captured in 3 of 4 events becomes 0.75.
            For ix = 0 To icy - 1
                For iy = 0 To icx - 1
                    gridfreq(iy, ix, 0) = gridfreq(iy, ix, 0) / num_selected_events
                Next iy
            Next ix

        Else
            ' Grid size, origin and cell size come from the first event file's header, and every
            ' event grid read below is taken to have that size.
            tempfile = gridfiles(1) 'We just need the file header to get the array size
            If File.Exists(tempfile) Then
                FileOpen(1, tempfile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                Try
                ' Each of the five header lines goes through wordparse twice; only the second
                ' result is kept, as ncols, nrows, x origin, y origin and cell size in turn.
                line = LineInput(1)
                temp_file = mTools.wordparse(line, 0)

                NCXGRID1 = mTools.wordparse(line, 0)
                line = LineInput(1)
                temp_file = mTools.wordparse(line, 0)
                NCYGRID1 = mTools.wordparse(line, 0)
                line = LineInput(1)
                temp_file = mTools.wordparse(line, 0)
                rxmn = mTools.wordparse(line, 0)
                line = LineInput(1)
                temp_file = mTools.wordparse(line, 0)
                rymn = mTools.wordparse(line, 0)
                line = LineInput(1)
                temp_file = mTools.wordparse(line, 0)
                dr = mTools.wordparse(line, 0)
                Finally
                    FileClose(1)
                End Try

                ReDim gridfreq(NCXGRID1 - 1, NCYGRID1 - 1, 0) ' now ready to redimension
                ReDim gridmap(NCXGRID1 - 1, NCYGRID1 - 1, 0)

            Else
                MsgBox("File '" & tempfile & "' doesn't exist", MsgBoxStyle.Critical)
                busy = False
                TSPBar1.Visible = False
                Exit Sub
            End If

            'return the event files
            For idx = 1 To num_selected_events
                data_file = gridfiles(idx)
                If File.Exists(data_file) Then
                    ' The sizes are reset from the header before each read, so every event file is
                    ' read with the first file's dimensions.
                    NCXGRID = NCXGRID1
                    NCYGRID = NCYGRID1
                    ' msg is a space-padded buffer passed with its length; the reader reports
                    ' success by leaving it equal to this exact padded "OK" text.
                    msg = "OK                                                                                            "
                    ' Passing gridmap(0, 0, 0) hands over the first element, so the reader fills
                    ' the array starting from there.
                    UTL_READASCIIGRD(STHTOP, NCXGRID, NCYGRID, gridmap(0, 0, 0), gxmn, gymn, GRID, XUNDEF, _
                                  msg, data_file, Len(msg), Len(data_file))
                    If msg <> "OK                                                                                            " Then
                        MsgBox(Trim(msg))
                        busy = False
                        TSPBar1.Visible = False
                        Exit Sub
                    End If

                    Try
                        For iy = 0 To NCYGRID1 - 1
                            For ix = 0 To NCXGRID1 - 1
                                ' The row index is reversed while counting: with NCYGRID1 = 100,
                                ' row 0 of gridmap adds to row 99 of gridfreq.
                                If gridmap(ix, iy, 0) > 10 Then gridfreq(ix, NCYGRID1 - iy - 1, 0) = gridfreq(ix, NCYGRID1 - iy - 1, 0) + 1
                            Next ix
                        Next iy
                        Call Application.DoEvents()
                    Catch ex
                        Call do_stsbrtxt(ex.Message)
                        MsgBox(ex.Message)
                    End Try
                Else
                    MsgBox("File '" & data_file & "' doesn't exist", MsgBoxStyle.Critical)
                    busy = False
                    TSPBar1.Visible = False
                    Exit Sub
                End If
            Next idx
            ' Same normalisation as the imported branch: counts become the fraction of selected
            ' events in which each cell was captured.
            For ix = 0 To NCYGRID1 - 1
                For iy = 0 To NCXGRID1 - 1
                    gridfreq(iy, ix, 0) = gridfreq(iy, ix, 0) / num_selected_events
                Next iy
            Next ix

        End If
        output_file = defaultpath & par_file & "_frequency.asc"
        Filter = "ASCII grid (*.asc)|*.asc"
        If Not filehandle(output_file, Filter, "Select the output File") = True Then
            er = 1
            busy = False
            TSPBar1.Visible = False
            do_stsbrtxt("Generating Frequency Map Canceled")
            Exit Sub
        End If


        ' Imported grids are written with icx by icy cells, origin icxmin/icymin and icdx(0) as
        ' both cell sizes; file-based grids use the header's size, origin and dr.
        If m_event_type = event_type.Importcbf Then
            msg = "OK                                                                                            "
            UTL_writeASCIIASC(0.0, icx, icy, 1, gridfreq(0, 0, 0), icxmin, icymin, icdx(0), icdx(0), 1, msg, output_file, Len(msg), Len(output_file))
            If msg <> "OK                                                                                            " Then
                MsgBox(Trim(msg))
                Exit Sub
            End If

        Else
            msg = "OK                                                                                            "
            UTL_writeASCIIASC(0.0, NCXGRID1, NCYGRID1, 1, gridfreq(0, 0, 0), rxmn, rymn, dr, dr, 1, msg, output_file, Len(msg), Len(output_file))
            If msg <> "OK                                                                                            " Then
                MsgBox(Trim(msg))
                Exit Sub
            End If
        End If
        ' The finished grid is added to the map and grouped with the parameter file before the
        ' progress display is reset and busy is cleared.
        AddMap(output_file)
        Call do_groups(output_file, parfile)
        Call do_stsbrtxt("Done")
        Call Application.DoEvents()
        TSPBar1.Visible = False
        ReportProgress("", 0, "")
        busy = False

    End Sub

End Class
