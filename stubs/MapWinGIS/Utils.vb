' Stand-in for MapWinGIS: Utils (contour lines from a grid, merging grids).
Namespace MapWinGIS

    Public Class Utils

        ' Contour lines (marching squares through the cell centres) written to the line shapefile
        ' pszDstFilename, fields ID and ELEV. The levels are dblFLArray, or every dfInterval.
        ' dfNoData 0 means the grid's own no-data value only.
        Public Function GenerateContour(ByVal pszSrcFilename As String, ByVal pszDstFilename As String, ByVal dfInterval As Double, ByVal dfNoData As Double, ByVal Is3D As Boolean, Optional ByVal dblFLArray As Object = Nothing, Optional ByVal cBack As Object = Nothing) As Boolean
            ' Is3D and cBack are not used here, so lines get plain X and Y and no progress is
            ' reported. MapWinGIS can write 3D contour lines and reports progress through the
            ' callback.
            Dim g As New Grid
            If Not g.Open(pszSrcFilename) Then Return False
            Dim h = g.Header
            Dim nd = h.NodataValue
            Dim isNd = Function(v As Double) v = nd OrElse (dfNoData <> 0 AndAlso v = dfNoData) OrElse Double.IsNaN(v)

            Dim levels As New List(Of Double)
            If dblFLArray IsNot Nothing Then
                For Each v In CType(dblFLArray, IEnumerable)
                    levels.Add(CDbl(v))
                Next
            End If
            If levels.Count = 0 AndAlso dfInterval > 0 Then
                Dim zmin = Double.MaxValue, zmax = Double.MinValue
                For Each v In g.m_data
                    If Not isNd(v) Then zmin = Math.Min(zmin, v) : zmax = Math.Max(zmax, v)
                Next
                Dim l = Math.Ceiling(zmin / dfInterval) * dfInterval
                While l <= zmax
                    levels.Add(l)
                    l += dfInterval
                End While
            End If
            If levels.Count = 0 Then Return False

            Dim nr = h.NumberRows, nc = h.NumberCols
            Dim sf As New Shapefile
            sf.CreateNew(pszDstFilename, ShpfileType.SHP_POLYLINE)
            sf.StartEditingShapes(True)
            sf.EditInsertField(New Field With {.Name = "ID", .Type = FieldType.INTEGER_FIELD, .Width = 10}, 0)
            sf.EditInsertField(New Field With {.Name = "ELEV", .Type = FieldType.DOUBLE_FIELD, .Width = 18, .Precision = 6}, 1)

            For Each lev In levels
                ' crossing points keyed by grid edge: horizontal edge (r,c)-(r,c+1) = 2*(r*nc+c), vertical (r,c)-(r+1,c) = 2*(r*nc+c)+1
                Dim pts As New Dictionary(Of Long, Point)
                Dim adj As New Dictionary(Of Long, List(Of Long))
                Dim cross = Function(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, key As Long) As Long
                                If Not pts.ContainsKey(key) Then
                                    Dim v1 = g.m_data(r1, c1), v2 = g.m_data(r2, c2)
                                    Dim t = (lev - v1) / (v2 - v1)
                                    Dim x1, y1, x2, y2 As Double
                                    g.CellToProj(c1, r1, x1, y1)
                                    g.CellToProj(c2, r2, x2, y2)
                                    pts(key) = New Point With {.x = x1 + t * (x2 - x1), .y = y1 + t * (y2 - y1)}
                                End If
                                Return key
                            End Function
                Dim link = Sub(k1 As Long, k2 As Long)
                               If Not adj.ContainsKey(k1) Then adj(k1) = New List(Of Long)
                               If Not adj.ContainsKey(k2) Then adj(k2) = New List(Of Long)
                               adj(k1).Add(k2)
                               adj(k2).Add(k1)
                           End Sub
                For r = 0 To nr - 2
                    For c = 0 To nc - 2
                        Dim va = g.m_data(r, c), vb = g.m_data(r, c + 1), vc = g.m_data(r + 1, c + 1), vd = g.m_data(r + 1, c)
                        If isNd(va) OrElse isNd(vb) OrElse isNd(vc) OrElse isNd(vd) Then Continue For
                        Dim a = va >= lev, b = vb >= lev, cc = vc >= lev, d = vd >= lev
                        Dim e As New List(Of Long)    ' crossings in order top, right, bottom, left
                        Dim top = -1L, rgt = -1L, bot = -1L, lft = -1L
                        If a <> b Then top = cross(r, c, r, c + 1, 2L * (r * nc + c))
                        If b <> cc Then rgt = cross(r, c + 1, r + 1, c + 1, 2L * (r * nc + c + 1) + 1)
                        If d <> cc Then bot = cross(r + 1, c, r + 1, c + 1, 2L * ((r + 1) * nc + c))
                        If a <> d Then lft = cross(r, c, r + 1, c, 2L * (r * nc + c) + 1)
                        For Each k In {top, rgt, bot, lft}
                            If k >= 0 Then e.Add(k)
                        Next
                        If e.Count = 2 Then
                            link(e(0), e(1))
                        ElseIf e.Count = 4 Then
                            ' saddle: the centre value decides which corners are joined
                            Dim centre = (va + vb + vc + vd) / 4 >= lev
                            If centre = a Then
                                link(top, rgt) : link(bot, lft)
                            Else
                                link(top, lft) : link(rgt, bot)
                            End If
                        End If
                    Next
                Next

                ' chain the segments into lines: open lines from their ends first, then closed rings
                Dim used As New HashSet(Of Long)
                Dim starts = adj.Keys.Where(Function(k) adj(k).Count = 1).Concat(adj.Keys.Where(Function(k) adj(k).Count <> 1)).ToList()
                For Each s In starts
                    If used.Contains(s) Then Continue For
                    Dim line As New List(Of Long) From {s}
                    used.Add(s)
                    Dim cur = s, prev = -1L
                    Do
                        Dim nxt = -1L
                        For Each n In adj(cur)
                            If n <> prev AndAlso (Not used.Contains(n) OrElse (n = s AndAlso line.Count > 2)) Then nxt = n : Exit For
                        Next
                        If nxt < 0 Then Exit Do
                        line.Add(nxt)
                        If nxt = s Then Exit Do
                        used.Add(nxt)
                        prev = cur : cur = nxt
                    Loop
                    If line.Count < 2 Then Continue For
                    Dim shp As New Shape
                    shp.Create(ShpfileType.SHP_POLYLINE)
                    For Each k In line
                        Dim p = pts(k)
                        shp.InsertPoint(New Point With {.x = p.x, .y = p.y}, shp.numPoints)
                    Next
                    Dim idx = sf.NumShapes
                    sf.EditInsertShape(shp, idx)
                    sf.EditCellValue(0, idx, idx)
                    sf.EditCellValue(1, idx, lev)
                Next
            Next
            Dim ok = sf.StopEditingShapes(True, True)
            sf.Close()
            g.Close()
            Return ok
        End Function

        ' One grid over the joint extent of Grids, with the cell size and no-data value of the first;
        ' each cell takes the value of the first grid that has data there. Saved to MergeFilename.
        Public Function GridMerge(ByVal Grids As Object, ByVal MergeFilename As String, Optional ByVal InRam As Boolean = True, Optional ByVal GrdFileType As GridFileType = GridFileType.UseExtension, Optional ByVal cBack As Object = Nothing) As Grid
            ' InRam and cBack are ignored here. In MapWinGIS, InRam chooses whether the merged
            ' grid is kept in memory, and cBack receives progress.
            Dim list As New List(Of Grid)
            For Each o In CType(Grids, IEnumerable)
                If o IsNot Nothing Then list.Add(DirectCast(o, Grid))
            Next
            If list.Count = 0 Then Return Nothing
            Dim f = list(0).Header
            Dim xmin = Double.MaxValue, ymin = Double.MaxValue, xmax = Double.MinValue, ymax = Double.MinValue
            For Each g In list
                Dim gh = g.Header
                xmin = Math.Min(xmin, gh.XllCenter) : ymin = Math.Min(ymin, gh.YllCenter)
                xmax = Math.Max(xmax, gh.XllCenter + (gh.NumberCols - 1) * gh.dX)
                ymax = Math.Max(ymax, gh.YllCenter + (gh.NumberRows - 1) * gh.dY)
            Next
            Dim h As New GridHeader With {.XllCenter = xmin, .YllCenter = ymin, .dX = f.dX, .dY = f.dY, .NodataValue = f.NodataValue}
            h.NumberCols = CInt(Math.Round((xmax - xmin) / f.dX)) + 1
            h.NumberRows = CInt(Math.Round((ymax - ymin) / f.dY)) + 1
            Dim result As New Grid
            result.Init(h, MergeFilename)
            For Each g In list
                Dim gh = g.Header
                For r = 0 To gh.NumberRows - 1
                    For c = 0 To gh.NumberCols - 1
                        Dim v = g.m_data(r, c)
                        If v = gh.NodataValue Then Continue For
                        Dim x, y As Double
                        Dim rc, cc As Integer
                        g.CellToProj(c, r, x, y)
                        result.ProjToCell(x, y, cc, rc)
                        If rc >= 0 AndAlso rc < h.NumberRows AndAlso cc >= 0 AndAlso cc < h.NumberCols AndAlso result.m_data(rc, cc) = h.NodataValue Then
                            result.m_data(rc, cc) = v
                        End If
                    Next
                Next
            Next
            result.Save(MergeFilename, GrdFileType)
            Return result
        End Function

    End Class

End Namespace
