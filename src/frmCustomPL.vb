' Builds a set of particle locations on the MapWindow map and keeps them in the shared 2-by-N
' array all_part: row 0 holds X and row 1 holds Y. Points come from the vertices of the outline in
' npart, from grid nodes inside that outline, or from random points inside it. This class only
' reads and resets npart. Each batch is drawn as a screen layer and can be written to a point
' shapefile; OK passes the result to mKT3D.import_PL. Load sets the module flags and empty lists,
' and closing clears every drawing handle (-1 means none), restores the selection cursor and shows
' mKT3D again.
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Drawing.Text
Imports MapWindow.Interfaces
Imports MapWinGIS


Public Class frmCustomPL

    ''' <summary>
    ''' Holds a GDI region handle made by Region.GetHrgn and read by PtInRegion. It is valid only
    ''' inside grid_points or random_points; their Finally blocks release it and set it back to
    ''' IntPtr.Zero, so RegionHasCandidate must only run while a region is live.
    ''' </summary>
    Private ptrRegion As IntPtr
#Region "Variables"

    'Cursor Modes
    Private m_CursorMode As tkCursorMode
    Private m_Cursor As tkCursor

#End Region

    ''' <summary>
    ''' Runs after the form is gone, so it clears the m_hDraw layer, drops the mPL reference and
    ''' lowers the custom-mode and measuring flags that the Load handler raised.
    ''' </summary>
    Private Sub frmCustomPL_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        g_MW.View.Draw.ClearDrawing(m_hDraw)
        mPL = Nothing
        m_customPL = False
        MeasuringCurrently = False
    End Sub

    ''' <summary>
    ''' Each drawing is cleared only when its handle is not the -1 sentinel, and is then reset to -1
    ''' so a later clear skips it. The map cursor goes back to selection, and mKT3D is shown again
    ''' because this form takes over from it while open.
    ''' </summary>
    Private Sub frmCustomPL_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If MeasuringDrawing <> -1 Then
            g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
            MeasuringDrawing = -1
        End If
        If PointsDrawing <> -1 Then
            g_MW.View.Draw.ClearDrawing(PointsDrawing)
            PointsDrawing = -1
        End If
        If PointsDrawingAll <> -1 Then
            g_MW.View.Draw.ClearDrawing(PointsDrawingAll)
            PointsDrawingAll = -1
        End If
        g_MW.View.CursorMode = tkCursorMode.cmSelection
        m_customPL = False
        mKT3D.Show()
    End Sub

    ''' <summary>
    ''' Raises the shared flags, gives PolyX and PolyY fresh empty lists, and clears any old m_hDraw
    ''' drawing. It starts on PM1 page 0; when parfile is "noparfile" the grid-node option is
    ''' disabled on all four outline pages.
    ''' </summary>
    Private Sub frmCustomPL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_customPL = True
        MeasuringCurrently = True
        PolyX = New System.Collections.ArrayList
        PolyY = New ArrayList
        m_start = False
        g_MW.View.Draw.ClearDrawing(m_hDraw)
        g_MW.View.CursorMode = tkCursorMode.cmSelection
        PM1.SelectedIndex = 0
        MenuStrip1.Renderer = New KT3DRenderer
        If parfile = "noparfile" Then
            cb_gridnodes.Enabled = False
            cb_gridnodes2.Enabled = False
            cb_gridnodes4.Enabled = False
            cb_gridnodes5.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Writes every column of all_part as one point in PL_points.shp, with X and Y copied into two
    ''' double fields; filehandle_shp decides whether to go on. Any failed call jumps to ErrKT3D,
    ''' which shows the errors of the shapefile, shape, point and field objects and then closes
    ''' without saving. On success the file is added to the map and the measuring drawing is
    ''' cleared.
    ''' </summary>
    Private Sub create_shp()
        Dim FieldX As New Field
        Dim shp As Shape = New Shape, tester As Boolean, fieldname As String
        Dim k As Integer
        Dim tmppt As New MapWinGIS.Point
        fieldname = "PL_points.shp"

        If Not filehandle_shp(fieldname, False) Then Exit Sub

        sf = New MapWinGIS.Shapefile

        tester = sf.CreateNew(fieldname, MapWinGIS.ShpfileType.SHP_POINT)
        ' When CreateNew fails the Else block is skipped, so control falls straight through to the
        ' ErrKT3D report.
        If Not tester Then
        Else
            tester = sf.StartEditingShapes(True)
            If Not tester Then GoTo ErrKT3D
            FieldX = New MapWinGIS.Field
            FieldX.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            FieldX.Name = "X"
            FieldX.Width = 20
            tester = sf.EditInsertField(FieldX, 0)
            If Not tester Then GoTo ErrKT3D

            FieldX = New MapWinGIS.Field
            FieldX.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            FieldX.Name = "Y"
            FieldX.Width = 20
            tester = sf.EditInsertField(FieldX, 1)
            If Not tester Then GoTo ErrKT3D


            ' Shape index k and attribute row k move together, so each row's X/Y cells belong to
            ' the point inserted at that index. If all_part is Nothing, GetUpperBound throws here
            ' and the caller's Try reports it.
            For k = 0 To all_part.GetUpperBound(1)
                shp = New Shape
                shp.ShapeType = ShpfileType.SHP_POINT
                tmppt = New MapWinGIS.Point
                tmppt.x = all_part(0, k)
                tmppt.y = all_part(1, k)
                tester = shp.InsertPoint(tmppt, 1)
                If Not tester Then GoTo ErrKT3D
                tester = sf.EditInsertShape(shp, k)
                If Not tester Then GoTo ErrKT3D
                ' Field 0 is X and field 1 is Y, matching the order in which the two fields were
                ' inserted above.
                tester = sf.EditCellValue(0, k, tmppt.x)
                If Not tester Then GoTo ErrKT3D
                tester = sf.EditCellValue(1, k, tmppt.y)
                If Not tester Then GoTo ErrKT3D

            Next

            ' Saves the edits; the result is not checked before the file is closed and added to
            ' the map.
            tester = sf.StopEditingShapes(True, True)

            sf.Close()
            AddMap(fieldname)
            If MeasuringDrawing <> -1 Then
                g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
                MeasuringDrawing = -1
            End If
            Exit Sub
        End If
ErrKT3D:
        MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode) & ControlChars.CrLf & _
               "Shape Error: " & shp.ErrorMsg(shp.LastErrorCode) & ControlChars.CrLf & _
               "Point Error: " & tmppt.ErrorMsg(tmppt.LastErrorCode) & ControlChars.CrLf & _
               "Field Error: " & FieldX.ErrorMsg(FieldX.LastErrorCode))
        sf.StopEditingShapes(False, True)
        sf.Close()
    End Sub

    Private Sub btn_clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_clear.Click
        clear_all()
    End Sub

    ''' <summary>
    ''' Resets every drawing and all particle data, so Total Number of Particles reads 0 afterwards.
    ''' PolyX and PolyY get new empty lists rather than staying Nothing, so later code that adds to
    ''' them finds a list.
    ''' </summary>
    Public Sub clear_all()
        If MeasuringDrawing <> -1 Then
            g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
            MeasuringDrawing = -1
        End If
        If PointsDrawing <> -1 Then
            g_MW.View.Draw.ClearDrawing(PointsDrawing)
            PointsDrawing = -1
        End If
        If PointsDrawingAll <> -1 Then
            g_MW.View.Draw.ClearDrawing(PointsDrawingAll)
            PointsDrawingAll = -1
        End If

        m_polyline = New Double(0, 0) {}
        all_part = Nothing
        PolyX = Nothing
        PolyY = Nothing
        PolyX = New System.Collections.ArrayList
        PolyY = New ArrayList
        m_polyline = Nothing
        npart = Nothing
        lbl_TotPart.Text = "Total Number of Particles: 0"
    End Sub

    Private Sub tb_pps_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_pps.TextChanged

        Try
            ' Total = segm*pps + segm + 1; e.g. 4 segments with 3 points each give 12+4+1 = 17. If
            ' either box is not numeric, CType throws and the Catch swallows it, so the preview is
            ' not redrawn until both boxes parse.
            tb_TotPart.Text = CStr(((CType(tb_segm.Text, Double) * CType(tb_pps.Text, Double))) + CType(tb_segm.Text, Double) + 1)
            draw_points()
            draw_polyline()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Both branches end with a fresh, empty screen-referenced drawing, and each all_part column is
    ''' then drawn as a filled radius-2 circle. Pixels are taken from ProjToPixel at draw time, so
    ''' the dots do not follow a later pan or zoom. If all_part is Nothing the exception is
    ''' swallowed and the layer stays empty.
    ''' </summary>
    Public Sub drawpoints_all()

        If PointsDrawingAll <> -1 Then
            g_MW.View.Draw.ClearDrawing(PointsDrawingAll)
            PointsDrawingAll = g_MW.View.Draw.NewDrawing(tkDrawReferenceList.dlScreenReferencedList)

        End If
        If PointsDrawingAll = -1 Then
            PointsDrawingAll = g_MW.View.Draw.NewDrawing(tkDrawReferenceList.dlScreenReferencedList)
        End If
        Dim ps, pt As Integer
        Try
            For k As Integer = 0 To all_part.GetUpperBound(1)
                g_MW.View.ProjToPixel(all_part(0, k), all_part(1, k), pt, ps)
                g_MW.View.Draw.DrawCircle(CType(pt, Double), CType(ps, Double), 2, Color.DodgerBlue, True)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tb_TotPart_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_TotPart.TextChanged

    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' import_PL runs before Close, while all_part and the drawings are still intact; Close
        ' then fires FormClosing and Disposed, which clear the drawings.
        mKT3D.import_PL()
        Me.Close()
    End Sub

    Private Sub btn_createshape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_createshape.Click
        ' Catches exceptions that escape create_shp's own error jumps, such as an empty all_part,
        ' and closes the module-level shapefile if one was opened.
        Try : create_shp() : Catch ex As Exception : MsgBox(ex.Message) : If sf IsNot Nothing Then sf.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the npart outline with grid nodes. The outline is turned into a pixel polygon and a
    ''' GDI region, and each node from rxmn..rxmx by rymn..rymx at step dr is tested by its pixel
    ''' position; inside nodes are kept in map units. For example rxmn 0, rxmx 100 and dr 10 give
    ''' Int(100/10)+1 = 11 columns of nodes. The result depends on the current zoom, because the
    ''' test is done in pixels.
    ''' </summary>
    Public Sub grid_points()
        ' all_part is cleared on entry, so a grid replaces any particles collected earlier instead
        ' of being appended to them.
        all_part = Nothing
        Dim path As New GraphicsPath
        Dim n As Integer, pt2, ps2, pt, ps As Double, k As Integer
        Dim ppt As System.Drawing.Point()
        ' A Nothing npart makes GetUpperBound throw, so the method exits quietly. n is an upper
        ' bound, so n < 2 rejects outlines with fewer than three vertices.
        Try : n = npart.GetUpperBound(1) : Catch ex As Exception : Exit Sub : End Try
        If n < 2 Then Exit Sub
        ReDim ppt(n)
        pb.Visible = True
        TSLabel1.Text = "Creating Grid Points"
        Application.DoEvents()
        For k = 0 To npart.GetUpperBound(1)
            g_MW.View.ProjToPixel(npart(0, k), npart(1, k), pt, ps)
            Dim punto As New System.Drawing.Point(CType(pt, Integer), CType(ps, Integer))
            ppt(k) = punto
        Next
        path.AddPolygon(ppt)
        Dim r As Region = Nothing
        Dim g As System.Drawing.Graphics = Nothing
        Try
            r = New Region(path)
            ' GetHrgn needs a Graphics object, so one is taken from Panel1, which also gets the
            ' outline drawn on it.
            g = Panel1.CreateGraphics
            g.DrawPath(Pens.Black, path)
            ptrRegion = r.GetHrgn(g)
            Dim kontadur As Integer = 0
            Dim startat As Integer, nxs As Integer, nys As Integer, yy As Integer, i As Integer
            If all_part Is Nothing Then
                ' Reserves a million columns up front, and the ReDim after the loop trims them to
                ' the k nodes actually found. A grid with more inside nodes than that overruns the
                ' array, and the Catch shows the message.
                ReDim all_part(1, 999999)
            Else
                startat = all_part.GetUpperBound(1) + 1
                ReDim Preserve all_part(1, 1000000 + startat - 1)
            End If
            rxmn = CType(mKT3D.tb_rxmn.Text, Double)
            rxmx = CType(mKT3D.tb_rxmx.Text, Double)
            rymn = CType(mKT3D.tb_rymn.Text, Double)
            rymx = CType(mKT3D.tb_rymx.Text, Double)

            ' With nparticles at 0, the spacing dr is read from mKT3D and both counts come from
            ' the extent. Otherwise nxs comes from nx and only nys is recomputed, using the dr
            ' value already held.
            If nparticles = 0 Then
                dr = CType(mKT3D.tb_dr.Text, Double)
                nxs = CType(Int(((rxmx - rxmn) / dr)) + 1, Integer)
                nys = CType(Int(((rymx - rymn) / dr)) + 1, Integer)
            Else
                nxs = nx
                nys = ny
                nys = CType(Int(((rymx - rymn) / dr)) + 1, Integer)
            End If
            ' pirem is sized nys by nxs, with rows for Y and columns for X, but this method does
            ' not fill it.
            ReDim pirem(nys - 1, nxs - 1)
            k = 0
            For yy = 0 To nys - 1
                For i = 0 To nxs - 1
                    pt2 = rxmn + i * dr
                    ps2 = rymn + yy * dr
                    g_MW.View.ProjToPixel(pt2, ps2, pt, ps)
                    ' The node's map position is projected to a pixel and rounded to Integer
                    ' before the region test. Nodes that fall on the same pixel are each still
                    ' kept.
                    If PtInRegion(ptrRegion, CType(pt, Integer), CType(ps, Integer)) Then
                        all_part(0, k) = pt2
                        all_part(1, k) = ps2
                        k = k + 1
                    End If
                Next

            Next
            ReDim Preserve all_part(1, k - 1)
            TSLabel1.Text = "Succesfuly created " & k & " Particle Locations "
            k = 0
            pb.Visible = False
            Application.DoEvents()
            g.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        Finally
            If r IsNot Nothing Then
                If ptrRegion <> IntPtr.Zero Then r.ReleaseHrgn(ptrRegion)
                ptrRegion = IntPtr.Zero
                r.Dispose()
            End If
            If g IsNot Nothing Then g.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Draws num_rnd_point random pixels inside the outline's pixel bounding box and keeps only
    ''' those inside the region. It converts them back to map units with PixelToProj and appends
    ''' them after any existing all_part columns. The ByRef argument is set to 0 once all points
    ''' have been made.
    ''' </summary>
    Public Sub random_points(ByRef num_rnd_point As Integer)
        Dim startat As Integer
        Dim path As New GraphicsPath
        ' The seed values are narrowed to the outline's pixel box by the Min/Max calls in the
        ' vertex loop below.
        Dim minp_x As Double = 10000
        Dim maxp_x As Double = -1000
        Dim minp_y As Double = 10000
        Dim maxp_y As Double = -1000
        Dim n As Integer, pt As Double, ps As Double
        Dim rand As New Random
        Dim ppt As System.Drawing.Point()
        Try : n = npart.GetUpperBound(1) : Catch ex As Exception : Exit Sub : End Try
        If n < 2 Then Exit Sub
        ReDim ppt(n)
        pb.Visible = True
        TSLabel1.Text = "Creating Random Points"
        Application.DoEvents()
        For k As Integer = 0 To npart.GetUpperBound(1)
            g_MW.View.ProjToPixel(npart(0, k), npart(1, k), pt, ps)
            minp_x = Math.Min(minp_x, pt)
            minp_y = Math.Min(minp_y, ps)
            maxp_x = Math.Max(maxp_x, pt)
            maxp_y = Math.Max(maxp_y, ps)
            Dim punto As New System.Drawing.Point(CType(pt, Integer), CType(ps, Integer))
            ppt(k) = punto

        Next

        path.AddPolygon(ppt)
        Dim r As Region = Nothing
        Dim g As System.Drawing.Graphics = Nothing
        Try
            r = New Region(path)
            g = Panel1.CreateGraphics
            g.DrawPath(Pens.Black, path)
            ptrRegion = r.GetHrgn(g)
            ' The While loop below only ends after enough hits inside the region, so it would
            ' never finish if no candidate pixel lies inside. This check scans the same pixel
            ' range first and stops early instead.
            If Not RegionHasCandidate(CType(minp_x, Integer), CType(maxp_x, Integer), CType(minp_y, Integer), CType(maxp_y, Integer)) Then
                TSLabel1.Text = "No map pixel lies inside the polygon at the current view"
                pb.Visible = False
                Exit Sub
            End If
            Dim k As Integer = 0
            ' When all_part is Nothing, startat stays 0, so the k + startat indices start at
            ' column 0.
            If all_part Is Nothing Then
                ReDim all_part(1, num_rnd_point - 1)
            Else
                startat = all_part.GetUpperBound(1) + 1
                ReDim Preserve all_part(1, num_rnd_point + startat - 1)
            End If
            While k <= num_rnd_point - 1
                ' Random.Next excludes its upper bound, so the right and bottom edge pixels of the
                ' box are never picked; when min equals max it returns min.
                Dim rptx2 As Double = rand.Next(CType(minp_x, Integer), CType(maxp_x, Integer))
                Dim rpty2 As Double = rand.Next(CType(minp_y, Integer), CType(maxp_y, Integer))
                If PtInRegion(ptrRegion, CType(rptx2, Integer), CType(rpty2, Integer)) Then

                    ' Progress is the share of points found so far; e.g. 50 of 200 gives 25.
                    pb.Value = CType((k / num_rnd_point) * 100, Integer)
                    Application.DoEvents()
                    ' PixelToProj writes the map coordinates straight into the new all_part
                    ' column.
                    g_MW.View.PixelToProj(rptx2, rpty2, all_part(0, k + startat), all_part(1, k + startat))

                    k = k + 1
                End If
            End While

            TSLabel1.Text = "Succesfuly created " & num_rnd_point & " Random Particle Locations "
            num_rnd_point = 0
            pb.Visible = False
            Application.DoEvents()
            g.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        Finally
            If r IsNot Nothing Then
                If ptrRegion <> IntPtr.Zero Then r.ReleaseHrgn(ptrRegion)
                ptrRegion = IntPtr.Zero
                r.Dispose()
            End If
            If g IsNot Nothing Then g.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Tells whether any candidate pixel that random_points can draw lies inside ptrRegion.
    ''' </summary>
    Private Function RegionHasCandidate(ByVal x0 As Integer, ByVal x1 As Integer, ByVal y0 As Integer, ByVal y1 As Integer) As Boolean
        ' Scans the same half-open pixel ranges that rand.Next draws from. Math.Max keeps one row
        ' or column when the box has zero width or height, so a one-pixel outline still gets
        ' tested. The worst case visits every pixel of the box, e.g. 800 by 600 gives 480,000
        ' PtInRegion calls.
        For yy As Integer = y0 To Math.Max(y0, y1 - 1)
            For xx As Integer = x0 To Math.Max(x0, x1 - 1)
                If PtInRegion(ptrRegion, xx, yy) Then Return True
            Next
        Next
        Return False
    End Function

    Private Sub frmCustomPL_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    End Sub

    ''' <summary>
    ''' Discards the current outline and its preview but leaves the particles already in all_part
    ''' untouched.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_clearPolygon.Click

        g_MW.View.Draw.ClearDrawing(PointsDrawing)
        PointsDrawing = -1
        g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
        MeasuringDrawing = -1
        npart = Nothing


    End Sub

    ''' <summary>
    ''' Redraws the point preview whenever the count changes; errors from text that does not parse
    ''' are swallowed.
    ''' </summary>
    Private Sub tb_pps2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_pps2.TextChanged
        Try
            draw_points()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tb_segm2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_segm2.TextChanged

    End Sub

    Private Sub tb_pps3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_pps3.TextChanged
        Try
            draw_points()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user drag the borderless form by SplitContainer3.Panel2. MouseDown stores the grab
    ''' point inside the panel, and MouseMove moves the form by the pointer's offset from it.
    ''' Because the panel moves with the form, the grab point stays under the cursor.
    ''' </summary>
    Private _MouseDown As Boolean
    Private _MouseX, _MouseY As Integer
    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel2.MouseUp
        _MouseDown = False
    End Sub

    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel2.MouseMove
        If _MouseDown Then
            Left = CInt(Left + (e.X - _MouseX))
            Top = CInt(Top + (e.Y - _MouseY))
        End If
    End Sub

    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub

    Private Sub SplitContainer1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel1.MouseUp

    End Sub

    Private Sub SplitContainer1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel1.MouseMove

    End Sub

    Private Sub SplitContainer1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer3.Panel1.MouseDown

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub SplitContainer3_Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer3.Panel2.Paint

    End Sub

    ''' <summary>
    ''' Redraws both the points and the polygon outline for the new value; errors are swallowed as
    ''' in the other preview handlers.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_pps4.TextChanged
        Try
            draw_points()
            draw_polygon()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Loads the vertices of shape myshapeindex from the current layer into m_polyline, with one
    ''' row per vertex and columns X and Y, when that layer is a polygon shapefile. It also sets
    ''' mPL's segment box to the vertex count minus one. The local sf keeps the module-level sf used
    ''' by create_shp untouched.
    ''' </summary>
    Public Sub selected_polygon()
        Dim k, q As Integer, sh As Shape = New Shape, pt As New MapWinGIS.Point, o_sf As New MapWinGIS.Shapefile, pt2 As New MapWinGIS.Point
        Dim selected(2, 1) As Double, sft As MapWinGIS.ShpfileType = Nothing
        Dim sf As MapWinGIS.Shapefile

        q = g_MW.Layers.CurrentLayer
        If LayerIsShapefile(q) Then

            sf = CType(g_MW.Layers.Item(q).GetObject, Shapefile)

            Try
                ' If the type cannot be read, sft keeps its default value, which is not
                ' SHP_POLYGON, so the user gets the Select Polygon message.
                sft = sf.ShapefileType
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            If sft = MapWinGIS.ShpfileType.SHP_POLYGON Then
                k = 0

                ' QuickPoints returns X and Y interleaved, and m_polyline_points is read
                ' afterwards as the vertex count. Vertex i sits at vv(2i) and vv(2i+1), so 4
                ' vertices give 8 values and m_polyline(3, 1).
                Dim vv() As Double = CType(sf.QuickPoints(myshapeindex, m_polyline_points), Double())
                mPL.tb_segm_select.Text = CType(m_polyline_points - 1, String)
                ReDim m_polyline(m_polyline_points - 1, 1)


                For i As Integer = 0 To m_polyline_points - 1
                    m_polyline(i, 0) = vv(i * 2)
                    m_polyline(i, 1) = vv(i * 2 + 1)
                Next

            Else
                TSLabel1.Text = "Select Polygon shape"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the current outline's points to all_part according to the active PM1 page. The polyline
    ''' page appends the npart vertices and clears npart. Each polygon page either replaces all_part
    ''' with grid nodes, or appends random points and then the outline vertices. Afterwards the
    ''' preview layer is removed and the total label is updated.
    ''' </summary>
    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Dim leng As Integer, startat As Integer
        If PM1.SelectedPanel.Name = "MP_Polyline" Then
            Try
                leng = npart.GetUpperBound(1)
                startat = 0
                If all_part Is Nothing Then
                    ' ReDim Preserve on a Nothing array simply allocates 2 by (n+1) columns.
                    ReDim Preserve all_part(1, npart.GetUpperBound(1))
                Else
                    startat = all_part.GetUpperBound(1) + 1
                    ' Appends after the existing columns: with 10 particles (upper bound 9) and
                    ' npart upper bound 4, startat is 10 and the new upper bound is 14, for 15
                    ' columns.
                    ReDim Preserve all_part(1, leng + startat)
                End If


            Catch ex As Exception
                Exit Sub
            End Try
            Try

                For i As Integer = 0 To npart.GetUpperBound(1)
                    all_part(0, i + startat) = npart(0, i)
                    all_part(1, i + startat) = npart(1, i)
                Next
            Catch ex As Exception
                Exit Sub
            End Try
            npart = Nothing
            Call drawpoints_all()
        ElseIf PM1.SelectedPanel.Name = "MP_Polygon" Then
            If cb_gridnodes.Checked Then
                grid_points()
            Else
                ' A count of 0 skips the random points, but the outline vertices below are still
                ' appended. The text is converted to Integer for random_points.
                If CType(tb_rndPart.Text, Double) > 0 Then random_points(tb_rndPart.Text)
                Try
                    leng = npart.GetUpperBound(1)
                    startat = 0
                    If all_part Is Nothing Then
                        ReDim Preserve all_part(1, npart.GetUpperBound(1))
                    Else
                        startat = all_part.GetUpperBound(1) + 1
                        ReDim Preserve all_part(1, leng + startat)
                    End If

                    For i As Integer = 0 To npart.GetUpperBound(1)

                        all_part(0, i + startat) = npart(0, i)
                        all_part(1, i + startat) = npart(1, i)

                    Next
                Catch ex As Exception
                    Exit Sub
                End Try
            End If
            Call drawpoints_all()
        ElseIf PM1.SelectedPanel.Name = "MP_RegPolygon" Then

            If cb_gridnodes2.Checked Then
                grid_points()
            Else
                If CType(tb_rndPart2.Text, Double) > 0 Then random_points(tb_rndPart2.Text)
                Try
                    leng = npart.GetUpperBound(1)
                    startat = 0
                    If all_part Is Nothing Then
                        ReDim Preserve all_part(1, npart.GetUpperBound(1))
                    Else
                        startat = all_part.GetUpperBound(1) + 1
                        ReDim Preserve all_part(1, leng + startat)
                    End If

                    For i As Integer = 0 To npart.GetUpperBound(1)


                        all_part(0, i + startat) = npart(0, i)
                        all_part(1, i + startat) = npart(1, i)

                    Next
                Catch ex As Exception
                    Exit Sub
                End Try
            End If
            Call drawpoints_all()
        ElseIf PM1.SelectedPanel.Name = "MP_Rectangle" Then
            If cb_gridnodes4.Checked Then
                grid_points()
            Else
                If CType(tb_rndPart4.Text, Double) > 0 Then random_points(tb_rndPart4.Text)
                Try
                    leng = npart.GetUpperBound(1)
                    startat = 0
                    If all_part Is Nothing Then
                        ReDim Preserve all_part(1, npart.GetUpperBound(1))
                    Else
                        startat = all_part.GetUpperBound(1) + 1
                        ReDim Preserve all_part(1, leng + startat)
                    End If

                    For i As Integer = 0 To npart.GetUpperBound(1)

                        all_part(0, i + startat) = npart(0, i)
                        all_part(1, i + startat) = npart(1, i)

                    Next
                Catch ex As Exception
                    Exit Sub
                End Try


            End If
            Call drawpoints_all()
        ElseIf PM1.SelectedPanel.Name = "MP_Select" Then
            If cb_gridnodes5.Checked Then
                grid_points()
            Else
                If CType(tb_rndPart5.Text, Double) > 0 Then random_points(tb_rndPart5.Text)
                Try
                    leng = npart.GetUpperBound(1)
                    startat = 0
                    If all_part Is Nothing Then
                        ReDim Preserve all_part(1, npart.GetUpperBound(1))
                    Else
                        startat = all_part.GetUpperBound(1) + 1
                        ReDim Preserve all_part(1, leng + startat)
                    End If

                    For i As Integer = 0 To npart.GetUpperBound(1)

                        all_part(0, i + startat) = npart(0, i)
                        all_part(1, i + startat) = npart(1, i)

                    Next
                Catch ex As Exception
                    Exit Sub
                End Try


            End If
            Call drawpoints_all()
        End If

        ' The preview drawing is cleared on every path, even when nothing was added.
        g_MW.View.Draw.ClearDrawing(PointsDrawing)
        PointsDrawing = -1
        If all_part IsNot Nothing Then lbl_TotPart.Text = "Total Number of Particles: " & all_part.GetUpperBound(1) + 1


    End Sub

    ''' <summary>
    ''' Each toolbar button selects its PM1 page and unchecks the other four, so the five buttons
    ''' act as one radio group.
    ''' </summary>
    Private Sub TSBtn_polygon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtn_polyline.Click
        PM1.SelectedIndex = 0
        TSBtn_polygon.Checked = False
        TSBtn_Rectangle.Checked = False
        TSBtn_RegPolygon.Checked = False
        TSBtn_Select.Checked = False
    End Sub

    Private Sub TSBtn_polygon_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtn_polygon.Click
        PM1.SelectedIndex = 1
        TSBtn_polyline.Checked = False
        TSBtn_Rectangle.Checked = False
        TSBtn_RegPolygon.Checked = False
        TSBtn_Select.Checked = False
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtn_RegPolygon.Click
        PM1.SelectedIndex = 2
        TSBtn_polygon.Checked = False
        TSBtn_polyline.Checked = False
        TSBtn_Rectangle.Checked = False
        TSBtn_Select.Checked = False
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtn_Rectangle.Click
        PM1.SelectedIndex = 3
        TSBtn_polygon.Checked = False
        TSBtn_polyline.Checked = False
        TSBtn_RegPolygon.Checked = False
        TSBtn_Select.Checked = False
    End Sub


    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtn_Select.Click

        ' Selection mode also removes any measuring drawing left over from a hand-drawn outline.
        PM1.SelectedIndex = 4
        g_MW.View.Draw.ClearDrawing(MeasuringDrawing)
        MeasuringDrawing = -1
        TSBtn_polygon.Checked = False
        TSBtn_polyline.Checked = False
        TSBtn_Rectangle.Checked = False
        TSBtn_RegPolygon.Checked = False
    End Sub
End Class
