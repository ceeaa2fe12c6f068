' Collects variogram and variogram-model settings from the form's controls, copies them into
' shared fields, and writes them out as the GAMV and MODELV parameter files; results read back by
' read_res are plotted by CreateGraph. update_var_parameters and update_model_parameters must run
' before the write_* methods, because those methods print the shared fields rather than the
' controls. The event handlers keep lag spacing and maximum distance consistent, and derive the
' minor and vertical ranges from the major range and the anisotropy ratios. They also rerun the
' variogram or model step and repaint the anisotropy drawings. Handlers that check Focused react
' only to user edits, so programmatic updates don't cascade.
Partial Class frmVar_st
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Plots one curve from row curve_cnt - 1 of dis and gam, so curve_cnt is 1-based and matches
    ''' the same row of DGV_grdfiles, whose second cell labels the curve.
    ''' </summary>
    Private Sub CreateGraph(ByVal zgc As ZedGraph.ZedGraphControl, ByVal curve_cnt As Integer)

        ' get a reference to the GraphPane
        Dim myPane As ZedGraph.GraphPane = zgc.GraphPane
        ' Set the Titles
        zgc.GraphPane.Border.IsVisible = False
        zgc.GraphPane.Title.IsVisible = False

        zgc.BorderStyle = BorderStyle.None
        zgc.BackColor = sbLight
        zgc.GraphPane.Fill.Color = sbLight

        ' Set the x and y axis titles
        myPane.XAxis.Title.Text = "Lag Distance"
        myPane.YAxis.Title.Text = cb_ivtype.Text

        myPane.Chart.Fill.Color = sbLight
        Dim myCurve As ZedGraph.LineItem = Nothing
        Dim myCurve2 As ZedGraph.LineItem = Nothing
        Dim list As New ZedGraph.PointPairList
        Dim list2 As New ZedGraph.PointPairList
        Dim i As Integer
        ' GetUpperBound(1) is the last column index, so every row is scanned to the shared width
        ' of the arrays.
        For i = 0 To dis.GetUpperBound(1)  'lag distance should be the same for all files
            ' A point is dropped when either its lag distance or its value is exactly zero; e.g.
            ' dis = (0, 5, 10) and gam = (0.2, 0.4, 0) plot only (5, 0.4).
            If dis(curve_cnt - 1, i) <> 0 And gam(curve_cnt - 1, i) <> 0 Then
                list.Add(dis(curve_cnt - 1, i), gam(curve_cnt - 1, i))
            End If
        Next

        Dim lColor As UInt32
        Dim coDict As New Hashtable
        lColor = getRandomColor(coDict)
        ' Rnd returns values in [0, 1), so each channel lands in 0..255 after conversion, and
        ' overlaid curves usually get different colours.
        Dim rndColor As Color = System.Drawing.Color.FromArgb(Rnd() * 255, Rnd() * 255, Rnd() * 255)
        myCurve = myPane.AddCurve(Me.DGV_grdfiles.Rows(curve_cnt - 1).Cells(1).Value, list, rndColor, ZedGraph.SymbolType.Circle)

        'Change curve characteristics
        myCurve.Line.Width = 1.5F
        myCurve.Symbol.Size = 2
        zgc.GraphPane.Title.FontSpec.FontColor = System.Drawing.Color.Green
        'these color variations work well in the current GDI smoothing modes...
        myPane.YAxis.MajorGrid.IsVisible = True
        myPane.XAxis.MajorGrid.IsVisible = True

        myPane.XAxis.MajorGrid.Color = Color.LightGray
        myPane.YAxis.MajorGrid.Color = Color.LightGray

        zgc.GraphPane.XAxis.Title.FontSpec.Size = 10
        zgc.GraphPane.YAxis.Title.FontSpec.Size = 10
        myPane.XAxis.Scale.FontSpec.Size = 10
        myPane.YAxis.Scale.FontSpec.Size = 10


        ' The axis ends at lag spacing times number of lags, e.g. 10 × 15 = 150; non-numeric lag
        ' text throws here.
        myPane.XAxis.Scale.Max = tb_xlag.Text * Convert.ToDouble(nUD_nlag.Value)
        zgc.GraphPane.Legend.IsVisible = False
        zgc.GraphPane.Legend.Position = ZedGraph.LegendPos.TopCenter
        ' This replaces the sbLight chart fill set earlier, so the chart area ends up white.
        zgc.GraphPane.Chart.Fill = New ZedGraph.Fill(System.Drawing.Color.White)

        ' Calculate the Axis Scale Ranges
        zgc.AxisChange()
        ' AxisChange runs after the points and the X maximum are set so the ranges fit the data;
        ' Invalidate then queues the repaint.
        zgc.Invalidate()

    End Sub
    ''' <summary>
    ''' Skips one header line, then reads npoints lines into row m_event of arr1 and arr2, so both
    ''' arrays need at least m_event + 1 rows and npoints columns. A file with too few lines makes
    ''' LineInput throw; Finally still closes the unit and the exception reaches the caller.
    ''' </summary>
    Public Sub read_res(ByVal filen As String, ByRef arr1(,) As Double, ByRef arr2(,) As Double, ByVal npoints As Integer, _
                        ByVal m_event As Integer)
        Dim ivar As Integer
        'This subroutine was designed to read RESID datas only, from RESID.OUT file.
        Dim j As Integer
        Dim parseIndex As Integer
        Dim iunit As Integer
        Dim line As String
        iunit = FreeFile()
        FileOpen(iunit, filen, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Try

        line = LineInput(iunit)
        For j = 0 To npoints - 1
            line = LineInput(iunit)
            parseIndex = 0
            ivar = wordparse(line, 0, parseIndex)
            'this assumes that we obtain (ivar = 1) dependent output values. (RESID.OUT)
            parseIndex = 0
            arr1(m_event, j) = wordparse(line, 0, parseIndex)
            parseIndex = 0
            arr2(m_event, j) = wordparse(line, 0, parseIndex)
        Next
        Finally
            FileClose(iunit)
        End Try

    End Sub

    
    ''' <summary>
    ''' Copies the model controls into the shared m_ fields and returns False if any assignment
    ''' throws, such as on text that can't convert to a field's type. Fields assigned before the
    ''' failing one keep their new values.
    ''' </summary>
    Public Function update_model_parameters() As Boolean
        Try
            'behind this function is updating the global parameters for the model file.
            m_it = it_combo.SelectedIndex + 1
            m_cc = cc_box.Text
            m_ang1 = tb_ang1.Value
            m_ang2 = tb_ang2.Value
            m_ang3 = tb_ang3.Value
            m_a_hmax = tb_aa.Text
            m_a_hmin = tb_aa1.Text
            m_a_vert = tb_aa2.Text
            m_c0 = c0_box.Text
        Catch excep As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same pattern for the variogram fields: an exception returns False and leaves earlier fields
    ''' already updated.
    ''' </summary>
    Public Function update_var_parameters() As Boolean
        Try
            'This function updates the global variogram parameters

            nlag = nUD_nlag.Value
            ' The checkbox becomes the 1/0 flag that write_gamv_par prints as the standardize
            ' line.
            If cb_stand.Checked = True Then
                stand = 1
            Else
                stand = 0
            End If
            ivtype = cb_ivtype.SelectedIndex + 1
            xlag = tb_xlag.Text
            xltol = tb_xltol.Text
            azm = nUD_azm.Value
            atol = nUD_atol.Value
            bandwh = tb_bandwh.Text
            dip = NUD_dip.Value
            dtol = NUD_dtol.Value
            bandwv = tb_bandwv.Text
        Catch excep As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Writes modelfile with one value group per line, so each value's position in the file is
    ''' fixed by the order of the PrintLine calls. Errors are shown in a message box and not
    ''' rethrown, so the caller can't detect a failed write.
    ''' </summary>
    Public Sub write_model_par()
        'This writes the model parameter file for MODELV
        Dim iunit As Integer
        '**** iunit is used for model.par
        iunit = FreeFile()
        Try
            FileOpen(iunit, modelfile, OpenMode.Output)
            PrintLine(iunit, "                  Parameters for MODELV")
            PrintLine(iunit, "                  *******************")
            PrintLine(iunit)
            PrintLine(iunit, "START OF PARAMETERS:")
            PrintLine(iunit, modeloutfl)


            'this is the output model file
            'output resid.adt component -- may use this option later
            line = "1   100"
            PrintLine(iunit, line)
            ' Overwrites the shared xlag with total lag distance / 100, e.g. 10 × 15 / 100 = 1.5.
            ' A write_gamv_par that runs later without update_var_parameters therefore prints 1.5.
            xlag = tb_xlag.Text * Convert.ToDouble(nUD_nlag.Value) / 100

            line = azm & "  " & dip & "  " & xlag
            PrintLine(iunit, line)
            line = "1    " & m_c0
            PrintLine(iunit, line)
            ' Structure line: type index, sill contribution, then the three angles.
            line = m_it & "  " & m_cc & "  " & m_ang1 & "  " & m_ang2 & "  " & m_ang3
            PrintLine(iunit, line)
            ' Ranges in the order major horizontal, minor horizontal, vertical.
            line = m_a_hmax & "  " & m_a_hmin & "  " & m_a_vert
            PrintLine(iunit, line)
            FileClose(iunit)
        Catch e As Exception
            FileClose(iunit)
            MsgBox(e.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes varfile purely from shared fields, so update_var_parameters has to run first for the
    ''' file to reflect the form.
    ''' </summary>
    Sub write_gamv_par()
        'This Subroutine writes the variogram calculation parameter file for GAMV

        Dim iunit As Integer
        '**** iunit is used for gamv.par
        iunit = FreeFile()

        Try
            FileOpen(iunit, varfile, OpenMode.Output)
            PrintLine(iunit, "                  Parameters for GAMV")
            PrintLine(iunit, "                  *******************")
            PrintLine(iunit)
            PrintLine(iunit, "START OF PARAMETERS:")
            PrintLine(iunit, vardatafl) ' file with data
            line = "1   2    0 "                                ' columns for X,Y,Z and the variable (change later)...
            PrintLine(iunit, line)
            line = "1   3  "
            PrintLine(iunit, line)
            line = tmin & "  " & tmax                            'trimming limits
            PrintLine(iunit, line)
            PrintLine(iunit, varoutfl)                    ' file for variogram output
            PrintLine(iunit, nlag)                        ' number of lags
            PrintLine(iunit, xlag)                        ' lag separation dis
            PrintLine(iunit, xltol)                       ' lag tolerance???
            PrintLine(iunit, ndir)                        ' numbers of directions
            ' One direction line, in the order azimuth, azimuth tolerance, horizontal bandwidth,
            ' dip, dip tolerance, vertical bandwidth.
            line = azm & "  " & atol & "  " & bandwh & "  " & dip & "  " & dtol & "  " & bandwv
            PrintLine(iunit, line)
            PrintLine(iunit, stand)                       ' starndardize to sill of 1.0 by default
            PrintLine(iunit, nvar)                        'only one variable by default

            ' The variogram type index goes last, after the two fixed values.
            line = "1    1    " & ivtype
            PrintLine(iunit, line)
            FileClose(iunit)
        Catch e As Exception
            FileClose(iunit)
            MsgBox(e.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Identical to write_gamv_par apart from the column line below.
    ''' </summary>
    Sub write_gamv_par3()
        'This Subroutine writes the variogram calculation parameter file for GAMV with the residual option

        Dim iunit As Integer
        '**** iunit is used for gamv.par
        iunit = FreeFile()


        Try
            FileOpen(iunit, varfile, OpenMode.Output)
            PrintLine(iunit, "                  Parameters for GAMV")
            PrintLine(iunit, "                  *******************")
            PrintLine(iunit)
            PrintLine(iunit, "START OF PARAMETERS:")
            PrintLine(iunit, vardatafl) ' file with dat
            ' Differs from write_gamv_par only in the third column, 4 instead of 0.
            line = "1   2   4 "                                ' columns for X,Y,Z and the variable (change later)...
            PrintLine(iunit, line)
            line = "1   3  "
            PrintLine(iunit, line)
            line = tmin & "  " & tmax                            'trimming limits
            PrintLine(iunit, line)
            PrintLine(iunit, varoutfl)                    ' file for variogram output
            PrintLine(iunit, nlag)                        ' number of lags
            PrintLine(iunit, xlag)                        ' lag separation dis
            PrintLine(iunit, xltol)                       ' lag tolerance???
            PrintLine(iunit, ndir)                        ' numbers of directions
            line = azm & "  " & atol & "  " & bandwh & "  " & dip & "  " & dtol & "  " & bandwv
            PrintLine(iunit, line)
            PrintLine(iunit, stand)                       ' starndardize to sill of 1.0 by default
            PrintLine(iunit, nvar)                        'only one variable by default

            line = "1    1    " & ivtype
            PrintLine(iunit, line)

            FileClose(iunit)
        Catch e As Exception
            FileClose(iunit)
            MsgBox(e.Message)
        End Try
    End Sub
    Private Sub nUD_azm_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nUD_azm.MouseUp
    End Sub

    ''' <summary>
    ''' An azimuth above 180 wraps to 0; setting Value raises ValueChanged again, and that nested
    ''' call, now in range, repaints.
    ''' </summary>
    Private Sub nUD_azm_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nUD_azm.ValueChanged
        If nUD_azm.Value > 180 Then
            nUD_azm.Value = 0
        End If
        m_paint()
    End Sub

    ''' <summary>
    ''' Caps the azimuth tolerance at 90; the re-raised event then repaints.
    ''' </summary>
    Private Sub nUD_atol_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nUD_atol.ValueChanged
        If nUD_atol.Value > 90 Then
            nUD_atol.Value = 90
        End If
        m_paint()
    End Sub

    ''' <summary>
    ''' With autolag on, spacing is derived from maximum distance (100 / 20 = 5); otherwise maximum
    ''' distance becomes spacing × lags. Writing tb_maxdist also fires its TextChanged handler,
    ''' which recomputes tb_xlag as the round trip. Conversion errors are swallowed.
    ''' </summary>
    Private Sub nUD_nlag_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nUD_nlag.ValueChanged
        Try
            If cb_autolag.Checked = True Then
                tb_xlag.Text = tb_maxdist.Text / Convert.ToDouble(nUD_nlag.Value)
            Else
                tb_maxdist.Text = tb_xlag.Text * Convert.ToDouble(nUD_nlag.Value)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Tab 0 of PM1 reruns the variogram; any other tab reruns the model.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_apply.Click
        If PM1.SelectedIndex = 0 Then
            run_var()
        Else

            run_model()
        End If

    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        m_paint()

    End Sub

    ''' <summary>
    ''' The dialog closes only if every model field converts.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        If Not update_model_parameters() Then
            MsgBox("Please enter numeric values for the model parameters.")
            ' The button's DialogResult would still close the dialog with OK.
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs whether or not autolag is set, e.g. 120 / 12 lags gives a spacing of 10. Double
    ''' division by zero lags yields a non-finite text rather than an exception.
    ''' </summary>
    Private Sub tb_maxdist_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_maxdist.TextChanged
        If IsNumeric(tb_maxdist.Text) Then
            tb_xlag.Text = tb_maxdist.Text / Convert.ToDouble(nUD_nlag.Value)
        End If
    End Sub

    ''' <summary>
    ''' CreateGraph takes the Y-axis title from cb_ivtype.Text, so the rerun relabels the plot.
    ''' </summary>
    Private Sub cb_ivtype_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_ivtype.SelectedIndexChanged
        run_var()
    End Sub

    ''' <summary>
    ''' Major range text saved before index 3 capped it; Nothing means there is nothing to restore.
    ''' </summary>
    Private hmax_before_power As String = Nothing

    Private Sub it_combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles it_combo.SelectedIndexChanged

        ' Programmatic index changes fail the Focused test and neither touch the range nor rerun
        ' the model.
        If it_combo.Focused = True Then
            ' Index 3 caps the major range at 2; any other type restores the range that Power
            ' capped, or else the last stored m_a_hmax.
            If it_combo.SelectedIndex = 3 Then 'kernel variogram
                ' E.g. "50" is saved and the box shows 2; choosing another type later puts "50"
                ' back.
                If tb_aa.Text > 2 Then 'if h = 2
                    hmax_before_power = tb_aa.Text
                    tb_aa.Text = 2
                End If
            ElseIf hmax_before_power IsNot Nothing Then
                tb_aa.Text = hmax_before_power
                hmax_before_power = Nothing
            Else
                tb_aa.Text = m_a_hmax
            End If
            run_model()
        End If

    End Sub

    ''' <summary>
    ''' A user edit of the major range caps it at 2 for index 3, then sets minor = major / HA and
    ''' vertical = major / VA, rounded by CInt. E.g. 100 with HA = 3 and VA = 4 gives 33 and 25.
    ''' </summary>
    Private Sub aa_box_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_aa.TextChanged
        If tb_aa.Focused = True Then
            If IsNumeric(tb_aa.Text) Then
                If it_combo.SelectedIndex = 3 _
                            AndAlso tb_aa.Text > 2 Then 'kernel variogram and a >2 
                    ' Setting Text re-enters this handler while the box still has focus; the
                    ' second pass sees 2 and only recomputes the ranges.
                    tb_aa.Text = 2
                End If
                m_a_vert = CInt(tb_aa.Text / Me.nUD_VA.Value)
                tb_aa2.Text = CStr(m_a_vert)
                m_a_hmin = CInt(tb_aa.Text / Me.nUD_HA.Value)
                tb_aa1.Text = CStr(m_a_hmin)
            End If

        End If
    End Sub


    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' Unlike ValueChanged, this runs regardless of focus, so leaving the control always refreshes
    ''' the minor range.
    ''' </summary>
    Private Sub nUD_HA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nUD_HA.LostFocus
        m_a_hmin = CInt(tb_aa.Text / Me.nUD_HA.Value)
        tb_aa1.Text = CStr(m_a_hmin)
        recalculate()
    End Sub
    ''' <summary>
    ''' The Focused guard ignores programmatic changes; LostFocus covers edits finished without a
    ''' focused ValueChanged.
    ''' </summary>
    Private Sub nUD_HA_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nUD_HA.ValueChanged
        If Me.nUD_HA.Focused = True Then
            m_a_hmin = CInt(tb_aa.Text / Me.nUD_HA.Value)
            tb_aa1.Text = CStr(m_a_hmin)
            recalculate()
        End If

    End Sub

    Private Sub nUD_VA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nUD_VA.LostFocus
        m_a_vert = CInt(tb_aa.Text / Me.nUD_VA.Value)
        tb_aa2.Text = CStr(m_a_vert)
        recalculate()
    End Sub

    Private Sub nUD_VA_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nUD_VA.ValueChanged
        If Me.nUD_VA.Focused = True Then
            m_a_vert = CInt(tb_aa.Text / Me.nUD_VA.Value)
            tb_aa2.Text = CStr(m_a_vert)
            recalculate()
        End If
    End Sub


    ''' <summary>
    ''' Draws the plan view. Red axes cross the panel centre, and an ellipse, turned by tb_ang1 - 90
    ''' degrees, has its width set by the panel and its height by the panel height divided by the
    ''' horizontal anisotropy ratio.
    ''' </summary>
    Public Sub m_paint_hm() 'this paints the horizontal variogram ellipse on the panel
        Dim pnl As Panel = Me.pnl_hany
        Dim clear As SolidBrush
        pnl.BackColor = sbLight
        clear = New SolidBrush(sbDark)
        Dim ellipseRect As Rectangle
        Dim ellipseBRUSH As SolidBrush = New SolidBrush(sbLight)
        Dim g As Graphics ' g is the API
        Dim p1, p2 As Pen
        ' CreateGraphics output isn't retained, so the drawing lasts only until the next repaint,
        ' which is why the Paint handler redraws.
        g = pnl.CreateGraphics()
        p2 = New Pen(sbDark, 1)
        p1 = New Pen(Color.Red, 1)
        Dim sf As StringFormat


        Dim centerX As Integer = pnl.Width / 2
        Dim y0particl As Integer
        Dim centerY As Integer = pnl.Height / 2
        Dim h2particl As Integer
        'the particles change with zoom factor


        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Dim rectF1 As Font = New Font("Arial", 7, FontStyle.Regular)
        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        Try
            g.FillRectangle(ellipseBRUSH, pnl.ClientRectangle)
            g.DrawLine(p1, centerX, 0, centerX, pnl.Height) ''X accent  ---- This does not move
            g.DrawLine(p1, 0, centerY, pnl.Width, centerY) 'Y accent -----
            g.DrawString("Y", rectF1, Brushes.Black, centerX, 0)
            g.DrawString("X", rectF1, Brushes.Black, pnl.Width - 8, centerY)
            g.DrawString("Plan View", rectF1, Brushes.Black, centerX, centerY - 10, sf)

            ' Translating before rotating makes the rotation pivot on the panel centre; with
            ' tb_ang1 = 0 the -90 turn lays the long axis along the Y line.
            g.TranslateTransform(centerX, centerY)

            g.RotateTransform(Me.tb_ang1.Value - 90)
            ' For a 200 × 200 panel with ratio 2, the top is -100 / 2 + 10 = -40 and the height
            ' 200 / 2 - 20 = 80. That gives a 180 × 80 ellipse centred on the origin; ratios of 10
            ' or more collapse the height to 0.
            If ((-centerY / Me.nUD_HA.Value) + 10) < 0 Then
                y0particl = (-centerY / Me.nUD_HA.Value) + 10
            Else
                y0particl = 0
            End If
            If ((pnl.Height / Me.nUD_HA.Value) - 20) > 0 Then
                h2particl = (pnl.Height / Me.nUD_HA.Value) - 20
            Else
                h2particl = 0
            End If
            ellipseRect = New Rectangle(-centerX + 10, y0particl, pnl.Width - 20, h2particl)
            'draw Horizontal continuity
            g.DrawEllipse(p2, ellipseRect)

        Catch ex As Exception
            p1.Dispose()
            p2.Dispose()
            g.Dispose()
            clear.Dispose()
            ellipseBRUSH.Dispose()
        End Try

        p2.Dispose()
        p1.Dispose()
        g.Dispose()

        ellipseBRUSH.Dispose()
        clear.Dispose()
        rectF1.Dispose()
        sf.Dispose()
    End Sub

End Class
