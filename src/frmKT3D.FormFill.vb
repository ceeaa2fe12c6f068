' Fills the KT3D form's controls from shared parameter variables, loads a two-dimensional array
' into one of two data grids, builds the checkbox list of drift terms and writes grid results to a
' file the user picks. WriteKT3DData branches on the chosen extension and passes the grid geometry
' and the first element of catin to writer routines, then reads their status back from the
' fixed-width msg string. fill_form copies each variable into its text box or combo box and calls
' drift_select, which labels the rows of idrif and checks the active ones. popul_dgv_n_header
' chooses its target grid from the selected tab and shows progress while it adds rows.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Partial Public Class frmKT3D
	Inherits System.Windows.Forms.Form

#Region "Menu Bar"

#Region "File Menu"


    ''' <summary>
    ''' Asks for an output path and acts on its extension; ".kbf" and ".cbf" store the path in
    ''' kbfile or cbfile before calling the matching save routine, and any other extension returns
    ''' without writing. Cancelling the dialog exits before any state changes.
    ''' </summary>
    Sub WriteKT3DData()

        Dim saveFD As New SaveFileDialog
        saveFD.FileName = System.IO.Path.GetFileNameWithoutExtension(parfile)
        saveFD.Title = "Select Output File"
        saveFD.Filter = "EVS ASCII File (*.eff)|*.eff|Surfer Ascii (*.grd)|*.grd|Modflow Binary (*.hds)|*.hds| Tiff Binary (*.tif)|*.tif"
        ' This second assignment replaces the first filter, so the dialog offers the kriging
        ' binary, capture binary and Surfer grid types.
        saveFD.Filter = "KT3D_H20 Kriging Binary File (*.kbf)|*.kbf|KT3D_H20 Capture Binary File (*.cbf)|*.cbf|e Surfer Ascii (*.grd)|*.grd"
        saveFD.CheckPathExists = True
        If saveFD.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        Dim cfile As String = saveFD.FileName

        If System.IO.Path.GetExtension(cfile) = ".eff" Then
            msg = "OK                                                                "
            If msg <> "OK                                                                " Then
                MsgBox(Trim(msg))
                Exit Sub
            End If

        ElseIf System.IO.Path.GetExtension(cfile) = ".hds" Then
            msg = "OK                                                                "
            If msg <> "OK                                                                " Then
                MsgBox(Trim(msg))
                Exit Sub
            End If


        ElseIf System.IO.Path.GetExtension(cfile) = ".tif" Then
            ' msg is preset to "OK" padded with spaces to a fixed width, and its length goes to
            ' the writer through Len(msg); any other content on return is shown trimmed and ends
            ' the routine.
            msg = "OK                                                                "
            ' The grid is passed as its first element catin(0, 0, 0) together with nx, ny, nz,
            ' cell sizes and origin, and the two string lengths come last.
            UTL_writeTIFF_B(msg, cfile, nx, ny, nz, xsiz, ysiz, zsiz, xmn, ymn, zmin, catin(0, 0, 0), 1, Len(msg), Len(cfile))
            If msg <> "OK                                                                " Then
                MsgBox(Trim(msg))
                Exit Sub
            End If


        ElseIf System.IO.Path.GetExtension(cfile) = ".grd" Then
            msg = "OK                                                                "
            ' Uses the same status check as the TIFF branch; this call takes x and y origin and
            ' spacing but no z spacing.
            UTL_WRITESRFGRD(msg, cfile, nx, ny, nz, catin(0, 0, 0), xmn, ymn, xsiz, ysiz, 1, Len(msg), Len(cfile))
            If msg <> "OK                                                                " Then
                MsgBox(Trim(msg))
                Exit Sub
            End If

        ElseIf System.IO.Path.GetExtension(cfile) = ".kbf" Then
            kbfile = cfile
            DoSave_kbf(kbfile)
            Exit Sub
        ElseIf System.IO.Path.GetExtension(cfile) = ".cbf" Then
            cbfile = cfile
            DoSave_cbf(cbfile)
            Exit Sub
        Else
            Exit Sub

        End If

    End Sub

#End Region

#End Region
#Region "Reset Windows"
    ''' <summary>
    ''' The array's first dimension is read as columns and its second as rows, both starting at 0.
    ''' Tab index 4 sends the rows to DGV_excel_PT and any other tab sends them to DGV_excel.
    ''' Passing Nothing blanks the headers from column 1 onward and removes every row.
    ''' </summary>
    Public Sub popul_dgv_n_header(ByVal array As Object)

        Dim ncolumns As Integer
        Dim nrows As Integer
        If array IsNot Nothing Then
            ' GetUpperBound returns the last index, so an array dimensioned (3, 9) gives ncolumns
            ' 3 and nrows 9, which means 4 columns and 10 rows.
            ncolumns = array.GetUpperBound(0) ' Columns are 1st dimension in array
            nrows = array.GetUpperBound(1) ' Rows are second dimension in array
        End If
        Dim grid_view_head As DataGridView

        If PM_Tabs.SelectedIndex = 4 Then
            grid_view_head = DGV_excel_PT
        Else
            grid_view_head = DGV_excel
        End If

        If array Is Nothing Then
            For i = 1 To grid_view_head.Columns.Count - 1
                grid_view_head.Columns(i).HeaderText = ""
            Next i
            grid_view_head.Rows.Clear()
            Exit Sub

        Else

            grid_view_head.Rows.Clear()
            ' ncolumns + 1 matches the zero-based first dimension, which is 4 columns in that
            ' example; only columns 1 to ncolumns get a header from colnames.
            grid_view_head.ColumnCount = ncolumns + 1
            ReDim mrow(ncolumns + 1)

            For i = 1 To ncolumns
                grid_view_head.Columns(i).HeaderText = colnames(i)
                grid_view_head.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                grid_view_head.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next i

            Try
                ' ndmin and ndmax are both set to the number of data rows, which is 10 in that
                ' example.
                ndmin = nrows + 1
                ndmax = nrows + 1

                TSPBar1.Visible = True
                ' DoEvents lets the progress bar paint before the loop holds the UI thread.
                Application.DoEvents()

                For j = 0 To nrows
                    For i = 0 To ncolumns
                        mrow(i) = array(i, j)
                    Next i

                    ' This guard avoids dividing by zero for a single-row array. Otherwise
                    ' progress runs from 0 to 100, so row 3 of nrows 9 reports about 33.
                    If nrows > 0 Then
                        ReportProgress("", (j / nrows) * 100, "")
                    End If
                    grid_view_head.Rows.Add(mrow)

                Next j
            Catch ex As Exception
                MsgBox(ex.Message)

            End Try

        End If
        ' Reached after the loop finishes or after its error is shown; the Nothing path returns
        ' earlier.
        TSPBar1.Visible = False

    End Sub

    ''' <summary>
    ''' For the variogram structure, only element 1 of each array is displayed. The outer Try means
    ''' a failing assignment skips the rest of its block and shows the message, while the
    ''' assignments after End Try still run.
    ''' </summary>
    Public Sub fill_form()

Try
    nst_box.Text = CStr(nst)

    it_box.Text = CStr(it(1))
    ' it values start at 1, so they are shifted down by one to give the zero-based combo index.
    it_combo.SelectedIndex = it(1) - 1
    tb_cc.Text = CStr(cc(1))
    tb_ang1.Text = CStr(ang1(1))
    tb_ang2.Text = CStr(ang2(1))
    tb_ang3.Text = CStr(ang3(1))
    tb_aa.Text = CStr(aa(1))
    tb_aa1.Text = CStr(aa1(1))
    tb_aa2.Text = CStr(aa2(1))
    tb_c0.Text = CStr(c0)

    nx_box.Text = CStr(nx)
    ny_box.Text = CStr(ny)
    nz_box.Text = CStr(nz)
    tb_xmn.Text = CStr(xmn)
    tb_ymn.Text = CStr(ymn)
    zmn_box.Text = CStr(zmn)
    tb_xsiz.Text = CStr(xsiz)
    tb_ysiz.Text = CStr(ysiz)
    zsiz_box.Text = CStr(zsiz)

    ' The maximum is the centre of the last cell: xmn 0, xsiz 10 and nx 5 give 40.
    tb_xmx.Text = CStr(xmn + xsiz * (nx - 1))
    tb_ymx.Text = CStr(ymn + ysiz * (ny - 1))
    zmx_box.Text = CStr(zmn + zsiz * nz)

    nxdis_box.Text = CStr(nxdis)
    nydis_box.Text = CStr(nydis)
    nzdis_box.Text = CStr(nzdis)
    noct_box.Text = CStr(noct)
    ndmin_box.Text = CStr(ndmin)
    ndmax_box.Text = CStr(ndmax)
    radius_box.Text = CStr(radius)
    radius1_box.Text = CStr(radius1)
    radius2_box.Text = CStr(radius2)
    sang1_box.Text = CStr(sang1)
    sang2_box.Text = CStr(sang2)
    sang3_box.Text = CStr(sang3)
    outfl_box.Text = outfl
    datafl_box.Text = datafl
    'check global variable capabilities to get vales
    Try
        cb_ixl.SelectedIndex = ixl
        cb_iyl.SelectedIndex = iyl
        cb_wname.SelectedIndex = izl
        cb_ivrl.SelectedIndex = ivrl
        cb_iextv.SelectedIndex = iextv

    Catch ex As Exception

    End Try
    idbg_box.Text = CStr(idbg)
    dbgfl_box.Text = dbgfl
    dbg_lvl_comb.SelectedIndex = idbg

    cb_koption.SelectedIndex = koption
    koption_box.Text = CStr(koption)
    tmin_box.Text = CStr(tmin)
    tmax_box.Text = CStr(tmax)
    jackfl_box.Text = jackfl
    ixlj_box.Text = CStr(ixlj)
    iylj_box.Text = CStr(iylj)
    izlj_box.Text = CStr(izlj)
    ivrlj_box.Text = CStr(ivrlj)
    iextvj_box.Text = CStr(iextvj)
    extfl_box.Text = extfl

    cb_ktype.SelectedIndex = ktype
    cb_itrend.SelectedIndex = itrend
    skmean_box.Text = CStr(skmean)
    extfl_box.Text = extfl
    iextve_Box.Text = CStr(iextve)

    idrif1_box.Text = CStr(idrif1)
    idrif2_box.Text = CStr(idrif2)
    idrif3_box.Text = CStr(idrif3)
    idrif4_box.Text = CStr(idrif4)
    idrif5_box.Text = CStr(idrif5)
    idrif6_box.Text = CStr(idrif6)
    idrif7_box.Text = CStr(idrif7)
    idrif8_box.Text = CStr(idrif8)
    idrif9_box.Text = CStr(idrif9)
    idrif10_box.Text = CStr(idrif10)
    idrif11_box.Text = CStr(idrif11)
    idrif12_box.Text = CStr(idrif12)
    drift_select(ndrift, idrif)

    ' A drift flag that is positive or -1 enables its file box, and -1 also ticks the checkbox.
    ' For example, 2 enables the box unticked and 0 disables it.
    If idrif10 > 0 Or idrif10 = -1 Then
        q2dfile_box.Enabled = True
    Else
        q2dfile_box.Enabled = False
    End If
    If idrif10 = -1 Then
        cb_q2d.Checked = True
    Else
        cb_q2d.Checked = False
    End If

    If idrif11 > 0 Or idrif11 = -1 Then
        ls2dfile_box.Enabled = True
    Else
        ls2dfile_box.Enabled = False
    End If
    If idrif11 = -1 Then
        cb_ls2d.Checked = True
    Else
        cb_ls2d.Checked = False
    End If

    If idrif12 > 0 Or idrif12 = -1 Then
        q3dfile_box.Enabled = True
    Else
        q3dfile_box.Enabled = False
    End If
    If idrif12 = -1 Then
        cb_q3d.Checked = True
    Else
        cb_q3d.Checked = False
    End If

    q2dfile_box.Text = q2dfile
    ls2dfile_box.Text = ls2dfile
    q3dfile_box.Text = q3dfile
    p2dfile_box.Text = p2dfile

    iback_box.Text = CStr(iback)
    ' The sign of iback picks the track type: a negative value selects index 0, while zero or
    ' positive selects 1. nparticles below follows the same rule.
    If iback < 0 Then
        track_type.SelectedIndex = 0
    Else
        track_type.SelectedIndex = 1
    End If

    nptp_box.Text = CStr(nptp)
    stepsize_box.Text = CStr(stepsize)
    transmis_box.Text = CStr(cond)
    porosity_box.Text = CStr(porosity)
    If nparticles < 0 Then
        cb_partloc_type.SelectedIndex = 0
    Else
        cb_partloc_type.SelectedIndex = 1
    End If
    tb_nparticles.Text = CStr(nparticles)
    tb_xprad.Text = CStr(xprad)
    tb_nrads.Text = CStr(nrads)
    nout_box.Text = CStr(nout)
    tb_maxtime.Text = CStr(maxtime)
    tb_courant.Text = CStr(courant)
    tb_SinkS.Text = CStr(SinkS)

    Roerr_box.Text = CStr(roerr)
    Tiny_box.Text = CStr(tiny)
    Safety_box.Text = CStr(safety)
    eps_box.Text = CStr(eps)
    vsmall_box.Text = CStr(vsmall)


Catch ex As Exception
  MsgBox(ex.Message)
End Try

' The output name is built from the parameter file's base name, so "site.par" gives "site_PT.out".
ptrack_out_box.Text = System.IO.Path.GetFileNameWithoutExtension(parfile) & "_PT.out"
' These assignments sit outside the Try, so an exception here is not caught in this method.
tb_lX1_S.Text = CStr(lX1_s)

tb_lX1_e.Text = CStr(lX1_e)

tb_lY1_S.Text = CStr(lY1_s)
tb_lY1_E.Text = CStr(lY1_e)

CB_boundary1.SelectedIndex = bundLine1
CB_boundary2.SelectedIndex = bundLine2

tb_trans.Text = CStr(transm)
tb_storage.Text = (CStr(storage))

tb_Time.Text = (CStr(pumptime))


tb_lX2_S.Text = CStr(lX2_s)
tb_lX2_E.Text = CStr(lX2_e)
tb_lY2_S.Text = CStr(lY2_s)
tb_lY2_E.Text = CStr(lY2_e)

    End Sub

    ''' <summary>
    ''' In idrif, column 1 holds each drift's flag, column 2 its label and column 3 a blank. Labels
    ''' are written for 13 rows whatever ndrift is, so idrif's first bound must reach 13.
    ''' </summary>
    Sub drift_select(ByRef ndrift As Object, ByRef idrif As Object)

        Dim t1 As ColumnHeader
        Dim k As Integer

        idrif(1, 2) = "Linear Drift in X"
        idrif(2, 2) = "Linear Drift in Y"
        idrif(3, 2) = "Linear Drift in Z"
        idrif(4, 2) = "Quadratic Drift in X"
        idrif(5, 2) = "Quadratic Drift in Y"
        idrif(6, 2) = "Quadratic Drift in Z"
        idrif(7, 2) = "Cross Quadratic Drift in XY"
        idrif(8, 2) = "Cross Quadratic Drift in XZ"
        idrif(9, 2) = "Cross Quadratic Drift in ZY"
        idrif(10, 2) = "2D Well Function - Q2D"
        idrif(11, 2) = "2D Line Sink -LS2D"
        idrif(12, 2) = "2D Circular Leaking Pond"
        idrif(13, 2) = "2D Irregular Leaking Pond"

        idrif(1, 3) = " "
        idrif(2, 3) = " "
        idrif(3, 3) = " "
        idrif(4, 3) = " "
        idrif(5, 3) = " "
        idrif(6, 3) = " "
        idrif(7, 3) = " "
        idrif(8, 3) = " "
        idrif(9, 3) = " "
        idrif(10, 3) = " "
        idrif(11, 3) = " "
        idrif(12, 3) = " "
        idrif(13, 3) = " "


        ListViewDrift.BeginUpdate()
        ' Clear removes both the items and the columns, so the single header added below ends up
        ' as the only column.
        ListViewDrift.Clear()
        ListViewDrift.View = View.Details
        ListViewDrift.MultiSelect = True
        ListViewDrift.HideSelection = False
        ListViewDrift.FullRowSelect = True
        ListViewDrift.GridLines = True
        ListViewDrift.HeaderStyle = ColumnHeaderStyle.Nonclickable
        ListViewDrift.Width = 176
        ListViewDrift.Height = 252
        ListViewDrift.CheckBoxes = True
        ListViewDrift.Scrollable = True

        t1 = New ColumnHeader

        With t1
            .Text = "      Drift Selection"
            .TextAlign = HorizontalAlignment.Left
            .Width = 169
        End With

        ListViewDrift.Columns.Add(t1)

        ' Items are added in order, so list item k - 1 shows drift k, and only the first ndrift
        ' labels appear.
        For i = 1 To ndrift
            ListViewDrift.Items.Add(idrif(i, 2))
        Next i

        For k = 1 To ndrift
            ' The same positive-or-minus-one rule that fill_form uses for the file boxes decides
            ' which items are ticked.
            If idrif(k, 1) > 0 Or idrif(k, 1) = -1 Then
                ListViewDrift.Items(k - 1).Checked = True
            End If
        Next k

        ListViewDrift.EndUpdate()

    End Sub

#End Region

End Class
