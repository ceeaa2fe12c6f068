' Stand-in for MapWinGeoProc: SpatialOperations.ClipGridWithPolygon.
Imports MapWinGIS

Namespace MapWinGeoProc

    Public Class SpatialOperations

        ' Writes resultGridPath: the cells of the input grid whose centres lie inside the polygon
        ' keep their values, all others are no-data. With keepAll the result has the input grid's
        ' extent, else it is cut down to the polygon's bounding box. False when no cell is inside.
        Public Shared Function ClipGridWithPolygon(ByRef inputGridPath As String, ByRef polygon As Shape, ByRef resultGridPath As String, Optional ByVal keepAll As Boolean = False) As Boolean
            Dim src As New Grid
            If polygon Is Nothing OrElse polygon.numPoints < 3 OrElse Not src.Open(inputGridPath) Then Return False
            Dim sh = src.Header
            Dim xmin, ymin, xmax, ymax As Double
            polygon.Extents(xmin, ymin, xmax, ymax)

            ' cell range of the result, in the input's columns and rows
            Dim c0 = 0, c1 = sh.NumberCols - 1, r0 = 0, r1 = sh.NumberRows - 1
            If Not keepAll Then
                Dim ca, cb, ra, rb As Integer
                src.ProjToCell(xmin, ymax, ca, ra)
                src.ProjToCell(xmax, ymin, cb, rb)
                c0 = Math.Max(c0, ca) : c1 = Math.Min(c1, cb) : r0 = Math.Max(r0, ra) : r1 = Math.Min(r1, rb)
                If c0 > c1 OrElse r0 > r1 Then Return False
            End If

            Dim h As New GridHeader With {.NumberCols = c1 - c0 + 1, .NumberRows = r1 - r0 + 1, .dX = sh.dX, .dY = sh.dY, .NodataValue = sh.NodataValue}
            src.CellToProj(c0, r1, h.XllCenter, h.YllCenter)
            Dim result As New Grid
            result.Init(h, resultGridPath)
            Dim inside = 0
            For r = r0 To r1
                For c = c0 To c1
                    Dim x, y As Double
                    src.CellToProj(c, r, x, y)
                    If Contains(polygon, x, y) Then
                        result.m_data(r - r0, c - c0) = src.m_data(r, c)
                        inside += 1
                    End If
                Next
            Next
            src.Close()
            If inside = 0 Then Return False
            Return result.Save(resultGridPath)
        End Function

        ' Even-odd rule over every ring of the polygon.
        Private Shared Function Contains(ByVal poly As Shape, ByVal x As Double, ByVal y As Double) As Boolean
            Dim pts = poly.Points
            Dim starts As New List(Of Integer)(poly.Parts)
            If starts.Count = 0 Then starts.Add(0)
            Dim inside = False
            For k = 0 To starts.Count - 1
                Dim a = starts(k)
                Dim b = If(k + 1 < starts.Count, starts(k + 1), pts.Count) - 1
                Dim j = b
                For i = a To b
                    Dim pi = pts(i), pj = pts(j)
                    If (pi.y > y) <> (pj.y > y) AndAlso x < (pj.x - pi.x) * (y - pi.y) / (pj.y - pi.y) + pi.x Then inside = Not inside
                    j = i
                Next
            Next
            Return inside
        End Function

    End Class

End Namespace
