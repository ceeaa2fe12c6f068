''' <summary>
''' Handles the vertices clicked into PolyX and PolyY, which hold screen pixel positions.
''' Grd_polygon converts them into m_polyline, one row per vertex with x in column 0 and y in column
''' 1. It then passes them to draw_polygon and empties the lists and measuring state for the next
''' shape. RectangleDrawPreviousSegments redraws the outline and fills the mGE extent boxes, using
''' vertices 0 and 2 as opposite corners.
''' </summary>
Module mCustomGrid
    Friend Sub Grd_polygon(ByRef x As Integer, ByRef y As Integer)
        m_start = False
        'Sub to digitize new polygon
        ReDim m_polyline(PolyX.Count - 1, 1)
        m_polyline_points = PolyX.Count

        For yy As Integer = 0 To PolyX.Count - 1
            g_MW.View.PixelToProj(PolyX(yy), PolyY(yy), m_polyline(yy, 0), m_polyline(yy, 1))
        Next

        ' At least two vertices are needed, and errors from draw_polygon are ignored, so the reset
        ' below still runs.
        If m_polyline_points > 1 Then
            Try
                draw_polygon()
            Catch ex As Exception
            End Try
        End If

        'setup so the user has to click somewhere where they do not want the first point
        'so that it will not restart drawing there.

        PolyX = Nothing
        PolyY = Nothing

        PolyX = New ArrayList
        PolyY = New ArrayList

        MeasuringStartX = 0
        MeasuringStartY = 0
        MeasuringScreenPointStart = New Point()
        MeasuringScreenPointFinish = New Point()
        MeasuringTotalDistance = 0

    End Sub
    Friend Sub RectangleDrawPreviousSegments()
        Dim MeasureLineColor As Color = Color.Blue
        If MeasuringDrawing <> -1 Then
            g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If

        If MeasuringDrawing = -1 Then
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If

        ' Joins each vertex to the next, and the separate closing segment links the last vertex
        ' back to the first. At least three vertices are required, because vertex 2 is read below.
        For yy As Integer = 0 To PolyX.Count - 2
            g_MW.View.Draw.DrawLine(PolyX(yy), PolyY(yy), PolyX(yy + 1), PolyY(yy + 1), 1, MeasureLineColor)
        Next

        g_MW.View.Draw.DrawLine(PolyX(0), PolyY(0), PolyX(PolyX.Count - 1), PolyY(PolyX.Count - 1), 1, MeasureLineColor)

        Dim xas, yes, xbs, ybs As Double

        g_MW.View.PixelToProj(PolyX(0), PolyY(0), xas, yes)
        g_MW.View.PixelToProj(PolyX(2), PolyY(2), xbs, ybs)

        mGE.tb_left.Text = PolyX(0)
        mGE.tb_right.Text = PolyX(2)
        ' Orders the corners by pixel x. With PolyX(0) = 300 and PolyX(2) = 100, vertex 2 lies
        ' further left, so tb_left gets its projected x, xbs.
        If PolyX(0) > PolyX(2) Then
            mGE.tb_left.Text = xbs
            mGE.tb_right.Text = xas
        Else

            mGE.tb_left.Text = xas
            mGE.tb_right.Text = xbs
        End If
        ' Screen y grows downward, so a larger PolyY(0) puts vertex 0 lower, and its projected y,
        ' yes, goes to tb_bot.
        If PolyY(0) > PolyY(2) Then
            mGE.tb_top.Text = ybs
            mGE.tb_bot.Text = yes
        Else
            mGE.tb_top.Text = yes
            mGE.tb_bot.Text = ybs
        End If

    End Sub

End Module
