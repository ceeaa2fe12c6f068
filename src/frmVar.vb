' Drives a dialog that computes an experimental variogram and a variogram model through two native
' routines in kt3ddll, plots both with ZedGraph, and draws anisotropy views. Each run first copies
' control values into fields or mPublics (update_var_parameters, update_model_parameters), then
' writes a text parameter file and passes its name to gamvdll or vmodel. It then reads the output
' file back with read_res into dis/gam or mdis/mgam and replots through CreateGraph. The direction
' sectors, the ellipses and the rotatable 3D picture on piccanvas are drawn straight onto controls
' with CreateGraphics, so Paint and change handlers must redraw them. The 3D picture depends on
' the matrices cMR and xMR plus the Shared drag history in xrtot/yrtot, which recalculate rebuilds
' and replays in order.
Imports System
Imports System.IO

Public Class frmVar

    Dim d As Object
    Dim f As Object
    Dim h As Object

    ''' <summary>
    ''' Both native entry points receive a parameter file name and its character count; the output
    ''' file named inside that parameter file is read afterwards with read_res.
    ''' </summary>
    Declare Sub gamvdll Lib "kt3ddll" (ByVal test As String, ByVal len As Integer)
    Declare Sub vmodel Lib "kt3ddll" (ByVal test As String, ByVal len As Integer)

#Region "Declarations"
    ''' <summary>
    ''' Experimental lag distances and variogram values, indexed (row, lag), with row 0 the only row
    ''' run_var fills; the initial (1,1) size lets CreateGraph take bounds before the first run.
    ''' </summary>
    Public dis(1, 1) As Double
    Public gam(1, 1) As Double
    ''' <summary>
    ''' Model curve points; run_model resizes these to (1,101) and fills row 0 with 102 points, and
    ''' CreateGraph plots row 0 only.
    ''' </summary>
    Public mdis(1, 1) As Double
    Public mgam(1, 1) As Double

    ''' <summary>
    ''' Experimental settings copied from the controls by update_var_parameters and written by
    ''' write_gamv_par/write_gamv_par3 in a fixed line order, so they are only as current as the
    ''' last successful update.
    ''' </summary>
    Public nlag As Integer
    Public stand As Integer
    ''' <summary>
    ''' ivtype is the 1-based position in cb_ivtype, e.g. the third entry gives 3.
    ''' </summary>
    Public ivtype As Integer
    ''' <summary>
    ''' ndir and nvar start at 1 and are written as-is to the parameter file.
    ''' </summary>
    Public ndir As Integer = 1
    Public nvar As Integer = 1

    Public xlag As Double
    Public xltol As Double
    Public azm As Double
    Public atol As Double
    Public bandwh As Double
    Public dip As Double
    Public dtol As Double
    Public bandwv As Double

    ' These are so the files do not get over written
    Public varfile As String = "gamv.par"
    ''' <summary>
    ''' Load replaces vardatafl with mPublics.datafl, and 2D run_var replaces it again with the
    ''' parfile name given a .in extension, e.g. data\kt3d.par gives kt3d.in, since
    ''' GetFileNameWithoutExtension also drops the folder.
    ''' </summary>
    Public vardatafl As String = "gamv.dat"
    ''' <summary>
    ''' varoutfl is both the output name written into the parameter file and the file read_res opens
    ''' afterwards, so the two always refer to the same file.
    ''' </summary>
    Public varoutfl As String = "gamv.out"

    ''' <summary>
    ''' Relative names resolve against the current directory; writing a parameter file truncates any
    ''' earlier file of the same name.
    ''' </summary>
    Public modelfile As String = "modelv.par"
    Public modeloutfl As String = "modelv.out"
#End Region

#Region "Panel1 Functions"
    ''' <summary>
    ''' Draws the direction selector on Panel1: a circle with two opposite filled wedges, each
    ''' 2*atol wide, centred on azm and azm+180 measured clockwise from the top. GDI+ pie angles run
    ''' clockwise from the +x axis, hence the ±90 shifts: azm 30 and atol 15 give one wedge from -75
    ''' to -45 degrees (centred 30 degrees clockwise of north) and one from 105 to 135.
    ''' </summary>
    Public Sub m_paint()
        With Panel1
            .BackColor = sbLight
        End With

        Dim sbNeeded As New SolidBrush(sbDark)

        Dim dataGraph As Graphics

        Dim aziPen As Pen
        Dim wPen As Pen

        Dim ellipseRect As Rectangle
        Dim myBrush As New SolidBrush(sbLight)

        ' CREATE GRAPHICS OBJECT
        dataGraph = Panel1.CreateGraphics()
        wPen = New Pen(Color.Black, 1)
        aziPen = New Pen(Color.Red, 1)

        ' Halving an odd size gives a .5 that the Integer assignment rounds to even, e.g. 101/2 =
        ' 50.5 becomes 50.
        Dim midx As Integer = Panel1.Width / 2
        Dim midy As Integer = Panel1.Height / 2

        dataGraph.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' The circle is inset 6 pixels on every side, and both wedges use the same rectangle so
        ' they stay inside it.
        ellipseRect = New Rectangle(6, 6, Panel1.Width - 12, Panel1.Height - 12)

        ' Drawing goes straight onto the panel and is lost on the next repaint, which is why
        ' Panel1_Paint and the azm/atol handlers call this method again.
        Try
            dataGraph.FillRectangle(myBrush, Panel1.ClientRectangle)
            dataGraph.DrawEllipse(wPen, ellipseRect)

            dataGraph.FillPie(sbNeeded, ellipseRect, nUD_azm.Value - nUD_atol.Value + 90, nUD_atol.Value * 2)
            dataGraph.FillPie(sbNeeded, ellipseRect, nUD_azm.Value - (CDec(90)) - nUD_atol.Value, nUD_atol.Value * 2)


            dataGraph.DrawLine(aziPen, midx, 0, midx, Panel1.Height)
            dataGraph.DrawLine(aziPen, 0, midy, Panel1.Width, midy)
        Catch ex As Exception
            aziPen.Dispose()
            wPen.Dispose()
            dataGraph.Dispose()
            sbNeeded.Dispose() : myBrush.Dispose()
        End Try


        wPen.Dispose()
        aziPen.Dispose()
        dataGraph.Dispose()
        myBrush.Dispose()
        sbNeeded.Dispose()

    End Sub

#End Region

#Region "Form Functions"
    ''' <summary>
    ''' Resets the shared rotation history, seeds a starting tilt for 2D, builds the matrices, fills
    ''' the controls from mPublics and runs both calculations once.
    ''' </summary>
    Private Sub frmVar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' nrot and xrtot/yrtot are Shared, so they still hold the previous dialog's drags; the
        ' loop clears exactly the recorded entries, and Nothing assigned to a Single stores 0.
        For jj As Integer = 1 To nrot
            xrtot(jj) = Nothing
            yrtot(jj) = Nothing
        Next

        ' In 2D a single recorded step of (0, -1.5) is stored so recalculate replays it and the
        ' view starts tilted; 3D starts with no replayed steps.
        If mPublics.vardim = 2 Then
            xrtot(1) = Nothing : yrtot(1) = -1.5
            nrot = 1
        Else
            nrot = 0
        End If

        generate_matrices()

        ' Assigning nUD_nlag raises its ValueChanged handler, which recomputes one box from the
        ' other; the next two lines then set both explicitly. Example: radius 1000 gives maximum
        ' distance CInt(660) = 660 and lag 660/25 = 26.4.
        nlag = 25
        nUD_nlag.Value = nlag

        tb_maxdist.Text = CInt(mPublics.radius * 0.66)
        tb_xlag.Text = CInt(mPublics.radius * 0.66) / nlag

        vardatafl = mPublics.datafl

        ' Getting the variabels for the defaults in the Semivar model
        it_combo.SelectedIndex = mPublics.m_it - 1
        cc_box.Text = mPublics.m_cc
        tb_ang1.Value = mPublics.m_ang1
        tb_ang2.Value = mPublics.m_ang2
        tb_ang3.Value = mPublics.m_ang3
        tb_aa.Text = mPublics.m_a_hmax
        tb_aa1.Text = mPublics.m_a_hmin
        tb_aa2.Text = mPublics.m_a_vert
        c0_box.Text = mPublics.m_c0

        ' The ratios are derived from the ranges, e.g. hmax 300 and hmin 100 give 3; the result
        ' must lie within the control's Minimum..Maximum or assigning Value raises an exception.
        ' These controls' handlers check Focused, so setting them here does not rewrite the
        ' ranges.
        nUD_HA.Value = mPublics.m_a_hmax / mPublics.m_a_hmin
        nUD_VA.Value = mPublics.m_a_hmax / mPublics.m_a_vert

        ' Set the Visibility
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
            NUD_dip.Enabled = True
            NUD_dtol.Enabled = True
            tb_bandwv.Enabled = True
            tb_aa2.Enabled = False
            tb_ang2.Enabled = False
            nUD_VA.Enabled = False
            tb_ang3.Enabled = False

            NUD_dip.Visible = True
            NUD_dtol.Visible = True
            tb_bandwv.Visible = True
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

        MenuStrip1.Renderer = New KT3DRenderer

        ' Order matters: run_var fills dis/gam, recalculate builds the 3D view, run_model adds the
        ' model curve, and redraw repaints the canvas with the final matrices.
        run_var()
        recalculate()
        run_model()
        redraw()

    End Sub

    ''' <summary>
    ''' Runs only when every experimental input converts; otherwise dis/gam are left untouched. Both
    ''' branches write the parameter file, call gamvdll, read nlag+2 result lines into row 0 and
    ''' replot.
    ''' </summary>
    Public Sub run_var()

        If update_var_parameters() = True Then

            If vardim = 2 Then

                ' ReDim without Preserve zeros the arrays; upper bound nlag+1 gives the nlag+2
                ' slots read_res fills, e.g. nlag 25 reads 27 lines into indexes 0..26. The plot
                ' made now shows only the model curve, because CreateGraph skips zero pairs.
                ReDim dis(0, nlag + 1)
                ReDim gam(0, nlag + 1)

                CreateGraph(ZG)

                ' In 2D the data file name comes from parfile rather than mPublics.datafl.
                vardatafl = Path.GetFileNameWithoutExtension(parfile) & ".in"
                write_gamv_par()

                Try
                    ' A failure to load or run the native routine is shown and the method stops
                    ' before read_res, so dis/gam stay zeroed.
                    gamvdll(varfile, varfile.Length)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit Sub
                End Try

                read_res(varoutfl, dis, gam, nlag + 1, 0)

                CreateGraph(ZG)
                Application.DoEvents()

                write_gamv_par()

            Else

                ' The 3D parameter file differs from the 2D one only in its second line, and
                ' vardatafl keeps the value set on Load.
                write_gamv_par3()

                Try
                    gamvdll(varfile, varfile.Length)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit Sub
                End Try

                ' Here the arrays are zeroed only after the native call returns, so a failed call
                ' leaves the previous curve on screen.
                ReDim dis(0, nlag + 1), gam(0, nlag + 1)
                read_res(varoutfl, dis, gam, nlag + 1, 0)

                CreateGraph(ZG)
                Application.DoEvents()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Writes the model parameter file, runs vmodel and reloads mdis/mgam; if any model field fails
    ''' to convert it returns silently and the old curve remains.
    ''' </summary>
    Public Sub run_model()

        ' update global model parameters
        If update_model_parameters() = False Then Exit Sub

        write_model_par()

        ' Run the model
        Try
            vmodel(modelfile, modelfile.Length)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' read_res reads points 0..101, i.e. 102 lines after the header, into row 0; row 1 stays
        ' zero and is not plotted.
        ReDim mdis(1, 101), mgam(1, 101)
        read_res(modeloutfl, mdis, mgam, 101, 0)

        CreateGraph(ZG)
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Rebuilds the chart: clears all curves, adds an experimental curve per row of dis holding
    ''' only pairs where both values are non-zero, adds the model curve from row 0 of mdis/mgam with
    ''' every point, fixes the x maximum to lag times lag count and lets AxisChange choose the other
    ''' ranges.
    ''' </summary>
    Private Sub CreateGraph(ByVal zgc As ZedGraph.ZedGraphControl)
        Dim myPane As ZedGraph.GraphPane = zgc.GraphPane
        zgc.GraphPane.Border.IsVisible = False
        zgc.GraphPane.Title.IsVisible = False
        zgc.BorderStyle = BorderStyle.None
        zgc.BackColor = sbLight
        zgc.GraphPane.Fill.Color = sbLight

        myPane.XAxis.Title.Text = "Lag Distance"
        myPane.YAxis.Title.Text = cb_ivtype.Text

        myPane.Chart.Fill.Color = sbLight

        Dim expcurve As ZedGraph.LineItem = Nothing
        Dim Mcurve As ZedGraph.LineItem = Nothing
        Dim expowbarpointlist As New ZedGraph.PointPairList
        Dim modelpointlist As New ZedGraph.PointPairList

        Dim i As Integer

        myPane.CurveList.Clear()

        For row As Integer = 0 To dis.GetUpperBound(0)
            For i = 0 To dis.GetUpperBound(1)
                ' A zero in either value drops the pair, which hides unfilled slots as well as
                ' genuine zero-distance lags.
                If dis(row, i) <> 0 And gam(row, i) <> 0 Then
                    expowbarpointlist.Add(dis(row, i), gam(row, i))
                End If
            Next

            expcurve = myPane.AddCurve("Experimental Variogram", expowbarpointlist, mPublics.sbDark, ZedGraph.SymbolType.Circle)
            expcurve.Line.Width = 1.5
            expcurve.Symbol.Size = 2
        Next

        For i = 0 To mdis.GetUpperBound(1)
            modelpointlist.Add(mdis(0, i), mgam(0, i))
        Next

        Mcurve = myPane.AddCurve("Modeled Variogram", modelpointlist, Color.Red, ZedGraph.SymbolType.Default)
        Mcurve.Line.Width = 2
        Mcurve.Symbol.Fill = New ZedGraph.Fill(mPublics.sbMedLight)

        zgc.GraphPane.Title.FontSpec.FontColor = Color.Green

        myPane.XAxis.MajorGrid.IsVisible = True
        myPane.YAxis.MajorGrid.IsVisible = True

        myPane.XAxis.MajorGrid.Color = Color.LightGray
        myPane.YAxis.MajorGrid.Color = Color.LightGray

        myPane.XAxis.Title.FontSpec.Size = 10
        myPane.YAxis.Title.FontSpec.Size = 10

        myPane.XAxis.Scale.FontSpec.Size = 10
        myPane.YAxis.Scale.FontSpec.Size = 10

        ' Example: lag 26.4 and 25 lags give an x maximum of 660. Non-numeric tb_xlag text makes
        ' CDbl throw, and the exception reaches the caller.
        myPane.XAxis.Scale.Max = CDbl(tb_xlag.Text) * nUD_nlag.Value

        myPane.Legend.Position = ZedGraph.LegendPos.TopCenter

        myPane.Chart.Fill = New ZedGraph.Fill(Color.White)

        ' Calculate the Axis Scale Ranges
        zgc.AxisChange()
        zgc.Invalidate()

    End Sub

    ''' <summary>
    ''' Single-row variant: plots only row curve_cnt-1 (curve_cnt is 1-based), draws no model curve,
    ''' hides the legend and does not clear CurveList, so the curve is added to whatever the pane
    ''' already holds.
    ''' </summary>
    Private Sub CreateGraph(ByVal zgc As ZedGraph.ZedGraphControl, ByVal curve_cnt As Integer)
        Dim myPane As ZedGraph.GraphPane = zgc.GraphPane
        zgc.GraphPane.Border.IsVisible = False
        zgc.GraphPane.Title.IsVisible = False
        zgc.BorderStyle = BorderStyle.None
        zgc.BackColor = sbLight
        zgc.GraphPane.Fill.Color = sbLight

        myPane.XAxis.Title.Text = "Lag Distance"
        myPane.YAxis.Title.Text = cb_ivtype.Text

        myPane.Chart.Fill.Color = sbLight

        Dim expcurve As ZedGraph.LineItem = Nothing
        Dim Mcurve As ZedGraph.LineItem = Nothing
        Dim expowbarpointlist As New ZedGraph.PointPairList
        Dim modelpointlist As New ZedGraph.PointPairList

        Dim i As Integer

        For i = 0 To dis.GetUpperBound(1)
            If dis(curve_cnt - 1, i) <> 0 And gam(curve_cnt - 1, i) <> 0 Then
                expowbarpointlist.Add(dis(curve_cnt - 1, i), gam(curve_cnt - 1, i))
            End If
        Next

        expcurve = myPane.AddCurve("Experimental Variogram", expowbarpointlist, mPublics.sbDark, ZedGraph.SymbolType.Circle)
        expcurve.Line.Width = 1.5
        expcurve.Symbol.Size = 2

        zgc.GraphPane.Title.FontSpec.FontColor = Color.Green

        myPane.XAxis.MajorGrid.IsVisible = True
        myPane.YAxis.MajorGrid.IsVisible = True

        myPane.XAxis.MajorGrid.Color = Color.LightGray
        myPane.YAxis.MajorGrid.Color = Color.LightGray

        myPane.XAxis.Title.FontSpec.Size = 10
        myPane.YAxis.Title.FontSpec.Size = 10

        myPane.XAxis.Scale.FontSpec.Size = 10
        myPane.YAxis.Scale.FontSpec.Size = 10

        myPane.XAxis.Scale.Max = CDbl(tb_xlag.Text) * nUD_nlag.Value

        myPane.Legend.IsVisible = False
        myPane.Legend.Position = ZedGraph.LegendPos.TopCenter

        myPane.Chart.Fill = New ZedGraph.Fill(Color.White)

        ' Calculate the Axis Scale Ranges
        zgc.AxisChange()
        zgc.Invalidate()

    End Sub

    ''' <summary>
    ''' Skips the first line, then reads npoints+1 lines (lags 0..npoints) into row m_event of both
    ''' arrays. wordparse is called three times per line: the first result is kept only in nn, the
    ''' second goes to arr1, the third to arr2. A shorter file makes LineInput throw
    ''' EndOfStreamException, which propagates after Finally closes the handle.
    ''' </summary>
    Sub read_res(ByVal filen As String, ByRef arr1(,) As Double, ByRef arr2(,) As Double, ByVal npoints As Integer, ByVal m_event As Integer)

        Dim line As String
        Dim lag As Integer
        Dim nn As Integer

        Dim fh1 As Integer = FreeFile()
        FileOpen(fh1, filen, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Try

        line = LineInput(fh1)

        For lag = 0 To npoints
            line = LineInput(fh1)

            nn = wordparse(line, 0, 0)
            arr1(m_event, lag) = wordparse(line, 0, 0)
            arr2(m_event, lag) = wordparse(line, 0, 0)
        Next


        Finally
            FileClose(fh1)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the model controls into mPublics; non-numeric text makes an implicit conversion throw
    ''' and the method return False, but fields assigned before the failing one keep their new
    ''' values.
    ''' </summary>
    Public Function update_model_parameters() As Boolean

        Try
            m_it = it_combo.SelectedIndex + 1
            mPublics.m_cc = cc_box.Text
            mPublics.m_ang1 = tb_ang1.Value
            mPublics.m_ang2 = tb_ang2.Value
            mPublics.m_ang3 = tb_ang3.Value
            mPublics.m_a_hmax = tb_aa.Text
            mPublics.m_a_hmin = tb_aa1.Text
            mPublics.m_a_vert = tb_aa2.Text
            mPublics.m_c0 = c0_box.Text
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Same pattern for the experimental settings: True only when every value converts, with a
    ''' partial update left behind on failure.
    ''' </summary>
    Public Function update_var_parameters() As Boolean
        ' Reading global variables
        Try
            nlag = nUD_nlag.Value
            If cb_stand.Checked = True Then stand = 1 Else stand = 0
            ivtype = cb_ivtype.SelectedIndex + 1
            xlag = tb_xlag.Text
            xltol = tb_xltol.Text
            azm = nUD_azm.Value
            atol = nUD_atol.Value
            bandwh = tb_bandwh.Text
            dip = NUD_dip.Value
            dtol = NUD_dtol.Value
            bandwv = tb_bandwv.Text
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Writes the model parameter file in a fixed line order; azm and dip are the values from the
    ''' last update_var_parameters, not the current controls. On failure the handle is closed and
    ''' the message shown, but run_model still calls vmodel afterwards.
    ''' </summary>
    Public Sub write_model_par()
        Dim fh As Integer = FreeFile()

        Try
            FileOpen(fh, modelfile, OpenMode.Output, OpenAccess.Default)
            PrintLine(fh, "                  Parameters for MODELV")
            PrintLine(fh, "                  *******************")
            PrintLine(fh)
            PrintLine(fh, "START OF PARAMETERS:")
            PrintLine(fh, modeloutfl)

            mPublics.line = "1   100"
            PrintLine(fh, mPublics.line)

            ' The model step splits the displayed maximum distance into 100 parts, e.g. 26.4 * 25
            ' / 100 = 6.6. This overwrites the xlag field; run_var reloads it through
            ' update_var_parameters before writing its own file.
            xlag = tb_xlag.Text * nUD_nlag.Value / 100
            mPublics.line = CStr(azm) & "  " & CStr(dip) & "  " & CStr(xlag)
            PrintLine(fh, mPublics.line)
            mPublics.line = "1    " & CStr(mPublics.m_c0)
            PrintLine(fh, mPublics.line)
            mPublics.line = CStr(mPublics.m_it & "  " & mPublics.m_cc & "  " & mPublics.m_ang1 & "  " & mPublics.m_ang2 & "  " & mPublics.m_ang3)
            PrintLine(fh, mPublics.line)
            mPublics.line = CStr(mPublics.m_a_hmax & "  " & mPublics.m_a_hmin & "  " & mPublics.m_a_vert)
            PrintLine(fh, mPublics.line)

            FileClose(fh)

        Catch ex As Exception
            FileClose(fh)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the 2D experimental parameter file: header, data file, fixed column lines, tmin/tmax,
    ''' output file, lag settings, direction line, stand (1 when cb_stand is checked), nvar and the
    ''' type line. On failure the handle is closed and the message shown, and run_var still calls
    ''' gamvdll.
    ''' </summary>
    Public Sub write_gamv_par()
        Dim fh As Integer = FreeFile()

        Try
            FileOpen(fh, varfile, OpenMode.Output, OpenAccess.Default)
            PrintLine(fh, "                  Parameters for GAMV")
            PrintLine(fh, "                  *******************")
            PrintLine(fh)
            PrintLine(fh, "START OF PARAMETERS:")
            PrintLine(fh, vardatafl)

            ' 0 IS THE PARAMETER FOR THE B-SYMBOLS

            mPublics.line = "1   2    0 "
            PrintLine(fh, mPublics.line)

            mPublics.line = "1   3  "
            PrintLine(fh, mPublics.line)

            mPublics.line = tmin & "  " & tmax
            PrintLine(fh, mPublics.line)

            PrintLine(fh, varoutfl)
            PrintLine(fh, nlag)
            PrintLine(fh, xlag)
            PrintLine(fh, xltol)
            PrintLine(fh, ndir)

            ' One direction line: azm, atol, bandwh, dip, dtol and bandwv in that order, separated
            ' by two spaces.
            mPublics.line = CStr(azm & "  " & atol & "  " & bandwh & "  " & dip & "  " & dtol & "  " & bandwv)
            PrintLine(fh, mPublics.line)

            PrintLine(fh, stand)
            PrintLine(fh, nvar)

            mPublics.line = "1    1    " & ivtype
            PrintLine(fh, mPublics.line)

            FileClose(fh)

        Catch ex As Exception
            FileClose(fh)
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same layout as write_gamv_par except the second parameter line, which ends in 4 instead of
    ''' 0.
    ''' </summary>
    Public Sub write_gamv_par3()
        Dim fh As Integer = FreeFile()

        Try
            FileOpen(fh, varfile, OpenMode.Output, OpenAccess.Default)
            PrintLine(fh, "                  Parameters for GAMV")
            PrintLine(fh, "                  *******************")
            PrintLine(fh)
            PrintLine(fh, "START OF PARAMETERS:")
            PrintLine(fh, vardatafl)

            mPublics.line = "1   2   4 "
            PrintLine(fh, mPublics.line)

            mPublics.line = "1   3  "
            PrintLine(fh, mPublics.line)

            mPublics.line = tmin & "  " & tmax
            PrintLine(fh, mPublics.line)

            PrintLine(fh, varoutfl)
            PrintLine(fh, nlag)
            PrintLine(fh, xlag)
            PrintLine(fh, xltol)
            PrintLine(fh, ndir)

            mPublics.line = CStr(azm & "  " & atol & "  " & bandwh & "  " & dip & "  " & dtol & "  " & bandwv)
            PrintLine(fh, mPublics.line)

            PrintLine(fh, stand)
            PrintLine(fh, nvar)

            mPublics.line = "1    1    " & ivtype
            PrintLine(fh, mPublics.line)

            FileClose(fh)

        Catch ex As Exception
            FileClose(fh)
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region

#Region "Experimental Variogram Functions"
    Private Sub nUD_azm_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nUD_azm.MouseUp

    End Sub

    ''' <summary>
    ''' Azimuths above 180 wrap to 0; setting Value inside the handler fires ValueChanged once more,
    ''' so the panel is painted twice.
    ''' </summary>
    Private Sub nUD_azm_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nUD_azm.ValueChanged
        If nUD_azm.Value > 180 Then nUD_azm.Value = 0
        m_paint()
    End Sub

    ''' <summary>
    ''' At the 90 cap each wedge spans 180 degrees, so the two cover the whole circle.
    ''' </summary>
    Private Sub nUD_atol_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nUD_atol.ValueChanged
        If nUD_atol.Value > 90 Then nUD_atol.Value = 90
        m_paint()
    End Sub

    ''' <summary>
    ''' With autolag checked the maximum stays and the lag follows (660 over 30 lags gives 22);
    ''' otherwise the lag stays and the maximum follows (26.4 * 30 = 792). Setting tb_maxdist fires
    ''' its TextChanged handler, which divides back by the lag count. Conversion errors are ignored
    ''' and the boxes keep their text.
    ''' </summary>
    Private Sub nUD_nlag_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nUD_nlag.ValueChanged
        Try
            If cb_autolag.Checked = True Then
                tb_xlag.Text = CDbl(tb_maxdist.Text) / nUD_nlag.Value
            Else
                tb_maxdist.Text = CDbl(tb_xlag.Text) * nUD_nlag.Value
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Apply reruns the calculation for the selected PM1 tab: index 0 the experimental variogram,
    ''' any other the model.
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
    ''' OK commits the model fields into mPublics before closing; a non-numeric entry keeps the
    ''' dialog open.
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
    ''' Any change to the maximum distance, typed or set by code, recomputes the lag from the
    ''' current lag count; unparsable text is ignored.
    ''' </summary>
    Private Sub tb_maxdist_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_maxdist.TextChanged
        Try
            tb_xlag.Text = CDbl(tb_maxdist.Text) / nUD_nlag.Value
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Changing the type reruns the experimental calculation at once, which also relabels the y
    ''' axis from cb_ivtype.Text.
    ''' </summary>
    Private Sub cb_ivtype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_ivtype.SelectedIndexChanged
        run_var()
    End Sub

#End Region

#Region "Semivar Model Functions"

    ''' <summary>
    ''' Holds the range entered before model type index 3 capped it at 2, so it can be restored when
    ''' another type is chosen.
    ''' </summary>
    Private hmax_before_power As String = Nothing

    ''' <summary>
    ''' Only user selections (focused combo) act. Example: range 300, choose index 3: 300 is saved
    ''' and the box shows 2; choose index 1: 300 returns. If the range was 2 or less nothing is
    ''' saved, and switching away reloads mPublics.m_a_hmax. tb_aa is not focused here, so its
    ''' handler does not re-derive the other ranges.
    ''' </summary>
    Private Sub it_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles it_combo.SelectedIndexChanged

        If it_combo.Focused = True Then
            If it_combo.SelectedIndex = 3 Then
                If tb_aa.Text > 2 Then
                    hmax_before_power = tb_aa.Text
                    tb_aa.Text = 2
                End If
            ElseIf hmax_before_power IsNot Nothing Then
                tb_aa.Text = hmax_before_power
                hmax_before_power = Nothing
            Else
                tb_aa.Text = mPublics.m_a_hmax
            End If
            run_model()
        End If

    End Sub

    ''' <summary>
    ''' When the user types a numeric major range it is capped at 2 for index 3, and the minor and
    ''' vertical ranges are re-derived from the ratios and rounded to Integer, e.g. 300 with ratios
    ''' 3 and 10 gives 100 and 30, while 250/3 = 83.3 becomes 83.
    ''' </summary>
    Private Sub aa_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_aa.TextChanged

        If tb_aa.Focused = True Then
            If IsNumeric(tb_aa.Text) Then

                If it_combo.SelectedIndex = 3 Then
                    If tb_aa.Text > 2 Then
                        tb_aa.Text = 2
                    End If
                End If

                mPublics.m_a_vert = CInt(tb_aa.Text / nUD_VA.Value)
                tb_aa2.Text = mPublics.m_a_vert

                mPublics.m_a_hmin = CInt(tb_aa.Text / nUD_HA.Value)
                tb_aa1.Text = mPublics.m_a_hmin

            End If
        End If

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' LostFocus covers a value typed into the box, while ValueChanged reacts only to focused
    ''' changes; both recompute the minor range, e.g. 300 / 4 = 75, and rebuild the 3D view.
    ''' </summary>
    Private Sub nUD_HA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nUD_HA.LostFocus
        mPublics.m_a_hmin = CInt(tb_aa.Text / nUD_HA.Value)
        tb_aa1.Text = mPublics.m_a_hmin
        recalculate()
    End Sub

    Private Sub nUD_HA_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nUD_HA.ValueChanged
        If nUD_HA.Focused = True Then
            mPublics.m_a_hmin = CInt(tb_aa.Text / nUD_HA.Value)
            tb_aa1.Text = mPublics.m_a_hmin
            recalculate()
        End If
    End Sub

    Private Sub nUD_VA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nUD_VA.LostFocus
        mPublics.m_a_vert = CInt(tb_aa.Text / nUD_VA.Value)
        tb_aa2.Text = mPublics.m_a_vert
        recalculate()
    End Sub

    Private Sub nUD_VA_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nUD_VA.ValueChanged
        If nUD_VA.Focused = True Then
            mPublics.m_a_vert = CInt(tb_aa.Text / nUD_VA.Value)
            tb_aa2.Text = mPublics.m_a_vert
            recalculate()
        End If
    End Sub

    ''' <summary>
    ''' Draws axes and labels, moves the origin to the centre and rotates by ang1-90 degrees
    ''' clockwise, so ang1 90 leaves the long axis on X and ang1 0 turns it onto Y. The ellipse
    ''' spans the width less 20 pixels, with height panel height/HA - 20 centred vertically: a
    ''' 100-pixel panel with ratio 2 gives top -15 and height 30, while ratio 10 clamps both to 0
    ''' and leaves a flat line.
    ''' </summary>
    Public Sub m_paint_hm()
        ' Paint what the down-hole anisotropy ellipse looks like
        Dim line_pen As Pen
        Dim ell_pen As Pen

        With pnl_hany
            .BackColor = sbLight
        End With

        Dim sbNeeded As New SolidBrush(sbDark)

        Dim xy_coord As Graphics
        Dim ellipseRect As Rectangle
        Dim myBrush As New SolidBrush(sbLight)

        xy_coord = pnl_hany.CreateGraphics()
        ell_pen = New Pen(sbDark, 1)
        line_pen = New Pen(Color.Red, 1)

        Dim midx As Integer = pnl_hany.Width / 2
        Dim midy As Integer = pnl_hany.Height / 2
        xy_coord.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Dim txtFont As New Font("Arial", 7, FontStyle.Regular)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center

        Try
            xy_coord.FillRectangle(myBrush, pnl_hany.ClientRectangle)
            xy_coord.DrawLine(line_pen, midx, 0, midx, pnl_hany.Height)
            xy_coord.DrawLine(line_pen, 0, midy, pnl_hany.Width, midy)

            xy_coord.DrawString("Y", txtFont, Brushes.Black, midx, 0)
            xy_coord.DrawString("X", txtFont, Brushes.Black, pnl_hany.Width - 8, midy)

            ' The title is placed before the transform, so it stays unrotated and centred just
            ' above the middle.
            xy_coord.DrawString("Plan View", txtFont, Brushes.Black, midx, midy - 10, sf)
            xy_coord.TranslateTransform(midx, midy)
            xy_coord.RotateTransform(tb_ang1.Value - 90)

            Dim myhgt, mywdth As Integer
            If -(midy) / nUD_HA.Value + 10 < 0 Then
                myhgt = -(midy) / nUD_HA.Value + 10
            Else : myhgt = 0
            End If
            If (pnl_hany.Height() / nUD_HA.Value) - 20 > 0 Then
                mywdth = (pnl_hany.Height() / nUD_HA.Value) - 20
            Else : mywdth = 0
            End If

            ellipseRect = New Rectangle(-midx + 10, myhgt, pnl_hany.Width - 20, mywdth)
            xy_coord.DrawEllipse(ell_pen, ellipseRect)

        Catch ex As Exception
            line_pen.Dispose()
            ell_pen.Dispose()
            xy_coord.Dispose()
            sbNeeded.Dispose() : myBrush.Dispose()
        End Try
        txtFont.Dispose() : sf.Dispose()


        ell_pen.Dispose()
        line_pen.Dispose()
        xy_coord.Dispose()
        myBrush.Dispose()
        sbNeeded.Dispose()

    End Sub

    ''' <summary>
    ''' X-Z counterpart: the height uses the vertical ratio VA with the same clamping, and the
    ''' rotation is -ang2, so the ellipse turns counterclockwise on screen as ang2 grows.
    ''' </summary>
    Public Sub m_paint_vm()
        ' Paint what the down-hole anisotropy ellipse looks like
        Dim line_pen As Pen
        Dim ell_pen As Pen

        With pnl_vany
            .BackColor = sbLight
        End With

        Dim sbNeeded As New SolidBrush(sbDark)

        Dim xz_coord As Graphics
        Dim ellipseRect As Rectangle
        Dim myBrush As New SolidBrush(sbLight)

        ' CREATE GRAPHICS OBJECT
        xz_coord = pnl_vany.CreateGraphics()
        ell_pen = New Pen(sbDark)
        line_pen = New Pen(Color.Red, 1)

        Dim midx As Integer = pnl_vany.Width / 2
        Dim midy As Integer = pnl_vany.Height / 2
        xz_coord.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Dim txtFont As New Font("Arial", 7, FontStyle.Bold)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center

        Try
            xz_coord.FillRectangle(myBrush, pnl_vany.ClientRectangle)
            xz_coord.DrawLine(line_pen, midx, 0, midx, pnl_vany.Height)
            xz_coord.DrawLine(line_pen, 0, midy, pnl_vany.Width, midy)

            xz_coord.DrawString("Z", txtFont, Brushes.Black, midx, 0)
            xz_coord.DrawString("X", txtFont, Brushes.Black, pnl_vany.Width - 8, midy)

            xz_coord.DrawString("Cross section", txtFont, Brushes.Black, midx + 2, midy - 9, sf)

            Dim myhgt, mywdth As Integer
            If -(midy) / nUD_VA.Value + 10 < 0 Then
                myhgt = -(midy) / nUD_VA.Value + 10
            Else : myhgt = 0
            End If
            If (pnl_vany.Height() / nUD_VA.Value) - 20 > 0 Then
                mywdth = (pnl_vany.Height() / nUD_VA.Value) - 20
            Else : mywdth = 0
            End If

            xz_coord.TranslateTransform(midx, midy)
            xz_coord.RotateTransform(-tb_ang2.Value)

            ellipseRect = New Rectangle(-midx + 10, myhgt, pnl_vany.Width - 20, mywdth)
            xz_coord.DrawEllipse(ell_pen, ellipseRect)
        Catch ex As Exception
            line_pen.Dispose()
            ell_pen.Dispose()
            xz_coord.Dispose()
            sbNeeded.Dispose() : myBrush.Dispose()
        End Try
        txtFont.Dispose() : sf.Dispose()


        ell_pen.Dispose()
        line_pen.Dispose()
        xz_coord.Dispose()
        myBrush.Dispose()
        sbNeeded.Dispose()

    End Sub

    ''' <summary>
    ''' Y-Z counterpart: same sizing from VA, rotated by +ang3, i.e. clockwise on screen.
    ''' </summary>
    Public Sub m_paint_pm()
        ' Paint what the down-hole anisotropy ellipse looks like
        Dim line_pen As Pen
        Dim ell_pen As Pen

        With pnl_plunge
            .BackColor = sbLight
        End With

        Dim sbNeeded As New SolidBrush(sbDark)

        Dim xz_coord As Graphics
        Dim ellipseRect As Rectangle
        Dim myBrush As New SolidBrush(sbLight)

        ' CREATE GRAPHICS OBJECT
        xz_coord = pnl_plunge.CreateGraphics()
        ell_pen = New Pen(sbDark)
        line_pen = New Pen(Color.Red, 1)

        Dim midx As Integer = pnl_plunge.Width / 2
        Dim midy As Integer = pnl_plunge.Height / 2
        xz_coord.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        Dim txtFont As New Font("Arial", 7, FontStyle.Bold)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center

        Try
            xz_coord.FillRectangle(myBrush, pnl_plunge.ClientRectangle)
            xz_coord.DrawLine(line_pen, midx, 0, midx, pnl_plunge.Height)
            xz_coord.DrawLine(line_pen, 0, midy, pnl_plunge.Width, midy)
            xz_coord.DrawString("Z", txtFont, Brushes.Black, midx, 0)
            xz_coord.DrawString("Y", txtFont, Brushes.Black, pnl_plunge.Width - 8, midy)

            xz_coord.DrawString("Cross section", txtFont, Brushes.Black, midx + 2, midy - 9, sf)

            Dim myhgt, mywdth As Integer
            If -(midy) / nUD_VA.Value + 10 < 0 Then
                myhgt = -(midy) / nUD_VA.Value + 10
            Else : myhgt = 0
            End If
            If (pnl_plunge.Height() / nUD_VA.Value) - 20 > 0 Then
                mywdth = (pnl_plunge.Height() / nUD_VA.Value) - 20
            Else : mywdth = 0
            End If

            xz_coord.TranslateTransform(midx, midy)
            xz_coord.RotateTransform(tb_ang3.Value)

            ellipseRect = New Rectangle(-midx + 10, myhgt, pnl_plunge.Width - 20, mywdth)
            xz_coord.DrawEllipse(ell_pen, ellipseRect)
        Catch ex As Exception
            line_pen.Dispose()
            ell_pen.Dispose()
            xz_coord.Dispose()
            sbNeeded.Dispose() : myBrush.Dispose()
        End Try
        txtFont.Dispose() : sf.Dispose()


        ell_pen.Dispose()
        line_pen.Dispose()
        xz_coord.Dispose()
        myBrush.Dispose()
        sbNeeded.Dispose()

    End Sub

    Private Sub pnl_hany_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnl_hany.Paint
    End Sub

    Private Sub pnl_vany_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnl_vany.Paint
    End Sub

    ''' <summary>
    ''' Typing a minor range sets the ratio the other way, e.g. 300 / 120 = 2.5; nUD_HA is not
    ''' focused, so its handler does not rewrite this box. Bad text or a zero range is ignored,
    ''' though m_a_hmin may already hold the new value.
    ''' </summary>
    Private Sub tb_aa1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_aa1.TextChanged
        If tb_aa1.Focused = True Then
            Try
                mPublics.m_a_hmin = tb_aa1.Text
                nUD_HA.Value = tb_aa.Text / mPublics.m_a_hmin
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Vertical counterpart, e.g. 300 / 30 = 10 for nUD_VA.
    ''' </summary>
    Private Sub tb_aa2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_aa2.TextChanged
        If tb_aa2.Focused = True Then
            Try
                mPublics.m_a_vert = tb_aa2.Text
                nUD_VA.Value = (tb_aa.Text / mPublics.m_a_vert)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Makes the spinner cycle: 360 becomes 0 and -1 becomes 359; the reassignment fires this
    ''' handler again, which then recalculates.
    ''' </summary>
    Private Sub tb_ang1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_ang1.ValueChanged
        Try
            If tb_ang1.Value = 360 Then
                tb_ang1.Value = 0
            End If
            If tb_ang1.Value = -1 Then
                tb_ang1.Value = 359
            End If
            recalculate()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the 3D view: reset, scale by the two ratios, rotate by the three angles, then
    ''' replay each recorded drag step 1..nrot on both matrices before redrawing. The steps are
    ''' replayed in recorded order because rotations do not commute.
    ''' </summary>
    Sub recalculate()
        reset()
        scale3D(nUD_HA.Value, nUD_VA.Value)
        rotate3D()

        For j As Integer = 1 To nrot
            MatrixRotate(yrtot(j), xrtot(j), 0, cMR)
            MatrixRotate(yrtot(j), xrtot(j), 0, xMR)
        Next

        redraw()
    End Sub

    ''' <summary>
    ''' Each angle is converted from degrees to radians (90 gives about 1.5708) before the
    ''' subtraction, and the call takes the negated second angle first, then the first and third.
    ''' </summary>
    Sub rotate3D()
        Dim wn1 As Single = tb_ang1.Value
        Dim a As Single = (wn1 * Math.PI) / 180 - h
        Dim wn2 As Single = tb_ang2.Value
        Dim b As Single = (wn2 * Math.PI) / 180 - d
        Dim wn3 As Single = tb_ang3.Value
        Dim c As Single = (wn3 * Math.PI) / 180 - f

        MatrixRotateMa(-b, a, c)

    End Sub

    Private Sub tb_ang2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_ang2.ValueChanged
        recalculate()
    End Sub

    ''' <summary>
    ''' Edit and Experimental select tab 0; Help and Model select tab 1.
    ''' </summary>
    Private Sub EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        PM1.SelectedIndex = 0
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        PM1.SelectedIndex = 1
    End Sub

    Private Sub ExperimentalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMIExp.Click
        PM1.SelectedIndex = 0
    End Sub

    Private Sub ModelToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMIMod.Click
        PM1.SelectedIndex = 1
    End Sub

    Private Sub pnl_plunge_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnl_plunge.Paint
    End Sub

    Private Sub tb_ang3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_ang3.ValueChanged
        recalculate()
    End Sub
#End Region

#Region "Rotation Tab Functions"


    Public Shared xx As Object
    Public Shared yy As Object
    Public Shared p As Object
    Public Shared xxt As Object
    Public Shared yyt As Object
    ''' <summary>
    ''' Drag history: each plain left-drag step is appended at index nrot (index 0 unused). Being
    ''' Shared, it outlives the dialog until Load or Button1 clears it, and a step past index 100000
    ''' makes the xrtot store throw.
    ''' </summary>
    Public Shared xrtot(100000) As Single
    Public Shared yrtot(1000000) As Single
    Public Shared x1, y1, z1 As Single
    Public Shared x1t, y1t As Single
    Dim rad, deg As Single
    Public Shared nrot As Integer

    Private _MouseDown As Boolean
    Private _MouseX As Integer
    Private _MouseY As Integer

    Private Sub piccanvas_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles piccanvas.MouseDown
        ' The press point is kept so MouseMove can turn movement into rotation.
        xx = e.X
        yy = e.Y

        ' If holding down LEFT Mouse only for standard vertical rotations
        If e.Button = 1 Then
            y1 = (xx - e.X) / 100
            x1 = (yy - e.Y) / 100
            If Control.ModifierKeys = Keys.Shift Then

                z1 = (xx - e.X) / 100

            End If
        End If
    End Sub

 
    ''' <summary>
    ''' Left-drags rotate the picture incrementally by the pixel movement divided by 100, applied to
    ''' both cMR and xMR so the two figures turn together; xx/yy are updated after each step so the
    ''' next step measures only new movement.
    ''' </summary>
    Private Sub piccanvas_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles piccanvas.MouseMove

        If e.Button = MouseButtons.Left Then
            Dim xc, yc As Double
            If Control.ModifierKeys = Keys.Shift Then
                ' Rotate clockwise or counterclockwise
                z1 = (xx - e.X) / 100
                ' Shift-drag turns the view by horizontal movement alone, e.g. 50 pixels to the
                ' left gives 0.5; these steps are not added to xrtot/yrtot, so recalculate does
                ' not replay them.
                Dim zmy As Single = 0
                Dim zmx As Single = 0
                Dim zmz As Single = (xx - e.X) / 100
                MatrixRotate(zmy, zmx, zmz, cMR)
                Dim zmy2 As Single = 0
                Dim zmx2 As Single = 0
                Dim zmz2 As Single = (xx - e.X) / 100
                MatrixRotate(zmy2, zmx2, zmz2, xMR)

                xx = e.X
                yy = e.Y

                redraw()

            Else
                ' rotate readily about x and y-axis
                y1 = (xx - e.X) / 100
                x1 = (yy - e.Y) / 100
                ' Example: dragging from (200,100) to (190,104) gives xc = 0.1 and yc = -0.04.
                xc = (xx - e.X) / 100
                yc = (yy - e.Y) / 100
                ' Recording before applying lets recalculate replay this exact step later.
                nrot = nrot + 1
                ' TAKE OUT NEGATIVE SIGN BECAUSE OF GDI CONFUSION
                xrtot(nrot) = xc
                yrtot(nrot) = yc

                Dim ymz As Single = yc
                Dim xmx As Single = xc
                ' TAKE OUT NEGATIVE SIGN BECAUSE OF GDI CONFUSION
                Dim zmz As Single = 0
                MatrixRotate(ymz, xmx, zmz, cMR)
                xc = xmx
                yc = ymz

                Dim ymy As Single = yc
                Dim xmy As Single = xc
                ' TAKE OUT NEGATIVE SIGN BECAUSE OF GDI CONFUSION
                Dim zmy As Single = 0
                MatrixRotate(ymy, xmy, zmy, xMR)
                xc = xmy
                yc = ymy

                xx = e.X
                yy = e.Y

                redraw()

            End If
        ElseIf e.Button = MouseButtons.Right Then
        ElseIf e.Button = 3 Then
        End If

    End Sub

    Private Sub piccanvas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles piccanvas.MouseUp
        If (y1 < 0.001) And (y1 > -0.001) Then y1 = 0
        If (x1 < 0.001) And (x1 > -0.001) Then x1 = 0

        If Not (((x1 = 0) And (y1 = 0)) And z1) Then

        Else

        End If

    End Sub

    ''' <summary>
    ''' What redraw paints on piccanvas is not retained, so each Paint repaints it.
    ''' </summary>
    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles piccanvas.Paint
        redraw()
    End Sub

    ''' <summary>
    ''' Clears the canvas and draws both figures through their current matrices; showGrid is
    ''' switched off first, so the grid block is skipped. DoEvents dispatches pending messages, so
    ''' other handlers, such as a queued Paint calling redraw again, can run within this method.
    ''' </summary>
    Public Sub redraw()
        Dim g As Graphics
        Dim pRed, pBlue As Pen
        Dim i As Integer

        g = piccanvas.CreateGraphics()
        pRed = New Pen(Color.Red, 1)
        pBlue = New Pen(Color.Blue, 1)

        Dim myBrush As New SolidBrush(sbLight)

        g.FillRectangle(myBrush, piccanvas.ClientRectangle)

        showGrid = False

        Application.DoEvents()

        ' The scale puts 2*yn units across the height: a 401-pixel-high canvas gives midy 200 and
        ' 2 pixels per unit, with unitx equal to unity so both axes share it.
        xn = 100
        yn = 100

        With piccanvas
            midx = (.Width - 1) / 2
            midy = (.Height - 1) / 2
            unity = (.Height - 1) / (yn * 2)
            unitx = unity
        End With

        If showGrid Then
            piccanvas.ForeColor = gridColor
            For i = 1 To CInt(Width / (unitx * 2))
                g.DrawLine(pRed, midx + (unitx * i), 0, midx + (unitx * i), piccanvas.Height)
                g.DrawLine(pRed, midx - (unitx * i), 0, midx - (unitx * i), piccanvas.Height)
            Next

            For i = 1 To yn
                g.DrawLine(pRed, 0, midy + (unity * i), piccanvas.Width, midy + (unity * i))
                g.DrawLine(pRed, 0, midy - (unity * i), piccanvas.Width, midy - (unity * i))
            Next

            g.DrawLine(pBlue, midx, 0, midx, piccanvas.Height)
            g.DrawLine(pBlue, 0, midy, piccanvas.Width, midy)

        End If

        ' Draw the carets

        Draw(cDraw, cMR, g)
        Drawx(xDraw, xMR, g)

        pRed.Dispose()
        pBlue.Dispose()
        myBrush.Dispose()

        g.Dispose()
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Rebuilds the matrices from the current ratios and angles without replaying drags, then
    ''' clears the history using its old length. In 2D it stores the single starting tilt and calls
    ''' recalculate, which replays it; 3D keeps the untilted view.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        reset()
        scale3D(nUD_HA.Value, nUD_VA.Value)
        rotate3D()

        For jj As Integer = 1 To nrot
            xrtot(jj) = Nothing
            yrtot(jj) = Nothing
        Next

        If mPublics.vardim = 2 Then
            xrtot(1) = Nothing : yrtot(1) = -1.5
            nrot = 1
            recalculate()
        Else
            nrot = 0
        End If
        
        redraw()

    End Sub
#End Region

End Class
