' Stand-in for MapWinGIS: Shapefile, kept in memory and read from / written to
' real ESRI .shp, .shx and .dbf files (point, polyline and polygon).
Imports System.Text
Imports System.Globalization

Namespace MapWinGIS

    Public Class Shapefile
        Private m_filename As String = ""
        Private m_type As ShpfileType = ShpfileType.SHP_NULLSHAPE
        Private m_fields As New List(Of Global.MapWinGIS.Field)
        Private m_shapes As New List(Of Global.MapWinGIS.Shape)
        Private m_values As New List(Of List(Of Object))   ' one row per shape, one entry per field
        Private m_error As Integer
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Private Shared ReadOnly Enc As Encoding = Encoding.GetEncoding("iso-8859-1")

        Public ReadOnly Property Filename As String
            Get
                Return m_filename
            End Get
        End Property

        Public ReadOnly Property ShapefileType As ShpfileType
            Get
                Return m_type
            End Get
        End Property

        Public ReadOnly Property NumShapes As Integer
            Get
                Return m_shapes.Count
            End Get
        End Property

        Public ReadOnly Property NumFields As Integer
            Get
                Return m_fields.Count
            End Get
        End Property

        Public ReadOnly Property LastErrorCode As Integer
            Get
                Dim e = m_error
                m_error = 0
                Return e
            End Get
        End Property

        Public Function ErrorMsg(ByVal ErrorCode As Integer) As String
            Return Errors.Message(ErrorCode)
        End Function

        Public Function get_ErrorMsg(ByVal ErrorCode As Integer) As String
            Return Errors.Message(ErrorCode)
        End Function

        Public Function CreateNew(ByVal ShapefileName As String, ByVal ShapefileType As ShpfileType) As Boolean
            Close()
            m_filename = ShapefileName
            m_type = ShapefileType
            Return True
        End Function

        ''' <summary>
        ''' This does nothing here, so fields, shapes and cell values can be changed without calling
        ''' it first; MapWinGIS refuses those edits until the shapefile is in editing mode.
        ''' </summary>
        Public Function StartEditingShapes(Optional ByVal StartEditTable As Boolean = True, Optional ByVal cBack As Object = Nothing) As Boolean
            Return True
        End Function

        ' With ApplyChanges the shapes and attributes are written to the .shp, .shx and .dbf files.
        Public Function StopEditingShapes(Optional ByVal ApplyChanges As Boolean = True, Optional ByVal StopEditTable As Boolean = True, Optional ByVal cBack As Object = Nothing) As Boolean
            ' When ApplyChanges is False, the in-memory changes stay in place here, whereas
            ' MapWinGIS discards them and goes back to the saved data.
            If Not ApplyChanges Then Return True
            Try
                WriteShp()
                WriteDbf()
                Return True
            Catch ex As Exception
                m_error = tkFILE_ERROR
                Return False
            End Try
        End Function

        Public Function Close() As Boolean
            m_filename = ""
            m_type = ShpfileType.SHP_NULLSHAPE
            m_fields.Clear()
            m_shapes.Clear()
            m_values.Clear()
            Return True
        End Function

        Public Function EditInsertField(ByVal NewField As Global.MapWinGIS.Field, ByRef FieldIndex As Integer, Optional ByVal cBack As Object = Nothing) As Boolean
            If FieldIndex < 0 OrElse FieldIndex > m_fields.Count Then FieldIndex = m_fields.Count
            m_fields.Insert(FieldIndex, NewField)
            For Each row In m_values
                row.Insert(FieldIndex, Nothing)
            Next
            Return True
        End Function

        Public Function EditInsertShape(ByVal Shape As Global.MapWinGIS.Shape, ByRef ShapeIndex As Integer) As Boolean
            If Shape Is Nothing Then
                m_error = tkINCOMPATIBLE_SHAPE
                Return False
            End If
            If ShapeIndex < 0 OrElse ShapeIndex > m_shapes.Count Then ShapeIndex = m_shapes.Count
            m_shapes.Insert(ShapeIndex, Shape)
            Dim row As New List(Of Object)
            For i = 1 To m_fields.Count
                row.Add(Nothing)
            Next
            m_values.Insert(ShapeIndex, row)
            Return True
        End Function

        Public Function EditCellValue(ByVal FieldIndex As Integer, ByVal ShapeIndex As Integer, ByVal newVal As Object) As Boolean
            If FieldIndex < 0 OrElse FieldIndex >= m_fields.Count OrElse ShapeIndex < 0 OrElse ShapeIndex >= m_shapes.Count Then
                m_error = tkINDEX_OUT_OF_BOUNDS
                Return False
            End If
            Try
                m_values(ShapeIndex)(FieldIndex) = ToFieldType(m_fields(FieldIndex).Type, newVal)
                Return True
            Catch ex As Exception
                m_error = tkINCOMPATIBLE_SHAPE
                Return False
            End Try
        End Function

        Private Shared Function ToFieldType(ByVal t As FieldType, ByVal v As Object) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
            If t <> FieldType.STRING_FIELD AndAlso TypeOf v Is String AndAlso CStr(v).Trim() = "" Then Return Nothing
            Select Case t
                Case FieldType.INTEGER_FIELD : Return CInt(v)
                Case FieldType.DOUBLE_FIELD : Return CDbl(v)
                Case Else : Return CStr(v)
            End Select
        End Function

        Public ReadOnly Property CellValue(ByVal FieldIndex As Integer, ByVal ShapeIndex As Integer) As Object
            Get
                If FieldIndex < 0 OrElse FieldIndex >= m_fields.Count OrElse ShapeIndex < 0 OrElse ShapeIndex >= m_shapes.Count Then
                    m_error = tkINDEX_OUT_OF_BOUNDS
                    Return Nothing
                End If
                Return m_values(ShapeIndex)(FieldIndex)
            End Get
        End Property

        Public ReadOnly Property Field(ByVal FieldIndex As Integer) As Global.MapWinGIS.Field
            Get
                If FieldIndex < 0 OrElse FieldIndex >= m_fields.Count Then
                    m_error = tkINDEX_OUT_OF_BOUNDS
                    Return Nothing
                End If
                Return m_fields(FieldIndex)
            End Get
        End Property

        Public ReadOnly Property Shape(ByVal ShapeIndex As Integer) As Global.MapWinGIS.Shape
            Get
                If ShapeIndex < 0 OrElse ShapeIndex >= m_shapes.Count Then
                    m_error = tkINDEX_OUT_OF_BOUNDS
                    Return Nothing
                End If
                Return m_shapes(ShapeIndex)
            End Get
        End Property

        ' The points of a shape as x0, y0, x1, y1, ...
        Public Function QuickPoints(ByVal ShapeIndex As Integer, ByRef NumPoints As Integer) As Double()
            If ShapeIndex < 0 OrElse ShapeIndex >= m_shapes.Count Then
                m_error = tkINDEX_OUT_OF_BOUNDS
                NumPoints = 0
                Return Nothing
            End If
            Dim pts = m_shapes(ShapeIndex).Points
            NumPoints = pts.Count
            Dim a(2 * pts.Count - 1) As Double
            For i = 0 To pts.Count - 1
                a(2 * i) = pts(i).x
                a(2 * i + 1) = pts(i).y
            Next
            Return a
        End Function

        Public Function Open(ByVal ShapefileName As String, Optional ByVal cBack As Object = Nothing) As Boolean
            Close()
            Try
                ReadShp(ShapefileName)
                m_filename = ShapefileName
                Dim dbf = Path.ChangeExtension(ShapefileName, ".dbf")
                If File.Exists(dbf) Then ReadDbf(dbf)
                Return True
            Catch ex As Exception
                Close()
                m_error = tkFILE_ERROR
                Return False
            End Try
        End Function

        ' ---- .shp / .shx ----

        Private Shared Sub WriteBE(ByVal w As BinaryWriter, ByVal v As Integer)
            Dim b = BitConverter.GetBytes(v)
            Array.Reverse(b)
            w.Write(b)
        End Sub

        Private Shared Function ReadBE(ByVal r As BinaryReader) As Integer
            Dim b = r.ReadBytes(4)
            Array.Reverse(b)
            Return BitConverter.ToInt32(b, 0)
        End Function

        ' Content length in bytes of one record, without its 8-byte record header.
        Private Function ContentBytes(ByVal s As Global.MapWinGIS.Shape) As Integer
            If s.Points.Count = 0 Then Return 4
            If m_type = ShpfileType.SHP_POINT Then Return 20
            Return 44 + 4 * PartStarts(s).Count + 16 * s.Points.Count
        End Function

        Private Shared Function PartStarts(ByVal s As Global.MapWinGIS.Shape) As List(Of Integer)
            If s.Parts.Count = 0 Then Return New List(Of Integer) From {0}
            Return s.Parts
        End Function

        Private Sub WriteHeader(ByVal w As BinaryWriter, ByVal lengthWords As Integer)
            WriteBE(w, 9994)
            For i = 1 To 5
                WriteBE(w, 0)
            Next
            WriteBE(w, lengthWords)
            w.Write(1000)
            w.Write(CInt(m_type))
            Dim xmin = Double.MaxValue, ymin = Double.MaxValue, xmax = Double.MinValue, ymax = Double.MinValue
            For Each s In m_shapes
                If s.Points.Count = 0 Then Continue For
                Dim a, b, c, d As Double
                s.Extents(a, b, c, d)
                xmin = Math.Min(xmin, a) : ymin = Math.Min(ymin, b) : xmax = Math.Max(xmax, c) : ymax = Math.Max(ymax, d)
            Next
            If xmin > xmax Then xmin = 0 : ymin = 0 : xmax = 0 : ymax = 0
            w.Write(xmin) : w.Write(ymin) : w.Write(xmax) : w.Write(ymax)
            For i = 1 To 4
                w.Write(0.0#)
            Next
        End Sub

        Private Sub WriteShp()
            Dim shpLen = 50, shxLen = 50 + 4 * m_shapes.Count
            For Each s In m_shapes
                shpLen += 4 + ContentBytes(s) \ 2
            Next
            Using shp As New BinaryWriter(File.Create(Path.ChangeExtension(m_filename, ".shp"))),
                  shx As New BinaryWriter(File.Create(Path.ChangeExtension(m_filename, ".shx")))
                WriteHeader(shp, shpLen)
                WriteHeader(shx, shxLen)
                Dim offset = 50
                For i = 0 To m_shapes.Count - 1
                    Dim s = m_shapes(i)
                    Dim n = ContentBytes(s)
                    WriteBE(shx, offset) : WriteBE(shx, n \ 2)
                    WriteBE(shp, i + 1) : WriteBE(shp, n \ 2)
                    offset += 4 + n \ 2
                    If s.Points.Count = 0 Then
                        shp.Write(0)
                    ElseIf m_type = ShpfileType.SHP_POINT Then
                        shp.Write(CInt(m_type))
                        shp.Write(s.Points(0).x) : shp.Write(s.Points(0).y)
                    Else
                        shp.Write(CInt(m_type))
                        Dim a, b, c, d As Double
                        s.Extents(a, b, c, d)
                        shp.Write(a) : shp.Write(b) : shp.Write(c) : shp.Write(d)
                        Dim parts = PartStarts(s)
                        shp.Write(parts.Count) : shp.Write(s.Points.Count)
                        For Each p In parts
                            shp.Write(p)
                        Next
                        For Each p In s.Points
                            shp.Write(p.x) : shp.Write(p.y)
                        Next
                    End If
                Next
            End Using
        End Sub

        Private Sub ReadShp(ByVal fname As String)
            Using r As New BinaryReader(File.OpenRead(Path.ChangeExtension(fname, ".shp")))
                If ReadBE(r) <> 9994 Then Throw New IOException("not a shapefile")
                r.BaseStream.Position = 24
                Dim fileBytes = CLng(ReadBE(r)) * 2
                r.ReadInt32()
                m_type = BaseType(r.ReadInt32())
                r.BaseStream.Position = 100
                While r.BaseStream.Position + 8 <= fileBytes
                    ReadBE(r)
                    Dim n = ReadBE(r) * 2
                    Dim start = r.BaseStream.Position
                    Dim s As New Global.MapWinGIS.Shape
                    Dim t = BaseType(r.ReadInt32())
                    s.ShapeType = If(t = ShpfileType.SHP_NULLSHAPE, m_type, t)
                    If t = ShpfileType.SHP_POINT Then
                        s.Points.Add(New Global.MapWinGIS.Point With {.x = r.ReadDouble(), .y = r.ReadDouble()})
                    ElseIf t = ShpfileType.SHP_POLYLINE OrElse t = ShpfileType.SHP_POLYGON Then
                        r.BaseStream.Position += 32
                        Dim np = r.ReadInt32(), npts = r.ReadInt32()
                        For i = 1 To np
                            s.Parts.Add(r.ReadInt32())
                        Next
                        For i = 1 To npts
                            s.Points.Add(New Global.MapWinGIS.Point With {.x = r.ReadDouble(), .y = r.ReadDouble()})
                        Next
                    End If
                    m_shapes.Add(s)
                    r.BaseStream.Position = start + n
                End While
            End Using
        End Sub

        ' Z and M variants (11, 13, 15, 21, 23, 25) are read as their plain type.
        Private Shared Function BaseType(ByVal t As Integer) As ShpfileType
            Select Case t
                Case 1, 11, 21 : Return ShpfileType.SHP_POINT
                Case 3, 13, 23 : Return ShpfileType.SHP_POLYLINE
                Case 5, 15, 25 : Return ShpfileType.SHP_POLYGON
                Case 0 : Return ShpfileType.SHP_NULLSHAPE
                Case Else : Throw New IOException("unsupported shape type " & t)
            End Select
        End Function

        ' ---- .dbf ----

        Private Function FormatValue(ByVal f As Global.MapWinGIS.Field, ByVal v As Object) As String
            If v Is Nothing Then Return ""
            Select Case f.Type
                Case FieldType.INTEGER_FIELD : Return CInt(v).ToString(Inv)
                Case FieldType.DOUBLE_FIELD : Return CDbl(v).ToString("F" & Decimals(f), Inv)
                Case Else : Return CStr(v)
            End Select
        End Function

        Private Shared Function Decimals(ByVal f As Global.MapWinGIS.Field) As Integer
            If f.Type <> FieldType.DOUBLE_FIELD Then Return 0
            Return If(f.Precision > 0, Math.Min(f.Precision, 15), 6)
        End Function

        Private Sub WriteDbf()
            ' Each column is as wide as its Width, or wider if a value needs it.
            Dim widths(m_fields.Count - 1) As Integer
            Dim texts(m_shapes.Count - 1, Math.Max(m_fields.Count - 1, 0)) As String
            For j = 0 To m_fields.Count - 1
                Dim f = m_fields(j)
                widths(j) = If(f.Width > 0, f.Width, If(f.Type = FieldType.STRING_FIELD, 1, If(f.Type = FieldType.INTEGER_FIELD, 10, 18)))
                widths(j) = Math.Max(widths(j), Decimals(f) + 2)
                For i = 0 To m_shapes.Count - 1
                    texts(i, j) = FormatValue(f, m_values(i)(j))
                    widths(j) = Math.Max(widths(j), Enc.GetByteCount(texts(i, j)))
                Next
                widths(j) = Math.Min(widths(j), 254)
            Next
            Dim recLen = 1
            For Each wd In widths
                recLen += wd
            Next
            Using w As New BinaryWriter(File.Create(Path.ChangeExtension(m_filename, ".dbf")))
                Dim today = Date.Today
                w.Write(CByte(3)) : w.Write(CByte(today.Year - 1900)) : w.Write(CByte(today.Month)) : w.Write(CByte(today.Day))
                w.Write(m_shapes.Count)
                w.Write(CShort(33 + 32 * m_fields.Count))
                w.Write(CShort(recLen))
                w.Write(New Byte(19) {})
                For j = 0 To m_fields.Count - 1
                    Dim f = m_fields(j)
                    Dim nm(10) As Byte
                    Dim nb = Enc.GetBytes(If(f.Name, ""))
                    Array.Copy(nb, nm, Math.Min(10, nb.Length))
                    w.Write(nm)
                    w.Write(CByte(AscW(If(f.Type = FieldType.STRING_FIELD, "C"c, "N"c))))
                    w.Write(New Byte(3) {})
                    w.Write(CByte(widths(j)))
                    w.Write(CByte(Decimals(f)))
                    w.Write(New Byte(13) {})
                Next
                w.Write(CByte(&HD))
                For i = 0 To m_shapes.Count - 1
                    w.Write(CByte(32))
                    For j = 0 To m_fields.Count - 1
                        Dim t = texts(i, j)
                        If Enc.GetByteCount(t) > widths(j) Then t = t.Substring(0, widths(j))
                        If m_fields(j).Type = FieldType.STRING_FIELD Then t = t.PadRight(widths(j)) Else t = t.PadLeft(widths(j))
                        w.Write(Enc.GetBytes(t))
                    Next
                Next
                w.Write(CByte(&H1A))
            End Using
        End Sub

        Private Sub ReadDbf(ByVal fname As String)
            Using r As New BinaryReader(File.OpenRead(fname))
                r.ReadBytes(4)
                Dim nrec = r.ReadInt32()
                Dim hdrLen = r.ReadInt16()
                Dim recLen = r.ReadInt16()
                r.BaseStream.Position = 32
                Dim widths As New List(Of Integer)
                Dim kinds As New List(Of Char)
                While r.BaseStream.Position < hdrLen - 1
                    Dim d = r.ReadBytes(32)
                    If d(0) = &HD Then Exit While
                    Dim nameLen = Array.IndexOf(d, CByte(0))
                    If nameLen < 0 OrElse nameLen > 11 Then nameLen = 11
                    Dim f As New Global.MapWinGIS.Field
                    f.Name = Enc.GetString(d, 0, nameLen).Trim()
                    Dim kind = ChrW(d(11))
                    f.Width = d(16)
                    f.Precision = d(17)
                    Select Case kind
                        Case "N"c, "F"c
                            f.Type = If(d(17) = 0 AndAlso kind = "N"c, FieldType.INTEGER_FIELD, FieldType.DOUBLE_FIELD)
                        Case Else
                            f.Type = FieldType.STRING_FIELD
                    End Select
                    m_fields.Add(f)
                    widths.Add(d(16))
                    kinds.Add(kind)
                End While
                r.BaseStream.Position = hdrLen
                For i = 0 To nrec - 1
                    Dim rec = r.ReadBytes(recLen)
                    If rec.Length < recLen Then Exit For
                    Dim row As New List(Of Object)
                    Dim pos = 1
                    For j = 0 To m_fields.Count - 1
                        Dim raw = Enc.GetString(rec, pos, widths(j))
                        Dim t = raw.Trim()
                        pos += widths(j)
                        Select Case m_fields(j).Type
                            Case FieldType.INTEGER_FIELD
                                Dim v As Long
                                If Long.TryParse(t, NumberStyles.Any, Inv, v) Then
                                    row.Add(If(v >= Integer.MinValue AndAlso v <= Integer.MaxValue, CObj(CInt(v)), CObj(CDbl(v))))
                                Else
                                    row.Add(Nothing)
                                End If
                            Case FieldType.DOUBLE_FIELD
                                Dim v As Double
                                row.Add(If(Double.TryParse(t, NumberStyles.Float, Inv, v), CObj(v), Nothing))
                            Case Else
                                row.Add(raw.TrimEnd())
                        End Select
                    Next
                    m_values.Add(row)
                Next
            End Using
            ' rows for shapes the table lacks
            While m_values.Count < m_shapes.Count
                Dim row As New List(Of Object)
                For j = 1 To m_fields.Count
                    row.Add(Nothing)
                Next
                m_values.Add(row)
            End While
        End Sub

    End Class

End Namespace
