Module mCustomPart
    '---------------------------------------------------------------------
    'draw_polyline function
    '   -does as the name implies
    '---------------------------------------------------------------------
    Public Sub draw_polyline()
        'If Drawing handle has been assigned
        If MeasuringDrawing <> -1 Then
            'Clear out previous drawings
            g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If

        'Create new drawing if none created
        If (MeasuringDrawing = -1) Then
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If
        If m_polyline_points = 1 Then Exit Sub
        'Draw line segment
        Dim x1 As Integer
        Dim y1 As Integer
        Dim x2 As Integer
        Dim y2 As Integer
        For i = 0 To m_polyline_points - 2
            g_MW.View.ProjToPixel(m_polyline(i, 0), m_polyline(i, 1), x1, y1)
            g_MW.View.ProjToPixel(m_polyline(i + 1, 0), m_polyline(i + 1, 1), x2, y2)
            g_MW.View.Draw.DrawLine(x1, y1, x2, y2, 1, Color.Blue)
        Next
        x1 = x2
        y1 = y2
        g_MW.View.ProjToPixel(m_polyline(m_polyline_points - 1, 0), m_polyline(m_polyline_points - 1, 1), x2, y2)
        g_MW.View.Draw.DrawLine(x1, y1, x2, y2, 1, Color.Blue)
    End Sub
    '-------------------------------------------------------------------------------------------
    'Draw_Polygon function
    '   -draws current polygone that is being created by the user
    '-------------------------------------------------------------------------------------------
    Public Sub draw_polygon()
        Dim x1 As Integer
        Dim y1 As Integer
        Dim x2 As Integer
        Dim y2 As Integer
        Dim xstart As Integer
        Dim ystart As Integer
        Try
            'If Drawing handle has been assigned
            If MeasuringDrawing <> -1 Then
                'Clear out previous drawings
                g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
                MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
            End If
        Catch ex As Exception

        End Try

        'Create new drawing if none created
        If (MeasuringDrawing = -1) Then
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If
        ' One point gives no segment; the drawing has already been reset above, so the previous
        ' outline is still cleared.
        If m_polyline_points = 1 Then Exit Sub
        'Draw line segment        
        For i = 0 To m_polyline_points - 2
            g_MW.View.ProjToPixel(m_polyline(i, 0), m_polyline(i, 1), x1, y1)
            g_MW.View.ProjToPixel(m_polyline(i + 1, 0), m_polyline(i + 1, 1), x2, y2)
            g_MW.View.Draw.DrawLine(x1, y1, x2, y2, 1, Color.Blue)
            If i = 0 Then
                xstart = x1
                ystart = y1
            End If
        Next
        x1 = x2
        y1 = y2
        g_MW.View.ProjToPixel(m_polyline(m_polyline_points - 1, 0), m_polyline(m_polyline_points - 1, 1), x2, y2)
        g_MW.View.Draw.DrawLine(x1, y1, x2, y2, 1, Color.Blue)
        ' Closing edge from the last vertex back to the first, whose position was kept on the
        ' first pass of the loop.
        g_MW.View.Draw.DrawLine(x2, y2, xstart, ystart, 1, Color.Blue)
    End Sub

    '-------------------------------------------------------------------------------------------
    'MMD_polyline function
    '   -completes item in polyline
    '   -called from MouseDown event
    '   -PolyX,PolyY are Arraylists that store previously clicked points
    '   -xt,yt are coordinates in screen measure of after clicked point
    '-------------------------------------------------------------------------------------------
    Public Sub MMD_polyline(ByRef x As Integer, ByRef y As Integer)
        'Create or expand arraylist of points collected
        m_start = False
        PolyX.Add(x)
        PolyY.Add(y)
        'Redimension array to current number of vertex
        ReDim m_polyline(PolyX.Count - 1, 1)
        'Store number of points
        m_polyline_points = PolyX.Count
        'Update Measuring Distance in form SplitContainer pan Polyline

        mPL.tb_segm.Text = m_polyline_points - 1
        ' Each new vertex resets samples per segment to 0, so draw_points below marks only the
        ' vertices until the user changes the count.
        mPL.tb_pps.Text = 0
        ' Total points = segments * samples per segment + segments + 1; four clicks with 0 samples
        ' give 3 * 0 + 3 + 1 = 4, one per vertex.
        mPL.tb_TotPart.Text = (mPL.tb_segm.Text * mPL.tb_pps.Text) + mPL.tb_segm.Text + 1

        'Convert stored points in ArrayList to array of projected coordinates
        Dim ii As Integer        
        For ii = 0 To PolyX.Count - 1
            ' Every stored pixel point is converted again with the current view, because ReDim
            ' above has cleared m_polyline.
            g_MW.View.PixelToProj(PolyX(ii), PolyY(ii), m_polyline(ii, 0), m_polyline(ii, 1))
        Next
        'Draw Polyline after clicking
        If m_polyline_points > 1 Then
            Try
                draw_polyline()
            Catch ex As Exception

            End Try
        End If
        draw_points()
        'Reset Arrays so the previously stored coordinates are cleared
        PolyX = Nothing
        PolyY = Nothing
        PolyX = New ArrayList
        PolyY = New ArrayList
        'Reset settings after right-click cancelled
        MeasuringStartX = 0
        MeasuringStartY = 0
        MeasuringScreenPointStart = Nothing
        MeasuringScreenPointFinish = Nothing
        MeasuringTotalDistance = 0
    End Sub

    '-------------------------------------------------------------------------------------------
    'MMD_polygon function
    '   -completes item in polyline
    '   -called from MouseDown event
    '   -PolyX,PolyY are Arraylists that store previously clicked points
    '   -xt,yt are coordinates in screen measure of after clicked point
    '-------------------------------------------------------------------------------------------
    Public Sub MMD_polygon(ByRef x As Integer, ByRef y As Integer)
        'Create or expand arraylist of points collected
        m_start = False
        'Redimension array to current number of vertex
        ReDim m_polyline(PolyX.Count - 1, 1)
        'Store number of points
        m_polyline_points = PolyX.Count

        'Convert stored points in ArrayList to array of projected coordinates
        Dim ii As Integer
        ' A closed polygon has as many edges as vertices, so the segment count equals the point
        ' count.
        mPL.tb_segm2.Text = m_polyline_points
        mPL.tb_pps2.Text = 0
        mPL.tb_pps3.Text = 0
        mPL.tb_pps4.Text = 0


        ' Unlike MMD_polyline, no point is added here; PolyX and PolyY must already hold the
        ' vertices when this is called.
        For ii = 0 To PolyX.Count - 1
            g_MW.View.PixelToProj(PolyX(ii), PolyY(ii), m_polyline(ii, 0), m_polyline(ii, 1))
        Next
        'Draw Polyline after clicking
        If m_polyline_points > 1 Then
            Try
                draw_polygon()
            Catch ex As Exception

            End Try
        End If
        draw_points()
        'Reset Arrays so the previously stored coordinates are cleared
        PolyX = Nothing
        PolyY = Nothing
        PolyX = New ArrayList
        PolyY = New ArrayList
        'Reset settings after right-click cancelled
        MeasuringStartX = 0
        MeasuringStartY = 0
        MeasuringScreenPointStart = Nothing
        MeasuringScreenPointFinish = Nothing
        MeasuringTotalDistance = 0
    End Sub

    '---------------------------------------------------------------------
    'PolylineDrawPreviousSegments function
    '   -forces previous segments of the current polyline to be drawn
    '   -called from MouseDown event and MouseMover event
    '-------------------------------------------------------------------------
    Public Sub PolylineDrawPreviousSegments()
        Dim clrColoR As System.Drawing.Color
        clrColoR = System.Drawing.Color.Blue

        'Check if drawing class is instantiated
        If MeasuringDrawing <> -1 Then
            'Clear out previous drawings
            g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If
        'Create new drawing if none created
        If (MeasuringDrawing = -1) Then
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If
        'Draw past segments  
        For i As Integer = 0 To PolyX.Count - 2
            ' PolyX and PolyY hold screen pixels, so they are drawn without conversion.
            g_MW.View.Draw.DrawLine(PolyX(i), PolyY(i), PolyX(i + 1), PolyY(i + 1), 1, clrColoR)
        Next
    End Sub

    '---------------------------------------------------------------------
    'PolygoneDrawPreviousSegments function
    '   -forces previous segments of the current polygone to be drawn
    '   -called from MouseDown event and MouseMover event
    '-------------------------------------------------------------------------
    Public Sub PolygoneDrawPreviousSegments()
        Dim clrColoR As System.Drawing.Color
        clrColoR = System.Drawing.Color.Blue

        'Check if drawing class is instantiated
        If MeasuringDrawing <> -1 Then
            'Clear out previous drawings
            g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If
        'Create new drawing if none created
        If (MeasuringDrawing = -1) Then
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If
        'Draw past segments  
        For i As Integer = 0 To PolyX.Count - 2
            g_MW.View.Draw.DrawLine(PolyX(i), PolyY(i), PolyX(i + 1), PolyY(i + 1), 1, clrColoR)
        Next
        ' Regular polygons and rectangles are always closed, so their preview also joins the last
        ' vertex to the first.
        If mPL.PM1.SelectedPanel.Name = "MP_RegPolygon" Or mPL.PM1.SelectedPanel.Name = "MP_Rectangle" Then
            g_MW.View.Draw.DrawLine(PolyX(0), PolyY(0), PolyX(PolyX.Count - 1), PolyY(PolyX.Count - 1), 1, clrColoR)
        End If
    End Sub

    Public Sub draw_points()
        'Creates array containing all vertex and interpolating points ON LINE(PolyLine or Polygon)
        'Loops through each line segment and stores the coordinates in npart array
        'Also stores the immediately previous vertex
        'm_polyline stores vertex above array is populated from.

        Dim g As Double
        Dim j As Integer
        Dim pp As Integer
        Dim nseg As Integer
        Dim k As Integer
        j = 0
        Try
            If mPL.PM1.SelectedPanel.Name = "MP_Polyline" Then
                pp = mPL.tb_pps.Text
                nseg = mPL.tb_segm.Text

                'dimension the array
                ReDim npart(1, (mPL.tb_segm.Text * pp) + mPL.tb_segm.Text)              'save it

            ElseIf mPL.PM1.SelectedPanel.Name = "MP_Polygon" Then
                pp = mPL.tb_pps2.Text
                nseg = mPL.tb_segm2.Text

                'dimension the array
                ReDim npart(1, (mPL.tb_segm2.Text * pp) + mPL.tb_segm2.Text - 1)              'save it

            ElseIf mPL.PM1.SelectedPanel.Name = "MP_RegPolygon" Then
                pp = mPL.tb_pps3.Text
                nseg = mPL.dd_sides.Value
                ' With a single point there is no edge to sample, so the count is forced to 0 and
                ' one entry is kept.
                If m_polyline_points = 1 Then
                    mPL.tb_pps3.Text = 0
                    pp = mPL.tb_pps3.Text
                    ReDim npart(1, 0)              'save it
                Else
                    'dimension the array
                    ReDim npart(1, (mPL.dd_sides.Value * pp) + mPL.dd_sides.Value - 1)                  'save it
                End If

            ElseIf mPL.PM1.SelectedPanel.Name = "MP_Rectangle" Then
                pp = mPL.tb_pps4.Text
                nseg = 4
                If m_polyline_points = 1 Then
                    mPL.tb_pps4.Text = 0
                    pp = mPL.tb_pps4.Text
                    ReDim npart(1, 0)              'save it
                Else
                    'dimension the array
                    ReDim npart(1, 4 * pp + 4 - 1)                  'save it
                End If

            ElseIf mPL.PM1.SelectedPanel.Name = "MP_Select" Then
                ' pp is not read for this panel and stays 0, so only vertices are stored.
                nseg = mPL.tb_segm_select.Text + 1
                If m_polyline_points = 1 Then
                    ReDim npart(1, 0)
                Else
                    'dimension the array
                    ReDim npart(1, nseg - 1)
                End If
            End If

        Catch e As Exception
            ' A text box that does not convert to a number throws here, and nothing is drawn.
            Exit Sub
        End Try

        'pass vertices
        For k = 0 To m_polyline_points - 2
            npart(0, j) = m_polyline(k, 0)
            npart(1, j) = m_polyline(k, 1)
            'increment counter
            j = j + 1
            'pass segment points
            For i As Integer = 1 To pp
                ' Fraction along the segment for sample i; with pp = 3 it is 0.25, 0.5 and 0.75,
                ' so samples never fall on the vertices themselves.
                g = i / (pp + 1)
                npart(0, j) = g * (m_polyline(k + 1, 0) - m_polyline(k, 0)) + m_polyline(k, 0)
                npart(1, j) = g * (m_polyline(k + 1, 1) - m_polyline(k, 1)) + m_polyline(k, 1)
                'incerement counter
                j = j + 1
            Next
        Next

        ' Closed shapes get pp extra samples on the closing edge, measured from the first vertex
        ' toward the last.
        If mPL.PM1.SelectedPanel.Name = "MP_Polygon" Or _
            mPL.PM1.SelectedPanel.Name = "MP_RegPolygon" Or _
            mPL.PM1.SelectedPanel.Name = "MP_Rectangle" Then
            For i As Integer = 1 To pp
                g = i / (pp + 1)
                npart(0, j) = g * (m_polyline(m_polyline_points - 1, 0) - m_polyline(0, 0)) + m_polyline(0, 0)
                npart(1, j) = g * (m_polyline(m_polyline_points - 1, 1) - m_polyline(0, 1)) + m_polyline(0, 1)
                'incerement counter
                j = j + 1
            Next
        End If

        ' The last vertex is written after all samples, so j ends as the index of the last entry
        ' filled.
        npart(0, j) = m_polyline(m_polyline_points - 1, 0)
        npart(1, j) = m_polyline(m_polyline_points - 1, 1)

        'If Drawing handle has been assigned
        If PointsDrawing <> -1 Then
            'Clear out previous drawings
            g_MW.View.Draw.ClearDrawing(PointsDrawing)
            PointsDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If

        'Create new drawing if none created
        If (PointsDrawing = -1) Then
            PointsDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If
        'Draw Points
        Dim x_point As Integer
        Dim y_point As Integer
        ' For MP_Select only entries 0 to j - 1 are marked, so the entry at j is not drawn; the
        ' other panels mark 0 to j.
        If mPL.PM1.SelectedPanel.Name = "MP_Select" Then
            For i As Integer = 0 To j - 1
                g_MW.View.ProjToPixel(npart(0, i), npart(1, i), x_point, y_point)
                'This point identified by a dark red circle with a radius of 2
                g_MW.View.Draw.DrawCircle(x_point, y_point, 2, Color.DarkRed, False)
            Next
        Else
            For i As Integer = 0 To j
                g_MW.View.ProjToPixel(npart(0, i), npart(1, i), x_point, y_point)
                'This point identified by a dark red circle with a radius of 2
                g_MW.View.Draw.DrawCircle(x_point, y_point, 2, Color.DarkRed, False)
            Next
        End If

    End Sub

    Public Sub draw_RegPolygon(ByRef X As Integer, ByRef Y As Integer, ByRef centroidX As Integer, _
                               ByRef centroidY As Integer)
        Dim i As Double
        Dim AngleOrient As Double
        Dim length As Double

        'make sure arraylists are cleared
        PolyX = Nothing
        PolyY = Nothing
        PolyX = New ArrayList
        PolyY = New ArrayList
        'define pi
        Dim PI As Double = 3.14159265358979
        'define angle for rotation matrix
        Dim RotAngle As Double
        Dim startAngle As Double
        'define length of side of polygon
        Dim polyLength As Double
        Dim endx As Double
        Dim endy As Double

        'Number of sides is an integer
        Dim sides As Integer
        sides = mPL.dd_sides.Value

        'distance between (X,Y) coordinates and (centroidx , centroidy) coordinates
        length = Math.Sqrt(Math.Pow(X - centroidX, 2) + Math.Pow(Y - centroidY, 2))
        ' Side length of a regular polygon with this radius is 2 * r * sin(pi / n); for r = 100
        ' and 6 sides this gives 100.
        polyLength = length * (2 * Math.Sin(PI / sides))

        ' A zero vertical offset, which also covers a zero-length drag, sets the angle to 0 and
        ' avoids dividing by a zero radius.
        If (centroidY - Y) = 0 Then
            AngleOrient = 0
        Else
            'gets the rotation angle (relative to horizontal)
            AngleOrient = Math.Asin((centroidY - Y) / length)
        End If
        startAngle = (30 * PI) / 180
        ReDim m_polyline(sides, 1)

        If sides = 3 Then
            'for triangle, angles must be 60 degrees
            're-orient AngleOrient relative to the triangle

            PolyX.Add(X)
            PolyY.Add(Y)
            ': cast PolyX(0), polyY(0) to projected m_polyline(0,0) and m_polyline(0,1)
            g_MW.View.PixelToProj(X, Y, m_polyline(0, 0), m_polyline(0, 1))

            'rotate the second coordinate within the triangle
            RotAngle = startAngle - AngleOrient
            If centroidX < X Then
                endx = centroidX - length * Math.Sin(RotAngle)
            Else
                endx = centroidX + length * Math.Sin(RotAngle)
            End If
            endy = centroidY + length * Math.Cos(RotAngle)

            PolyX.Add(endx)
            PolyY.Add(endy)
            g_MW.View.PixelToProj(endx, endy, m_polyline(1, 0), m_polyline(1, 1))

            'rotate the third coordinate within the triangle
            RotAngle = PI / 3 - AngleOrient
            If centroidX < X Then
                endx = centroidX - length * Math.Cos(RotAngle)
            Else
                endx = centroidX + length * Math.Cos(RotAngle)
            End If
            endy = centroidY - length * Math.Sin(RotAngle)

            PolyX.Add(endx)
            PolyY.Add(endy)
            g_MW.View.PixelToProj(endx, endy, m_polyline(2, 0), m_polyline(2, 1))

        ElseIf sides = 4 Then
            PolyX.Add(X)
            PolyY.Add(Y)
            g_MW.View.PixelToProj(X, Y, m_polyline(0, 0), m_polyline(0, 1))

            ' Square corners are the dragged offset turned by 90 degrees each time; centre (0,0)
            ' and point (10,0) give (0,10), (-10,0) and (0,-10).
            endx = centroidX - (Y - centroidY)
            endy = centroidY + (X - centroidX)

            PolyX.Add(endx)
            PolyY.Add(endy)
            g_MW.View.PixelToProj(endx, endy, m_polyline(1, 0), m_polyline(1, 1))

            endx = centroidX - (X - centroidX)
            endy = centroidY - (Y - centroidY)

            PolyX.Add(endx)
            PolyY.Add(endy)
            g_MW.View.PixelToProj(endx, endy, m_polyline(2, 0), m_polyline(2, 1))

            endx = centroidX + (Y - centroidY)
            endy = centroidY - (X - centroidX)

            PolyX.Add(endx)
            PolyY.Add(endy)
            g_MW.View.PixelToProj(endx, endy, m_polyline(3, 0), m_polyline(3, 1))

        Else
            Dim sideInc As Single
            ' Angle step between vertices; the loop leaves once "sides" points are stored, because
            ' adding a floating step can still land on 2*pi and would add an extra point.
            sideInc = 2 * PI / sides

            Try
                While i <= 2 * PI
                    If centroidX < X Then
                        endx = ((length * Math.Cos(i + AngleOrient)) + centroidX)
                        PolyX.Add(endx)
                    Else
                        endx = (centroidX - (length * Math.Cos(i + AngleOrient)))
                        PolyX.Add(endx)
                    End If

                    endy = (centroidY - (length * Math.Sin(i + AngleOrient)))
                    PolyY.Add(endy)

                    i = i + sideInc
                    g_MW.View.PixelToProj(endx, endy, m_polyline(PolyY.Count - 1, 0), m_polyline(PolyY.Count - 1, 1))

                    'only draw this once
                    If PolyY.Count = sides Then Exit Sub
                End While
            Catch ex As Exception

            End Try
        End If

    End Sub

    '-----------------------------------------------------------------------------------------------
    'draw_Rectangle function
    '  -draws a rectangle from the start corner to the current point
    '  -draws a square when the Ctrl key is pressed
    '-----------------------------------------------------------------------------------------------
    Public Sub draw_Rectangle(ByRef X As Integer, ByRef Y As Integer, ByRef centroidX As Integer, _
                              ByRef centroidY As Integer)
        PolyX = Nothing
        PolyY = Nothing
        PolyX = New ArrayList
        PolyY = New ArrayList
        Dim x1 As Double
        Dim y1 As Double

        ReDim m_polyline(4, 1)

        ' With Ctrl held, the horizontal drag sets both width and height; start (10,10) and point
        ' (40,25) give corners (10,10), (40,10), (40,40) and (10,40).
        If (Control.ModifierKeys And (Keys.Control)) <> 0 Then
            PolyX.Add(centroidX)
            PolyY.Add(centroidY)
            g_MW.View.PixelToProj(centroidX, centroidY, m_polyline(0, 0), m_polyline(0, 1))

            x1 = centroidX + (X - centroidX)
            y1 = centroidY

            PolyX.Add(x1)
            PolyY.Add(y1)
            g_MW.View.PixelToProj(x1, y1, m_polyline(1, 0), m_polyline(1, 1))

            x1 = centroidX + (X - centroidX)
            y1 = centroidY + (X - centroidX)

            PolyX.Add(x1)
            PolyY.Add(y1)
            g_MW.View.PixelToProj(x1, y1, m_polyline(2, 0), m_polyline(2, 1))

            x1 = centroidX
            y1 = centroidY + (X - centroidX)

            PolyX.Add(x1)
            PolyY.Add(y1)
            g_MW.View.PixelToProj(x1, y1, m_polyline(3, 0), m_polyline(3, 1))

        Else
            ' The corners go round the rectangle in order, starting at the start corner, so
            ' joining the last one to the first closes the outline; start (10,10) and point
            ' (40,25) give (10,10), (40,10), (40,25) and (10,25).
            PolyX.Add(centroidX)
            PolyY.Add(centroidY)
            g_MW.View.PixelToProj(centroidX, centroidY, m_polyline(0, 0), m_polyline(0, 1))

            x1 = (centroidX + (X - centroidX))
            y1 = centroidY

            PolyX.Add(x1)
            PolyY.Add(y1)
            g_MW.View.PixelToProj(x1, y1, m_polyline(1, 0), m_polyline(1, 1))

            x1 = X
            y1 = Y

            PolyX.Add(x1)
            PolyY.Add(y1)
            g_MW.View.PixelToProj(x1, y1, m_polyline(2, 0), m_polyline(2, 1))

            x1 = centroidX
            y1 = centroidY + (Y - centroidY)

            PolyX.Add(x1)
            PolyY.Add(y1)
            g_MW.View.PixelToProj(x1, y1, m_polyline(3, 0), m_polyline(3, 1))
        End If
    End Sub

End Module
