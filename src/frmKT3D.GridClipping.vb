' Builds a 0/1 mask grid, parttrack.asc, over a rectangular region, and can restrict it to the
' polygons of a polygon shapefile layer on the map. It also averages the per-event ASCII grids of
' a stochastic run. grid_points writes a grid of ones over the region in the tb_r* boxes, clips it
' with each polygon, merges the pieces back into parttrack.asc and writes the merged extent back
' to those boxes. Clipgrid marks the model cells whose centers fall inside a polygon on screen.
' The methods share the catin array, defaultpath, msg and m_summary, and each UTL_ call reports
' errors by overwriting the padded msg buffer.
Imports System.IO

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds both combo boxes whichever one is clicked. "None" goes at index 0, then the name of
    ''' every polygon shapefile layer in map layer order, so any index above 0 is a layer name that
    ''' grid_points and Clipgrid search for by name.
    ''' </summary>
    Private Sub cb_clip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_clip.Click, cb_clip2.Click

        Dim layerhandle, j As Integer
        cb_clip.Items.Clear()
        cb_clip.Items.Add("None")
        cb_clip2.Items.Clear()
        cb_clip2.Items.Add("None")
        For j = 0 To g_MW.Layers.NumLayers - 1
            layerhandle = g_MW.Layers.GetHandle(j)
            If (g_MW.Layers.Item(layerhandle).LayerType = MapWindow.Interfaces.eLayerType.PolygonShapefile) Then
                cb_clip.Items.Add(g_MW.Layers.Item(layerhandle).Name)
                cb_clip2.Items.Add(g_MW.Layers.Item(layerhandle).Name)
            End If
        Next

    End Sub
    ''' <summary>
    ''' The region comes from the text boxes and nodes sit on both edges. The clipped grids are
    ''' merged over the starting rectangle, so the result covers only the selected polygons.
    ''' </summary>
    Public Sub grid_points(ByVal SelectedIndex As Integer)
        Dim intersect As Boolean, grid_coll() As MapWinGIS.Grid, grid_out As MapWinGIS.Grid, fn1 As String, hold_tot As Integer, fn2 As String
        Dim gfn1, gridfile As String, shp As New MapWinGIS.Shape,
            layerhandle, iNShape, i, J, num As Integer, clip_grid As MapWinGIS.Grid, grid_shp As MapWinGIS.Shapefile
        Dim remove As Boolean = True
        intersect = False
        grid_shp = New MapWinGIS.Shapefile
        Dim util As New MapWinGIS.Utils
        rxmn = CDbl(tb_rxmn.Text) : rxmx = CDbl(tb_rxmx.Text)
        rymn = CDbl(tb_rymn.Text) : rymx = CDbl(tb_rymx.Text)
        dr = CDbl(tb_dr.Text)
        ' Count of nodes including both ends: rxmn 0, rxmx 100, dr 10 gives Int(10) + 1 = 11
        ' columns.
        hold_tot = Int((rxmx - rxmn) / dr) + 1
        num = Int((rymx - rymn) / dr) + 1
        ' Every cell starts at 1, so before clipping the whole rectangle counts as inside.
        ReDim catin(hold_tot - 1, num - 1, 0)
        For i = 0 To hold_tot - 1
            For J = 0 To num - 1
                catin(i, J, 0) = 1
            Next
        Next
        fn1 = defaultpath & "parttrack.asc"
        fn2 = fn1
        ' The buffer is padded to a fixed width and its length is passed to the writer. Any text
        ' other than the same padded "OK" afterwards means the write failed.
        msg = "OK                                                                "
        Call UTL_writeASCIIASC(0.0#, hold_tot, num, 1, catin(0, 0, 0), rxmn, rymn,
                               dr, dr, 1, msg, fn1, Len(msg), Len(fn1))
        If msg <> "OK                                                                " Then
            MsgBox(msg)
            busy = False
            m_summary &= "Error during creating ASCII grid file" & vbCrLf
            Exit Sub
        End If
        ' The array is no longer needed once the grid is on disk.
        catin = Nothing
        m_summary &= Path.GetFileName(fn2) & " created successfully" & vbCrLf
        Application.DoEvents()
        '----------------------------
        If SelectedIndex > 0 Then
            For i = 0 To g_MW.Layers.NumLayers - 1
                layerhandle = g_MW.Layers.GetHandle(i)
                ' The first polygon layer whose name matches the selected item supplies the
                ' shapefile path.
                If (g_MW.Layers.Item(layerhandle).LayerType = MapWindow.Interfaces.eLayerType.PolygonShapefile) AndAlso g_MW.Layers.Item(layerhandle).Name = cb_clip.Items(SelectedIndex) Then
                    gfn1 = g_MW.Layers.Item(layerhandle).FileName
                    Exit For
                End If
            Next


            grid_shp.Open(gfn1)
            gridfile = "gridout.asc"
            ReDim grid_coll(grid_shp.NumShapes - 1)
            iNShape = -1
            For J = 0 To grid_shp.NumShapes - 1
                ' Each polygon gets its own output name, numbered from 1 by AppendExt.
                fn1 = AppendExt(gridfile, CStr(J + 1))
                shp = grid_shp.Shape(J)

                ' Every polygon clips the same full rectangle grid fn2. Only clips that succeed
                ' are opened and counted in iNShape.
                If MapWinGeoProc.SpatialOperations.ClipGridWithPolygon(fn2, shp, fn1, intersect) Then
                    clip_grid = New MapWinGIS.Grid
                    clip_grid.Open(fn1)
                    ' The clipped file is deleted right after opening, and the open Grid object
                    ' kept in grid_coll is what feeds the merge.
                    System.IO.File.Delete(fn1)
                    iNShape += 1
                    grid_coll(iNShape) = clip_grid
                Else
                    System.IO.File.Delete(fn1)
                End If
            Next
            ' Shrinks the array to the successful clips.
            ReDim Preserve grid_coll(iNShape)

            'Merge multiple asciigrid files
            fn1 = defaultpath & "parttrack.asc"
            ' Removes any map layer showing parttrack.asc and asks before overwriting. A refusal
            ' ends the method, and exceptions here are ignored.
            Try
                RemoveLayer(fn1)
                If Not fileoverwrite(fn1) Then Exit Sub
            Catch ex As Exception

            End Try

            If remove Then
                stsbar.Text = "Merging clipped Grids."

                ' The merge writes over fn2, so parttrack.asc now holds only the clipped areas.
                grid_out = util.GridMerge(grid_coll, fn2, True, MapWinGIS.GridFileType.UseExtension)
                ' The region boxes are reset to the merged extent. For example, xll 50, dX 10 and
                ' 6 columns give rxmx = 50 + 10 * 5 = 100.
                tb_rxmn.Text = CStr(grid_out.Header.XllCenter)
                tb_rymn.Text = CStr(grid_out.Header.YllCenter)
                tb_dr.Text = CStr(grid_out.Header.dX)
                tb_rxmx.Text = CStr(CDbl(tb_rxmn.Text) + CDbl(tb_dr.Text) * (grid_out.Header.NumberCols - 1))
                tb_rymx.Text = CStr(CDbl(tb_rymn.Text) + CDbl(tb_dr.Text) * (grid_out.Header.NumberRows - 1))
                grid_out.Save(fn2, MapWinGIS.GridFileType.UseExtension)
                grid_out.Close()

                For J = 0 To grid_coll.GetUpperBound(0) - 1
                    grid_coll(J).Close()
                Next
            End If

            grid_shp.Close()
        End If
    End Sub
    ''' <summary>
    ''' Tests the model grid (nx, ny, xmn, ymn, xsiz, ysiz) against the polygons in screen pixels.
    ''' The result depends on the current map view and zoom, and it is written to clipgrid.txt and
    ''' parttrack.asc.
    ''' </summary>
    Public Sub Clipgrid(ByVal SelectedIndex As Integer)
        Dim intersect As Boolean, gfn, gfn1, fn2 As String, shp As New MapWinGIS.Shape, hrgn As IntPtr,
              layerhandle, iNShape, i, j, k, fnum As Integer, x, y, p1x, p1y As Double, tmp_shp As MapWinGIS.Shapefile
        Dim remove As Boolean = True
        intersect = False
        tmp_shp = New MapWinGIS.Shapefile
        Dim util As New MapWinGIS.Utils

        ' Every cell starts at 0 (outside). Polygons only ever set cells to 1.
        ReDim catin(nx - 1, ny - 1, 0)
        For i = 0 To nx - 1
            For j = 0 To ny - 1
                catin(i, j, 0) = 0.0#
            Next
        Next

        '----------------------------
        If SelectedIndex > 0 Then
            For i = 0 To g_MW.Layers.NumLayers - 1
                layerhandle = g_MW.Layers.GetHandle(i)
                If (g_MW.Layers.Item(layerhandle).LayerType = MapWindow.Interfaces.eLayerType.PolygonShapefile) AndAlso g_MW.Layers.Item(layerhandle).Name = cb_clip.Items(SelectedIndex) Then
                    gfn1 = g_MW.Layers.Item(layerhandle).FileName
                    Exit For
                End If
            Next
            tmp_shp.Open(gfn1)


            iNShape = -1
            For j = 0 To tmp_shp.NumShapes - 1
                shp = tmp_shp.Shape(j)
                ' Polygon vertices are projected to map pixels and rounded with CInt to build a
                ' GDI+ path.
                Dim myPath As New System.Drawing.Drawing2D.GraphicsPath(), points(shp.numPoints - 1) As System.Drawing.Point
                For i = 0 To shp.numPoints - 1
                    Dim pnt As System.Drawing.Point
                    g_MW.View.ProjToPixel(shp.Point(i).x, shp.Point(i).y, x, y)
                    pnt = New System.Drawing.Point(CInt(x), CInt(y))
                    points(i) = pnt
                Next
                myPath.AddPolygon(points)
                Dim _region As System.Drawing.Region = New System.Drawing.Region(myPath)
                ' The polygon outline is drawn on Panel1 as visual feedback.
                Dim g As System.Drawing.Graphics = Panel1.CreateGraphics()
                g.DrawPath(System.Drawing.Pens.Black, myPath)
                ' A GDI region handle is needed for PtInRegion. It is released after the cell
                ' loop.
                hrgn = _region.GetHrgn(g)
                For i = 0 To nx - 1
                    ' Cell center coordinate. With xmn 100, xsiz 25 and i = 2, x = 150.
                    x = i * xsiz + xmn
                    For k = 0 To ny - 1
                        y = k * ysiz + ymn
                        g_MW.View.ProjToPixel(x, y, p1x, p1y)
                        ' A cell inside any polygon becomes 1 and stays 1, so the mask is the
                        ' union of all polygons.
                        If PtInRegion(hrgn, p1x, p1y) Then
                            catin(i, k, 0) = 1.0
                        End If
                    Next
                Next
                _region.ReleaseHrgn(hrgn)
                _region.Dispose()
                g.Dispose()
                myPath.Dispose()
            Next
            fnum = FreeFile()
            FileOpen(fnum, defaultpath & "clipgrid.txt", OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)
            PrintLine(fnum, "Clipfile")
            ' After the "Clipfile" header line, values are written row by row with x varying
            ' fastest, starting from row k = 0.
            For k = 0 To ny - 1
                For i = 0 To nx - 1
                    PrintLine(fnum, catin(i, k, 0))
                Next
            Next
            FileClose(fnum)
            fn2 = defaultpath & "parttrack.asc"
            gfn = fn2
            msg = "OK                                                                "
            ' Uses the same writer as grid_points, but with the model grid's origin and separate x
            ' and y cell sizes.
            Call UTL_writeASCIIASC(0.0#, nx, ny, 1, catin(0, 0, 0), xmn, ymn,
                                   xsiz, ysiz, 1, msg, fn2, Len(msg), Len(fn2))
            If msg <> "OK                                                                " Then
                MsgBox(msg)
                busy = False
                m_summary &= "Error during creating ASCII grid file" & vbCrLf
                Exit Sub
            End If
            catin = Nothing
            m_summary &= Path.GetFileName(gfn) & " created successfully" & vbCrLf
            Application.DoEvents()
        End If
        tmp_shp.Close()

    End Sub

    ''' <summary>
    ''' Runs only when the user changes the combo. Changes made from code while the box has no
    ''' focus, such as clearing its items, do not rebuild the grid.
    ''' </summary>
    Private Sub cb_clip_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_clip.SelectedIndexChanged
        If cb_clip.Focused Then grid_points(cb_clip.SelectedIndex)
    End Sub
    ''' <summary>
    ''' Copies the model grid extent into the region boxes. If dr is 0, it becomes the smaller cell
    ''' size with two decimals: xsiz 12.5 and ysiz 10 give "10.00".
    ''' </summary>
    Private Sub btn_resetgrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_resetgrid.Click
        If CDbl(tb_dr.Text) = 0.0# Then tb_dr.Text = Format(Math.Min(CDbl(tb_xsiz.Text), CDbl(tb_ysiz.Text)), "F2")
        tb_rxmx.Text = tb_xmx.Text : tb_rxmn.Text = tb_xmn.Text
        tb_rymx.Text = tb_ymx.Text : tb_rymn.Text = tb_ymn.Text
    End Sub
    ''' <summary>
    ''' Reuses the open capture-colors form or creates a new one if it was closed. Well names must
    ''' be loaded first, and the form is not shown if that fails.
    ''' </summary>
    Private Sub EditCaptureColorsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditCaptureColorsToolStripMenuItem.Click
        If mCaptCol Is Nothing OrElse mCaptCol.IsDisposed Then
            mCaptCol = New frmCaptureColors
        End If
        If WellsNames Is Nothing Then
            If Not get_uniquewells() Then Exit Sub
        End If
        mCaptCol.Show()
    End Sub
    Private Sub FrequencyMapperWellToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyMapperWellToolStripMenuItem.Click
        run_freqMap_perWell()
    End Sub
    Private Sub AveragingGridsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AveragingGridsToolStripMenuItem.Click
        run_Averagerids()
    End Sub
    ''' <summary>
    ''' Averages same-shaped ASCII grids, one per event, into a user-chosen output file. Nothing
    ''' happens unless a parameter file is set and the run is stochastic.
    ''' </summary>
    Public Sub run_Averagerids()
        Dim minc, minr, minc2, minr2 As Integer, xll1, yll1, dx1, dy1, xll2, yll2, dx2, dy2, nodata As Double,
            ci, ri, i, j As Integer
        Dim fn_fix As String
        Filter = "ASCII grid (*.asc)|*.asc"
        Dim root_name As String = Path.GetFileNameWithoutExtension(parfile)

        If xparfile <> "" Then ' If it is defined and if a parameter file have been selected
            If stochastic Then
                do_stsbrtxt("Select events for run")

                Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
                ' gridfiles is used from index 1, with names built as parameter-file root,
                ' underscore, event and ".asc". Root "site" and event 3 give "site_3.asc".
                ReDim gridfiles(tot_num_event)
                For i = 1 To tot_num_event
                    gridfiles(i) = root_name & "_" & m_events(i - 1) & ".asc"
                Next

                m_event_type = event_type.ME_parttrack
                ' Cancelling the event selection resets the status bar and busy flag and stops.
                If Not event_selector(selected_events, tot_num_event, m_events, num_selected_events,
                                      breaktimes, maxtime, True) Then
                    do_stsbrtxt("Ploting Canceled")
                    busy = False
                    TSPBar1.Visible = False
                    Application.DoEvents()
                    Exit Sub
                End If
                Directory.SetCurrentDirectory(defaultpath)
                'for stochastic run only, first we find the header from the first grid to set some loop limits
                get_headerASC(gridfiles(1), minc, minr, xll1, yll1, dx1, dy1)
                ' The accumulator takes its size from the first grid's header.
                Dim fix_PP(minc - 1, minr - 1, 0) As Double
                ' Reads the first num_selected_events entries of gridfiles, looked up in the
                ' current directory set just above.
                For j = 1 To num_selected_events
                    get_headerASC(gridfiles(j), minc2, minr2, xll2, yll2, dx2, dy2)
                    ' Each header mismatch asks whether to continue. OK keeps going with the
                    ' mismatched grid and Cancel aborts without writing output.
                    Dim box As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical
                    If minc <> minc2 Then
                        Dim response = MsgBox("Grids have a different number of Columns", box, "ERROR")
                        If response = vbCancel Then Exit Sub
                    End If
                    If minr <> minr2 Then
                        Dim response = MsgBox("Grids have a different number of Rows", box, "ERROR")
                        If response = vbCancel Then Exit Sub
                    End If
                    If xll1 <> xll2 Or yll1 <> yll2 Then
                        Dim response = MsgBox("Grids have a different origin", box, "ERROR")
                        If response = vbCancel Then Exit Sub
                    End If
                    If dx1 <> dx2 Or dy1 <> dy2 Then
                        Dim response = MsgBox("Grids have a different cell size", box, "ERROR")
                        If response = vbCancel Then Exit Sub
                    End If
                    Try
                        Dim tmpfix_PP(minc2 - 1, minr2 - 1, 0) As Double
                        msg = "OK                                                                "
                        ' Reads the grid into the first element of tmpfix_PP, which is sized from
                        ' this grid's own header. A msg other than the padded "OK" aborts.
                        Call UTL_READASCIIGRD(nodata, minc2, minr2, tmpfix_PP(0, 0, 0), xll2,
                                              yll2, dx2, dy2, msg, gridfiles(j), Len(msg), Len(gridfiles(j)))
                        If msg <> "OK                                                                " Then
                            MsgBox(msg)
                            Exit Sub
                        End If

                        ' ri walks columns and ci walks rows, and rows are stored flipped (minr -
                        ' ci - 1). Each grid adds value / num_selected_events, so the total is the
                        ' mean: 4 runs with 2, 4, 6 and 8 give 0.5 + 1 + 1.5 + 2 = 5. A grid of
                        ' another size adds only the cells both grids share.
                        For ri = 0 To Math.Min(minc, minc2) - 1
                            For ci = 0 To Math.Min(minr, minr2) - 1
                                fix_PP(ri, minr - ci - 1, 0) = fix_PP(ri, minr - ci - 1, 0) + tmpfix_PP(ri, ci, 0) / num_selected_events
                            Next
                        Next
                    Catch ex As Exception
                        ' A failure while reading or adding one grid is reported, and the loop
                        ' moves on to the next grid.
                        MsgBox("An error occurred generating the contour.", MsgBoxStyle.Information, "Failure")
                    End Try
                Next

                ' The output path is chosen by the user with the .asc filter. Cancelling ends the
                ' method.
                If Not filehandle(fn_fix, Filter, "Select the output File") Then Exit Sub

                msg = "OK                                                                "
                ' The mean grid is written with the first grid's origin and cell sizes and blank
                ' as its no-data value.
                Call UTL_writeASCIIASC(blank, minc, minr, 1, fix_PP(0, 0, 0), xll1, yll1,
                                       dx1, dy1, 1, msg, fn_fix, Len(msg), Len(fn_fix))
                If msg <> "OK                                                                " Then
                    MsgBox(msg)
                    Exit Sub
                End If
                If cb_add2Map.Checked Then AddMap(fn_fix)
            End If
        End If


    End Sub

    ''' <summary>
    ''' This handler and the text and selection handlers after it have empty bodies, so editing
    ''' those controls runs no code here.
    ''' </summary>
    Private Sub transmis_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles transmis_box.TextChanged

    End Sub

    Private Sub tb_porz_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_porz.TextChanged

    End Sub

    Private Sub tb_aa1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_aa1.TextChanged

    End Sub

    Private Sub CB_boundary1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_boundary1.SelectedIndexChanged

    End Sub

    Private Sub extfl_box_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles extfl_box.TextChanged

    End Sub

    Private Sub cb_itrend_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_itrend.SelectedIndexChanged

    End Sub
End Class
