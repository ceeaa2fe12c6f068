' Event handlers for the kriging parameter form. Choices in combo boxes turn groups of inputs on
' or off, and file buttons share the title, Filter and fnam fields with openfile before writing
' the picked name into a text box. Picking x or y data columns resizes the grid from marray. A
' small 3-D view is drawn through _3D: recalculate rebuilds its matrices from the panel angles and
' then replays the rotations kept in xrtot/yrtot (counted by nrot), which mouse drags append to.
' Closing or exiting asks to save while xparfile is anything but "noparfile". Particle start
' locations are set up in one of four modes chosen by cb_partloc_type.
Option Strict Off
Option Explicit On
Imports System.Threading
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Text

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The selected index drives three separate groups of controls. Indices 0 and 5 enable
    ''' skmean_box, and 5 also relabels it. Indices 0 and 2 disable ListViewDrift. Indices 2, 3 and
    ''' 4 enable the external drift inputs and, if no drift file is set yet, open the file dialog
    ''' straight away.
    ''' </summary>
    Private Sub ktype_comb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_ktype.SelectedIndexChanged

        'Turn on/off Simple Kriging Mean box
        Label55.Text = "Simple Kriging Mean"
        ' The caption is reset on every change, so moving from index 5 to index 0 brings back
        ' "Simple Kriging Mean".
        If cb_ktype.SelectedIndex = 0 Then
            skmean_box.Enabled = True
        ElseIf cb_ktype.SelectedIndex = 5 Then
            skmean_box.Enabled = True
            Label55.Text = "Cut Off Value"
        Else : skmean_box.Enabled = False
        End If

        'Turn on/off inclusion of OPTIONAL data in File with Drift and External Drift
        If cb_ktype.SelectedIndex = 2 Or cb_ktype.SelectedIndex = 0 Then
            ListViewDrift.Enabled = False
        Else : ListViewDrift.Enabled = True
        End If

        'Turn on/off external drift file input
        If cb_ktype.SelectedIndex = 2 Or cb_ktype.SelectedIndex = 3 Or cb_ktype.SelectedIndex = 4 Then
            extfl_box.Enabled = True
            iextve_Box.Enabled = True
            extfl_but.Enabled = True
            ' The dialog opens only when the box is empty or holds "none.dat", so a drift file
            ' that is already chosen is kept when the type changes again.
            If extfl_box.Text = "" Or extfl_box.Text = "none.dat" Then

                title = "Select Drift input File."
                Filter = "All Files (*.*)|*.*"
                Dim File_Name_ext As String
                ' fnam is read after openfile returns. An empty value means nothing was picked,
                ' and the handler returns with the box unchanged while the drift inputs stay
                ' enabled.
                openfile(title, Filter, fnam)
                If fnam = "" Then
                    Exit Sub
                End If
                File_Name_ext = System.IO.Path.GetFileNameWithoutExtension(fnam)
                ' Only the name part of the path goes into the box, so the chosen folder is not
                ' recorded here.
                extfl_box.Text = System.IO.Path.GetFileName(fnam)
            End If
        Else : extfl_box.Enabled = False
            iextve_Box.Enabled = False
            extfl_but.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Uses the same shared title, Filter and fnam fields as the other pickers; a cancelled dialog
    ''' leaves extfl_box as it was.
    ''' </summary>
    Private Sub extfl_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles extfl_but.Click

        title = "Select Data File."
        Filter = "ASCII (*.txt)|*.txt|All Files (*.*)|*.*"
        openfile(title, Filter, fnam)
        If fnam = "" Then
            Exit Sub
        End If
        extfl_box.Text = System.IO.Path.GetFileName(fnam)
    End Sub

    ''' <summary>
    ''' Same pattern as the other pickers, offering .txt and .dat together in the first filter
    ''' entry.
    ''' </summary>
    Private Sub q2dfile_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles q2dfile_but.Click

        title = "Select Data File."
        Filter = "ASCII (*.txt, *.dat)|*.txt;*.dat|All Files (*.*)|*.*"
        openfile(title, Filter, fnam)
        If fnam = "" Then
            Exit Sub
        End If
        q2dfile_box.Text = System.IO.Path.GetFileName(fnam)
    End Sub

    Private Sub ls2dfile_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ls2dfile_but.Click

        title = "Select Data File."
        Filter = "ASCII (*.txt, *.dat)|*.txt;*.dat|All Files (*.*)|*.*"
        openfile(title, Filter, fnam)
        If fnam = "" Then
            Exit Sub
        End If
        ls2dfile_box.Text = System.IO.Path.GetFileName(fnam)
    End Sub

    Private Sub q3dfile_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles q3dfile_but.Click

    End Sub

    ''' <summary>
    ''' Checked writes -1 and unchecked writes 1, which Option Strict Off turns into text. Both
    ''' values are nonzero, so idrif10_box_TextChanged enables tb_nparticles either way; only 0
    ''' disables it.
    ''' </summary>
    Private Sub cb_q2d_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_q2d.CheckedChanged

        If cb_q2d.Checked = True Then
            idrif10_box.Text = -1
        Else
            idrif10_box.Text = 1
        End If
    End Sub

    Private Sub cb_ls2d_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_ls2d.CheckedChanged

        If cb_ls2d.Checked = True Then
            idrif11_box.Text = -1
        Else
            idrif11_box.Text = 1
        End If
    End Sub

    Private Sub cb_q3d_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_q3d.CheckedChanged

        If cb_q3d.Checked = True Then
            idrif12_box.Text = -1
        Else
            idrif12_box.Text = 1
        End If
    End Sub

    Private Sub startlocfl_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_startlocfl.Click


        title = "Select Data File."
        Filter = "Microsoft Excel (*.xls)|*.xls|" & _
            "ASCII (*.txt, *.dat)|*.txt; *.dat|" & _
            "ESRI Shape File (*.shp)|*.shp|" & _
            "All Files (*.*)|*.*"
        openfile(title, Filter, fnam)

        ' PartLoc_file is set before the empty check, so a cancelled dialog also clears it to "".
        PartLoc_file = fnam
        If fnam = "" Then
            Exit Sub
        End If

        ' PartLoc_file is tested again after open_partlocfile, so the list only gets the value as
        ' it stands after that call, and nothing if it is empty.
        open_partlocfile(fnam)
        ' Add the particle location file to the list
        If PartLoc_file <> "" Then
            startlocfl_box.Items.Add(PartLoc_file)
        End If
    End Sub

    Private Sub ptrack_out_but_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ptrack_out_but.Click

        title = "Select Particle Tracking Output File."
        Filter = "OUT Files (*.out)|*.out|All Files (*.*)|*.*"
        ' Unlike the other pickers, fnam is preloaded with the current box text before openfile
        ' runs.
        fnam = ptrack_out_box.Text
        openfile(title, Filter, fnam)
        If fnam = "" Then
            Exit Sub
        End If
        ptrack_out_box.Text = System.IO.Path.GetFileName(fnam)
    End Sub


    ''' <summary>
    ''' A negative particle count selects start locations from a file and hides the radius inputs.
    ''' Zero or more enables the radius inputs and sets iback to 1. Text that is not numeric (for
    ''' example "" or a lone "-") changes nothing, so typing a minus sign does not flip the controls
    ''' halfway.
    ''' </summary>
    Private Sub nparticles_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_nparticles.TextChanged

        If IsNumeric(tb_nparticles.Text) = True Then
            ' With Option Strict Off the text is converted to a number for this comparison;
            ' IsNumeric has already ruled out text that would fail.
            If tb_nparticles.Text < 0 Then
                tb_xprad.Enabled = False
                tb_nrads.Enabled = False
                startlocfl_box.Enabled = True
                PictureBox1.Visible = False
            Else
                tb_xprad.Enabled = True
                tb_nrads.Enabled = True
                startlocfl_box.Enabled = False
                PictureBox1.Visible = True
                iback_box.Text = 1
            End If
        End If
    End Sub

    Private Sub datafl_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_datafl.Click

        ' The header option is set before open_datafile runs, so a newly opened data file starts
        ' out as having a header.
        rb_header.Checked = True
        open_datafile()
    End Sub

    Private Sub ixl_box_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_ixl.SelectedIndexChanged

        ' Only a change made by the user, with the combo focused, rebuilds the grid; index changes
        ' set in code (for example by fill_form) leave the grid alone.
        If cb_ixl.Focused = True Then
            ixl = cb_ixl.SelectedIndex
            Dim xmin As Double = 1.0E+33
            Dim xmax As Double = -1.0E+33
            ' Index 0 only records ixl and refills the form; the grid is rebuilt only for a real
            ' column.
            If cb_ixl.SelectedIndex > 0 Then
                For i = 0 To lrow - 1
                    ' marray is indexed (column, row). Cells that throw are skipped, and if no row
                    ' can be read, xmin and xmax keep their start values of 1e33 and -1e33.
                    Try
                        xmin = Math.Min(xmin, marray(cb_ixl.SelectedIndex, i))
                        xmax = Math.Max(xmax, marray(cb_ixl.SelectedIndex, i))
                    Catch ex As Exception

                    End Try
                Next

                nx = nx_box.Text
                xmn = xmin
                ' The spacing places nx nodes from the data minimum to the data maximum. For
                ' example, x from 0 to 100 with nx = 11 gives xsiz = 10 and xmx = 0 + 10 * 10 =
                ' 100.
                xsiz = (xmax - xmin) / (nx - 1)
                xmx = xmn + (nx - 1) * xsiz
                ' The search radius is 1.1 times the diagonal of the data x span and the current y
                ' grid span. Spans of 300 and 400 give 1.1 * 500 = 550. The same value is written
                ' to radius1, aa(1) and aa1(1).
                radius = 1.1 * Math.Sqrt((xmax - xmin) ^ 2 + (ymx - ymn) ^ 2)
                radius1 = radius
                aa(1) = radius
                aa1(1) = radius
            End If
            fill_form()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the x handler with the axes swapped. The radius here uses the current x grid span
    ''' (xmx - xmn), not the x data span.
    ''' </summary>
    Private Sub iyl_box_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_iyl.SelectedIndexChanged

        If cb_iyl.Focused = True Then
            iyl = cb_iyl.SelectedIndex
            Dim ymin As Double = 1.0E+33
            Dim ymax As Double = -1.0E+33
            If cb_iyl.SelectedIndex > 0 Then
                For i = 0 To lrow - 1
                    Try
                        ymin = Math.Min(ymin, marray(cb_iyl.SelectedIndex, i))
                        ymax = Math.Max(ymax, marray(cb_iyl.SelectedIndex, i))
                    Catch ex As Exception

                    End Try
                Next

                ny = ny_box.Text
                ymn = ymin
                ysiz = (ymax - ymin) / (ny - 1)
                ymx = ymn + (ny - 1) * ysiz
                radius = 1.1 * Math.Sqrt((ymax - ymin) ^ 2 + (xmx - xmn) ^ 2)
                radius1 = radius
                aa(1) = radius
                aa1(1) = radius
            End If
            fill_form()
        End If
    End Sub

    Private Sub izl_box_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_wname.SelectedIndexChanged

        izl = cb_wname.SelectedIndex
    End Sub

    ''' <summary>
    ''' Toggles the data sheet by resizing the form: 720 or 900 wide when shown, 392 or 450 when
    ''' hidden, depending on SmallFonts. Only the large-font case also resizes the tabs and
    ''' splitter. The labels flip between "&lt;&lt;" and "&gt;&gt;" to show which way the next click
    ''' goes.
    ''' </summary>
    Public Sub show_hide() Handles ShowHideDataSheetToolStripMenuItem.Click
        If showdata = False Then

            'Set form at the correct size
            If SmallFonts() = True Then
                Me.Width = 720
            Else
                Me.Width = 900

                PM_Tabs.Height = 455
                PM_Tabs.Width = 465
                SplitContainer3.Panel1MinSize = 465
                SplitContainer3.SplitterDistance = 465

            End If
            Label90.Text = "<<"
            Label91.Text = "<<"
            showdata = True
            ' showdata must already be True here, because show_sheet returns at once otherwise.
            show_sheet()

        Else
            If SmallFonts() = True Then
                Me.Width = 392
            Else
                Me.Width = 450
            End If

            Label90.Text = ">>"
            Label91.Text = ">>"

            showdata = False
        End If

    End Sub

    ''' <summary>
    ''' While the data sheet is shown it follows the panel. The data panel and particle panel
    ''' alternate through showeddata. Tab 0 shows the data panel, tab 4 the particle panel, and the
    ''' header radio follows the matching header flag.
    ''' </summary>
    Sub show_sheet() Handles PM_Tabs.SelectedIndexChanged
        If showdata = False Then Exit Sub
        ' On any other tab, or when the wanted panel is already showing, nothing changes.
        If showeddata = False And PM_Tabs.SelectedIndex = 0 Then
            If header_exists = False Then
                rb_noheader.Checked = True
            Else
                rb_header.Checked = True
            End If

            PM1.SelectedIndex = pnl_Index("pnl_kt3D_data", PM1)
            showeddata = True

        End If
        If showeddata = True And PM_Tabs.SelectedIndex = 4 Then
            If pheader_exists = False Then
                rb_noheader.Checked = True
            Else
                rb_header.Checked = True
            End If
            PM1.SelectedIndex = pnl_Index("pnl_PT", PM1)
            showeddata = False

        End If
    End Sub

    ''' <summary>
    ''' Resets xparfile so that a later instance of the form does not start out with a parameter
    ''' file marked as active.
    ''' </summary>
    Private Sub frmKT3D_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        xparfile = "noparfile"
    End Sub

    ''' <summary>
    ''' Asks to save only while a parameter file is active. Yes with a failed Do_Save, or Cancel,
    ''' sets e.Cancel and keeps the form open. No closes without saving.
    ''' </summary>
    Private Sub frmKT3D_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dim mes As MsgBoxResult
        If xparfile <> "noparfile" Then
            mes = MsgBox("Do you want to save parameter file " + xparfile + "?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, "Warning")
            If mes = MsgBoxResult.Yes Then
                If Do_Save() = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            ElseIf mes = MsgBoxResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' Cleared after the prompt so that no later close path asks again.
        xparfile = "noparfile"
    End Sub

    Private Sub frmKT3D_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        'if CTRL+Shift+x is pressed then call sub to resize form for data entry
        If e.Modifiers = (Keys.Shift + Keys.Control) Then
            If e.KeyCode = Keys.X Then
                m_resize()
            End If
        End If
    End Sub

    Private Sub frmKT3D_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Esc does something only once m_tread has been set. For a running thread, a confirmed
        ' cancel waits two seconds, aborts the thread and sets test to 1. For a finished thread,
        ' it asks once more and sets only test.
        If e.KeyChar.ToString = Chr(27) And Not m_tread Is Nothing Then
            Dim mes As MsgBoxResult
            If m_tread.IsAlive Then
                mes = MsgBox("Do you really want to cancel " + m_tread.Name + "?!?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Warning")
                If mes = MsgBoxResult.Yes Then
                    ' The sleep runs on the UI thread, so the form does not respond for those two
                    ' seconds.
                    Call Thread.Sleep(2000)
                    m_tread.Abort()
                    test = 1
                ElseIf mes = MsgBoxResult.Cancel Then
                End If
            Else
                mes = MsgBox("Do you really want to cancel?!?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Warning")
                If mes = MsgBoxResult.Yes Then
                    Call Thread.Sleep(2000)
                    test = 1
                End If
            End If
        End If
    End Sub

    Private Sub frmKT3D_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Load cursor
        m_Cursor2 = New Cursor(Me.GetType(), "PartTrack2.cur")
        M_Cursor_Handle = m_Cursor2.CopyHandle

        'Set default form asthetics
        GroupBox7.Enabled = True
        PM1.Visible = True
        PM1.SelectedIndex = 0

        ' With small fonts the tab panel is 390 wide and the form 392 by 505. Otherwise only the
        ' height is set, and the width stays as designed.
        If SmallFonts() = True Then
            PM_Tabs.Height = 470

            PM_Tabs.Width = 390
            SplitContainer3.Panel1MinSize = 390
            SplitContainer3.SplitterDistance = 390

            Width = 392
            Height = 505
        Else
            Height = 505
        End If


        ToolStrip2.Renderer = New KT3DRenderer
        MenuStrip1.Renderer = New KT3DRenderer
        MenuStrip2.Renderer = New KT3DRenderer

        'Create new file/ use default values
        new_par()
        fill_form()

        vardim = 2

        'Intialize 3D axis
        For kk = 1 To nrot
            xrtot(kk) = 0
            yrtot(kk) = 0
        Next
        xrtot(1) = 0
        yrtot(1) = -1.5

        'Total rotations = 1
        nrot = 1

        'Generate rotation matrices
        generate_matrices()

        'Recalculate scales rotates axis
        recalculate()
        redraw()

        'default by author is current user
        tb_author.Text = Environment.UserName
    End Sub

    ''' <summary>
    ''' _3D is reset first, so any earlier rotation is lost. Scaling by nUD_HA, the panel angles
    ''' from rotate3D and then every stored drag step, applied in order to both cMR and xMR, rebuild
    ''' the full view before it is drawn again.
    ''' </summary>
    Public Sub recalculate()
        _3D.reset()
        _3D.scale3D(nUD_HA.Value, 1)
        rotate3D()
        For kk As Integer = 1 To nrot
            _3D.MatrixRotate(yrtot(kk), xrtot(kk), 0, _3D.cMR)
            _3D.MatrixRotate(yrtot(kk), xrtot(kk), 0, _3D.xMR)
        Next
        redraw()
    End Sub

    Public Sub rotate3D()
        Dim ang1 As Single = Convert.ToSingle(tb_ang1.Value)
        Dim ang2, ang3 As Single
        ' The degrees are turned into radians and shifted by c, a and b. For example, 90 degrees
        ' gives about 1.5708 - c. The second angle is passed negated and first.
        Dim rot1 As Single = (ang1 * Math.PI / 180) - c
        ang2 = Convert.ToSingle(tb_ang2.Value)
        Dim rot2 As Single = (ang2 * Math.PI / 180) - a
        ang3 = Convert.ToSingle(tb_ang3.Value)
        Dim rot3 As Single = (ang3 * Math.PI / 180) - b
        _3D.MatrixRotateMa(-rot2, rot1, rot3)
    End Sub

    ''' <summary>
    ''' Also runs as the Paint handler for both controls. It draws through CreateGraphics rather
    ''' than the event's Graphics, so it can also be called directly after a rotation.
    ''' </summary>
    Public Sub redraw() Handles piccanvas.Paint, Panel5.Paint
        Dim gfx As Graphics = piccanvas.CreateGraphics()
        Dim ii As Integer
        Dim penBlue As Pen
        Dim penRed As New Pen(Color.Red, 1)
        penBlue = New Pen(Color.Blue, 1)
        Dim bgBrush As New SolidBrush(sbLight)
        gfx.FillRectangle(bgBrush, piccanvas.ClientRectangle)
        ' showGrid is set False just before the check, so the grid lines below are never drawn
        ' here.
        _3D.showGrid = False
        Application.DoEvents()
        _3D.xn = 100
        _3D.yn = 100
        With piccanvas
            _3D.midx = (.Width - 1) / 2
            _3D.midy = (.Height - 1) / 2
            ' Both axes use the same unit so the view is not stretched. With 100 units each way
            ' from the centre, a 201-pixel-high canvas gives unity = 200 / 200 = 1 pixel per unit.
            _3D.unity = (.Height - 1) / (_3D.yn * 2)
            _3D.unitx = _3D.unity
            If _3D.showGrid Then
                .ForeColor = _3D.gridColor
                For ii = 1 To CInt(Me.Width / (_3D.unitx * 2))
                    gfx.DrawLine(penRed, _3D.midx + _3D.unitx * ii, 0, _3D.midx + _3D.unitx * ii, .Height)
                    gfx.DrawLine(penRed, _3D.midx - _3D.unitx * ii, 0, _3D.midx - _3D.unitx * ii, .Height)
                Next
                For ii = 1 To _3D.yn
                    gfx.DrawLine(penRed, 0, _3D.midy + _3D.unity * ii, .Width, _3D.midy + _3D.unity * ii)
                    gfx.DrawLine(penRed, 0, _3D.midy - _3D.unity * ii, .Width, _3D.midy - _3D.unity * ii)
                Next
                gfx.DrawLine(penBlue, _3D.midx, 0, _3D.midx, .Height)
                gfx.DrawLine(penBlue, 0, _3D.midy, .Width, _3D.midy)
            End If
        End With
        ' Both shapes are drawn with their own matrices, and the pens, brush and Graphics are then
        ' disposed.
        _3D.Draw(_3D.cDraw, _3D.cMR, gfx)
        _3D.Drawx(_3D.xDraw, _3D.xMR, gfx)
        penRed.Dispose()
        penBlue.Dispose()
        bgBrush.Dispose()
        gfx.Dispose()
        Application.DoEvents()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Drops the dragged rotations and goes back to the start view set in Load.
        For kk As Integer = 1 To nrot
            xrtot(kk) = 0
            yrtot(kk) = 0
        Next
        xrtot(1) = 0
        yrtot(1) = -1.5
        nrot = 1
        recalculate()
    End Sub

    Private Sub piccanvas_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles piccanvas.MouseDown
        ' Records the press point; MouseMove measures each drag step from it.
        xx = e.X
        yy = e.Y
    End Sub

    ''' <summary>
    ''' A left drag turns the axes about x and y by 1/100 radian per pixel. Each step is kept in
    ''' xrtot/yrtot, so recalculate replays it.
    ''' </summary>
    Private Sub piccanvas_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles piccanvas.MouseMove
        ' Steps are kept only while free slots remain in xrtot. Once nrot reaches its upper bound,
        ' dragging does nothing until Button4 resets the list.
        If e.Button = MouseButtons.Left And nrot < xrtot.GetUpperBound(0) Then
            nrot = nrot + 1
            ' Each pixel of movement is 0.01 radian; a 50-pixel drag to the left stores 0.5 in
            ' xrtot.
            xrtot(nrot) = (xx - e.X) / 100
            yrtot(nrot) = (yy - e.Y) / 100
            Dim xc As Single = xrtot(nrot)
            Dim yc As Single = yrtot(nrot)
            ' The step is applied directly to the current matrices so the view follows the mouse
            ' without a full rebuild.
            _3D.MatrixRotate(yc, xc, 0, _3D.cMR)
            xc = xrtot(nrot)
            yc = yrtot(nrot)
            _3D.MatrixRotate(yc, xc, 0, _3D.xMR)
            xx = e.X
            yy = e.Y
            redraw()
        End If
    End Sub

    Private Sub piccanvas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles piccanvas.MouseUp
        ' On release the whole view is rebuilt from the stored steps, so what is shown matches
        ' what recalculate will later produce.
        If e.Button = MouseButtons.Left Then recalculate()
    End Sub

    Private Sub nUD_HA_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nUD_HA.ValueChanged, tb_ang1.ValueChanged
        ' Only the user's changes redraw; values set while the form fills are drawn when the
        ' variogram panel is shown.
        If nUD_HA.ContainsFocus Or tb_ang1.ContainsFocus Then recalculate()
    End Sub

    Private Sub tb_aa_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_aa.TextChanged
        ' The view's anisotropy is the ratio of the two horizontal ranges; for the power model
        ' tb_aa holds the power, not a range.
        If tb_aa.Focused And it_combo.SelectedIndex <> 3 And IsNumeric(tb_aa.Text) And IsNumeric(tb_aa1.Text) Then
            If CDbl(tb_aa1.Text) > 0 Then
                ' For example, tb_aa = 200 and tb_aa1 = 100 give a ratio of 2. The ratio is
                ' clamped to the control's range, because setting Value outside it would throw.
                nUD_HA.Value = Math.Max(nUD_HA.Minimum, Math.Min(nUD_HA.Maximum, CDec(tb_aa.Text / tb_aa1.Text)))
                recalculate()
            End If
        End If
    End Sub

    Private Sub btn_updgrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_updgrd.Click
        ' Nothing happens until a data file has filled marray.
        If marray Is Nothing Then Exit Sub
        setgrid()
        refresh_form()
    End Sub

    ''' <summary>
    ''' Opens the variogram form on the data and the model of the variogram panel; OK brings the
    ''' fitted model back. The stochastic form works on the events picked first.
    ''' </summary>
    Private Sub btn_EditVar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_EditVar.Click
        If xparfile = "noparfile" Or xparfile = "" Then
            MsgBox("No active parfile", MsgBoxStyle.Exclamation, "Warning")
            Exit Sub
        End If
        ' Makes the parameter file's folder the current directory, so the relative ".in" file name
        ' below is created beside it.
        defaultpath = IO.Path.GetDirectoryName(xparfile) & "\"
        IO.Directory.SetCurrentDirectory(defaultpath)
        If Not update_array(marray) Then Exit Sub
        update_par()
        If Not stochastic Then
            datafile = IO.Path.GetFileNameWithoutExtension(parfile) & ".in"
            If Not create_infile(datafile) Then Exit Sub
        Else
            Find_events(tot_num_event, m_events, cb_iextv.SelectedIndex)
            m_event_type = event_type.Kriging
            If Not event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) Then Exit Sub
        End If
        ' it_combo is zero-based and m_it is one-based; the conversion is reversed on return.
        m_it = it_combo.SelectedIndex + 1
        m_cc = tb_cc.Text
        m_c0 = tb_c0.Text
        m_ang1 = tb_ang1.Value
        m_ang2 = tb_ang2.Value
        m_ang3 = tb_ang3.Value
        m_a_hmax = CDbl(tb_aa.Text)
        m_a_hmin = CDbl(tb_aa1.Text)
        ' The form divides by the vertical range, which 2-D models leave at 0.
        m_a_vert = IIf(CDbl(tb_aa2.Text) > 0, CDbl(tb_aa2.Text), m_a_hmax)
        Dim frm As Form
        If stochastic Then
            frm = New frmVar_st
        Else
            frm = New frmVar
        End If
        ' The controls change only on OK, and update_par stores them again before the view is
        ' rebuilt.
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            it_combo.SelectedIndex = m_it - 1
            tb_cc.Text = m_cc
            tb_c0.Text = m_c0
            tb_ang1.Value = m_ang1
            tb_ang2.Value = m_ang2
            tb_ang3.Value = m_ang3
            tb_aa.Text = m_a_hmax
            tb_aa1.Text = m_a_hmin
            ' The vertical range is written back only for 3-D models, so a 2-D model keeps its 0
            ' even though m_a_vert was filled with the maximum horizontal range.
            If vardim = 3 Then tb_aa2.Text = m_a_vert
            update_par()
            recalculate()
        End If
    End Sub

    Private Sub idrif10_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles idrif10_box.TextChanged
        ' Setting -1 when the value is 0 triggers nparticles_box_TextChanged, which switches to
        ' start locations from a file.
        If idrif10_box.Text <> 0 Then
            tb_nparticles.Enabled = True
        Else
            tb_nparticles.Enabled = False
            tb_nparticles.Text = -1
        End If
    End Sub

    Private Sub Label90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label90.Click, Label91.Click
        show_hide()
    End Sub

    Private Sub Label90_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label90.MouseHover, Label91.MouseHover
        ' Both labels act as a single toggle, so they are highlighted together.
        Label90.BackColor = Color.FromArgb(102, 116, 163)
        Label91.BackColor = Color.FromArgb(102, 116, 163)
    End Sub

    Private Sub Label90_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label90.MouseLeave, Label91.MouseLeave
        Label90.BackColor = Color.FromArgb(216, 225, 242)
        Label91.BackColor = Color.FromArgb(216, 225, 242)
    End Sub

    Private Sub mnu_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    Private Sub cb_partloc_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_partloc_type.SelectedIndexChanged
        do_parttype()
    End Sub

    ''' <summary>
    ''' Index 0 takes start points from a location file. Index 1 generates them automatically, which
    ''' needs the well drift option. Index 2 opens the custom-location form and falls back to 0.
    ''' Index 3 shows the custom and option panels with track type 0 and shape generation off; every
    ''' other mode turns shape generation on.
    ''' </summary>
    Public Sub do_parttype()
        If cb_partloc_type.SelectedIndex = 0 Then
            ' Any exception in the control updates is swallowed, and the remaining lines of that
            ' block are skipped.
            Try
                tb_nparticles.Enabled = False
                tb_nrads.Enabled = False
                tb_xprad.Enabled = False
                startlocfl_box.Enabled = True
                PictureBox1.Visible = False
                cb_xloc.Enabled = True
                cb_yloc.Enabled = True
                PM_customP.Visible = False
                PM_PT_opt.SelectedIndex = 1
                PM_PT_opt.Visible = True
            Catch ex As Exception

            End Try
            cb_generateshapes.Checked = True
        ElseIf cb_partloc_type.SelectedIndex = 1 Then
            Try
                PM_PT_opt.Visible = False
                PM_customP.Visible = True
                PM_customP.SelectedIndex = 1
                ' The checks run only for a user's choice, so a parameter file loaded with mode 1
                ' does not raise these warnings.
                If cb_partloc_type.Focused = True Then
                    If idrif10_box.Text = 0 Then
                        MsgBox("Automated Particle starting Locations can " & vbCrLf & "be generated only if Well drift option is selected", MsgBoxStyle.Critical, "Warning")
                        ' Setting the index raises SelectedIndexChanged again, so mode 0 is
                        ' applied before the drift tab is opened.
                        cb_partloc_type.SelectedIndex = 0
                        click_tab("pnl_drift")
                    Else
                        tb_nparticles.Enabled = True
                        ' Text that is not numeric throws in this comparison, and the Catch below
                        ' skips the rest of the block.
                        If tb_nparticles.Text < 0 Then
                            MsgBox("Enter number of particles greather then 0 ", MsgBoxStyle.Critical, "Warning")
                            tb_nparticles.Focus()
                        End If
                        tb_xprad.Enabled = True
                        tb_nrads.Enabled = True
                        startlocfl_box.Enabled = False
                        cb_xloc.Enabled = False
                        cb_yloc.Enabled = False
                        PictureBox1.Visible = True
                        iback_box.Text = 1
                        track_type.SelectedIndex = 1
                    End If
                End If
            Catch ex As Exception

            End Try
            cb_generateshapes.Checked = True
        ElseIf cb_partloc_type.SelectedIndex = 2 Then
            Try
                PM_PT_opt.Visible = False
                PM_customP.Visible = False
                ' A single frmCustomPL instance is created on first use and reused after that;
                ' this form hides while it is shown.
                If mPL Is Nothing Then
                    mPL = New frmCustomPL()
                End If
                Me.Hide()
                mPL.Show()
            Catch ex As Exception

            End Try
            ' Resetting to 0 re-enters this method through the event and applies mode 0's layout.
            cb_partloc_type.SelectedIndex = 0
            cb_generateshapes.Checked = True
        ElseIf cb_partloc_type.SelectedIndex = 3 Then
            Try
                PM_PT_opt.SelectedIndex = 0
                PM_PT_opt.Visible = True
                PM_customP.Visible = True
                PM_customP.SelectedIndex = 0
                track_type.SelectedIndex = 0
                cb_generateshapes.Checked = False
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the grid extents into the particle grid and sets the spacing to the smaller cell
    ''' size, rounded to two decimals. For x from 0 to 100, y from 0 to 50, xsiz 10 and ysiz 5, dr
    ''' is 5.00, giving 21 columns by 11 rows, so 231 particles.
    ''' </summary>
    Public Sub calculate_grid_for_PR()
        tb_dr.Text = Format(Math.Min(CDbl(tb_xsiz.Text), CDbl(tb_ysiz.Text)), "F2")
        tb_rxmn.Text = tb_xmn.Text
        tb_rxmx.Text = tb_xmx.Text
        tb_rymn.Text = tb_ymn.Text
        tb_rymx.Text = tb_ymx.Text
        rxmn = tb_rxmn.Text
        rxmx = tb_rxmx.Text
        rymn = tb_rymn.Text
        rymx = tb_rymx.Text
        dr = tb_dr.Text
        ' CInt rounds to the nearest integer, so spans that are not an exact multiple of dr still
        ' give a whole node count.
        Dim ncols As Integer = CInt((rxmx - rxmn) / dr) + 1
        Dim nrows As Integer = CInt((rymx - rymn) / dr) + 1
        tb_totPart.Text = ncols * nrows
    End Sub

    Private Sub mnu_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_New.Click
        ' The arrays are cleared before Do_New sets up a new parameter file.
        clean_arrays()
        Do_New()
    End Sub

    Private Sub mnu_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Open.Click
        do_open_par()
    End Sub

    Private Sub mnu_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Save.Click
        Do_Save()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Dim mes As MsgBoxResult
        If xparfile <> "noparfile" Then
            mes = MsgBox("Do you want to save parameter file " + xparfile + "?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, "Warning")
            If mes = MsgBoxResult.Yes Then
                If Do_Save() = False Then
                    Exit Sub
                End If
            ElseIf mes = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
        ' Marked inactive before Close, so FormClosing does not ask a second time.
        xparfile = "noparfile"
        Close()
        Dispose()
    End Sub
End Class
