' Drives a variogram-fitting dialog that computes a modeled variogram and experimental variograms
' and plots them together on one ZedGraph chart. On load it fills the event grid, resets the
' rotation arrays, copies the stored model parameters into the controls, and then runs run_model,
' run_var and redraw in that order. run_model writes a parameter file, calls vmodel and reads 101
' model points into mdis/mgam. run_var writes gamv parameters, calls gamvdll and reads lag results
' into dis/gam. CreateGraph reads mdis/mgam on every call, so run_model has to have filled them
' before run_var draws anything.
Imports System.IO
Imports MapWinUtility
Imports ZedGraph

Partial Public Class frmVar_st
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Protected WithEvents tb_ang1 As System.Windows.Forms.NumericUpDown
#End Region

    ''' <summary>
    ''' Shared rotation arrays. Entries 1 through nrot are zeroed on load, and in 2D only entry 1 is
    ''' then set.
    ''' </summary>
    Public Shared xrtot(100000) As Single
    Public Shared yrtot(1000000) As Single

    ''' <summary>
    ''' Paints the direction selector: the panel background, an ellipse inset 6 px, two shaded
    ''' wedges and red crosshairs. The start angles differ by 180°, so a direction and its reverse
    ''' are both shaded. With azm 30 and atol 15, the wedges start at 105° and -75° and each sweeps
    ''' 30°.
    ''' </summary>
    Sub m_paint()
        Panel1.BackColor = sbLight
        Dim sbDarkBrush As New SolidBrush(sbDark)
        Dim g As System.Drawing.Graphics
        Dim myPen As Pen, myPen2 As Pen
        Dim vcntrlRec As Rectangle
        Dim sbBack As New SolidBrush(sbLight)
        g = Me.Panel1.CreateGraphics
        myPen2 = New Pen(Color.Black, 1)
        myPen = New Pen(Color.Red, 1)
        Dim xcentr As Integer = Panel1.Width / 2
        Dim ycentr As Integer = Panel1.Height / 2

        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        vcntrlRec = New Rectangle(6, 6, Panel1.Width - 12, Panel1.Height - 12)
        Try
            g.FillRectangle(sbBack, Panel1.ClientRectangle)
            g.DrawEllipse(myPen2, vcntrlRec)
            g.FillPie(sbDarkBrush, vcntrlRec, Convert.ToSingle(nUD_azm.Value - nUD_atol.Value + 90), Convert.ToSingle(nUD_atol.Value * 2))
            g.FillPie(sbDarkBrush, vcntrlRec, Convert.ToSingle(nUD_azm.Value - 90 - nUD_atol.Value), Convert.ToSingle(nUD_atol.Value * 2))
            g.DrawLine(myPen, xcentr, 0, xcentr, Panel1.Height)
            g.DrawLine(myPen, 0, ycentr, Panel1.Width, ycentr)
        Catch ex As Exception
            ' The pens, brushes and Graphics created here are disposed whether or not drawing
            ' throws.
            myPen.Dispose()
            myPen2.Dispose()
            g.Dispose()
            sbDarkBrush.Dispose()
            sbBack.Dispose()
        End Try
        myPen2.Dispose()
        myPen.Dispose()
        g.Dispose()
        sbBack.Dispose()
        sbDarkBrush.Dispose()
    End Sub


    Private Sub frmVar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With DGV_grdfiles
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(DGV_grdfiles.DefaultCellStyle.Font, FontStyle.Bold)
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.FromArgb(69, 75, 116)
            .RowHeadersVisible = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        Dim i As Integer
        ' Column 0 starts the loop one past, so the checkbox column is left without automatic
        ' sorting.
        For i = 1 To DGV_grdfiles.Columns.Count - 1

            DGV_grdfiles.Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
        Next

        Dim j As Integer
        For j = 0 To tot_num_event - 1
            DGV_grdfiles.Rows.Add()
        Next

        Dim q As DateTime
        Dim row As Integer
        ' Row j-1 gets event j, because selected_events is 1-based and the grid rows are 0-based.
        For j = 1 To tot_num_event
            DGV_grdfiles.Rows(row).Cells(1).Value = selected_events(j)
            Try
                q = m_events(j - 1)
            Catch ex As Exception
                q = Date.Now
            End Try
            row += 1
        Next

        If num_selected_events > 0 Then
            For j = 1 To num_selected_events
                ' The loop stops at Count-2 because the grid still ends with its new-row
                ' placeholder until AllowUserToAddRows is switched off below.
                For i = 0 To DGV_grdfiles.Rows.Count - 2
                    If selected_events(j) = DGV_grdfiles.Rows(i).Cells(1).Value Then
                        DGV_grdfiles.Rows(i).Cells(0).Value = True
                    End If
                Next
            Next
        End If

        DGV_grdfiles.AllowUserToAddRows = False

        For j = 1 To nrot
            xrtot(j) = 0
            yrtot(j) = 0
        Next
        ' In 2D one rotation is kept, with xrtot(1)=0 and yrtot(1)=-1.5. In 3D nrot is set to 0.
        If vardim = 2 Then

            xrtot(1) = 0.0
            yrtot(1) = -1.5
            nrot = 1
        Else
            nrot = 0
        End If

        generate_matrices()


        ' Lags span 66% of radius. With radius 1000, maxdist is 660 and the lag spacing is 660/25
        ' = 26.4, since / is floating division.
        nlag = 25
        nUD_nlag.Value = nlag

        tb_maxdist.Text = CInt(radius * 0.66)
        tb_xlag.Text = CInt(radius * 0.66) / nlag

        vardatafl = datafl
        ' m_it counts from 1, while the combo index counts from 0.
        it_combo.SelectedIndex = m_it - 1
        cc_box.Text = m_cc
        tb_ang1.Value = m_ang1
        tb_ang2.Value = m_ang2
        tb_ang3.Value = m_ang3
        tb_aa.Text = m_a_hmax
        tb_aa1.Text = m_a_hmin
        tb_aa2.Text = m_a_vert
        c0_box.Text = m_c0
        ' Anisotropy ratios come from the ranges. For example, hmax 300 and hmin 100 give 3.
        nUD_HA.Value = m_a_hmax / m_a_hmin
        nUD_VA.Value = m_a_hmax / m_a_vert

        ' Dip, vertical range and the second and third angles are shown and enabled only when
        ' vardim is 3.
        If vardim = 3 Then
            NUD_dip.Enabled = True
            NUD_dtol.Enabled = True
            tb_bandwv.Enabled = True
            tb_aa2.Enabled = True
            tb_ang2.Enabled = True
            nUD_VA.Enabled = True
            tb_ang3.Enabled = True
            NUD_dip.Visible = True
            NUD_dtol.Visible = True
            tb_bandwv.Visible = True
            tb_aa2.Visible = True
            tb_ang2.Visible = True
            nUD_VA.Visible = True
            tb_ang3.Visible = True
            Label42.Visible = True
            Label43.Visible = True
            Label47.Visible = True
            Label80.Visible = True
            pnl_vany.Visible = True
            pnl_plunge.Visible = True
        Else
            NUD_dip.Enabled = False
            NUD_dtol.Enabled = False
            tb_bandwv.Enabled = False
            tb_aa2.Enabled = False
            tb_ang2.Enabled = False
            nUD_VA.Enabled = False
            tb_ang3.Enabled = False
            NUD_dip.Visible = False
            NUD_dtol.Visible = False
            tb_bandwv.Visible = False
            tb_aa2.Visible = False
            tb_ang2.Visible = False
            nUD_VA.Visible = False
            tb_ang3.Visible = False
            Label42.Visible = False
            Label43.Visible = False
            Label47.Visible = False
            Label80.Visible = False
            pnl_vany.Visible = False
            pnl_plunge.Visible = False
        End If


        Application.DoEvents()
        MenuStrip1.Renderer = New KT3DRenderer
        ' The model is run before the experimental variogram, so mdis/mgam already exist when
        ' run_var calls CreateGraph.
        recalculate()
        run_model()
        run_var()
        redraw()
    End Sub

    Public Sub run_var()
        ' If update_var_parameters returns False, nothing is written or run.
        If Not update_var_parameters() Then Exit Sub
        If vardim = 2 Then
            ' There is one row per selected event and nlag+2 lag slots per row, so read_res can
            ' store event i in row i-1.
            ReDim dis(0 To num_selected_events - 1, 0 To nlag + 1)
            ReDim gam(0 To num_selected_events - 1, 0 To nlag + 1)
            ZG.GraphPane.CurveList.Clear()
            CreateGraph(ZG)
            If stochastic Then
                For i As Integer = 1 To num_selected_events
                    ' Each event gets its own input file and gamv run. The first failure in
                    ' writing stops the whole loop.
                    If Not mKT3D.create_infile_st(selected_events, i, ndmax) Then Exit Sub

                    vardatafl = Path.GetFileNameWithoutExtension(parfile) & ".in"

                    If Not mTools.WriteASCII_datafile_VB(vardatafl, Data_array_st) Then Exit Sub
                    write_gamv_par()
                    Try
                        ' On an exception the message is shown and the loop stops. Rows already
                        ' read stay in dis/gam.
                        gamvdll(varfile, varfile.Length)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Exit Sub
                    End Try


                    read_res(varoutfl, dis, gam, nlag + 1, i - 1)

                    ' All events are computed, but only rows checked in column 0 are drawn.
                    If DGV_grdfiles.Rows(i - 1).Cells(0).Value = True Then
                        CreateGraph(ZG, i)
                    End If
                Next
                Application.DoEvents()
            Else
                ' Non-stochastic 2D only writes the parameter file, and no variogram is run or
                ' read.
                write_gamv_par()
            End If
        Else
            ' 3D makes a single run whose results go into row 0.
            write_gamv_par3()

            Try
                gamvdll(varfile, varfile.Length)
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
            ReDim dis(0 To 0, 0 To nlag + 1)
            ReDim gam(0 To 0, 0 To nlag + 1)
            read_res(varoutfl, dis, gam, nlag + 1, 0)
            CreateGraph(ZG)
            Application.DoEvents()
        End If
    End Sub

    Public Sub run_model()
        ' If update_model_parameters returns False, the existing mdis/mgam are left unchanged.
        If Not update_model_parameters() Then Exit Sub

        write_model_par()
        Try
            vmodel(modelfile, modelfile.Length)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' read_res fills row 0 with the 101 model points, and CreateGraph plots only that row.
        ReDim mdis(0 To 1, 0 To 100)
        ReDim mgam(0 To 1, 0 To 100)
        read_res(modeloutfl, mdis, mgam, 101, 0)

        CreateGraph(ZG)
        Application.DoEvents()

    End Sub

    Private Sub CreateGraph(ByVal zgc As ZedGraph.ZedGraphControl)
        Dim mpane As GraphPane


        ' Get a reference to the GraphPane
        mpane = zgc.GraphPane

        zgc.GraphPane.Border.IsVisible = False
        zgc.GraphPane.Title.IsVisible = False
        zgc.BorderStyle = BorderStyle.None
        zgc.BackColor = sbLight
        zgc.GraphPane.Fill.Color = sbLight
        Dim i As Integer
        With mpane
            .XAxis.Title.Text = "Lag Distance"
            .YAxis.Title.Text = cb_ivtype.Text
            .Chart.Fill.Color = sbLight
        End With
        Dim myCurve As LineItem = Nothing
        Dim myCurve_mod As LineItem = Nothing
        Dim list1 As PointPairList = New PointPairList
        Dim list2 As PointPairList = New PointPairList

        ' Earlier model curves are removed so stale points vanish. Experimental curves are left
        ' alone.
        For i = mpane.CurveList.Count - 1 To 0 Step -1
            ' The loop walks backwards, so removing an item does not shift the indices that are
            ' still to be checked.
            If mpane.CurveList.Item(i).Label.Text = "Modeled Variogram" Then
                mpane.CurveList.RemoveAt(i)
            End If
        Next
        ' All 101 model points are plotted, from mdis/mgam row 0.
        For i = 0 To mdis.GetUpperBound(1)
            list2.Add(mdis(0, i), mgam(0, i))
        Next

        myCurve_mod = mpane.AddCurve("Modeled Variogram", list2, Color.Red, SymbolType.Default)
        myCurve_mod.Line.Width = 2
        myCurve_mod.Symbol.Fill = New ZedGraph.Fill(sbMedLight)
        mpane.Title.FontSpec.FontColor = Color.Green
        mpane.XAxis.MajorGrid.IsVisible = True
        mpane.YAxis.MajorGrid.IsVisible = True
        mpane.XAxis.MajorGrid.Color = Color.LightGray
        mpane.YAxis.MajorGrid.Color = Color.LightGray
        mpane.XAxis.Title.FontSpec.Size = 10

        mpane.YAxis.Title.FontSpec.Size = 10
        mpane.XAxis.Scale.FontSpec.Size = 10
        mpane.YAxis.Scale.FontSpec.Size = 10
        ' The x-axis ends at lag spacing times lag count, for example 26.4 × 25 = 660, which
        ' matches maxdist.
        mpane.XAxis.Scale.Max = CDbl(tb_xlag.Text) * nUD_nlag.Value
        mpane.Legend.Position = ZedGraph.LegendPos.TopCenter

        mpane.Chart.Fill = New ZedGraph.Fill(Color.White)

        ' AxisChange recalculates the scales for the new curves, and Invalidate then repaints the
        ' control.
        zgc.AxisChange()
        zgc.Invalidate()
    End Sub

End Class
