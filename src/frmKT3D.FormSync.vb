' Copies run parameters between the form's controls and the class-level fields, in both
' directions. update_par parses the controls into the fields, and refresh_form writes the fields
' back to the controls. Derived file names are built from the base name of xparfile plus a fixed
' suffix. Before refresh_form restores the five column pickers, fill_combos rebuilds their item
' lists from colnames and marray, because setting a SelectedIndex needs the items to exist.
' Conversion or range errors are not caught, apart from the column-picker block, so they reach the
' caller.
Imports System.IO
Imports System.Math
Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

     ''' <summary>
     ''' Output names keep only the base name of xparfile, with no directory or extension, so
     ''' "C:\runs\site.par" gives "site_WD.txt", "site.out" and "site.in". Each CSng, CDbl, CLng or
     ''' CInt throws on text it cannot parse, and nothing here catches it. Fields assigned before
     ''' the failing box keep their new values, and later fields keep their old ones.
     ''' </summary>
     Public Sub update_par()
        q2dfile = IO.Path.GetFileNameWithoutExtension(xparfile) & "_WD.txt"
        q3dfile = q3dfile_box.Text
        ls2dfile = IO.Path.GetFileNameWithoutExtension(xparfile) & "_LD.txt"
        p2dfile = IO.Path.GetFileNameWithoutExtension(xparfile) & "_PD.txt"
        IRRpfile = IO.Path.GetFileNameWithoutExtension(xparfile) & "_IRP.txt"

        startlocfl = startlocfl_box.Text
        outfl = IO.Path.GetFileNameWithoutExtension(xparfile) & ".out"
        datafl = IO.Path.GetFileNameWithoutExtension(xparfile) & ".in"
        ixl = cb_ixl.SelectedIndex
        iyl = cb_iyl.SelectedIndex
        izl = cb_wname.SelectedIndex
        ivrl = cb_ivrl.SelectedIndex
        iextv = cb_iextv.SelectedIndex
        idbg = dbg_lvl_comb.SelectedIndex
        dbgfl = dbgfl_box.Text
        koption = cb_koption.SelectedIndex
        tmin = CSng(tmin_box.Text)
        tmax = CSng(tmax_box.Text)
        jackfl = jackfl_box.Text
        ixlj = CLng(ixlj_box.Text)
        iylj = CLng(iylj_box.Text)
        izlj = CLng(izlj_box.Text)
        ivrlj = CLng(ivrlj_box.Text)
        iextvj = CLng(iextvj_box.Text)
        nx = CInt(nx_box.Text)
        ny = CInt(ny_box.Text)
        nz = CInt(nz_box.Text)
        xmn = CDbl(tb_xmn.Text)
        ymn = CDbl(tb_ymn.Text)
        zmn = CDbl(zmn_box.Text)
        xmx = CDbl(tb_xmx.Text)
        ymx = CDbl(tb_ymx.Text)
        zmx = CDbl(zmx_box.Text)
        xsiz = CDbl(tb_xsiz.Text)
        ysiz = CDbl(tb_ysiz.Text)
        zsiz = CDbl(zsiz_box.Text)
        nxdis = CLng(nxdis_box.Text)
        nydis = CLng(nydis_box.Text)
        nzdis = CLng(nzdis_box.Text)
        noct = CLng(noct_box.Text)
        ndmin = CLng(ndmin_box.Text)
        ndmax = CLng(ndmax_box.Text)
        radius = CSng(radius_box.Text)
        radius1 = CSng(radius1_box.Text)
        radius2 = CSng(radius2_box.Text)
        sang1 = CSng(sang1_box.Text)
        sang2 = CSng(sang2_box.Text)
        sang3 = CSng(sang3_box.Text)
        nst = CLng(nst_box.Text)
        it(1) = CSng(it_box.Text)
        ' The combo index is zero-based and the stored type is one-based, so index 0 becomes type
        ' 1. refresh_form subtracts 1 to undo this.
        it(1) = it_combo.SelectedIndex + 1
        cc(1) = CSng(tb_cc.Text)
        ang1(1) = CSng(tb_ang1.Text)
        ang2(1) = CSng(tb_ang2.Text)
        ang3(1) = CSng(tb_ang3.Text)
        aa(1) = CSng(tb_aa.Text)
        aa1(1) = CSng(tb_aa1.Text)
        aa2(1) = CSng(tb_aa2.Text)
        c0 = CSng(tb_c0.Text)
        ktype = cb_ktype.SelectedIndex
        itrend = cb_itrend.SelectedIndex
        skmean = CDbl(skmean_box.Text)
        extfl = extfl_box.Text
        iextve = CLng(iextve_Box.Text)
        idrif1 = CLng(idrif1_box.Text)
        idrif2 = CLng(idrif2_box.Text)
        idrif3 = CLng(idrif3_box.Text)
        idrif4 = CLng(idrif4_box.Text)
        idrif5 = CLng(idrif5_box.Text)
        idrif6 = CLng(idrif6_box.Text)
        idrif7 = CLng(idrif7_box.Text)
        idrif8 = CLng(idrif8_box.Text)
        idrif9 = CLng(idrif9_box.Text)
        idrif10 = CLng(idrif10_box.Text)
        idrif11 = CLng(idrif11_box.Text)
        idrif12 = CLng(idrif12_box.Text)
        idrif13 = CLng(idrif13_box.Text)
        ' The 13 list items, indices 0 to 12, map to idrif rows 1 to 13 in column 1, so
        ' ListViewDrift needs at least 13 items.
        For i = 0 To 12
            If ListViewDrift.Items(i).Checked = True Then
                idrif(i + 1, 1) = 1
            Else
                idrif(i + 1, 1) = 0
            End If
        Next
        ' Index 0 gives -1, and any other index, including no selection, gives 1.
        If track_type.SelectedIndex = 0 Then
            iback = -1
        Else : iback = 1
        End If
        nptp = CInt(nptp_box.Text)
        stepsize = CSng(stepsize_box.Text)
        cond = CSng(transmis_box.Text)
        porosity = CSng(porosity_box.Text)
        courant = CSng(tb_courant.Text)
        SinkS = CSng(tb_SinkS.Text)
        maxtime = CSng(tb_maxtime.Text)

        ' Indices 0, 1 and 2 all give -1, and index 3 gives 0. Any other index, such as -1 when
        ' nothing is selected, leaves nparticles as it was. tb_nparticles is not read here.
        If cb_partloc_type.SelectedIndex = 0 Or cb_partloc_type.SelectedIndex = 2 Then
            ' total random or random each cell must be > 0
            nparticles = -1
        ElseIf cb_partloc_type.SelectedIndex = 3 Then
            ' radial
            nparticles = 0
        ElseIf cb_partloc_type.SelectedIndex = 1 Then
            nparticles = -1
        End If

        xprad = CSng(tb_xprad.Text)
        nrads = CLng(tb_nrads.Text)
        nout = CLng(nout_box.Text)
        ' These five take the box text without an explicit conversion, so they depend on VB's
        ' implicit conversion to each field's declared type.
        roerr = (Roerr_box.Text)
        tiny = (Tiny_box.Text)
        safety = (Safety_box.Text)
        eps = (eps_box.Text)
        vsmall = (vsmall_box.Text)
        alpl = CSng(tb_alpl.Text)
        alpt = CSng(tb_alpt.Text)
        PorZ = CInt(tb_porz.Text)
        lX1_s = CDbl(tb_lX1_S.Text)
        lX1_e = CDbl(tb_lX1_e.Text)
        lY1_s = CDbl(tb_lY1_S.Text)
        lY1_e = CDbl(tb_lY1_E.Text)
        bundLine1 = CB_boundary1.SelectedIndex
        bundLine2 = CB_boundary2.SelectedIndex
        transm = CDbl(tb_trans.Text)
        storage = CDbl(tb_storage.Text)
        pumptime = CDbl(tb_Time.Text)
        lX2_s = CDbl(tb_lX2_S.Text)
        lX2_e = CDbl(tb_lX2_E.Text)
        lY2_s = CDbl(tb_lY2_S.Text)
        lY2_e = CDbl(tb_lY2_E.Text)
    End Sub
    ''' <summary>
    ''' fname is overwritten only when the dialog returns OK, so a cancel leaves the caller's name
    ''' unchanged. The result is True or False, returned as Object because no return type is
    ''' declared.
    ''' </summary>
    Public Function savefile(ByRef title As String, ByRef filter As String, ByRef fname As String)
        savedlg.Title = title
        savedlg.Filter = filter
        savedlg.FileName = fname
        If savedlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            fname = savedlg.FileName
            savefile = True
        Else
            savefile = False
        End If
    End Function
    ''' <summary>
    ''' Most fields are assigned straight to Text or SelectedIndex through VB's implicit conversion.
    ''' A SelectedIndex outside a combo's item range throws, except inside the Try block below.
    ''' </summary>
    Public Sub refresh_form()
        outfl_box.Text = outfl
        datafl_box.Text = datafl
        lbl_kt3d.Text = "KT3D_H2O -" + IO.Path.GetFileNameWithoutExtension(xparfile)

        If Not stochastic Then
            Label33.Text = "Extern. Drift Var."
        Else
            Label33.Text = "Event"
        End If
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
        ' The x and y maxima are recomputed from origin, cell size and count instead of using xmx
        ' and ymx. For example, xmn 0, xsiz 10 and nx 5 give 40. z uses nz rather than nz - 1, so
        ' zmn 0, zsiz 2 and nz 5 give 10.
        tb_xmx.Text = xmn + xsiz * (nx - 1)
        tb_ymx.Text = ymn + ysiz * (ny - 1)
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
        it_box.Text = it(1)
        it_combo.SelectedIndex = it(1) - 1
        tb_cc.Text = cc(1)
        tb_ang1.Text = ang1(1)
        tb_ang2.Text = ang2(1)
        tb_ang3.Text = ang3(1)
        tb_aa.Text = aa(1)
        tb_aa1.Text = aa1(1)
        tb_aa2.Text = aa2(1)
        ' Shows the ratio aa(1)/aa1(1), so aa 100 and aa1 50 give 2. A zero aa1 gives an infinite
        ' or NaN Single, which CDec cannot convert. A ratio outside the control's Minimum/Maximum
        ' also throws.
        nUD_HA.Value = CDec(aa(1) / aa1(1))
        tb_c0.Text = c0
        extfl_box.Text = extfl
        cb_ktype.SelectedIndex = ktype
        cb_itrend.SelectedIndex = itrend
        skmean_box.Text = skmean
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
        idrif13_box.Text = idrif13
        ' This reverses update_par's loop, and any positive flag counts as checked.
        For i = 0 To 12
            If idrif(i + 1, 1) > 0 Then
                ListViewDrift.Items(i).Checked = True
            Else
                ListViewDrift.Items(i).Checked = False
            End If
        Next

        ' This writes the numeric iback, while update_par reads direction from track_type, so
        ' track_type is not set from iback here.
        iback_box.Text = iback
        nptp_box.Text = nptp
        stepsize_box.Text = stepsize
        transmis_box.Text = cond
        porosity_box.Text = porosity

        tb_nparticles.Text = nparticles
        ' no edit
        If nparticles > 0 Then
            cb_partloc_type.Enabled = True
        End If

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

        tb_porz.Text = PorZ
        tb_alpt.Text = alpt
        tb_alpl.Text = alpl

        ' The particle-track output name is derived on each refresh and is not stored in a field.
        ptrack_out_box.Text = IO.Path.GetFileNameWithoutExtension(xparfile) & "_PT.out"

        q2dfile_box.Text = q2dfile
        ls2dfile_box.Text = ls2dfile
        p2dfile_box.Text = p2dfile
        ' This must run before the SelectedIndex assignments below, because it clears and refills
        ' the five pickers' items.
        fill_combos()
        ' The first failure here ends the block silently. Column pickers after it stay unselected;
        ' units, notes and the boundary-line fields are still refreshed.
        Try
            cb_ixl.SelectedIndex = ixl
            cb_iyl.SelectedIndex = iyl
            cb_wname.SelectedIndex = izl
            cb_ivrl.SelectedIndex = ivrl
            cb_iextv.SelectedIndex = iextv
        Catch ex As Exception

        End Try
            ' The rate label joins the two unit strings, so "L" and "s" give "L/s".
            tb_pru.Text = volunit + "/" + timeunit
            cb_lu.Text = linunit
            cb_tu.Text = timeunit
            cb_vu.Text = volunit

            RTB_Notes.Text = m_notes
            tb_project.Text = prjName

            tb_lX1_S.Text = lX1_s
            tb_lX1_e.Text = lX1_e
            tb_lY1_S.Text = lY1_s
            tb_lY1_E.Text = lY1_e
            ' These sit outside the Try block, so an out-of-range index throws and skips the
            ' remaining boundary fields.
            CB_boundary1.SelectedIndex = bundLine1
            CB_boundary2.SelectedIndex = bundLine2
            tb_trans.Text = transm
            tb_storage.Text = storage
            tb_Time.Text = pumptime
            tb_lX2_S.Text = lX2_s
            tb_lX2_E.Text = lX2_e
            tb_lY2_S.Text = lY2_s
            tb_lY2_E.Text = lY2_e

    End Sub
    ''' <summary>
    ''' All five pickers get the same list, so an item's index equals its column number, which
    ''' update_par stores directly. Item 0 is always colnames(0).
    ''' </summary>
    Sub fill_combos()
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
        ' With data loaded, the columns run from 1 to the upper bound of marray's first dimension.
        ' colnames must hold at least that many entries.
        If Not marray Is Nothing Then
            For i = 1 To marray.GetUpperBound(0)
                If header_exists = False Then
                    cb_ixl.Items.Add(colnames(i))
                    cb_iyl.Items.Add(colnames(i))
                    cb_wname.Items.Add(colnames(i))
                    cb_ivrl.Items.Add(colnames(i))
                    cb_iextv.Items.Add(colnames(i))
                Else
                    ' With a header, the label adds marray(i, 0) in parentheses, so colnames(1)
                    ' "X" and marray(1, 0) "East" give "X (East)".
                    cb_ixl.Items.Add(colnames(i) & " (" & marray(i, 0) & ")")
                    cb_iyl.Items.Add(colnames(i) & " (" & marray(i, 0) & ")")
                    cb_wname.Items.Add(colnames(i) & " (" & marray(i, 0) & ")")
                    cb_ivrl.Items.Add(colnames(i) & " (" & marray(i, 0) & ")")
                    cb_iextv.Items.Add(colnames(i) & " (" & marray(i, 0) & ")")
                End If
            Next
        Else
            ' Without data, the pickers offer colnames(0) to colnames(4), five items in all.
            For i = 1 To 4
                cb_ixl.Items.Add(colnames(i))
                cb_iyl.Items.Add(colnames(i))
                cb_wname.Items.Add(colnames(i))
                cb_ivrl.Items.Add(colnames(i))
                cb_iextv.Items.Add(colnames(i))
            Next
        End If
    End Sub
End Class
