''' <summary>
''' Keeps a red boundary line on the map and the four coordinate text boxes on mBL in sync, in both
''' directions. DrawBoundLines draws the line between the shared screen start and finish points and
''' writes their projected coordinates into the boxes. DrawBoundLines_screen reads the boxes back,
''' converts them to pixels and redraws the line. Both share the MeasuringDrawing handle, where -1
''' means no layer exists yet, and Bound_Lines resets the shared measuring state.
''' </summary>
Module mBoundLines
    Friend Sub Bound_Lines(ByRef x As Integer, ByRef y As Integer)

        ' Clears the start point, both screen points and the running distance, so the next
        ' measurement starts from nothing.
        MeasuringStartX = 0
        MeasuringStartY = 0
        MeasuringScreenPointStart = New Point()
        MeasuringScreenPointFinish = New Point()
        MeasuringTotalDistance = 0
    End Sub

    Friend Sub DrawBoundLines()
        Dim MeasureLineColor As Color = Color.Red
        ' Replacing the layer instead of adding to it keeps only one line visible, and the check
        ' below then creates a layer only on first use, while the handle is still -1.
        If MeasuringDrawing <> -1 Then
            g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If

        If MeasuringDrawing = -1 Then
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If

        g_MW.View.Draw.DrawLine(MeasuringScreenPointStart.X, MeasuringScreenPointStart.Y, MeasuringScreenPointFinish.X, MeasuringScreenPointFinish.Y, 2, MeasureLineColor)
        Dim x1, y1, x2, y2 As Double
        g_MW.View.PixelToProj(MeasuringScreenPointStart.X, MeasuringScreenPointStart.Y, x1, y1)
        g_MW.View.PixelToProj(MeasuringScreenPointFinish.X, MeasuringScreenPointFinish.Y, x2, y2)

        ' Doubles become text in the current culture, the same culture TryParse uses when
        ' DrawBoundLines_screen reads these boxes back.
        mBL.tb_XS.Text = x1
        mBL.tb_XE.Text = x2
        mBL.tb_YS.Text = y1
        mBL.tb_YE.Text = y2

    End Sub
    Friend Sub DrawBoundLines_screen()
        Dim MeasureLineColor As Color = Color.Red
        Dim xs, ys As Integer
        Dim xe, ye As Integer
        Dim x, y As Double
        ' The old line is removed before parsing, so if either point fails to parse, the method
        ' exits and leaves the layer empty.
        If MeasuringDrawing <> -1 Then
            g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If
        With g_MW.View
            ' Parses with the current culture and stops if a box is empty or not numeric.
            If Not Double.TryParse(mBL.tb_XS.Text, x) OrElse Not Double.TryParse(mBL.tb_YS.Text, y) Then Exit Sub
            .ProjToPixel(x, y, xs, ys)
        End With

        With g_MW.View
            If Not Double.TryParse(mBL.tb_XE.Text, x) OrElse Not Double.TryParse(mBL.tb_YE.Text, y) Then Exit Sub
            .ProjToPixel(x, y, xe, ye)
        End With

        If MeasuringDrawing = -1 Then
            MeasuringDrawing = g_MW.View.Draw.NewDrawing(MapWinGIS.tkDrawReferenceList.dlSpatiallyReferencedList)
        End If

        g_MW.View.Draw.DrawLine(xs, ys, xe, ye, 2, MeasureLineColor)

    End Sub

End Module
