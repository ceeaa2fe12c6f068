' Builds MapWinGIS shapefiles from data and adds each to the map. One routine makes polygons from
' grouped array columns, another draws circles from an array, and a third makes line segments read
' from a text file. Every routine runs the same steps: resolve the path with filehandle_shp,
' create the file, start editing, insert fields, insert shapes and their cell values, save and
' close, then call AddMap and do_groups with parfile. All three use the form-level sf and Result,
' so their runs must not overlap. A failure jumps to a label that shows the error text of the
' shapefile, shape, point and field, drops the edits and closes the file.
#Region "Imports"

Imports System.Math
Imports System
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.IO
Imports MapWinUtility

#End Region

Partial Public Class frmKT3D
	Inherits System.Windows.Forms.Form

#Region "Import data"

	''' <summary>
	''' Makes one polygon per distinct key, where the key is row tol (3) of the array. Each matching
	''' column b becomes one vertex, with x in row 1 and y in row 2. Rows 3 to 5 of the last
	''' matching column supply PondID, Drift and Strength.
	''' </summary>
	Public Sub import_IRRponddrift_shp(ByVal shapefile As Object, ByVal array As Object)

		Dim id As Integer
		Dim a As Integer
		Dim b As Integer

		Dim field As MapWinGIS.Field = New MapWinGIS.Field
		Dim shp As MapWinGIS.Point = New MapWinGIS.Point
		Dim shape As MapWinGIS.Shape = New MapWinGIS.Shape
		Dim max As Integer
		Dim tmpstr As String
		Dim ip As Integer
		Dim arr(1) As Object
		Dim tol As Integer = 3
		Dim argarray(1) As Integer

		' Create file handle to shapefile
		tmpstr = shapefile
		Dim bMatchCase_Renamed As Boolean = False
		' filehandle_shp may rewrite the path in tmpstr, which is copied back to shapefile. A
		' False result leaves before any file is created.
		Dim H2 As Boolean = filehandle_shp(tmpstr, bMatchCase_Renamed)
		shapefile = tmpstr
		If H2 = False Then Exit Sub

		sf = New MapWinGIS.Shapefile
		Result = sf.CreateNew(shapefile, MapWinGIS.ShpfileType.SHP_POLYGON)

		If Result = False Then GoTo label_error

		Result = sf.StartEditingShapes(True)
		If Result = False Then GoTo label_error

		' Create new column for unique id
		field = New MapWinGIS.Field
		field.Type = MapWinGIS.FieldType.STRING_FIELD
		field.Name = "PondID"
		field.Precision = 8
		Result = sf.EditInsertField(field, 0)
		If Result = False Then GoTo label_error

		field = New MapWinGIS.Field
		field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
		field.Name = "Drift"
		field.Precision = 3
		Result = sf.EditInsertField(field, 1)
		If Result = False Then GoTo label_error

		field = New MapWinGIS.Field
		field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
		field.Name = "Strength"
		field.Precision = 3
		Result = sf.EditInsertField(field, 2)
		If Result = False Then GoTo label_error

		'look for unique location ids
		Call Find_unique(-1, arr, argarray, array, tol, False)
		id = 0
		max = argarray.GetUpperBound(0) + 1
		For a = 0 To max - 1
			shape = New MapWinGIS.Shape
			shape.ShapeType = MapWinGIS.ShpfileType.SHP_POLYGON
			For b = 0 To array.GetUpperBound(1) 'loop through number of rows
				' Columns with matching keys are added in column order. For example, if columns 4,
				' 5 and 9 match arr(a), they become that polygon's first, second and third points.
				If array(tol, b) = arr(a) Then
					shp = New MapWinGIS.Point
					' ip keeps the last matching column for the attribute writes below. If nothing
					' matches, it keeps its previous value, which is 0 for the first polygon.
					ip = b
					shp.x = array(1, b)
					shp.y = array(2, b)
					Result = shape.InsertPoint(shp, id)
					If Result = False Then GoTo label_error
					id = id + 1
				End If
			Next b

			Result = sf.EditInsertShape(shape, a)
			If Result = False Then GoTo label_error

			' Cell columns 0 to 2 are the PondID, Drift and Strength fields inserted above, in
			' that order.
			Result = sf.EditCellValue(0, a, array(3, ip))
			Result = sf.EditCellValue(1, a, array(4, ip))
			Result = sf.EditCellValue(2, a, array(5, ip))
			If Result = False Then GoTo label_error
		Next a

		' The file is saved and closed before AddMap loads it from disk.
		Result = sf.StopEditingShapes(True, True)
		sf.Close()
		Call AddMap(shapefile)
		Call do_groups(shapefile, parfile)
		Exit Sub

label_error:
		' All four objects are created when declared, so none is Nothing here, whichever call
		' failed.
		MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode) & vbCrLf & _
		 "Shape Error: " & shape.ErrorMsg(shape.LastErrorCode) & vbCrLf & _
		 "Point Error: " & shp.ErrorMsg(shp.LastErrorCode) & vbCrLf & _
		 "Field Error: " & field.ErrorMsg(field.LastErrorCode))
		sf.StopEditingShapes(False)
		sf.Close()
		Exit Sub

	End Sub

	''' <summary>
	''' Draws one circle per column t of array, with its radius v taken from row 6. The centre and
	''' all attributes come from Ponddriftdata column t, so Ponddriftdata needs at least as many
	''' columns as array.
	''' </summary>
	Public Sub ponddrift_shp(ByVal p2d_shapefile As Object, ByVal array As Object)

		Dim n As Integer
		Dim field As MapWinGIS.Field = New MapWinGIS.Field
		Dim step_size As Double
		Dim num_step As Integer
		Dim shp As MapWinGIS.Point = New MapWinGIS.Point
		Dim shape As MapWinGIS.Shape = New MapWinGIS.Shape
		Dim theta As Double
		Dim v As Double
		Dim t As Integer
		Dim tmpstr As String

		' Create file handle to shapefile
		tmpstr = p2d_shapefile
		Dim bMatchCase_Renamed As Boolean = False
		Dim H2 As Boolean = filehandle_shp(tmpstr, bMatchCase_Renamed)
		p2d_shapefile = tmpstr
		If H2 = False Then Exit Sub

		sf = New MapWinGIS.Shapefile
		Result = sf.CreateNew(p2d_shapefile, MapWinGIS.ShpfileType.SHP_POLYGON)

		If Result = False Then GoTo label_error

		Result = sf.StartEditingShapes(True)
		If Result = False Then GoTo label_error

		' Create new column for unique id
		field = New MapWinGIS.Field
		field.Type = MapWinGIS.FieldType.STRING_FIELD
		field.Name = "PondID"
		field.Precision = 20
		Result = sf.EditInsertField(field, 0)
		If Result = False Then GoTo label_error

		field = New MapWinGIS.Field
		field.Type = MapWinGIS.FieldType.INTEGER_FIELD
		field.Name = "Drift"
		field.Precision = 4
		Result = sf.EditInsertField(field, 1)
		If Result = False Then GoTo label_error

		field = New MapWinGIS.Field
		field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
		field.Name = "Strength"
		field.Precision = 8
		Result = sf.EditInsertField(field, 2)
		If Result = False Then GoTo label_error

		'radius of drift circle
		field = New MapWinGIS.Field
		field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
		field.Name = "Radius"
		field.Precision = 3
		Result = sf.EditInsertField(field, 3)
		If Result = False Then GoTo label_error

		' 100 steps over 360 degrees give 101 points spaced 3.6 degrees apart. Point n = 100 lands
		' at 360 degrees and repeats point 0, so the ring closes. For example, n = 25 gives 90
		' degrees, which places the point at (cx, cy + v).
		num_step = 100
		For t = 0 To array.GetUpperBound(1)
			shape = New MapWinGIS.Shape
			shape.ShapeType = MapWinGIS.ShpfileType.SHP_POLYGON

			v = array(6, t)

			For n = 0 To num_step 'cycle through angles
				shp = New MapWinGIS.Point
				step_size = (360 / num_step) * n
				theta = (PI / 180) * step_size
				shp.x = ((v * Cos(theta)) - (v * Sin(theta))) + Ponddriftdata(1, t)
				shp.y = ((v * Sin(theta)) + (v * Cos(theta))) + Ponddriftdata(2, t)
				' These two assignments replace the values from the two lines above. Each vertex
				' therefore ends at the centre plus v times (cos θ, sin θ).
				shp.x = (v * Cos(theta)) + Ponddriftdata(1, t)
				shp.y = (v * Sin(theta)) + Ponddriftdata(2, t)
				Result = shape.InsertPoint(shp, n)
				If Result = False Then GoTo label_error
			Next

			Result = sf.EditInsertShape(shape, t)
			If Result = False Then GoTo label_error

			' Fields 0 to 3 take rows 3 to 6 of Ponddriftdata. The stored Radius therefore comes
			' from Ponddriftdata, even though the drawn radius came from row 6 of array.
			Result = sf.EditCellValue(0, t, Ponddriftdata(3, t))
			Result = sf.EditCellValue(1, t, Ponddriftdata(4, t))
			Result = sf.EditCellValue(2, t, Ponddriftdata(5, t))
			Result = sf.EditCellValue(3, t, Ponddriftdata(6, t))
			If Result = False Then GoTo label_error
		Next t

		Result = sf.StopEditingShapes(True, True)
		sf.Close()
		Call AddMap(p2d_shapefile)
		Call do_groups(p2d_shapefile, parfile)

		Exit Sub

label_error:
		MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode) & vbCrLf & _
		 "Shape Error: " & shape.ErrorMsg(shape.LastErrorCode) & vbCrLf & _
		 "Point Error: " & shp.ErrorMsg(shp.LastErrorCode) & vbCrLf & _
		 "Field Error: " & field.ErrorMsg(field.LastErrorCode))
		sf.StopEditingShapes(False)
		sf.Close()
		Exit Sub

	End Sub

	''' <summary>
	''' Reads ls2dfile, whose first value is a signed count, and writes one two-point polyline per
	''' segment with its start and end coordinates and a rate. A failure in filehandle_shp sets er
	''' to 1.
	''' </summary>
	Public Sub plot_ls2ddrift_old()

		Dim x1() As Double
		Dim x2() As Double
		Dim y1() As Double
		Dim y2() As Double
		Dim rate() As Double
		Dim num As Integer
		Dim filenumber As Integer
		Dim i As Integer
		Dim x As Double
		Dim field As MapWinGIS.Field = New MapWinGIS.Field
		Dim n As Integer
		Dim shp As MapWinGIS.Point = New MapWinGIS.Point
		Dim shape As MapWinGIS.Shape = New MapWinGIS.Shape

		num = 0
		filenumber = FreeFile()
		' GetFileNameWithoutExtension also drops the directory, so the output name is a bare file
		' name with .shp added.
		ls2d_shapefile = Path.GetFileNameWithoutExtension(ls2dfile) & ".shp"

		If filehandle_shp(ls2d_shapefile, False) = False Then
			er = 1
			Exit Sub
		End If

		Try
			FileOpen(filenumber, ls2dfile, OpenMode.Input)
			Input(filenumber, num)
			' The arrays are filled from index 1, so index 0 is never used. Sizing by twice
			' Abs(num) leaves room for either layout.
			ReDim x1(Abs(num) * 2)
			ReDim x2(Abs(num) * 2)
			ReDim y1(Abs(num) * 2)
			ReDim y2(Abs(num) * 2)
			ReDim rate(Abs(num))

			'plot 2d ls infiltration
			If num > 0 Then
				For i = 1 To num
					line = LineInput(filenumber)
					' Lines that begin with # are skipped before each data line is parsed.
					While Strings.Left(line, 1) = "#"
						line = LineInput(filenumber)
					End While
					x1(i) = wordparse(line, 0, 0)
					y1(i) = wordparse(line, 0, 0)
					x = wordparse(line, 0, 0)
					rate(i) = wordparse(line, 0, 0)
					line = LineInput(filenumber)
					While Strings.Left(line, 1) = "#"
						line = LineInput(filenumber)
					End While
					x2(i) = wordparse(line, 0, 0)
					y2(i) = wordparse(line, 0, 0)
					x = wordparse(line, 0, 0)
					x = wordparse(line, 0, 0)
				Next i
				FileClose(filenumber)
				GoTo label_end
			ElseIf num < 0 Then
				num = Abs(num)
				For i = 1 To num
					line = LineInput(filenumber)
					While Strings.Left(line, 1) = "#"
						line = LineInput(filenumber)
					End While
					x1(i) = wordparse(line, 0, 0)
					y1(i) = wordparse(line, 0, 0)
					x = wordparse(line, 0, 0)
					rate(i) = wordparse(line, 0, 0)
					If i > 1 Then
						x2(i - 1) = x1(i)
						y2(i - 1) = y1(i)
					End If
				Next i
				' num becomes the segment count that the writing loop uses. With num = 0, neither
				' branch runs and the shapefile gets no shapes.
				num = num - 1
				FileClose(filenumber)
			End If

		Catch e As Exception
			' A read error closes the file and shows the message, and no shapefile is created.
			FileClose(filenumber)
			MsgBox(e.Message)
			Exit Sub
		End Try


label_end:
		sf = New MapWinGIS.Shapefile
		Result = sf.CreateNew(ls2d_shapefile, MapWinGIS.ShpfileType.SHP_POLYLINE)
		If Result = False Then GoTo label_error

		Result = sf.StartEditingShapes(True)
		If Result = False Then GoTo label_error

		field = New MapWinGIS.Field
		field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
		field.Name = "XStart"
		field.Precision = 8
		Result = sf.EditInsertField(field, 0)
		If Result = False Then GoTo label_error

		field = New MapWinGIS.Field
		field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
		field.Name = "XEnd"
		field.Precision = 8
		Result = sf.EditInsertField(field, 1)
		If Result = False Then GoTo label_error

		field = New MapWinGIS.Field
		field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
		field.Name = "YStart"
		field.Precision = 8
		Result = sf.EditInsertField(field, 2)
		If Result = False Then GoTo label_error

		field = New MapWinGIS.Field
		field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
		field.Name = "YEnd"
		field.Precision = 8
		Result = sf.EditInsertField(field, 3)
		If Result = False Then GoTo label_error

		field = New MapWinGIS.Field
		field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
		field.Name = "Rate"
		field.Precision = 8
		Result = sf.EditInsertField(field, 4)
		If Result = False Then GoTo label_error

		For n = 0 To num - 1
			shape = New MapWinGIS.Shape
			shape.ShapeType = MapWinGIS.ShpfileType.SHP_POLYLINE
			shp = New MapWinGIS.Point
			' The arrays start at 1, so shape n reads element n + 1.
			shp.x = x1(n + 1)
			shp.y = y1(n + 1)
			Result = shape.InsertPoint(shp, 0)
			If Result = False Then GoTo label_error
			shp = New MapWinGIS.Point
			shp.x = x2(n + 1)
			shp.y = y2(n + 1)
			Result = shape.InsertPoint(shp, 1)
			If Result = False Then GoTo label_error
			Result = sf.EditInsertShape(shape, n)
			If Result = False Then GoTo label_error
			' The cell order XStart, XEnd, YStart, YEnd follows the field indexes 0 to 3, not the
			' pairing of the points.
			Result = sf.EditCellValue(0, n, x1(n + 1))
			If Result = False Then GoTo label_error
			Result = sf.EditCellValue(1, n, x2(n + 1))
			If Result = False Then GoTo label_error
			Result = sf.EditCellValue(2, n, y1(n + 1))
			If Result = False Then GoTo label_error
			Result = sf.EditCellValue(3, n, y2(n + 1))
			If Result = False Then GoTo label_error
			Result = sf.EditCellValue(4, n, rate(n + 1))
			If Result = False Then GoTo label_error
		Next

		Result = sf.StopEditingShapes(True, True)
		sf.Close()
		Call AddMap(ls2d_shapefile)
		Call do_groups(ls2d_shapefile, parfile)

		Exit Sub

label_error:
		MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode) & vbCrLf & _
		 "Shape Error: " & shape.ErrorMsg(shape.LastErrorCode) & vbCrLf & _
		 "Point Error: " & shp.ErrorMsg(shp.LastErrorCode) & vbCrLf & _
		 "Field Error: " & field.ErrorMsg(field.LastErrorCode))
		sf.StopEditingShapes(False)
		sf.Close()
		Exit Sub

	End Sub


#End Region

End Class
