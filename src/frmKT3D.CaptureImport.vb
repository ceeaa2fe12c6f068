' Imports a capture output text file into a new point shapefile, and loads particle location
' tables into the form's grid and X/Y column pickers. Small helpers look up, test and remove map
' layers by name or path, and copy attribute fields and values between shapefiles. import_capture
' reads every line into a 13-column buffer and builds a shapefile whose 13 fields mirror those
' columns. It writes one point per row whose zone ID is not "none", then registers the file in the
' project, adds it to the map and groups it, setting er to 1 on any failure. open_partlocfile and
' import_PL both fill parray (row 0 holds headers, column 0 a flag) before filling the grid and
' the combo boxes from colnames and that header row.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports ZedGraph
Imports System.Drawing.Printing

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    Public Sub Initialize()
    End Sub
    Private Function getPathByName(ByVal strName As String) As String
        'Get a layer's filename based on its name.  If not found, returns empty string
        For layer = 0 To g_MW.Layers.NumLayers - 1
            ' Scans layers by position, converting each position to a handle, and returns the file
            ' name of the first layer whose name matches exactly (case-sensitive).
            If g_MW.Layers(g_MW.Layers.GetHandle(layer)).Name = strName Then Return g_MW.Layers(g_MW.Layers.GetHandle(layer)).FileName
        Next
        Return ""
    End Function

    Private Function getNameByPath(ByVal strPath As String) As String
        'Get a layer's name by its path.  If not found, returns empty string
        For layer = 0 To g_MW.Layers.NumLayers - 1
            ' Compares the full stored path exactly, so a path that differs only in case or
            ' separators does not match.
            If g_MW.Layers(g_MW.Layers.GetHandle(layer)).FileName = strPath Then Return g_MW.Layers(g_MW.Layers.GetHandle(layer)).Name
        Next
        Return ""
    End Function

    Private Function getIndexByName(ByVal strName As String) As Integer
        'Get the index for a map layer. If not found, returns 0
        Dim i As Integer
        For i = 0 To g_MW.Layers.NumLayers - 1
            ' Returns the layer's position, not its handle; with no match the function falls
            ' through and yields the Integer default of 0.
            If g_MW.Layers(g_MW.Layers.GetHandle(i)).Name = strName Then Return i
        Next i
    End Function

    Private Function LayerExists(ByVal aLayerPath As String) As Boolean
        'Check if a map layer exists in the group.
        For j = 0 To g_MW.Layers.NumLayers - 1
            ' The exact, case-sensitive path match leaves the function at its default False when
            ' no layer matches.
            If g_MW.Layers(g_MW.Layers.GetHandle(j)).FileName = aLayerPath Then
                LayerExists = True
                Exit Function
            End If
        Next
    End Function

    Private Sub RemoveLayer(ByVal fname As String) 'Removes shapefile from MapWindow
        Dim i As Integer
        Dim handle As Integer
        'loop through checking for path
        For i = g_MW.Layers.NumLayers - 1 To 0 Step -1
            handle = g_MW.Layers.GetHandle(i)
            ' The LCase comparison makes this match case-insensitive, unlike LayerExists, so a
            ' path can be removed here yet not be reported by LayerExists.
            If LCase(g_MW.Layers.Item(handle).FileName) = LCase(fname) Then
                g_MW.Layers.Remove(handle) 'Removes shapefile from MapWindow
            End If
        Next
    End Sub
    Private Sub PreserveAttributeDefns(ByRef sf As MapWinGIS.Shapefile, ByRef resultSF As MapWinGIS.Shapefile)
        Dim fld As MapWinGIS.Field
        Dim i As Integer
        ' Each field is copied property by property into a new Field and inserted at the same
        ' index, so field i in resultSF lines up with field i in sf; resultSF must already be in
        ' editing mode.
        For i = 0 To sf.NumFields - 1
            fld = New MapWinGIS.Field
            fld.Key = sf.Field(i).Key
            fld.Name = sf.Field(i).Name
            fld.Precision = sf.Field(i).Precision
            fld.Type = sf.Field(i).Type
            fld.Width = sf.Field(i).Width
            resultSF.EditInsertField(fld, i)
        Next
    End Sub
    Private Sub PreserveAttributeVals(ByRef sf As MapWinGIS.Shapefile, ByRef resultSF As MapWinGIS.Shapefile, ByVal origIdx As Long, ByVal destIdx As Long)
        Dim j As Integer
        For j = 0 To sf.NumFields - 1
            ' Copies row origIdx of sf into row destIdx of resultSF column by column, relying on
            ' both shapefiles having the same field order, as PreserveAttributeDefns produces.
            resultSF.EditCellValue(j, destIdx, sf.CellValue(j, origIdx))
        Next
    End Sub

    Public Sub import_capture(ByRef capture_ascii_file As String, ByRef overwrite As Boolean)
        ' Buffer of 13 columns by 1,000,001 rows; a file with more lines than that would index
        ' past the end.
        Dim all_capt(12, 1000000) As Object
        Dim CAPTURE_file As String
        Dim fld As MapWinGIS.Field
        Dim j As Integer
        Dim str, filt As String
        Dim shp As MapWinGIS.Point
        Dim capt_read As IO.StreamReader
        Dim shape1 As MapWinGIS.Shape
        Dim k As Integer


        ' An empty path makes the user choose a file; cancelling leaves the path empty, sets er to
        ' 1 and stops before anything is created.
        If capture_ascii_file = "" Then
            filt = "ASCII File (*.out)|*.out"
            title = "Select the Capture File."
            openfile(title, filt, capture_ascii_file)
            If Len(capture_ascii_file) = 0 Then
                er = 1
                Exit Sub
            End If
        End If

        capt_read = New IO.StreamReader(capture_ascii_file)
        ' The Finally closes the reader even when parsing throws, but the exception still
        ' propagates out of the sub.
        Try
        j = 0
        str = capt_read.ReadLine()
        Do While Not str Is Nothing
            j = j + 1
            For i = 0 To 12
                ' Columns 0 to 12 of row j-1 come from 13 successive wordparse calls on the same
                ' line.
                all_capt(i, j - 1) = wordparse(str, 0, 0)
            Next i
            str = capt_read.ReadLine()
        Loop
        Finally
            capt_read.Close()
        End Try

        ' Preserve can only change the last dimension, so this trims the row count to the j lines
        ' read while keeping the 13 columns.
        ReDim Preserve all_capt(12, j - 1)

        For i = 0 To j - 1
            ' Called once per row with that row's IREM column (11) and zone ID column (0) together
            ' with UniqueWells.
            get_caption(all_capt(11, i), all_capt(0, i), UniqueWells)
        Next i

        ' These objects are created before any early exit so the error message at Out can query
        ' each one's LastErrorCode.
        fld = New MapWinGIS.Field
        shp = New MapWinGIS.Point
        shape1 = New MapWinGIS.Shape

        ' The name is built from the par file's base name with no directory, e.g. parfile
        ' "C:\runs\site.par" gives "sitecapture.shp".
        CAPTURE_file = System.IO.Path.GetFileNameWithoutExtension(parfile) & "capture.shp"

        If overwrite Then
            delete_shp(System.IO.Path.GetFileNameWithoutExtension(CAPTURE_file))
        Else
            ' Without overwrite, filehandle_shp decides whether to proceed; a False return sets er
            ' to 1 and stops before a shapefile is created.
            If Not filehandle_shp(CAPTURE_file, overwrite) Then
                er = 1
                Exit Sub
            End If
        End If
        sf = New MapWinGIS.Shapefile
        Result = sf.CreateNew(CAPTURE_file, MapWinGIS.ShpfileType.SHP_POINT)

        ' A failed CreateNew takes the empty branch and falls through to Out, so it is reported
        ' like any later failure.
        If Result = False Then
        Else
            Result = sf.StartEditingShapes(True, Nothing)
            If Result = False Then
                GoTo Out
            End If
            ' Fields 0 to 12 are inserted in the same order as the buffer columns, so column n of
            ' a row goes to field n below.
            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.STRING_FIELD
            fld.Width = 20
            fld.Name = "Zone ID"
            Result = sf.EditInsertField(fld, 0, Nothing)
            If Result = False Then
                GoTo Out
            End If
            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            fld.Name = "X Start"
            fld.Precision = 6
            Result = sf.EditInsertField(fld, 1, Nothing)
            If Result = False Then
                GoTo Out
            End If
            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            fld.Name = "Y start"
            fld.Precision = 6
            Result = sf.EditInsertField(fld, 2, Nothing)
            If Result = False Then
                GoTo Out
            End If
            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            fld.Name = "Z Start"
            fld.Precision = 6
            Result = sf.EditInsertField(fld, 3, Nothing)
            If Result = False Then
                GoTo Out
            End If
            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            fld.Name = "Exit Time"
            fld.Precision = 6
            Result = sf.EditInsertField(fld, 4, Nothing)
            If Result = False Then
                GoTo Out
            End If
            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            fld.Name = "X End"
            fld.Precision = 6
            Result = sf.EditInsertField(fld, 5, Nothing)
            If Result = False Then
                GoTo Out
            End If
            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            fld.Name = "Y End"
            fld.Precision = 6
            Result = sf.EditInsertField(fld, 6, Nothing)
            If Result = False Then
                GoTo Out
            End If
            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            fld.Name = "Z End"
            fld.Precision = 6
            Result = sf.EditInsertField(fld, 7, Nothing)
            If Result = False Then
                GoTo Out
            End If
            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            fld.Name = "Col End"
            Result = sf.EditInsertField(fld, 8, Nothing)
            If Result = False Then
                GoTo Out
            End If
            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.INTEGER_FIELD
            fld.Name = "Row end"
            Result = sf.EditInsertField(fld, 9, Nothing)
            If Result = False Then
                GoTo Out
            End If
            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.INTEGER_FIELD
            fld.Name = "Layer End"
            Result = sf.EditInsertField(fld, 10, Nothing)
            If Result = False Then
                GoTo Out
            End If
            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.INTEGER_FIELD
            fld.Name = "IREM"
            Result = sf.EditInsertField(fld, 11, Nothing)
            If Result = False Then
                GoTo Out
            End If
            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.STRING_FIELD
            fld.Name = "Explanation"
            Result = sf.EditInsertField(fld, 12, Nothing)
            If Result = False Then
                GoTo Out
            End If

            ' The end bound j - 1 is evaluated once before the loop starts, so reusing j as the
            ' counter still visits exactly the j rows read.
            For j = 0 To j - 1
                shape1 = New MapWinGIS.Shape
                shape1.ShapeType = MapWinGIS.ShpfileType.SHP_POINT
                shp = New MapWinGIS.Point
                ' Rows whose zone ID is "none" get no shape, so shapes are appended at k =
                ' NumShapes rather than at j, e.g. rows 0 and 2 kept become shapes 0 and 1.
                If all_capt(0, j) <> "none" Then

                    ' The point's location is taken from the start coordinates (columns 1 and 2),
                    ' not the end coordinates.
                    shp.x = all_capt(1, j)
                    shp.y = all_capt(2, j)
                    Result = shape1.InsertPoint(shp, 1)
                    If Result = False Then
                        GoTo Out
                    End If
                    k = sf.NumShapes
                    Result = sf.EditInsertShape(shape1, k)
                    If Result = False Then
                        GoTo Out
                    End If
                    Result = sf.EditCellValue(0, k, all_capt(0, j))
                    If Result = False Then
                        GoTo Out
                    End If
                    Result = sf.EditCellValue(1, k, all_capt(1, j))
                    If Result = False Then
                        GoTo Out
                    End If
                    Result = sf.EditCellValue(2, k, all_capt(2, j))
                    If Result = False Then
                        GoTo Out
                    End If
                    Result = sf.EditCellValue(3, k, all_capt(3, j))
                    If Result = False Then
                        GoTo Out
                    End If
                    Result = sf.EditCellValue(4, k, all_capt(4, j))
                    If Result = False Then
                        GoTo Out
                    End If
                    Result = sf.EditCellValue(5, k, all_capt(5, j))
                    If Result = False Then
                        GoTo Out
                    End If
                    Result = sf.EditCellValue(6, k, all_capt(6, j))
                    If Result = False Then
                        GoTo Out
                    End If
                    Result = sf.EditCellValue(7, k, all_capt(7, j))
                    If Result = False Then
                        GoTo Out
                    End If
                    Result = sf.EditCellValue(8, k, all_capt(8, j))
                    If Result = False Then
                        GoTo Out
                    End If
                    Result = sf.EditCellValue(9, k, all_capt(9, j))
                    If Result = False Then
                        GoTo Out
                    End If
                    Result = sf.EditCellValue(10, k, all_capt(10, j))
                    If Result = False Then
                        GoTo Out
                    End If
                    Result = sf.EditCellValue(11, k, all_capt(11, j))
                    If Result = False Then
                        GoTo Out
                    End If
                    Result = sf.EditCellValue(12, k, all_capt(12, j))
                    If Result = False Then
                        GoTo Out
                    End If
                End If
            Next j

            ' Saving and closing must precede the project registration and AddMap so that they see
            ' the finished file on disk.
            Result = sf.StopEditingShapes(True, True, Nothing)
            sf.Close()

            XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, parfile, CAPTURE_file, gridfile, fltype.KT3D_capture_shape)
            AddMap(CAPTURE_file)
            do_groups(CAPTURE_file, parfile)

            ' Skips the error block below on success.
            GoTo i_out
        End If
Out:
        ' Reached from any failed step; the four error texts are shown together whichever object
        ' actually failed.
        MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode) & vbCrLf & "Shape Error: " & shape1.ErrorMsg(shape1.LastErrorCode) & vbCrLf & "Point Error: " & shp.ErrorMsg(shp.LastErrorCode) & vbCrLf & "Field Error: " & fld.ErrorMsg(fld.LastErrorCode))
        ' Ends editing without saving and closes the file, so a partial shapefile is not
        ' committed.
        sf.StopEditingShapes(False)
        sf.Close()
        er = 1
i_out:

    End Sub
    Public Sub open_partlocfile(ByRef fnam As String)

        rb_header.Checked = True
        ' The extension match is case-sensitive, so ".XLS" or ".IN" falls to the Case Else text
        ' reader.
        Select Case Path.GetExtension(fnam)

            Case ".in"
                ' Only the ".in" branch disables GroupBox7; each other branch enables it.
                GroupBox7.Enabled = False
                read_infile(fnam, parray, pcol, prow)
                pheader_exists = True
                popul_dgv_w_header(parray)

            Case ".xls"

                pheader_exists = True
                GroupBox7.Enabled = True
                ' A failed Excel or shapefile read leaves before the grid and combo boxes are
                ' touched.
                If Not read_excelfile(fnam, parray, pcol, prow) Then Exit Sub
                DGV_excel_PT.ColumnCount = pcol + 1
                popul_dgv_w_header(parray)

            Case ".shp"
                If Not read_point_shp(fnam, parray, pcol, prow) Then Exit Sub
                pheader_exists = True
                GroupBox7.Enabled = True
                DGV_excel_PT.ColumnCount = pcol + 1
                popul_dgv_w_header(parray)

            Case Else
                GroupBox7.Enabled = True
                pheader_exists = True
                ' read_txtfile takes its arguments in a different order from the other readers
                ' (pcol and prow before parray).
                read_txtfile(fnam, pcol, prow, parray)
                popul_dgv_w_header(parray)
        End Select
        'to deal with certain errors in mapwindow...
        Try
            cb_xloc.Items.Clear()
            cb_yloc.Items.Clear()

            ' Column 0 holds the per-row flag, so the pickers list only data columns 1 to pcol;
            ' every Select branch sets pheader_exists to True before this point.
            For i = 1 To pcol
                If pheader_exists = False Then
                    cb_xloc.Items.Add(colnames(i))
                    cb_yloc.Items.Add(colnames(i))
                Else
                    ' Each entry pairs a column name from colnames with that column's header cell
                    ' from row 0 of parray.
                    cb_xloc.Items.Add(colnames(i) & " (" & parray(i, 0) & ")")
                    cb_yloc.Items.Add(colnames(i) & " (" & parray(i, 0) & ")")
                End If

            Next i
            ' Defaults X to the first data column and Y to the second; with fewer than two columns
            ' the SelectedIndex assignment throws and the empty Catch swallows it.
            cb_xloc.SelectedIndex = 0
            cb_yloc.SelectedIndex = 1
        Catch ex As Exception
        End Try
    End Sub

    Public Sub import_PL()
        Try
            ' The row count is the number of points in all_part; when all_part is Nothing,
            ' GetUpperBound throws and the sub exits without changes.
            prow = all_part.GetUpperBound(1) + 1
        Catch ex As Exception
            Exit Sub
        End Try
        pcol = 2
        ' Row 0 holds headers and rows 1 to prow hold points, e.g. all_part upper bound 2 gives
        ' prow 3 and parray rows 0 to 3.
        ReDim parray(2, prow)
        parray(0, 0) = True
        parray(1, 0) = "X"
        parray(2, 0) = "Y"
        Dim k As Integer

        For k = 1 To prow
            parray(0, k) = True
            ' Row k of parray takes point k-1 of all_part because row 0 is the header.
            parray(1, k) = all_part(0, k - 1)
            parray(2, k) = all_part(1, k - 1)
        Next k

        DGV_excel_PT.ColumnCount = pcol + 1
        popul_dgv_w_header(parray)
        ' Clearing all_part means a repeated call exits at the Try above instead of re-importing
        ' the same points.
        all_part = Nothing
        pheader_exists = True

        'to deal with certain errors in mapwindow...
        Try
            cb_xloc.Items.Clear()
            cb_yloc.Items.Clear()

            ' Fixed at two columns because import_PL always builds exactly X and Y.
            For i = 1 To 2

                cb_xloc.Items.Add(colnames(i) & " (" & parray(i, 0) & ")")
                cb_yloc.Items.Add(colnames(i) & " (" & parray(i, 0) & ")")

            Next i
            cb_xloc.SelectedIndex = 0
            cb_yloc.SelectedIndex = 1
        Catch ex As Exception
        End Try
    End Sub

End Class
