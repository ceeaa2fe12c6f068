''' <summary>
''' Handles a map click for the gradient tool: it marks the point, traces a track from it with
''' mKT3D.run_track_grad, then samples the currently selected grid layer along the track held in the
''' shared arrays xp, yp, ip and totpart, which the trace must fill first. Results go to the mGrad
''' form as start and end coordinates and values, the overall gradient, the downhill azimuth, and a
''' distance–elevation profile drawn by CreateGraph. get_Z samples the same grid at a single point.
''' </summary>
Module m_grad

    Sub DrawCircle_grad(ByRef x As Int32, ByRef y As Int32)
        Dim Distance As Double
        Dim Counter As Integer
        Dim Slope As Double
        Dim zg As MapWinGIS.Grid
        Dim Gname As String
        Dim LayerType As MapWindow.Interfaces.eLayerType
        Dim selectedLayer As Integer
        Dim Gradient As Double
        Dim Azimuth As Double

        Dim Cx As Double
        Dim Cy As Double
        Dim xanf, yanf, xend, yend As Double
        Dim v1, v2 As Double
        Dim l_cx1, l_cy1 As Integer
        Dim l_cx2, l_cy2 As Integer

        m_start = False
        ' Each click starts on an empty screen-referenced overlay: an existing drawing is cleared
        ' and replaced, and one is created when none exists (-1).
        If Not MeasuringDrawing = -1 Then
            g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlScreenReferencedList)
        End If
        If MeasuringDrawing = -1 Then
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlScreenReferencedList)
        End If
        g_MW.View.Draw.DrawCircle(x, y, 2, System.Drawing.Color.DodgerBlue, True)
        ' Trace and grid lookups work in map coordinates, so the clicked pixel is converted first.
        Call g_MW.View.PixelToProj(x, y, Cx, Cy)

        mGrad.tb_SX.Text = Cx
        mGrad.tb_SY.Text = Cy


        Try
            ' If tracing throws, the gradient form is closed and nothing below runs.
            mKT3D.run_track_grad(Cx, Cy)

        Catch ex As Exception
            mGrad.Close()
            Exit Sub

        End Try

        ' Only a grid-type current layer is opened; with no selection, another layer type, a
        ' failed open or an exception, the sub ends before any gradient result is written.
        Try
            selectedLayer = g_MW.Layers.CurrentLayer
            If selectedLayer = -1 Then

            Else
                LayerType = g_MW.Layers(selectedLayer).LayerType
                If LayerType = MapWindow.Interfaces.eLayerType.Grid Then
                    Gname = g_MW.Layers(selectedLayer).FileName
                    zg = New MapWinGIS.Grid
                    If Not zg.Open(Gname, MapWinGIS.GridDataType.DoubleDataType, True, MapWinGIS.GridFileType.UseExtension, Nothing) Then Exit Sub

                End If
            End If

        Catch ex As Exception
            Exit Sub
        End Try
        If zg Is Nothing Then Exit Sub

        ' Sized by the point count of track 0: PArray holds distance from the start point along
        ' the track (PArray(0) stays 0) and ZArray the grid value at each point.
        Dim ZArray(ip(0) - 1) As Double
        Dim PArray(ip(0) - 1) As Double
        Try

        For vv As Integer = 0 To totpart - 1
            For jj As Integer = 1 To ip(vv) - 1

                Call g_MW.View.ProjToPixel(xp(vv, jj - 1), yp(vv, jj - 1), xanf, yanf)
                Call g_MW.View.ProjToPixel(xp(vv, jj), yp(vv, jj), xend, yend)
                Call g_MW.View.Draw.DrawLine(xanf, yanf, xend, yend, 1, System.Drawing.Color.Blue)

                zg.ProjToCell(xp(vv, jj - 1), yp(vv, jj - 1), l_cx1, l_cy1)


                v1 = zg.Value(l_cx1, l_cy1)
                zg.ProjToCell(xp(vv, jj), yp(vv, jj), l_cx2, l_cy2)

                v2 = zg.Value(l_cx2, l_cy2)

                ZArray(jj - 1) = v1
                ZArray(jj) = v2
                ' Cumulative distance: points (0,0), (3,4), (6,8) give PArray 0, 5, 10.
                Distance = Math.Sqrt((xp(vv, jj - 1) - xp(vv, jj)) ^ 2 + (yp(vv, jj - 1) - yp(vv, jj)) ^ 2)
                PArray(jj) = PArray(jj - 1) + Distance

                ' Positive when the segment falls from point jj-1 to jj; Counter tallies such
                ' segments.
                Slope = ((v1) - (v2)) / (Distance)

                If Slope > 0 Then Counter = Counter + 1

            Next
        Next
        '1,1
        xanf = xp(0, 0)
        ' The overall result uses only the first and last points of track 0 and the straight line
        ' between them, not the path length.
        yanf = yp(0, 0)
        '1,ip(0)
        xend = xp(0, ip(0) - 1)
        yend = yp(0, ip(0) - 1)

        zg.ProjToCell(xanf, yanf, l_cx1, l_cy1)

        v1 = zg.Value(l_cx1, l_cy1)
        zg.ProjToCell(xend, yend, l_cx2, l_cy2)

        v2 = zg.Value(l_cx2, l_cy2)

        mGrad.tb_ez.Text = v2
        mGrad.tb_sz.Text = v1


        Distance = Math.Sqrt((xanf - xend) ^ 2 + (yanf - yend) ^ 2)

        ' Drop per map unit: start 100, end 90, 50 units apart gives 0.2; a rise gives a negative
        ' value.
        Slope = ((v1) - (v2)) / (Distance)
        Gradient = Slope

        ' Azimuth is a bearing in degrees clockwise from +y that points downhill: along
        ' start-to-end when the start is higher, reversed otherwise, and equal values take the
        ' reversed branch. Each quadrant turns asin of the x offset into that bearing: start
        ' (0,0), end (3,4), distance 5 gives 36.9 when falling and 216.9 when rising.
        If xanf < xend Then
            If yanf < yend Then
                Azimuth = Math.Asin((xend - xanf) / Distance) * 180 / Math.PI
                If v1 > v2 Then
                    Azimuth = Azimuth
                Else
                    Azimuth = 180 + Azimuth
                End If
            ElseIf yanf = yend Then
                If v1 > v2 Then
                    Azimuth = 90
                Else
                    Azimuth = 180 + 90
                End If
            Else
                Azimuth = Math.Asin((xend - xanf) / Distance) * 180 / Math.PI
                If v1 > v2 Then 'downhill
                    Azimuth = 180 - Azimuth
                Else 'uphill
                    Azimuth = 360 - Azimuth
                End If
            End If
        ElseIf xanf > xend Then
            If yanf < yend Then
                Azimuth = Math.Asin((xanf - xend) / Distance) * 180 / Math.PI
                If v1 > v2 Then ''downhill
                    Azimuth = 180 - Azimuth + 180
                Else '' uphill
                    Azimuth = 180 - Azimuth
                End If
            ElseIf yanf = yend Then
                If v1 > v2 Then
                    Azimuth = 180 + 180 - 90
                Else
                    Azimuth = 180 - 90
                End If
            Else
                If v1 > v2 Then
                    ' South-west case: xend - xanf is negative, so asin gives -a and the downhill
                    ' bearing becomes 180 + a.
                    Azimuth = Math.Asin((xend - xanf) / Distance) * 180 / Math.PI
                    Azimuth = -Azimuth + 180
                    ' downhill
                Else
                    Azimuth = Math.Asin((xend - xanf) / Distance) * 180 / Math.PI
                    Azimuth = -Azimuth
                End If
            End If

        Else
            If yanf < yend Then
                If v1 > v2 Then Azimuth = 0 Else Azimuth = 180
            Else
                If v1 > v2 Then Azimuth = 180 Else Azimuth = 0
            End If
        End If

        mGrad.tb_gradient.Text = Gradient
        ' Zero is written directly since #.# has only optional digits.
        If (Azimuth = 0) Then
            mGrad.tb_azimuth.Text = Azimuth
        Else
            mGrad.tb_azimuth.Text = Format(Azimuth, "#.#")
        End If

        mGrad.tb_EX.Text = xp(0, ip(0) - 1)
        mGrad.tb_EY.Text = yp(0, ip(0) - 1)

        Finally
            ' Runs whether the steps above finish or throw; an exception still leaves the sub
            ' after the grid is closed.
            zg.Close()
        End Try
        CreateGraph(mGrad.ZG, PArray, ZArray)
        mGrad.ZG.Invalidate()
    End Sub

    ''' <summary>
    ''' Adds one red curve with circle markers to the control's existing pane, point i being
    ''' (distseg(i), elev(i)), so elev must be at least as long as distseg. AxisChange refits the
    ''' axes; the caller repaints.
    ''' </summary>
    Private Sub CreateGraph(ByVal zgc As ZedGraph.ZedGraphControl, _
        ByVal distseg As Double(), ByVal elev As Double())
        Dim myPane As ZedGraph.GraphPane = zgc.GraphPane
        myPane.Title.Text = "Profile"
        myPane.XAxis.Title.Text = "Distance"
        myPane.YAxis.Title.Text = "Elevation"

        Dim list As New ZedGraph.PointPairList()

        For i As Integer = 0 To distseg.GetUpperBound(0)
            list.Add(distseg(i), elev(i))
        Next i

        Dim myCurve As ZedGraph.LineItem = myPane.AddCurve("", list, Color.Red, ZedGraph.SymbolType.Circle)

        myPane.Title.FontSpec.FontColor = Color.Green

        myPane.XAxis.MajorGrid.IsVisible = True
        myPane.YAxis.MajorGrid.IsVisible = True

        myPane.XAxis.MajorGrid.Color = System.Drawing.Color.LightGray
        myPane.YAxis.MajorGrid.Color = System.Drawing.Color.LightGray

        ' Place the legend at the bottom
        myPane.Legend.Position = ZedGraph.LegendPos.Bottom

        ' Increase the linewidth to 2
        myCurve.Line.Width = 2.0F
        ' Make the symbols 5 pixels (diameter)
        myCurve.Symbol.Size = 5.0F
        'Fill the symbol
        myCurve.Symbol.Fill = New ZedGraph.Fill(System.Drawing.Color.White)
        myPane.Chart.Fill = New ZedGraph.Fill(Color.White, Color.FromArgb(255, 255, 210), -45.0F)


        zgc.AxisChange()
    End Sub


    ''' <summary>
    ''' Opens the selected grid, reads the cell containing projected (x, y) and closes it again on
    ''' every call. With no selected layer, a non-grid layer or an exception, it returns 0, the
    ''' default of a Double result.
    ''' </summary>
    Function get_Z(ByVal x As Object, ByVal y As Object) As Double
        Dim l_x As Integer
        Dim l_y As Integer
        Dim Gname As String
        Dim zg As MapWinGIS.Grid
        Dim LayerType As MapWindow.Interfaces.eLayerType
        Dim selectedLayer As Integer
        Dim ValueOfGrid As Double

        Try
            selectedLayer = g_MW.Layers.CurrentLayer
            If selectedLayer = -1 Then

            Else
                LayerType = g_MW.Layers(selectedLayer).LayerType
                If LayerType = MapWindow.Interfaces.eLayerType.Grid Then
                    Gname = g_MW.Layers(selectedLayer).FileName
                    zg = New MapWinGIS.Grid
                    zg.Open(Gname, MapWinGIS.GridDataType.DoubleDataType, True, MapWinGIS.GridFileType.UseExtension, Nothing)
                    zg.ProjToCell(x, y, l_x, l_y)
                    ValueOfGrid = zg.Value(l_x, l_y)
                    zg.Close()
                    get_Z = ValueOfGrid
                End If
            End If

        Catch ex As Exception
        End Try

    End Function
End Module
