' Fills the worksheet grid from an array indexed by column and row, and derives a padded grid and
' search radius from the chosen x, y and value columns. It also loads a parameter file, writes a
' one-point start file, and saves paths of points with times as a MapWinGIS shapefile. State
' passes through form and module fields: setgrid reads marray and lrow and sets grid fields such
' as xmn, xsiz, nx and radius. open_par_old makes the parameter file's folder the current
' directory, which is where write_startlocfl_click writes pt.in. create_shp_screen puts its output
' beside xparfile, so a parameter file must be loaded first.
Imports System.Threading.Thread
Imports System.IO
Imports Microsoft.Office.Interop
Imports MapWinUtility
Imports MapWinGeoProc

Imports MapWinGIS

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads DGV_excel from an array indexed (column, row). Row 0 of columns 1 to col gives the
    ''' header text, and rows 1 to row become grid rows holding columns 0 to col. The grid is
    ''' cleared first, so each call replaces earlier contents. On an exception the message is shown
    ''' and the progress bar is hidden.
    ''' </summary>
    Public Sub popul_dgv_w_header_old(ByVal array, ByVal col, ByVal row)
        With DGV_excel
            .Rows.Clear()
            .ColumnCount = col + 1
            ReDim mrow(col + 1)
            Dim k As Integer
            With DGV_excel
                Try
                    For i = 1 To col
                        .Columns(i).HeaderText = array(i, 0)
                        .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                    Next
                    TSPBar1.Visible = True
                    ' DoEvents lets the progress bar paint before the long fill loop starts.
                    Application.DoEvents()
                    For j = 1 To row
                        For i = 0 To col
                            mrow(i) = array(i, j)
                        Next
                        .Rows.Add(mrow)
                        ' Percent done comes from the 1-based row counter: j = 50 of row = 200
                        ' gives 25.
                        ReportProgress("", CInt((j / row) * 100), "")


                    Next j
                    ndmin = row
                    ndmax = row

                    k = Len(CStr(DGV_excel.RowCount))
                    ' The row header widens with the number of digits in the row count so the
                    ' numbers fit: 1500 rows gives 4 digits, and 4*7+22 = 50 pixels.
                    DGV_excel.RowHeadersWidth = k * 7 + 22
                Catch ex As Exception
                    MsgBox(ex.Message)
                    TSPBar1.Visible = False
                End Try
                TSPBar1.Visible = False
            End With
        End With
    End Sub
    ''' <summary>
    ''' Scans rows 0 to lrow of marray in the columns picked in cb_ixl, cb_iyl and cb_ivrl. It pads
    ''' the x and y ranges, spreads nx by ny nodes across them and sets a search radius that spans
    ''' the whole area.
    ''' </summary>
    Public Sub setgrid()
        Dim xmnfl, ymnfl, xmxfl, ymxfl As Double
        Dim xmargin, ymargin As Double
        Dim ixfl, iyfl, ivrfl As Integer
        ' The ±1e33 sentinels are replaced by the first value that converts; if no cell converts,
        ' they remain.
        xmnfl = 1.0E+33
        ymnfl = 1.0E+33
        minv = 1.0E+33
        xmxfl = -1.0E+33
        ymxfl = -1.0E+33
        ixfl = cb_ixl.SelectedIndex
        iyfl = cb_iyl.SelectedIndex
        ivrfl = cb_ivrl.SelectedIndex

        maxv = -1.0E+33

        For j = 0 To lrow

            ' When CDbl cannot convert a cell, its statement is skipped and that minimum or
            ' maximum is left unchanged, so text cells drop out of the extent.
            On Error Resume Next
            xmnfl = Math.Min(xmnfl, CDbl(marray(ixfl, j)))
            xmxfl = Math.Max(xmxfl, CDbl(marray(ixfl, j)))
            ymnfl = Math.Min(ymnfl, CDbl(marray(iyfl, j)))
            ymxfl = Math.Max(ymxfl, CDbl(marray(iyfl, j)))
            minv = Math.Min(minv, CDbl(marray(ivrfl, j)))
            maxv = Math.Max(maxv, CDbl(marray(ivrfl, j)))
        Next

        ' Each axis is padded by 5% on both sides: x from 100 to 300 gives a margin of 10 and a
        ' range of 90 to 310.
        xmargin = 0.05 * (xmxfl - xmnfl)
        xmxfl = xmxfl + xmargin
        xmnfl = xmnfl - xmargin
        ymargin = 0.05 * (ymxfl - ymnfl)
        ymnfl = ymnfl - ymargin
        ymxfl = ymxfl + ymargin

        xmx = CDbl(tb_xmx.Text)
        ymx = CDbl(tb_ymx.Text)
        ' The text boxes show the unpadded value range.
        tb_maxv.Text = CStr(maxv)
        tb_minv.Text = CStr(minv)
        nx = CInt(nx_box.Text)
        ny = CInt(ny_box.Text)
        nz = 1

        ' nx and ny count nodes, not cells, so the spacing divides by one less: 90 to 310 with nx
        ' = 23 gives 10. A count of 1 leaves a zero divisor.
        xsiz = (xmxfl - xmnfl) / (nx - 1)
        ysiz = (ymxfl - ymnfl) / (ny - 1)

        xmn = xmnfl

        ymn = ymnfl
        ' Rebuilt from the origin and spacing, xmx and ymx replace the text box values read above
        ' and equal the padded maxima.
        xmx = xmn + (nx - 1) * xsiz
        ymx = ymn + (ny - 1) * ysiz


        ' The radius is 1.1 times the padded diagonal plus 1: a padded area of 30 by 40 has a
        ' diagonal of 50, giving a radius of 56. The same value goes into radius1, aa(1) and
        ' aa1(1).
        radius = 1.1 * Math.Sqrt((xmxfl - xmnfl) ^ 2 + (ymxfl - ymnfl) ^ 2) + 1
        radius1 = radius
        aa(1) = radius
        aa1(1) = radius
    End Sub

    ''' <summary>
    ''' Asks for a .par file through openfile and stops if xparfile is still empty. It makes that
    ''' file's folder current, then parses it with read_par, which signals failure through a nonzero
    ''' er. The caption is set and fill_form runs only on success.
    ''' </summary>
    Public Sub open_par_old()
        title = "Select the PARAMETER File."
        Filter = "PAR Files (*.par)|*.par|All Files (*.*)|*.*"
        Dim file As String
        openfile(title, Filter, parfile)
        If xparfile = "" Then Exit Sub
        ' Later relative paths, such as pt.in, resolve against the parameter file's folder.
        ChDir(Path.GetDirectoryName(xparfile))
        file = Path.GetFileName(xparfile)
        er = 0
        read_par(parfile, er)
        If er <> 0 Then MsgBox("Error reading Par file") : Exit Sub
        Me.Text = "KT3D_H20-" & parfile & "-"
        Call fill_form()
    End Sub
    ''' <summary>
    ''' Writes pt.in in the current directory: "1" on the first line, then px and py on the next. It
    ''' hands the file name back through startlocfl_click. File number 11 is fixed and is closed
    ''' before returning.
    ''' </summary>
    Public Sub write_startlocfl_click(ByRef px, ByRef py, ByRef startlocfl_click)
        startlocfl_click = "pt.in"
        FileOpen(11, startlocfl_click, OpenMode.Output)
        Print(11, "1")
        PrintLine(11)
        Print(11, px)
        Print(11, py)
        FileClose(11)
    End Sub

    ''' <summary>
    ''' Saves np paths as a shapefile named after gridfile; path k has ip(k) vertices at xp(k, i),
    ''' yp(k, i) with times tp(k, i). cb_shapetype index 0 gives one polyline per path; otherwise
    ''' each vertex becomes a point. If the file is open as a map layer, shapes are appended to it;
    ''' otherwise a new file is created, mapped and recorded in the project XML.
    ''' </summary>
    Public Sub create_shp_screen(ByVal gridfile As String, ByRef xp(,) As Double, ByRef yp(,) As Double, ByVal tp(,) As Double, ByRef ip() As Integer, ByRef np As Integer)

        Dim xmn, ymn, xmx, ymx, xsiz, ysiz As Double
        Dim mxf, mxb, mxb1, nx, ny, nz, ix, iy, id, iv As Integer
        Dim gtvalue, psin, kpsin, mpsin As Boolean
        Dim np_it, h, layerhandle, i, k, m, ipt, hld As Integer
        Dim path, lname As String
        Dim tgridfile, shpname As String
        Dim fld As New MapWinGIS.Field
        Dim tfield As String
        Dim pnt As New MapWinGIS.Point
        Dim fname As String
        Dim newshape As New MapWinGIS.Shape

        fname = gridfile
        path = System.IO.Path.GetDirectoryName(mPublics.xparfile)
        ' For example, gridfile run1.grd with a parameter folder of D:\p gives
        ' D:\p\run1_screen_pt.shp; the grid file's own folder is not used.
        fname = path & "\" & System.IO.Path.GetFileNameWithoutExtension(gridfile) & "_screen_pt.shp"


        '********first check to see if the shapefile is a open layer***********

        Dim XX As Boolean
        ' Layers are matched by file name only. XX records whether the output is already loaded,
        ' and hld keeps its handle.
        For m = 0 To mPublics.g_MW.Layers.NumLayers - 1
            lname = mPublics.g_MW.Layers(mPublics.g_MW.Layers.GetHandle(m)).Name
            If lname = System.IO.Path.GetFileName(fname) Then
                hld = mPublics.g_MW.Layers.GetHandle(m)
                XX = True
                Exit For
            End If
        Next
        ' An output that is not loaded is deleted along with its .dbf and .shx, so the create
        ' branch below runs; a loaded one is kept for appending.
        If (XX = False) Then
            System.IO.File.Delete(fname)
            System.IO.File.Delete(System.IO.Path.ChangeExtension(fname, ".dbf"))
            System.IO.File.Delete(System.IO.Path.ChangeExtension(fname, ".shx"))
        End If

        Dim shape1 As New MapWinGIS.Shape 'create a new shape

        sf = New MapWinGIS.Shapefile

        Try

            ' Normally the file exists here only because a layer matched above, so this loop finds
            ' that layer again and edits its own shapefile object.
            If IO.File.Exists(fname) Then
                For m = 0 To mPublics.g_MW.Layers.NumLayers - 1
                    lname = mPublics.g_MW.Layers(mPublics.g_MW.Layers.GetHandle(m)).Name
                    If lname = System.IO.Path.GetFileName(fname) Then
                        sf = mPublics.g_MW.Layers(mPublics.g_MW.Layers.GetHandle(m)).GetObject
                        sf.StartEditingShapes(True)

                        If sf.ShapefileType = ShpfileType.SHP_POLYLINE Then
                            'change values on shapefile
                            iy = sf.CellValue(0, 0)
                            ' Every path gets Particle iy+1, where iy was read once from row 0.
                            ' Each polyline is inserted at index 0, so the newest path sits in row
                            ' 0, where the next call reads its number.
                            For k = 0 To np - 1
                                newshape = New MapWinGIS.Shape
                                newshape.ShapeType = ShpfileType.SHP_POLYLINE
                                For ipt = 0 To ip(k) - 1

                                    pnt = New MapWinGIS.Point
                                    pnt.x = xp(k, ipt)
                                    pnt.y = yp(k, ipt)


                                    ' Vertices are inserted at positions 1, 2, … in path order.
                                    Result = newshape.InsertPoint(pnt, ipt + 1)
                                    If Result = False Then GoTo NotSaved


                                Next
                                Result = sf.EditInsertShape(newshape, 0)
                                If Result = False Then GoTo NotSaved

                                Result = sf.EditCellValue(0, 0, iy + 1)
                                If Result = False Then GoTo NotSaved

                                ' X and Y hold the path's last vertex because pnt is left there.
                                ' When ip(k) is 0, pnt still holds the previous path's end. Time
                                ' is not filled for polylines.
                                Result = sf.EditCellValue(1, 0, pnt.x)
                                If Result = False Then GoTo NotSaved
                                Result = sf.EditCellValue(2, 0, pnt.y)
                                If Result = False Then GoTo NotSaved
                            Next
                            Result = sf.StopEditingShapes(True, True)

                            mPublics.g_MW.Refresh()
                            do_groups(fname, parfile)
                            Exit Sub
                        ElseIf sf.ShapefileType = ShpfileType.SHP_POINT Then
                            ' New points are appended, so the last row holds the latest Particle.
                            ix = sf.CellValue(0, sf.NumShapes - 1)
                            ' All points from all paths share one Particle number, ix+1, and are
                            ' appended after the existing rows.
                            For k = 0 To np - 1

                                For ipt = 0 To ip(k) - 1
                                    newshape = New MapWinGIS.Shape
                                    newshape.ShapeType = ShpfileType.SHP_POINT
                                    pnt = New MapWinGIS.Point
                                    pnt.x = xp(k, ipt)
                                    pnt.y = yp(k, ipt)

                                    Result = newshape.InsertPoint(pnt, 1)
                                    If Result = False Then GoTo NotSaved
                                    id = sf.NumShapes
                                    Result = sf.EditInsertShape(newshape, id)
                                    If Result = False Then GoTo NotSaved
                                    Result = sf.EditCellValue(0, id, ix + 1)
                                    If Result = False Then GoTo NotSaved
                                    Result = sf.EditCellValue(1, id, pnt.x)
                                    If Result = False Then GoTo NotSaved
                                    Result = sf.EditCellValue(2, id, pnt.y)
                                    If Result = False Then GoTo NotSaved
                                    Result = sf.EditCellValue(3, id, tp(k, ipt))
                                    If Result = False Then GoTo NotSaved
                                Next
                            Next
                            Result = sf.StopEditingShapes(True, True)

                            mPublics.g_MW.Refresh()
                            do_groups(fname, parfile)
                            Exit Sub
                        End If
                    End If
                Next
                ' Reached when no open layer matches, or when its type is neither polyline nor
                ' point.
                GoTo NotSaved

            Else
                'create new shapefile

                sf = New MapWinGIS.Shapefile
                If cb_shapetype.SelectedIndex = 0 Then
                    Result = sf.CreateNew(fname, ShpfileType.SHP_POLYLINE)
                    If Result = False Then
                        GoTo NotSaved
                    End If
                Else
                    Result = sf.CreateNew(fname, ShpfileType.SHP_POINT)
                    If Result = False Then
                        GoTo NotSaved
                    End If
                End If

                Result = sf.StartEditingShapes(True)
                If Result = False Then
                    GoTo NotSaved
                End If

                ' The four fields are inserted in a fixed order (Particle, X, Y, Time), and the
                ' cell edits below refer to them by index 0 to 3.
                fld = New MapWinGIS.Field
                fld.Type = FieldType.INTEGER_FIELD
                fld.Name = "Particle"
                fld.Width = 20
                Result = sf.EditInsertField(fld, 0)
                If Result = False Then GoTo NotSaved

                fld = New MapWinGIS.Field
                fld.Type = FieldType.DOUBLE_FIELD
                fld.Name = "X"
                Result = sf.EditInsertField(fld, 1)
                If Result = False Then GoTo NotSaved

                fld = New MapWinGIS.Field
                fld.Type = FieldType.DOUBLE_FIELD
                fld.Name = "Y"
                fld.Precision = 8
                Result = sf.EditInsertField(fld, 2)
                If Result = False Then GoTo NotSaved

                fld = New MapWinGIS.Field
                fld.Type = FieldType.DOUBLE_FIELD
                fld.Name = "Time"
                fld.Precision = 3
                Result = sf.EditInsertField(fld, 3)
                If Result = False Then GoTo NotSaved

                If cb_shapetype.SelectedIndex = 0 Then
                    ' Polyline k goes to row k with Particle k, counting from 0, whereas the point
                    ' branch below counts paths from 1.
                    For k = 0 To np - 1

                        newshape = New MapWinGIS.Shape
                        newshape.ShapeType = ShpfileType.SHP_POLYLINE
                        For ipt = 0 To ip(k) - 1

                            pnt = New MapWinGIS.Point
                            pnt.x = xp(k, ipt)
                            pnt.y = yp(k, ipt)


                            Result = newshape.InsertPoint(pnt, ipt + 1)
                            If Result = False Then GoTo NotSaved


                        Next

                        Result = sf.EditInsertShape(newshape, k)
                        If Result = False Then GoTo NotSaved

                        Result = sf.EditCellValue(0, k, k)
                        If Result = False Then GoTo NotSaved

                        Result = sf.EditCellValue(1, k, pnt.x)
                        If Result = False Then GoTo NotSaved
                        Result = sf.EditCellValue(2, k, pnt.y)
                        If Result = False Then GoTo NotSaved


                    Next
                    Result = sf.StopEditingShapes(True, True)

                    ' After saving, the file is closed, loaded as a layer by AddMap, grouped, and
                    ' recorded with the grid and parameter files by CreateXMLPar.
                    sf.Close()
                    AddMap(fname)

                    do_groups(fname, parfile)
                    Call XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, xparfile, fname, gridfile, mPublics.fltype.KT3D_parttrack_shape)
                Else

                    ' id runs across all paths, so rows are numbered without gaps, while every
                    ' vertex of path k shares Particle k+1.
                    id = 0
                    For k = 0 To np - 1
                        For ipt = 0 To ip(k) - 1
                            newshape = New MapWinGIS.Shape
                            newshape.ShapeType = ShpfileType.SHP_POINT
                            pnt = New MapWinGIS.Point
                            pnt.x = xp(k, ipt)
                            pnt.y = yp(k, ipt)


                            Result = newshape.InsertPoint(pnt, 1)
                            If Result = False Then GoTo NotSaved
                            Result = sf.EditInsertShape(newshape, id)
                            If Result = False Then GoTo NotSaved

                            Result = sf.EditCellValue(0, id, k + 1)
                            If Result = False Then GoTo NotSaved
                            Result = sf.EditCellValue(1, id, pnt.x)
                            If Result = False Then GoTo NotSaved
                            Result = sf.EditCellValue(2, id, pnt.y)
                            If Result = False Then GoTo NotSaved
                            Result = sf.EditCellValue(3, id, tp(k, ipt))
                            If Result = False Then GoTo NotSaved
                            id = id + 1
                        Next
                    Next
                    Result = sf.StopEditingShapes(True, True)

                    sf.Close()
                    AddMap(fname)
                    Call XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, xparfile, fname, gridfile, mPublics.fltype.KT3D_parttrack_shape)
                    do_groups(fname, parfile)
                End If


            End If


        Catch ex As Exception
            ' An exception shows its message and then reaches Exit Sub, skipping the NotSaved
            ' cleanup.
            MessageBox.Show(ex.Message)
        End Try


        Exit Sub
' Every failed Result jumps here. The message gathers the last error of the shapefile, shape,
' point and field objects, whichever one failed. Editing is then stopped without saving.
NotSaved:

        ' The message joins the last error of all four objects; objects that did not fail report
        ' their own current state.
        MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode) & vbCrLf _
                          & "Shape Error: " & newshape.ErrorMsg(newshape.LastErrorCode) & vbCrLf _
        & "Point Error: " & pnt.ErrorMsg(pnt.LastErrorCode) & vbCrLf _
    & "Field Error: " & fld.ErrorMsg(fld.LastErrorCode))
        sf.StopEditingShapes(False, True)
        ' A shapefile that belongs to a map layer stays open for that layer; only one created here
        ' is closed.
        If XX = False Then sf.Close()

    End Sub


End Class
