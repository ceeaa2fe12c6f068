Imports System.IO
Imports MapWindow.Interfaces
''' <summary>
''' Layer, shapefile and output-file helpers shared by the forms.
''' </summary>
Partial Public Module mPublics

    Public sf As MapWinGIS.Shapefile

#Region "Map layers"
    ''' <summary>Adds a shapefile or grid to the map.</summary>
    Public Sub AddMap(ByVal fileName As String)
        g_MW.Layers.Add(fileName)
    End Sub

    ''' <summary>
    ''' Moves the layer of fileName into the legend group named after parFile (created when
    ''' missing), just above the layers already in that group.
    ''' </summary>
    Public Sub do_groups(ByVal fileName As String, ByVal parFile As String)
        Dim grpName As String = Path.GetFileNameWithoutExtension(parFile)
        Dim grpHandle As Integer
        Dim groupexists As Boolean = False
        Dim layerHandle As Integer
        Dim movehandle As Integer = -1
        Dim movetopmosthere As Integer = -1
        Dim idx As Integer

        While groupexists = False
            For idx = 0 To g_MW.Layers.Groups.Count - 1
                If g_MW.Layers.Groups.Item(idx).Text = grpName Then
                    groupexists = True
                    grpHandle = g_MW.Layers.Groups.Item(idx).Handle
                    Exit For
                End If
            Next idx
            If groupexists = False Then
                g_MW.Layers.Groups.Add(grpName)
            End If
        End While

        ' The last layer with the same file name wins.
        For idx = 0 To g_MW.Layers.NumLayers - 1
            layerHandle = g_MW.Layers.GetHandle(idx)
            If Path.GetFileNameWithoutExtension(g_MW.Layers.Item(layerHandle).FileName) = Path.GetFileNameWithoutExtension(fileName) Then
                movehandle = layerHandle
            End If
        Next
        If movehandle = -1 Then Exit Sub

        For idx = 0 To g_MW.Layers.NumLayers - 1
            layerHandle = g_MW.Layers.GetHandle(idx)
            If layerHandle <> movehandle And g_MW.Layers.Item(layerHandle).GroupHandle = grpHandle Then
                movetopmosthere = Math.Max(movetopmosthere, g_MW.Layers.Item(layerHandle).GlobalPosition)
            End If
        Next
        g_MW.Layers.MoveLayer(movehandle, movetopmosthere + 1, grpHandle)
    End Sub

    Private Function SameFile(ByVal file1 As String, ByVal file2 As String) As Boolean
        If String.IsNullOrEmpty(file1) Or String.IsNullOrEmpty(file2) Then Return False
        Return String.Compare(Path.GetFullPath(file1), Path.GetFullPath(file2), True) = 0
    End Function

    ''' <summary>True when a map layer shows fileName.</summary>
    Public Function find_layer(ByVal fileName As String) As Boolean
        For i As Integer = 0 To g_MW.Layers.NumLayers - 1
            If SameFile(g_MW.Layers.Item(g_MW.Layers.GetHandle(i)).FileName, fileName) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Removes every map layer that shows fileName.</summary>
    Public Sub find_delete_layer(ByVal fileName As String)
        Dim handle As Integer
        For i As Integer = g_MW.Layers.NumLayers - 1 To 0 Step -1
            handle = g_MW.Layers.GetHandle(i)
            If SameFile(g_MW.Layers.Item(handle).FileName, fileName) Then g_MW.Layers.Remove(handle)
        Next
    End Sub

    Public Function LayerIsGridfile(ByVal handle As Integer) As Boolean
        If g_MW.Layers.Item(handle) Is Nothing Then Return False
        Return g_MW.Layers.Item(handle).LayerType = eLayerType.Grid
    End Function

    Public Function LayerIsShapefile(ByVal handle As Integer) As Boolean
        If g_MW.Layers.Item(handle) Is Nothing Then Return False
        Select Case g_MW.Layers.Item(handle).LayerType
            Case eLayerType.PointShapefile, eLayerType.LineShapefile, eLayerType.PolygonShapefile
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Shows the size and point style of the selected layer on the main window's style buttons. A
    ''' capture grid (its .xasc says KT3D_capture_grid) gets a colour scheme with one break per
    ''' capture code: the captions' codes in their colours, well i's code 10 + i + 1 in its colour.
    ''' </summary>
    Public Sub Setcolors(ByVal handle As Integer)
        If mKT3D Is Nothing OrElse mKT3D.IsDisposed Then Exit Sub
        If LayerIsGridfile(handle) Then
            Dim grid As String = g_MW.Layers.Item(handle).FileName
            If Not XmlProjectFile.check_filetype(Path.ChangeExtension(grid, ".xasc"), fltype.KT3D_capture_grid, "") Then Exit Sub
            If WellsNames Is Nothing AndAlso Not get_uniquewells() Then Exit Sub
            Dim scheme As New MapWinGIS.GridColorScheme
            Dim brk As MapWinGIS.GridColorBreak
            Dim caption As String = ""
            For code As Integer = 0 To 11 + WellsNames.GetUpperBound(1)
                If code = 2 Then Continue For ' no caption has code 2
                get_caption_unique(code, caption)
                brk = New MapWinGIS.GridColorBreak
                brk.LowValue = code
                brk.HighValue = code
                brk.LowColor = If(code > 10, get_wellcolori(caption), CUInt(ColorTranslator.ToOle(get_capDesColor(caption))))
                brk.HighColor = brk.LowColor
                brk.Caption = caption
                scheme.InsertBreak(brk)
            Next
            g_MW.Layers.Item(handle).ColoringScheme = scheme
        End If
        If Not LayerIsShapefile(handle) Then Exit Sub
        mKT3D.LineWidthButton1.LineWidth = CInt(g_MW.Layers.Item(handle).LineOrPointSize)
        If g_MW.Layers.Item(handle).LayerType = eLayerType.PointShapefile Then
            mKT3D.PointStyleButton1.PointStyle = CType(g_MW.Layers.Item(handle).PointType, PointStyleType)
        End If
    End Sub
#End Region

#Region "Output files"
    ''' <summary>
    ''' Asks for the output file with fileName proposed. An existing file that the user agrees to
    ''' overwrite is taken off the map and deleted. False when the user cancels.
    ''' </summary>
    Public Function filehandle(ByRef fileName As String, ByVal filter As String, Optional ByVal title As String = "") As Boolean
        Dim dlg As New Windows.Forms.SaveFileDialog
        With dlg
            .Title = title
            .Filter = filter
            .OverwritePrompt = True
            If fileName <> "" Then
                .InitialDirectory = Path.GetDirectoryName(Path.GetFullPath(fileName))
                .FileName = Path.GetFileName(fileName)
            End If
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Or .FileName = "" Then Return False
            fileName = .FileName
        End With
        Return fileoverwrite(fileName)
    End Function

    ''' <summary>
    ''' The same for a shapefile. With overwrite True the old shapefile is replaced without asking.
    ''' </summary>
    Public Function filehandle_shp(ByRef fileName As String, Optional ByVal overwrite As Boolean = False) As Boolean
        If overwrite Then Return fileoverwrite(fileName)
        Return filehandle(fileName, "ESRI Shape file (*.shp)|*.shp", "Select the output File")
    End Function

    ''' <summary>
    ''' Clears the way for writing fileName: its map layer is removed and the old file (for a
    ''' shapefile all its parts) deleted. False, with a message, when that fails.
    ''' </summary>
    Public Function fileoverwrite(ByVal fileName As String) As Boolean
        Try
            find_delete_layer(fileName)
            If LCase(Path.GetExtension(fileName)) = ".shp" Then
                delete_shp(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(fileName)), Path.GetFileNameWithoutExtension(fileName)))
            ElseIf File.Exists(fileName) Then
                File.Delete(fileName)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>Deletes the shapefile baseName (.shp, .shx, .dbf and sidecars) and its layer.</summary>
    Public Sub delete_shp(ByVal baseName As String)
        find_delete_layer(baseName & ".shp")
        For Each ext As String In New String() {".shp", ".shx", ".dbf", ".prj", ".mwsr"}
            If File.Exists(baseName & ext) Then File.Delete(baseName & ext)
        Next
    End Sub
#End Region

#Region "Shapefile input"
    ''' <summary>
    ''' Reads a point shapefile into arr(column, row) as the table readers do: row 0 holds the
    ''' headers, column 0 the row flag, columns 1 to 3 X, Y and the shape index, then one column per
    ''' attribute field. lcol is the last column and lrow the number of shapes.
    ''' </summary>
    Public Function read_point_shp(ByVal fnam As String, ByRef arr(,) As Object, ByRef lcol As Integer, ByRef lrow As Integer) As Boolean
        Dim shp As New MapWinGIS.Shapefile
        Dim pnt As MapWinGIS.Point
        Try
            If Not shp.Open(fnam) Then
                MsgBox("Shapefile Error: " & shp.ErrorMsg(shp.LastErrorCode))
                Return False
            End If
            If shp.ShapefileType <> MapWinGIS.ShpfileType.SHP_POINT Then
                shp.Close()
                MsgBox("Please select a point shape file.", MsgBoxStyle.OkOnly)
                Return False
            End If
            lrow = shp.NumShapes
            lcol = shp.NumFields + 3
            ReDim arr(lcol, lrow)
            arr(0, 0) = True
            arr(1, 0) = "X"
            arr(2, 0) = "Y"
            arr(3, 0) = "ID"
            For j As Integer = 0 To shp.NumFields - 1
                arr(j + 4, 0) = shp.Field(j).Name
            Next
            For i As Integer = 0 To lrow - 1
                pnt = shp.Shape(i).Point(0)
                arr(0, i + 1) = True
                arr(1, i + 1) = pnt.x
                arr(2, i + 1) = pnt.y
                arr(3, i + 1) = i
                For j As Integer = 0 To shp.NumFields - 1
                    arr(j + 4, i + 1) = shp.CellValue(j, i)
                Next
            Next
            shp.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "Drift shapefiles"
    Private Function NewField(ByVal name As String, ByVal type As MapWinGIS.FieldType, ByVal index As Integer) As Boolean
        Dim fld As New MapWinGIS.Field
        fld.Name = name
        fld.Type = type
        fld.Width = 20
        fld.Precision = 8
        NewField = sf.EditInsertField(fld, index)
        If Not NewField Then MsgBox("Field Error: " & fld.ErrorMsg(fld.LastErrorCode))
    End Function

    Private Function StartShapefile(ByRef shpFile As String, ByVal type As MapWinGIS.ShpfileType) As Boolean
        If Not filehandle_shp(shpFile, False) Then Return False
        sf = New MapWinGIS.Shapefile
        If Not sf.CreateNew(shpFile, type) OrElse Not sf.StartEditingShapes(True) Then
            MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode))
            Return False
        End If
        Return True
    End Function

    Private Function AddPoint(ByVal x As Double, ByVal y As Double, ByVal index As Integer) As Boolean
        Dim shape As New MapWinGIS.Shape
        Dim pnt As New MapWinGIS.Point
        shape.ShapeType = MapWinGIS.ShpfileType.SHP_POINT
        pnt.x = x
        pnt.y = y
        Return shape.InsertPoint(pnt, 0) AndAlso sf.EditInsertShape(shape, index)
    End Function

    Private Sub EndShapefile(ByVal shpFile As String, ByVal addToMap As Boolean)
        sf.StopEditingShapes(True, True)
        sf.Close()
        If addToMap Then
            AddMap(shpFile)
            do_groups(shpFile, parfile)
        End If
    End Sub

    ''' <summary>
    ''' Writes the wells of a well-drift table (rows: selected, X, Y, Q, radius, drift, type,
    ''' name[, event]) as a point shapefile and adds it to the map.
    ''' </summary>
    Public Sub plot_welldrift_shp(ByVal shpFile As String, ByVal wells(,) As Object)
        Dim n As Integer = 0
        Dim hasEvent As Boolean = wells.GetUpperBound(0) >= 8
        If Not StartShapefile(shpFile, MapWinGIS.ShpfileType.SHP_POINT) Then Exit Sub
        If Not (NewField("WellName", MapWinGIS.FieldType.STRING_FIELD, 0) And NewField("X", MapWinGIS.FieldType.DOUBLE_FIELD, 1) _
            And NewField("Y", MapWinGIS.FieldType.DOUBLE_FIELD, 2) And NewField("Q", MapWinGIS.FieldType.DOUBLE_FIELD, 3) _
            And NewField("Radius", MapWinGIS.FieldType.DOUBLE_FIELD, 4) And NewField("Drift", MapWinGIS.FieldType.INTEGER_FIELD, 5) _
            And NewField("Type", MapWinGIS.FieldType.STRING_FIELD, 6)) Then Exit Sub
        If hasEvent Then NewField("Event", MapWinGIS.FieldType.STRING_FIELD, 7)
        For i As Integer = 0 To wells.GetUpperBound(1)
            If wells(1, i) Is Nothing Then Continue For
            If Not AddPoint(wells(1, i), wells(2, i), n) Then
                MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode))
                Exit Sub
            End If
            sf.EditCellValue(0, n, CStr(wells(7, i)))
            For j As Integer = 1 To 5
                sf.EditCellValue(j, n, wells(j, i))
            Next
            sf.EditCellValue(6, n, CStr(wells(6, i)))
            If hasEvent Then sf.EditCellValue(7, n, CStr(wells(8, i)))
            n += 1
        Next
        EndShapefile(shpFile, True)
    End Sub

    ''' <summary>
    ''' Writes the "ADD" (Theis) wells (rows: selected, X, Y, Q, name, R/N, use) as a point
    ''' shapefile. The caller adds it to the map.
    ''' </summary>
    Public Sub plot_AddWell_shp(ByVal shpFile As String, ByVal wells(,) As Object)
        Dim n As Integer = 0
        If Not StartShapefile(shpFile, MapWinGIS.ShpfileType.SHP_POINT) Then Exit Sub
        If Not (NewField("WellName", MapWinGIS.FieldType.STRING_FIELD, 0) And NewField("X", MapWinGIS.FieldType.DOUBLE_FIELD, 1) _
            And NewField("Y", MapWinGIS.FieldType.DOUBLE_FIELD, 2) And NewField("Q", MapWinGIS.FieldType.DOUBLE_FIELD, 3) _
            And NewField("Type", MapWinGIS.FieldType.STRING_FIELD, 4) And NewField("Use", MapWinGIS.FieldType.STRING_FIELD, 5)) Then Exit Sub
        For i As Integer = 0 To wells.GetUpperBound(1)
            If wells(1, i) Is Nothing Then Continue For
            If Not AddPoint(wells(1, i), wells(2, i), n) Then
                MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode))
                Exit Sub
            End If
            sf.EditCellValue(0, n, CStr(wells(4, i)))
            For j As Integer = 1 To 3
                sf.EditCellValue(j, n, wells(j, i))
            Next
            sf.EditCellValue(4, n, CStr(wells(5, i)))
            sf.EditCellValue(5, n, CStr(wells(6, i)))
            n += 1
        Next
        EndShapefile(shpFile, False)
    End Sub

    ''' <summary>
    ''' Writes the line-sink table (rows: selected, X, Y, line id, drift, head or flux[, event]) as
    ''' a polyline shapefile, one line per line id through its selected points in table order, and
    ''' adds it to the map.
    ''' </summary>
    Public Sub ls2ddrift_shp(ByVal shpFile As String, ByVal lines(,) As Object)
        Dim ids As New ArrayList
        Dim shape As MapWinGIS.Shape
        Dim pnt As MapWinGIS.Point
        Dim hasEvent As Boolean = lines.GetUpperBound(0) >= 6
        Dim first, np As Integer
        For i As Integer = 0 To lines.GetUpperBound(1)
            If lines(1, i) Is Nothing OrElse Not CBool(lines(0, i)) Then Continue For
            If Not ids.Contains(CStr(lines(3, i))) Then ids.Add(CStr(lines(3, i)))
        Next
        If Not StartShapefile(shpFile, MapWinGIS.ShpfileType.SHP_POLYLINE) Then Exit Sub
        If Not (NewField("LineID", MapWinGIS.FieldType.STRING_FIELD, 0) And NewField("Drift", MapWinGIS.FieldType.INTEGER_FIELD, 1) _
            And NewField("HeadorFlux", MapWinGIS.FieldType.STRING_FIELD, 2)) Then Exit Sub
        If hasEvent Then NewField("Event", MapWinGIS.FieldType.STRING_FIELD, 3)
        For n As Integer = 0 To ids.Count - 1
            shape = New MapWinGIS.Shape
            shape.ShapeType = MapWinGIS.ShpfileType.SHP_POLYLINE
            np = 0
            first = -1
            For i As Integer = 0 To lines.GetUpperBound(1)
                If lines(1, i) Is Nothing OrElse Not CBool(lines(0, i)) OrElse CStr(lines(3, i)) <> ids(n) Then Continue For
                If first = -1 Then first = i
                pnt = New MapWinGIS.Point
                pnt.x = lines(1, i)
                pnt.y = lines(2, i)
                shape.InsertPoint(pnt, np)
                np += 1
            Next
            If Not sf.EditInsertShape(shape, n) Then
                MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode))
                Exit Sub
            End If
            sf.EditCellValue(0, n, ids(n))
            sf.EditCellValue(1, n, lines(4, first))
            sf.EditCellValue(2, n, CStr(lines(5, first)))
            If hasEvent Then sf.EditCellValue(3, n, CStr(lines(6, first)))
        Next
        EndShapefile(shpFile, True)
    End Sub

    ''' <summary>
    ''' Writes the two boundary lines of the main window as a polyline shapefile beside the
    ''' project (name_BL.shp) and adds it to the map. A line whose ends coincide is left out.
    ''' </summary>
    Public Sub plot_bound_line()
        Dim shpFile As String
        Dim ends(,) As Double
        Dim kinds() As Integer
        Dim shape As MapWinGIS.Shape
        Dim pnt As MapWinGIS.Point
        Dim n As Integer = 0
        If xparfile = "" Or xparfile = "noparfile" Then Exit Sub
        mKT3D.update_par()
        ends = New Double(,) {{lX1_s, lY1_s, lX1_e, lY1_e}, {lX2_s, lY2_s, lX2_e, lY2_e}}
        kinds = New Integer() {bundLine1, bundLine2}
        Directory.SetCurrentDirectory(Path.GetDirectoryName(xparfile))
        shpFile = Path.GetFileNameWithoutExtension(xparfile) & "_BL.shp"
        If Not StartShapefile(shpFile, MapWinGIS.ShpfileType.SHP_POLYLINE) Then Exit Sub
        If Not (NewField("Line", MapWinGIS.FieldType.INTEGER_FIELD, 0) And NewField("Boundary", MapWinGIS.FieldType.INTEGER_FIELD, 1)) Then Exit Sub
        For k As Integer = 0 To 1
            If ends(k, 0) = ends(k, 2) And ends(k, 1) = ends(k, 3) Then Continue For
            shape = New MapWinGIS.Shape
            shape.ShapeType = MapWinGIS.ShpfileType.SHP_POLYLINE
            For p As Integer = 0 To 1
                pnt = New MapWinGIS.Point
                pnt.x = ends(k, 2 * p)
                pnt.y = ends(k, 2 * p + 1)
                shape.InsertPoint(pnt, p)
            Next
            If Not sf.EditInsertShape(shape, n) Then
                MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode))
                Exit Sub
            End If
            sf.EditCellValue(0, n, k + 1)
            sf.EditCellValue(1, n, kinds(k))
            n += 1
        Next
        EndShapefile(shpFile, True)
    End Sub
#End Region

#Region "Forms"
    ''' <summary>True when the screen runs at the normal 96 dpi ("small fonts").</summary>
    Public Function SmallFonts() As Boolean
        Using g As Drawing.Graphics = Drawing.Graphics.FromHwnd(IntPtr.Zero)
            Return g.DpiX <= 96
        End Using
    End Function

    ''' <summary>
    ''' Puts a point picked in frmXY into the well table of the Theis dialog that asked for it, as
    ''' a new selected row, and shows that dialog again.
    ''' </summary>
    Public Sub get_xy(ByVal x As Double, ByVal y As Double, ByVal formName As String)
        Dim dlg As Windows.Forms.Form = Nothing
        Dim dgv As Windows.Forms.DataGridView = Nothing
        Dim row As Integer
        If formName = m_activeform.mTheis.ToString And mTheis IsNot Nothing Then
            dlg = mTheis
            dgv = mTheis.dgv_well
        ElseIf formName = m_activeform.mTheis_st.ToString And mTheis_st IsNot Nothing Then
            dlg = mTheis_st
            dgv = mTheis_st.dgv_well
        End If
        If dlg Is Nothing OrElse dlg.IsDisposed Then Exit Sub
        dlg.Show()
        row = dgv.Rows.Add()
        dgv.Rows(row).Cells(0).Value = True
        dgv.Rows(row).Cells(1).Value = x
        dgv.Rows(row).Cells(2).Value = y
    End Sub
#End Region

End Module
