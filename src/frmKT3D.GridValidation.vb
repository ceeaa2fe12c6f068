' Keeps the grid, variogram and drift input controls of the form in step with one another and with
' the form's fields, and checks that typed values are valid. When the user edits an x or y extent,
' a cell count or a cell size, the handler recomputes the dependent box and stores the values in
' fields such as nx, xsiz, ny, ysiz, xmx, ymx and radius. The Focused checks let only the box
' being typed in drive an update, so text set by code does not start a loop back. The Validating
' handlers share ValidateNumeric and its variants, which set e.Cancel and an ErrorProvider
' message. Selections in the variogram and drift controls are copied into hidden code boxes such
' as it_box and idrif1_box to idrif13_box, drift data is loaded when first needed, and the helpers
' at the end scan or sort that data.
Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    Private Sub nx_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nx_box.TextChanged
        If (nx_box.Focused) Then
            Try
                ' A non-numeric entry makes CDbl throw, and the empty Catch then leaves nx and
                ' xsiz at their last good values. Setting Text to 600 runs this handler again
                ' while the box still has focus, so that inner call applies 600 before this one
                ' goes on.
                If CDbl(nx_box.Text) > 600 Then
                    MsgBox("Maximum nuber of columns is 600!", MsgBoxStyle.Information)
                    nx_box.Text = CStr(600)
                End If
                ' A count below 2 would make nx - 1 zero or negative in the spacing formula, so
                ' the stored values stay as they were until a usable count is typed.
                If CDbl(nx_box.Text) < 2 Then
                    Exit Sub
                End If
                ' Node spacing spans nx - 1 intervals. For example, xmn 0, xmx 100 and nx 11 give
                ' xsiz = 100 / 10 = 10.
                If IsNumeric(nx_box.Text) And CDbl(nx_box.Text) <> 0 Then tb_xsiz.Text = CStr((CDbl(tb_xmx.Text) - CDbl(tb_xmn.Text)) / (CDbl(nx_box.Text) - 1))
                nx = CInt(nx_box.Text)
                xsiz = CDbl(tb_xsiz.Text)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub xsiz_box_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_xsiz.Leave
        ' When focus leaves the box, any partly typed size is replaced by the spacing implied by
        ' the extent and count. A typed size that does not divide the extent evenly is therefore
        ' snapped back to the exact value.
        If IsNumeric(nx_box.Text) And CDbl(nx_box.Text) <> 0 Then tb_xsiz.Text = CStr((CDbl(tb_xmx.Text) - CDbl(tb_xmn.Text)) / (CDbl(nx_box.Text) - 1))
    End Sub

    Private Sub xsiz_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_xsiz.TextChanged
        If (tb_xsiz.Focused) Then
            Try
                If IsNumeric(tb_xsiz.Text) Then
                    ' This inverts the spacing formula. Extent 100 with size 10 gives nx = 11.
                    ' With size 30, 100 / 30 + 1 = 4.33, and CInt rounds that to 4. The size the
                    ' user typed is kept as xsiz, even though the rounded count may not match it
                    ' exactly.
                    nx = CInt((CDbl(tb_xmx.Text) - CDbl(tb_xmn.Text)) / CDbl(tb_xsiz.Text) + 1)
                    nx_box.Text = CStr(nx)
                    ' The search radius is 1.1 times the diagonal of the x/y extent. Extents of 30
                    ' and 40 give a diagonal of 50 and a radius of 55. Index 1 of aa and aa1 holds
                    ' the ranges of the first nested structure, as HScrollBar1_Scroll shows.
                    radius = CSng(1.1 * Math.Sqrt(Math.Pow(CDbl(tb_xmx.Text) - CDbl(tb_xmn.Text), 2) + Math.Pow(CDbl(tb_ymx.Text) - CDbl(tb_ymn.Text), 2)))
                    aa(1) = radius
                    aa1(1) = radius
                    xsiz = CDbl(tb_xsiz.Text)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub ysiz_box_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_ysiz.Leave
        ' This is the y counterpart of xsiz_box_Leave: it snaps the typed size back to (ymx - ymn)
        ' / (ny - 1).
        If IsNumeric(ny_box.Text) And CDbl(ny_box.Text) <> 0 Then tb_ysiz.Text = CStr((CDbl(tb_ymx.Text) - CDbl(tb_ymn.Text)) / (CDbl(ny_box.Text) - 1))
    End Sub
    Private Sub ysiz_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_ysiz.TextChanged
        If (tb_ysiz.Focused) Then

            Try
                If IsNumeric(tb_ysiz.Text) Then
                    ' Same inversion as for x. The rounded ny is written back to ny_box, whose own
                    ' handler is skipped because that box does not have focus.
                    ny = CInt((CDbl(tb_ymx.Text) - CDbl(tb_ymn.Text)) / CDbl(tb_ysiz.Text) + 1)
                    ny_box.Text = CStr(ny)
                    radius = CSng(1.1 * Math.Sqrt(Math.Pow(CDbl(tb_xmx.Text) - CDbl(tb_xmn.Text), 2) + Math.Pow(CDbl(tb_ymx.Text) - CDbl(tb_ymn.Text), 2)))
                    aa(1) = radius
                    aa1(1) = radius

                    ysiz = CDbl(tb_ysiz.Text)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub xmx_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_xmx.TextChanged
        If (tb_xmx.Focused) Then
            Try
                If IsNumeric(tb_xmx.Text) Then
                    ' Changing the upper x bound keeps the node count fixed and rescales the
                    ' spacing. This throws, and the handler skips the later assignments, when
                    ' nx_box is blank or holds 1.
                    tb_xsiz.Text = CStr((CDbl(tb_xmx.Text) - CDbl(tb_xmn.Text)) / (CDbl(nx_box.Text) - 1))
                End If
                radius = CSng(1.1 * Math.Sqrt(Math.Pow(CDbl(tb_xmx.Text) - CDbl(tb_xmn.Text), 2) + Math.Pow(CDbl(tb_ymx.Text) - CDbl(tb_ymn.Text), 2)))
                xmx = CDbl(tb_xmx.Text)
                xsiz = CDbl(tb_xsiz.Text)

            Catch ex As Exception

            End Try
        End If
        ' The mirror box is refreshed outside the focus check, so code that sets tb_xmx also
        ' updates it.
        tb_rxmx.Text = tb_xmx.Text

    End Sub
    Private Sub ny_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ny_box.TextChanged
        If (ny_box.Focused) Then
            Try
                ' Same limit and early exit as nx_box_TextChanged, applied to rows.
                If CDbl(ny_box.Text) > 600 Then
                    MsgBox("Maximum nuber of rows is 600!", MsgBoxStyle.Information)
                    ny_box.Text = CStr(600)
                End If
                If CDbl(ny_box.Text) < 2 Then
                    Exit Sub
                End If
                If IsNumeric(ny_box.Text) And CDbl(ny_box.Text) <> 0 Then tb_ysiz.Text = CStr((CDbl(tb_ymx.Text) - CDbl(tb_ymn.Text)) / (CDbl(ny_box.Text) - 1))
                ny = CInt(ny_box.Text)
                ysiz = CDbl(tb_ysiz.Text)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub ymx_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_ymx.TextChanged
        If (tb_ymx.Focused) Then
            Try
                If IsNumeric(tb_ymx.Text) Then
                    ' As for x, this keeps ny fixed and rescales ysiz from the new upper y bound.
                    tb_ysiz.Text = CStr((CDbl(tb_ymx.Text) - CDbl(tb_ymn.Text)) / (CDbl(ny_box.Text) - 1))
                End If
                radius = CSng(1.1 * Math.Sqrt(Math.Pow(CDbl(tb_xmx.Text) - CDbl(tb_xmn.Text), 2) + Math.Pow(CDbl(tb_ymx.Text) - CDbl(tb_ymn.Text), 2)))
                ymx = CDbl(tb_ymx.Text)
                ysiz = CDbl(tb_ysiz.Text)
            Catch ex As Exception
            End Try
        End If
        ' Mirrored whether or not the box had focus, as with tb_rxmx.
        tb_rymx.Text = tb_ymx.Text
    End Sub
    Private Sub nz_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nz_box.TextChanged
        Try
            ' For z the spacing divides by nz rather than nz - 1. For example, zmn 0, zmx 10 and
            ' nz 5 give zsiz 2. CBool is False for a zero count, which skips the division. There
            ' is no focus guard, so text set by code also triggers this.
            If IsNumeric(nz_box.Text) And CBool(nz_box.Text) Then zsiz_box.Text = CStr((CDbl(zmx_box.Text) - CDbl(zmn_box.Text)) / CDbl(nz_box.Text))
        Catch ex As Exception

        End Try
    End Sub
    Private Sub zmx_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles zmx_box.TextChanged
        Try
            ' The z boxes update each other in a chain. The chain stops once a recomputed text
            ' equals the current text, because TextChanged is raised only when the text differs.
            If IsNumeric(zmx_box.Text) Then zsiz_box.Text = CStr((CDbl(zmx_box.Text) - CDbl(zmn_box.Text)) / CDbl(nz_box.Text))
        Catch ex As Exception
        End Try
    End Sub
    Private Sub zsiz_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles zsiz_box.TextChanged
        Try
            ' Inverse of the z spacing: with zmn 0, zsiz 2 and nz 5, zmx becomes 10, which then
            ' re-raises zmx_box_TextChanged.
            If IsNumeric(zsiz_box.Text) Then zmx_box.Text = CStr(CDbl(zmn_box.Text) + CDbl(zsiz_box.Text) * CDbl(nz_box.Text))
        Catch ex As Exception
        End Try
    End Sub
    Private Sub koption_comb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_koption.SelectedIndexChanged
        ' The hidden box stores the zero-based option index. Only index 2 enables the JackGroup
        ' controls.
        koption_box.Text = CStr(cb_koption.SelectedIndex)

        If cb_koption.SelectedIndex = 2 Then JackGroup.Enabled = True Else JackGroup.Enabled = False
    End Sub
    ''' <summary>
    ''' An empty box passes. Any other text must be numeric, otherwise e.Cancel keeps the focus in
    ''' the box.
    ''' </summary>
    Private Sub values_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles zsiz_box.Validating, tb_ysiz.Validating, zmx_box.Validating, zmn_box.Validating, tb_xsiz.Validating, nz_box.Validating, tb_ymx.Validating, tb_ymn.Validating, tb_xmx.Validating, tb_xmn.Validating, iextvj_box.Validating, ivrlj_box.Validating, izlj_box.Validating, iylj_box.Validating, ixlj_box.Validating, tmax_box.Validating, tmin_box.Validating
        Dim q As TextBox
        q = sender
        ValidateNumeric(q, e.Cancel)
    End Sub
    Private Sub values5_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles nx_box.Validating, ny_box.Validating
        Dim q As TextBox
        q = sender

        ValidateNumeric(q, e.Cancel)
        ' This runs after ValidateNumeric and overwrites its cancel flag and error text.
        ' Non-numeric text, or any value of 1 or below, therefore shows the "greater" message.
        ValidateNumeric_min(q, e.Cancel)

    End Sub
    Private Sub values2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tb_courant.Validating, tb_maxtime.Validating, tb_SinkS.Validating, tb_porz.Validating, tb_alpt.Validating, tb_alpl.Validating, nout_box.Validating, tb_nrads.Validating, tb_xprad.Validating, vsmall_box.Validating, eps_box.Validating, Safety_box.Validating, Tiny_box.Validating, Roerr_box.Validating, tb_nparticles.Validating, stepsize_box.Validating, porosity_box.Validating, transmis_box.Validating, nptp_box.Validating
        Dim q As TextBox
        q = sender
        Dim msg3, title As String

        ValidateNumeric(q, e.Cancel)
        ' A conductivity value of zero or below means it is taken from a grid file, so the user is
        ' asked to pick one. condfile is then cut down to its file name alone.
        If q.Name = "transmis_box" Then
            If IsNumeric(q.Text) AndAlso q.Text <= 0 Then
                msg3 = "Select Coductivity ASCI File."
                title = "ESRI ASCII grid file (*.asc)|*.asc"

                openfile(msg3, title, condfile)
                condfile = System.IO.Path.GetFileName(condfile)
                If condfile = "" Then Exit Sub
            End If
        End If

    End Sub
    Private Sub values3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles zmx_box.Validating, tb_ymx.Validating, tb_xmx.Validating, sang3_box.Validating, ndmin_box.Validating, ndmax_box.Validating, radius2_box.Validating, radius1_box.Validating, sang1_box.Validating, radius_box.Validating, sang2_box.Validating, noct_box.Validating, nzdis_box.Validating, nxdis_box.Validating, nydis_box.Validating
        Dim q As TextBox
        q = sender
        ValidateNumeric(q, e.Cancel)
    End Sub
    Private Sub values4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles skmean_box.Validating, iextve_Box.Validating
        Dim q As TextBox
        q = sender
        ValidateNumeric(q, e.Cancel)
    End Sub
    ''' <summary>
    ''' nst_box is also handled by nst_box_Validating, which adds the limit on nested structures.
    ''' </summary>
    Private Sub ixl_box_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tb_aa1.Validating, nst_box.Validating, tb_aa.Validating
        Dim q As TextBox
        q = sender
        ValidateNumeric(q, e.Cancel)

    End Sub
    Private Sub nst_box_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles nst_box.Validating
        Dim q As TextBox
        q = sender
        ValidateNumeric(q, e.Cancel)
        ' This must follow ValidateNumeric. val_max sets cancel only for a numeric value other
        ' than 1, so for 1 or non-numeric text the flag ValidateNumeric produced is kept.
        val_max(q, e.Cancel)
    End Sub
    ''' <summary>
    ''' An empty box clears cancel. A numeric value other than 1 sets it and shows the one-structure
    ''' message. Otherwise the incoming flag is left as it was.
    ''' </summary>
    Private Sub val_max(ByVal text_box As System.Windows.Forms.TextBox, ByRef cancel_event As Boolean)
        If text_box.Text.Length = 0 Then
            cancel_event = False
        Else
            If IsNumeric(text_box.Text) AndAlso text_box.Text <> 1 Then

                cancel_event = True
            End If

        End If
        If cancel_event Then
            ErrorProvider1.SetError(text_box, "In this Version Max Number of Nested Structures is One")
        Else
            ErrorProvider1.SetError(text_box, "")

        End If
    End Sub
    Private Sub ValidateNumeric(ByVal text_box As System.Windows.Forms.TextBox, ByRef cancel_event As Boolean)
        If text_box.Text.Length = 0 Then
            cancel_event = False
        Else
            cancel_event = Not IsNumeric(text_box.Text)
        End If

        If cancel_event Then
            ErrorProvider1.SetError(text_box, "Entered value must be a number")
        Else
            ErrorProvider1.SetError(text_box, "")
        End If
    End Sub
    Private Sub ValidateNumeric_min(ByVal text_box As System.Windows.Forms.TextBox, ByRef cancel_event As Boolean)
        If text_box.Text.Length = 0 Then
            cancel_event = False
        Else
            ' The text is compared with 1 numerically through late binding, so 1.5 passes while 1,
            ' 0 or a negative value cancels.
            cancel_event = Not (IsNumeric(text_box.Text) AndAlso text_box.Text > 1)
        End If

        If cancel_event Then
            ErrorProvider1.SetError(text_box, "Entered value must greater then 1")
        Else
            ErrorProvider1.SetError(text_box, "")
        End If
    End Sub
    Private Sub it_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles it_combo.SelectedIndexChanged
        ' Index 3 is the power model, stored in it_box as type 4 because the box holds
        ' SelectedIndex + 1.
        If it_combo.SelectedIndex = 3 Then

            ' For simple kriging the combo is reset to the model stored in it_box. That reset
            ' raises this handler again with the old index, so the Else branch restores the labels
            ' and tb_aa.
            If cb_ktype.SelectedIndex = 0 Then
                MsgBox("Power variogram models are not allowed with simple kriging")
                ' update_par reads the combo, so it goes back to the model kept in it_box.
                it_combo.SelectedIndex = CInt(Val(it_box.Text)) - 1
                Exit Sub
            End If
            it_box.Text = CStr(it_combo.SelectedIndex + 1)
            ' For the power model, tb_aa holds the exponent instead of a range. A value above 2 is
            ' reset to 0 and focus is moved there for a new entry.
            If CDbl(tb_aa.Text) > 2 Then
                MsgBox("Enter value for Power must be >0 and < 2", MsgBoxStyle.Critical)
                tb_aa.Focus()
                tb_aa.Text = CStr(0)
            End If
            Label78.Text = "Power"
        Else
            it_box.Text = CStr(it_combo.SelectedIndex + 1)
            Label78.Text = "Max.Horizontal(Range(a_hmax))"
            ' When leaving the power model, the range shown in tb_aa is taken from tb_aa1.
            tb_aa.Text = tb_aa1.Text
        End If
    End Sub
    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' The scroll value picks a nested structure. Its entries in the per-structure arrays it,
        ' cc, ang1 to ang3, aa, aa1 and aa2 are then shown in the edit boxes.
        Nnst_box.Text = CStr(HScrollBar1.Value)
        it_box.Text = CStr(it(HScrollBar1.Value))
        tb_cc.Text = CStr(cc(HScrollBar1.Value))
        tb_ang1.Text = CStr(ang1(HScrollBar1.Value))
        tb_ang2.Text = CStr(ang2(HScrollBar1.Value))
        tb_ang3.Text = CStr(ang3(HScrollBar1.Value))
        tb_aa.Text = CStr(aa(HScrollBar1.Value))
        tb_aa1.Text = CStr(aa1(HScrollBar1.Value))
        tb_aa2.Text = CStr(aa2(HScrollBar1.Value))
    End Sub
    Private Sub ListViewDrift_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListViewDrift.ItemChecked
        ' The full set of 13 drift terms must be present. The Focused check limits the work to
        ' clicks made by the user.
        If ListViewDrift.Items.Count = 13 And ListViewDrift.Focused = True Then
            ' Items 9 to 12 need external drift data. Each get_ function runs once while its data
            ' is Nothing. If loading fails, the item is unchecked; that raises ItemChecked again,
            ' and since the list still has focus, that call refreshes the flag boxes.
            If ListViewDrift.Items.Item(9).Checked = True Then
                cb_q2d.Enabled = True
                q2dfile_box.Enabled = True
                If weldriftdata Is Nothing Then
                    If get_welldrift() = False Then
                        ListViewDrift.Items.Item(9).Checked = False
                        Exit Sub
                    End If
                End If
            Else
                q2dfile_box.Enabled = False
                cb_q2d.Enabled = False
                cb_q2d.Checked = False
            End If
            If ListViewDrift.Items.Item(10).Checked = True Then

                cb_ls2d.Enabled = True
                ls2dfile_box.Enabled = True
                If Linedriftdata Is Nothing Then
                    If get_Linedrift() = False Then
                        ListViewDrift.Items.Item(10).Checked = False
                        Exit Sub
                    End If
                End If
            Else
                ls2dfile_box.Enabled = False
                cb_ls2d.Enabled = False
                cb_ls2d.Checked = False
            End If
            If ListViewDrift.Items.Item(11).Checked = True Then
                p2dfile_box.Enabled = True
                If Ponddriftdata Is Nothing Then
                    If get_ponddrift() = False Then
                        ListViewDrift.Items.Item(11).Checked = False
                        Exit Sub
                    End If
                End If
            Else
                p2dfile_box.Enabled = False

            End If
            If ListViewDrift.Items.Item(12).Checked = True Then
                q3dfile_box.Enabled = True
                If IRRPonddriftdata Is Nothing Then
                    If get_IRRponddrift() = False Then
                        ListViewDrift.Items.Item(12).Checked = False
                        Exit Sub
                    End If
                End If
            Else
                q3dfile_box.Enabled = False

            End If

            ' Each idrif box receives 1 when its term is checked and 0 when it is not.
            If ListViewDrift.Items.Item(0).Checked = True Then
                idrif1_box.Text = CStr(1)
            Else
                idrif1_box.Text = CStr(0)

            End If
            If ListViewDrift.Items.Item(1).Checked = True Then
                idrif2_box.Text = CStr(1)
            Else
                idrif2_box.Text = CStr(0)

            End If
            If ListViewDrift.Items.Item(2).Checked = True Then
                idrif3_box.Text = CStr(1)
            Else
                idrif3_box.Text = CStr(0)

            End If

            If ListViewDrift.Items.Item(3).Checked = True Then
                idrif4_box.Text = CStr(1)
            Else
                idrif4_box.Text = CStr(0)

            End If
            If ListViewDrift.Items.Item(4).Checked = True Then
                idrif5_box.Text = CStr(1)
            Else
                idrif5_box.Text = CStr(0)

            End If
            If ListViewDrift.Items.Item(5).Checked = True Then
                idrif6_box.Text = CStr(1)
            Else
                idrif6_box.Text = CStr(0)

            End If
            If ListViewDrift.Items.Item(6).Checked = True Then
                idrif7_box.Text = CStr(1)
            Else
                idrif7_box.Text = CStr(0)

            End If
            If ListViewDrift.Items.Item(7).Checked = True Then
                idrif8_box.Text = CStr(1)
            Else
                idrif8_box.Text = CStr(0)

            End If
            If ListViewDrift.Items.Item(8).Checked = True Then
                idrif9_box.Text = CStr(1)
            Else
                idrif9_box.Text = CStr(0)

            End If
            If ListViewDrift.Items.Item(9).Checked = True Then
                ' Items 9 and 10 write -1 instead of 1 when their companion check box (cb_q2d or
                ' cb_ls2d) is ticked.
                If cb_q2d.Checked Then
                    idrif10_box.Text = CStr(-1)
                Else
                    idrif10_box.Text = CStr(1)
                End If
            Else
                idrif10_box.Text = CStr(0)

            End If
            If ListViewDrift.Items.Item(10).Checked = True Then
                If cb_ls2d.Checked Then
                    idrif11_box.Text = CStr(-1)
                Else
                    idrif11_box.Text = CStr(1)
                End If
            Else
                idrif11_box.Text = CStr(0)

            End If
            If ListViewDrift.Items.Item(11).Checked = True Then
                idrif12_box.Text = CStr(1)
            Else
                idrif12_box.Text = CStr(0)

            End If
            If ListViewDrift.Items.Item(12).Checked = True Then
                idrif13_box.Text = CStr(1)
            Else
                idrif13_box.Text = CStr(0)

            End If
        End If


    End Sub
    ''' <summary>
    ''' Returns the largest drift number found in row 4 across all well columns. It returns 0 when
    ''' no well data is loaded, because Exit Function leaves the Integer default.
    ''' </summary>
    Function maxdrift_w() As Integer
        Dim maxdri As Integer
        Dim m As Integer
        If weldriftdata Is Nothing Then
            Exit Function
        Else
            m = weldriftdata.GetUpperBound(1)
            maxdri = -1
            If Not stochastic Then
                For i = 0 To m
                    maxdri = Math.Max(maxdri, CInt(weldriftdata(4, i)))
                Next i
            Else
                For i = 0 To m
                    maxdri = Math.Max(maxdri, CInt(weldriftdata(4, i)))
                Next i
            End If

            maxdrift_w = maxdri
        End If

    End Function
    Function maxdrift_l() As Integer
        Dim maxdri As Integer
        Dim m As Integer

        ' Same scan as maxdrift_w over row 2 of the line drift data. There is no Nothing check
        ' here, so the caller must load the data first.
        m = Linedriftdata.GetUpperBound(1)
        maxdri = -1

        For i = 0 To m
            maxdri = Math.Max(maxdri, CInt(Linedriftdata(2, i)))
        Next i

        maxdrift_l = maxdri
    End Function
    ''' <summary>
    ''' Sorts the well columns by their drift number (row 5), keeping the order of wells with the
    ''' same number.
    ''' </summary>
    Sub check_welldrift_inout(ByRef wells(,) As Object)
        If wells Is Nothing Then Exit Sub
        Dim k As Integer
        Dim tmp(wells.GetUpperBound(0)) As Object
        ' This is an insertion sort over columns, starting at column 1 because column 0 alone is
        ' already in order. Each column is copied into tmp, and earlier columns with a strictly
        ' larger row 5 value move one place right. For example, row 5 values 3, 1, 2 end as 1, 2,
        ' 3.
        For i = 1 To wells.GetUpperBound(1)
            For j = 0 To wells.GetUpperBound(0)
                tmp(j) = wells(j, i)
            Next
            k = i - 1
            Do While k >= 0
                ' CDbl runs on every comparison, so a non-numeric row 5 entry throws out of the
                ' sort and leaves the columns partly reordered.
                If CDbl(wells(5, k)) <= CDbl(tmp(5)) Then Exit Do
                For j = 0 To wells.GetUpperBound(0)
                    wells(j, k + 1) = wells(j, k)
                Next
                k = k - 1
            Loop
            For j = 0 To wells.GetUpperBound(0)
                wells(j, k + 1) = tmp(j)
            Next
        Next
    End Sub

End Class
