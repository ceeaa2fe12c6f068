' Draws and drives an interactive variogram model view. Angle controls and mouse drags on
' piccanvas rotate the model held by _3D. Every slider-driven rebuild goes through recalculate: it
' resets and rescales the model, applies the three slider angles, then replays each x/y drag
' rotation stored in xrtot/yrtot up to nrot, and finally calls redraw. Two small panels show the
' anisotropy ellipse as a vertical cross section. The grid of result files has a checkbox column,
' and each change to it rebuilds the ZG graph from the checked rows.
Partial Public Class frmVar_st
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Subtracted, in radians, from the tb_ang1 angle in rotate3D; l and q do the same for tb_ang2
    ''' and tb_ang3.
    ''' </summary>
    Private l As Object
    Private q As Object
    Private r As Object

#Region "Variogram 3D modeling paint"

    ''' <summary>
    ''' Paints pnl_vany directly through CreateGraphics, so the picture is not kept across repaints.
    ''' It draws red axes, then an ellipse that is flattened by nUD_VA and turned by the negated
    ''' tb_ang2 angle.
    ''' </summary>
    Public Sub m_paint_vm()
        Dim gr As Graphics
        Dim gp, gpa As Pen
        With pnl_vany
            .BackColor = sbLight
            Dim fb As New SolidBrush(sbDark)
            Dim fbc As Rectangle
            Dim fbg As New SolidBrush(sbLight)
            gr = .CreateGraphics()
            gpa = New Pen(sbDark)
            gp = New Pen(Color.Red, 1)
            Dim midX As Integer = .Width / 2
            Dim midy, b As Integer
            Dim centerY As Integer = .Height / 2
            gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim font As Font = New Font("Arial", 7, FontStyle.Bold)
            Dim sf As New StringFormat()
            sf.Alignment = StringAlignment.Center
            Try
                gr.FillRectangle(fbg, .ClientRectangle)
                gr.DrawLine(gp, midX, 0, midX, .Height)
                gr.DrawLine(gp, 0, centerY, .Width, centerY)
                gr.DrawString("Z", font, Brushes.Black, midX, 0)
                gr.DrawString("X", font, Brushes.Black, .Width - 8, centerY)
                gr.DrawString("Cross section", font, Brushes.Black, midX + 2, centerY - 9, sf)
                ' The top edge sits half the flattened height above the centre, plus 10 px of
                ' margin. Example: Height 100, nUD_VA 2 gives -50/2+10 = -15, so midy is -15. With
                ' nUD_VA 10 the result, 5, is not negative, so midy falls back to 0.
                If -centerY / nUD_VA.Value + 10 < 0 Then
                    midy = -centerY / nUD_VA.Value + 10
                Else
                    midy = 0
                End If
                ' Same example: 100/2-20 = 30, so the ellipse spans y -15 to 15 around the rotated
                ' origin. A non-positive height is clamped to 0.
                If .Height / nUD_VA.Value - 20 > 0 Then
                    b = .Height / nUD_VA.Value - 20
                Else
                    b = 0
                End If
                gr.TranslateTransform(midX, centerY)
                ' Moves the origin to the panel centre first so the ellipse turns about the axis
                ' crossing. GDI+ turns clockwise for positive angles, so negating tb_ang2 makes it
                ' turn counter-clockwise on screen.
                gr.RotateTransform(tb_ang2.Value * -1)
                fbc = New Rectangle(-midX + 10, midy, .Width - 20, b)
                gr.DrawEllipse(gpa, fbc)
            Catch ex As Exception
                gp.Dispose()
                gpa.Dispose()
                gr.Dispose()
                fb.Dispose()
                fbg.Dispose()
            End Try
            gpa.Dispose()
            gp.Dispose()
            gr.Dispose()
            fbg.Dispose()
            fb.Dispose()
            font.Dispose()
            sf.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Same drawing as m_paint_vm, on pnl_plunge with a Y label. It also flattens by nUD_VA, but
    ''' rotates by tb_ang3 without negation.
    ''' </summary>
    Public Sub m_paint_pm()
        Dim gr As Graphics
        Dim gp, gpa As Pen
        With pnl_plunge
            .BackColor = sbLight
            Dim fb As New SolidBrush(sbDark)
            Dim fbc As Rectangle
            Dim fbg As New SolidBrush(sbLight)
            gr = .CreateGraphics()
            gpa = New Pen(sbDark)
            gp = New Pen(Color.Red, 1)
            Dim midX As Integer = .Width / 2
            Dim midy, b As Integer
            Dim centerY As Integer = .Height / 2
            gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim font As Font = New Font("Arial", 7, FontStyle.Bold)
            Dim sf As New StringFormat()
            sf.Alignment = StringAlignment.Center
            Try
                gr.FillRectangle(fbg, .ClientRectangle)
                gr.DrawLine(gp, midX, 0, midX, .Height)
                gr.DrawLine(gp, 0, centerY, .Width, centerY)
                gr.DrawString("Z", font, Brushes.Black, midX, 0)
                gr.DrawString("Y", font, Brushes.Black, .Width - 8, centerY)
                gr.DrawString("Cross section", font, Brushes.Black, midX + 2, centerY - 9, sf)
                If -centerY / nUD_VA.Value + 10 < 0 Then
                    midy = -centerY / nUD_VA.Value + 10
                Else
                    midy = 0
                End If
                If .Height / nUD_VA.Value - 20 > 0 Then
                    b = .Height / nUD_VA.Value - 20
                Else
                    b = 0
                End If
                gr.TranslateTransform(midX, centerY)
                gr.RotateTransform(tb_ang3.Value)
                fbc = New Rectangle(-midX + 10, midy, .Width - 20, b)
                gr.DrawEllipse(gpa, fbc)
            Catch ex As Exception
                gp.Dispose()
                gpa.Dispose()
                gr.Dispose()
                fb.Dispose()
                fbg.Dispose()
            End Try
            gpa.Dispose()
            gp.Dispose()
            gr.Dispose()
            fbg.Dispose()
            fb.Dispose()
            font.Dispose()
            sf.Dispose()
        End With

    End Sub

    Private Sub pnl_hany_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnl_hany.Paint

    End Sub

    Private Sub pnl_vany_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnl_vany.Paint

    End Sub

    ''' <summary>
    ''' Mirrors tb_aa2 below: the horizontal ratio nUD_HA is the tb_aa value divided by this box's
    ''' value.
    ''' </summary>
    Private Sub tb_aa1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_aa1.TextChanged
        ' Only typing by the user updates the ratio. Empty or non-numeric text, or a result
        ' outside the NumericUpDown range, leaves it as it was. Example: 300 / 100 gives nUD_HA = 3.
        If tb_aa1.Focused = True Then
            Try
                m_a_hmin = CDbl(tb_aa1.Text)
                nUD_HA.Value = CDbl(tb_aa.Text) / m_a_hmin
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub tb_aa2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_aa2.TextChanged
        If tb_aa2.Focused = True Then
            Try
                ' Example: tb_aa 300 and 50 typed here give nUD_VA = 6. Division by zero or
                ' unparsable text falls to the empty Catch and leaves nUD_VA unchanged.
                m_a_vert = CDbl(tb_aa2.Text)
                nUD_VA.Value = CDbl(tb_aa.Text) / m_a_vert
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub tb_ang1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_ang1.ValueChanged
        Try

            ' Wraps the angle so it cycles through 0..359: 360 becomes 0 and -1 becomes 359.
            If tb_ang1.Value = 360 Then tb_ang1.Value = 0
            If tb_ang1.Value = -1 Then tb_ang1.Value = 359
            recalculate()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both _3D matrices from scratch. After the base scale and the three slider angles,
    ''' it replays each stored drag rotation in order. Slider changes therefore keep the x/y
    ''' orientation from earlier mouse drags. Shift-drag z rotations are not stored in xrtot/yrtot,
    ''' so they are not replayed.
    ''' </summary>
    Sub recalculate()
        _3D.reset()
        _3D.scale3D(nUD_HA.Value, nUD_VA.Value)
        rotate3D()
        For i As Integer = 1 To nrot
            ' Each step is applied to both cMR and xMR so the two drawings passed to redraw stay
            ' aligned.
            _3D.MatrixRotate(yrtot(i), xrtot(i), 0, _3D.cMR)
            _3D.MatrixRotate(yrtot(i), xrtot(i), 0, _3D.xMR)
        Next
        redraw()
    End Sub


    ''' <summary>
    ''' Turns the three slider angles from degrees to radians, minus their offsets, and hands them
    ''' to _3D as one combined rotation.
    ''' </summary>
    Sub rotate3D()
        Dim ang1 As Single = tb_ang1.Value
        Dim ang2, ang3 As Single
        Dim aro1, aro2, aro3 As Single
        ' Example: 90° gives 90·π/180 ≈ 1.5708 rad before the offset r is subtracted.
        aro1 = (ang1 * Math.PI / 180) - r
        ang2 = tb_ang2.Value
        aro2 = (ang2 * Math.PI / 180) - l
        ang3 = tb_ang3.Value
        aro3 = (ang3 * Math.PI / 180) - q
        ' The tb_ang2 term is negated and passed first, matching the negated screen rotation in
        ' m_paint_vm.
        _3D.MatrixRotateMa(-1 * aro2, aro1, aro3)
    End Sub

    Private Sub tb_ang2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_ang2.ValueChanged
        recalculate()
    End Sub

    ''' <summary>
    ''' The Edit and Experimental items both show PM1 page 0; Help and Model both show page 1.
    ''' </summary>
    Private Sub EditToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        PM1.SelectedIndex = 0
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        PM1.SelectedIndex = 1
    End Sub

    Private Sub ExperimentalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMIExp.Click
        PM1.SelectedIndex = 0
    End Sub

    Private Sub ModelToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMIMod.Click
        PM1.SelectedIndex = 1
    End Sub

    Private Sub pnl_plunge_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnl_plunge.Paint

    End Sub

    Private Sub tb_ang3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_ang3.ValueChanged
        recalculate()
    End Sub

    ''' <summary>
    ''' Stores the press position as the reference point for the incremental deltas computed in
    ''' MouseMove.
    ''' </summary>
    Private Sub piccanvas_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles piccanvas.MouseDown
        xx = e.X
        yy = e.Y
        If e.Button = System.Windows.Forms.MouseButtons.Left Then 'Changes in angles
            y1 = (xx - e.X) / 100
            x1 = (yy - e.Y) / 100
            If Control.ModifierKeys = Keys.Shift Then
                z1 = (xx - e.X) / 100
            End If
        End If
    End Sub

    ''' <summary>
    ''' A left drag rotates the model by the pointer movement since the last event, at 100 px per
    ''' radian. xx and yy are updated after each step, so each call applies only the new movement.
    ''' </summary>
    Private Sub piccanvas_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles piccanvas.MouseMove

        Dim dxdraw, dydraw As Double
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Control.ModifierKeys = Keys.Shift Then
                'Rotate about z axis
                z1 = (xx - e.X) / 100
                ' Example: moving 50 px left gives xx - e.X = 50, a z rotation of 0.5 rad. It goes
                ' straight into the matrices and not into the replay history.
                _3D.MatrixRotate(0, 0, (xx - e.X) / 100, _3D.cMR)
                _3D.MatrixRotate(0, 0, (xx - e.X) / 100, _3D.xMR)
                xx = e.X
                yy = e.Y
                redraw()

            Else
                'Rotate about x and y axes
                y1 = (xx - e.X) / 100
                x1 = (yy - e.Y) / 100
                dxdraw = (xx - e.X) / 100
                dydraw = (yy - e.Y) / 100
                ' The history is 1-based: nrot is incremented before storing, so entries 1..nrot
                ' are what recalculate and Button1 walk.
                nrot += 1
                xrtot(nrot) = dxdraw
                yrtot(nrot) = dydraw
                ' Vertical movement is passed as the first argument and horizontal movement as the
                ' second, the same order recalculate uses when it replays.
                _3D.MatrixRotate(dydraw, dxdraw, 0, _3D.cMR)
                _3D.MatrixRotate(dydraw, dxdraw, 0, _3D.xMR)
                xx = e.X
                yy = e.Y
                redraw()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Snaps near-zero residual rotation amounts (between -0.001 and 0.001) to exactly 0.
    ''' </summary>
    Private Sub piccanvas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles piccanvas.MouseUp
        If y1 < 0.001 And y1 > -0.001 Then y1 = 0
        If x1 < 0.001 And x1 > -0.001 Then x1 = 0
    End Sub

    ''' <summary>
    ''' Repaints by calling redraw, which draws through its own CreateGraphics rather than
    ''' e.Graphics.
    ''' </summary>
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles piccanvas.Paint
        redraw()
    End Sub

    ''' <summary>
    ''' Clears piccanvas and hands the rotated model to _3D to draw. It first sets the screen centre
    ''' and the pixel-per-unit scale that _3D uses to map model coordinates onto the canvas.
    ''' </summary>
    Public Sub redraw()
        Dim g As Graphics = piccanvas.CreateGraphics
        Dim N As Integer
        Dim gp As Pen = New Pen(Color.Red, 1)
        Dim gp2 As Pen = New Pen(Color.Blue, 1)
        Dim emptyBrush As SolidBrush = New SolidBrush(sbLight)

        g.FillRectangle(emptyBrush, piccanvas.ClientRectangle)
        _3D.showGrid = False
        Application.DoEvents()
        _3D.xn = 100 'num grid lines
        _3D.yn = 100
        With piccanvas
            _3D.midx = (.Width - 1) / 2 'Midx, midy, unitx and unity are translation and scaling parameters.  They are used in part to get the
            _3D.midy = (.Height - 1) / 2 'coordinates of exact page center.
            ' Fits 2·yn units into the height; unitx equals unity so both axes share a scale.
            ' Example: Height 401 gives 400/200 = 2 px per unit, and midy 200.
            _3D.unity = (.Height - 1) / (_3D.yn * 2)
            _3D.unitx = _3D.unity

            If _3D.showGrid = True Then
                .ForeColor = _3D.gridColor
                For N = 1 To Me.Width / (_3D.unitx * 2)
                    g.DrawLine(gp, _3D.midx + _3D.unitx * N, 0, _3D.midx + _3D.unitx * N, .Height)
                    g.DrawLine(gp, _3D.midx - _3D.unitx * N, 0, _3D.midx - _3D.unitx * N, .Height)
                Next N
                For N = 1 To _3D.yn
                    g.DrawLine(gp, 0, _3D.midy + _3D.unity * N, .Width, _3D.midy + _3D.unity * N)
                    g.DrawLine(gp, 0, _3D.midy - _3D.unity * N, .Width, _3D.midy - _3D.unity * N)
                Next N
                g.DrawLine(gp2, _3D.midx, 0, _3D.midx, .Height) 'Draw x=0 line
                g.DrawLine(gp2, 0, _3D.midy, .Width, _3D.midy) 'Draw y=0 line
            End If
        End With
        ' cDraw is drawn with the cMR matrix and xDraw with xMR; these are the same two matrices
        ' every rotation updates together.
        _3D.Draw(_3D.cDraw, _3D.cMR, g)
        _3D.Drawx(_3D.xDraw, _3D.xMR, g)
        gp.Dispose()
        gp2.Dispose()
        emptyBrush.Dispose()
        g.Dispose()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Resets the view: reapplies scale and slider angles, then zeroes the drag history. In the
    ''' vardim 2 case it seeds one replay step of -1.5 rad in the vertical-drag slot, so recalculate
    ''' shows a tilted view. Otherwise the view has no drag rotation.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        _3D.reset()
        _3D.scale3D(nUD_HA.Value, nUD_VA.Value)
        rotate3D()
        Dim i As Integer
        For i = 1 To nrot
            xrtot(i) = 0
            yrtot(i) = 0
        Next
        If vardim = 2 Then
            xrtot(1) = 0
            yrtot(1) = -1.5
            nrot = 1
            recalculate()
        Else
            nrot = 0
        End If
        redraw()
    End Sub

#End Region

#Region "Variogram Files"

    Private Sub DGV_grdfiles_CellStateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellStateChangedEventArgs) Handles DGV_grdfiles.CellStateChanged

    End Sub

    ''' <summary>
    ''' Reacts only to the checkbox column. It clears all curves, draws the base graph, then adds
    ''' one curve per checked row. Row i-1 maps to curve index i, up to num_selected_events.
    ''' </summary>
    Private Sub DGV_grdfiles_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_grdfiles.CellValueChanged
        If DGV_grdfiles.Columns(e.ColumnIndex).Name = "DataGridViewCheckBoxColumn1" Then
            Try
                ZG.GraphPane.CurveList.Clear()
                CreateGraph(ZG)
                Dim i As Integer
                For i = 1 To num_selected_events
                    If DGV_grdfiles.Rows(i - 1).Cells(0).Value = True Then
                        CreateGraph(ZG, i)
                    End If
                Next
                Application.DoEvents()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A checkbox edit normally commits only when the cell loses focus. Committing here makes
    ''' CellValueChanged fire on the click itself.
    ''' </summary>
    Private Sub DGV_grdfiles_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV_grdfiles.CurrentCellDirtyStateChanged
        If DGV_grdfiles.IsCurrentCellDirty Then
            DGV_grdfiles.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub DGV_grdfiles_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_grdfiles.CellContentClick

    End Sub

    Private Sub DGV_grdfiles_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DGV_grdfiles.RowPostPaint

        ' Define the formatting to right align the text.
        Dim x As Integer
        ' The offset grows with the digit count so the right-aligned number clears the header
        ' edge. From 100 rows on, x stays 35.
        If DGV_grdfiles.Rows.Count < 11 Then
            x = 25
        ElseIf DGV_grdfiles.Rows.Count < 100 Then
            x = 30
        Else
            x = 35
        End If

        Dim centerFormat As New StringFormat()
        centerFormat.Alignment = StringAlignment.Far

        Using headerBrush As New SolidBrush(DGV_grdfiles.RowHeadersDefaultCellStyle.ForeColor)
            ' Adding 1 to the index string makes VB convert it back to a number, so row index 4 is
            ' drawn as "5". With Far alignment, the x offset marks the text's right edge.
            e.Graphics.DrawString((e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture) + 1), DGV_grdfiles.DefaultCellStyle.Font, headerBrush, e.RowBounds.Location.X + x, e.RowBounds.Location.Y + 4, centerFormat)
        End Using
    End Sub

    ''' <summary>
    ''' Widens the row header as the row count gains digits. From 1000 rows on, the last width set
    ''' stays.
    ''' </summary>
    Private Sub DGV_grdfiles_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DGV_grdfiles.RowsAdded
        If DGV_grdfiles.Rows.Count < 11 Then
            DGV_grdfiles.RowHeadersWidth = 30
        ElseIf DGV_grdfiles.Rows.Count < 100 Then
            DGV_grdfiles.RowHeadersWidth = 35
        ElseIf DGV_grdfiles.Rows.Count < 1000 Then
            DGV_grdfiles.RowHeadersWidth = 40
        End If
    End Sub

    ''' <summary>
    ''' Each assignment raises CellValueChanged, so the graph is rebuilt once per row set.
    ''' </summary>
    Private Sub Sellect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sellect.CheckedChanged
        If Me.Sellect.Checked = True Then
            For i As Integer = 0 To DGV_grdfiles.Rows.Count - 1
                DGV_grdfiles.Rows(i).Cells(0).Value = True
            Next
        Else
            For i As Integer = 0 To DGV_grdfiles.Rows.Count - 1
                DGV_grdfiles.Rows(i).Cells(0).Value = False
            Next
        End If
    End Sub

#End Region

End Class
