' Stand-in for MapWinGIS: Grid, a raster kept in memory and read from / written to
' ESRI ASCII (.asc), Surfer ASCII (.grd, DSAA) and GeoTIFF (.tif, uncompressed) files.
Imports System.Globalization
Imports System.Text

<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("MapWinGeoProc")>

Namespace MapWinGIS

    Public Interface IGrid
        ReadOnly Property Filename As String
    End Interface

    ' XllCenter / YllCenter: centre of the lower-left cell.
    Public Class GridHeader
        Public Property NumberCols As Integer
        Public Property NumberRows As Integer
        Public Property XllCenter As Double
        Public Property YllCenter As Double
        Public Property dX As Double = 1
        Public Property dY As Double = 1
        Public Property NodataValue As Double = -9999

        Friend Function Copy() As GridHeader
            Return DirectCast(MemberwiseClone(), GridHeader)
        End Function
    End Class

    Public Class Grid
        Implements IGrid

        Private Const SurferBlank As Double = 1.70141E+38
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Private m_filename As String = ""
        Private m_header As New GridHeader
        ' m_data(row, col), row 0 is the northern row
        Friend m_data(-1, -1) As Double

        Public ReadOnly Property Filename As String Implements IGrid.Filename
            Get
                Return m_filename
            End Get
        End Property

        Public ReadOnly Property Header As GridHeader
            Get
                Return m_header
            End Get
        End Property

        Friend Sub Init(ByVal hdr As GridHeader, ByVal fname As String)
            m_header = hdr
            m_filename = fname
            ReDim m_data(hdr.NumberRows - 1, hdr.NumberCols - 1)
            For r = 0 To hdr.NumberRows - 1
                For c = 0 To hdr.NumberCols - 1
                    m_data(r, c) = hdr.NodataValue
                Next
            Next
        End Sub

        Public Property Value(ByVal Column As Integer, ByVal Row As Integer) As Double
            Get
                If Column < 0 OrElse Row < 0 OrElse Column >= m_header.NumberCols OrElse Row >= m_header.NumberRows Then Return m_header.NodataValue
                Return m_data(Row, Column)
            End Get
            Set(ByVal v As Double)
                If Column < 0 OrElse Row < 0 OrElse Column >= m_header.NumberCols OrElse Row >= m_header.NumberRows Then Return
                m_data(Row, Column) = v
            End Set
        End Property

        Public ReadOnly Property Minimum As Double
            Get
                Dim m = Double.MaxValue
                For Each v In m_data
                    If v <> m_header.NodataValue AndAlso v < m Then m = v
                Next
                Return If(m = Double.MaxValue, m_header.NodataValue, m)
            End Get
        End Property

        Public ReadOnly Property Maximum As Double
            Get
                Dim m = Double.MinValue
                For Each v In m_data
                    If v <> m_header.NodataValue AndAlso v > m Then m = v
                Next
                Return If(m = Double.MinValue, m_header.NodataValue, m)
            End Get
        End Property

        ' Row 0 is the northern row.
        Public Sub ProjToCell(ByVal x As Double, ByVal y As Double, ByRef Column As Integer, ByRef Row As Integer)
            Column = CInt(Math.Floor((x - m_header.XllCenter) / m_header.dX + 0.5))
            Row = m_header.NumberRows - 1 - CInt(Math.Floor((y - m_header.YllCenter) / m_header.dY + 0.5))
        End Sub

        ''' <summary>
        ''' This is Friend in this stub, so outside this assembly only MapWinGeoProc can call it;
        ''' MapWinGIS makes CellToProj public.
        ''' </summary>
        Friend Sub CellToProj(ByVal Column As Integer, ByVal Row As Integer, ByRef x As Double, ByRef y As Double)
            x = m_header.XllCenter + Column * m_header.dX
            y = m_header.YllCenter + (m_header.NumberRows - 1 - Row) * m_header.dY
        End Sub

        ''' <summary>
        ''' This stub ignores DataType, InRam, FileType and cBack, picks the format from the first
        ''' four bytes and always loads the whole grid into memory. MapWinGIS honours FileType (or
        ''' the extension), can leave the data on disk when InRam is False, and reports progress
        ''' through cBack.
        ''' </summary>
        Public Function Open(ByVal Filename As String, Optional ByVal DataType As GridDataType = GridDataType.UnknownDataType, Optional ByVal InRam As Boolean = True, Optional ByVal FileType As GridFileType = GridFileType.UseExtension, Optional ByVal cBack As Object = Nothing) As Boolean
            Try
                Dim head(3) As Byte
                Using fs = File.OpenRead(Filename)
                    fs.Read(head, 0, 4)
                End Using
                Dim magic = Encoding.ASCII.GetString(head)
                ' Only little-endian TIFF is recognised; a big-endian TIFF, which MapWinGIS reads
                ' through GDAL, is handed to ReadAscii instead.
                If magic.StartsWith("II*") Then
                    ReadTiff(Filename)
                ElseIf magic = "DSAA" Then
                    ReadSurfer(Filename)
                Else
                    ReadAscii(Filename)
                End If
                m_filename = Filename
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' cBack is ignored here and no progress is reported; MapWinGIS calls it while the save
        ''' runs.
        ''' </summary>
        Public Function Save(Optional ByVal Filename As String = "", Optional ByVal GridFileType As GridFileType = GridFileType.UseExtension, Optional ByVal cBack As Object = Nothing) As Boolean
            If Filename = "" Then Filename = m_filename
            If GridFileType = GridFileType.UseExtension Then
                Select Case Path.GetExtension(Filename).ToLower()
                    Case ".tif", ".tiff" : GridFileType = GridFileType.GeoTiff
                    Case ".grd" : GridFileType = GridFileType.Surfer
                    Case Else : GridFileType = GridFileType.Ascii
                End Select
            End If
            Try
                Select Case GridFileType
                    Case GridFileType.GeoTiff : WriteTiff(Filename)
                    Case GridFileType.Surfer : WriteSurfer(Filename)
                    Case Else : WriteAscii(Filename)
                End Select
                m_filename = Filename
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function Close() As Boolean
            m_filename = ""
            m_header = New GridHeader
            ReDim m_data(-1, -1)
            Return True
        End Function

        ' ---- ESRI ASCII ----

        Private Shared Function Num(ByVal s As String) As Double
            Return Double.Parse(s, NumberStyles.Float, Inv)
        End Function

        Private Sub ReadAscii(ByVal fname As String)
            Dim tok = File.ReadAllText(fname).Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim h As New GridHeader
            Dim xCorner = False, yCorner = False, dySet = False
            Dim i = 0
            While i + 1 < tok.Length AndAlso Char.IsLetter(tok(i)(0))
                Dim v = Num(tok(i + 1))
                Select Case tok(i).ToUpper()
                    Case "NCOLS" : h.NumberCols = CInt(v)
                    Case "NROWS" : h.NumberRows = CInt(v)
                    Case "XLLCENTER" : h.XllCenter = v
                    Case "XLLCORNER" : h.XllCenter = v : xCorner = True
                    Case "YLLCENTER" : h.YllCenter = v
                    Case "YLLCORNER" : h.YllCenter = v : yCorner = True
                    Case "CELLSIZE", "DX" : h.dX = v
                    Case "DY" : h.dY = v : dySet = True
                    Case "NODATA_VALUE" : h.NodataValue = v
                End Select
                i += 2
            End While
            If Not dySet Then h.dY = h.dX
            If xCorner Then h.XllCenter += h.dX / 2
            If yCorner Then h.YllCenter += h.dY / 2
            Init(h, fname)
            For r = 0 To h.NumberRows - 1
                For c = 0 To h.NumberCols - 1
                    m_data(r, c) = Num(tok(i))
                    i += 1
                Next
            Next
        End Sub

        Private Sub WriteAscii(ByVal fname As String)
            Dim h = m_header
            Using w As New StreamWriter(fname, False, Encoding.ASCII)
                w.WriteLine("NCOLS" & vbTab & h.NumberCols)
                w.WriteLine("NROWS" & vbTab & h.NumberRows)
                w.WriteLine("XLLCENTER" & vbTab & h.XllCenter.ToString("R", Inv))
                w.WriteLine("YLLCENTER" & vbTab & h.YllCenter.ToString("R", Inv))
                w.WriteLine("DX" & vbTab & h.dX.ToString("R", Inv))
                w.WriteLine("DY" & vbTab & h.dY.ToString("R", Inv))
                w.WriteLine("NODATA_VALUE" & vbTab & h.NodataValue.ToString("R", Inv))
                Dim sb As New StringBuilder
                For r = 0 To h.NumberRows - 1
                    sb.Clear()
                    For c = 0 To h.NumberCols - 1
                        If c > 0 Then sb.Append(" "c)
                        sb.Append(m_data(r, c).ToString("R", Inv))
                    Next
                    w.WriteLine(sb.ToString())
                Next
            End Using
        End Sub

        ' ---- Surfer ASCII (DSAA): node positions, southern row first ----

        Private Sub ReadSurfer(ByVal fname As String)
            Dim tok = File.ReadAllText(fname).Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim h As New GridHeader
            h.NumberCols = CInt(tok(1)) : h.NumberRows = CInt(tok(2))
            Dim xmin = Num(tok(3)), xmax = Num(tok(4)), ymin = Num(tok(5)), ymax = Num(tok(6))
            h.XllCenter = xmin : h.YllCenter = ymin
            h.dX = If(h.NumberCols > 1, (xmax - xmin) / (h.NumberCols - 1), 1)
            h.dY = If(h.NumberRows > 1, (ymax - ymin) / (h.NumberRows - 1), h.dX)
            h.NodataValue = SurferBlank
            Init(h, fname)
            Dim i = 9
            For r = h.NumberRows - 1 To 0 Step -1
                For c = 0 To h.NumberCols - 1
                    Dim v = Num(tok(i))
                    m_data(r, c) = If(v >= SurferBlank, SurferBlank, v)
                    i += 1
                Next
            Next
        End Sub

        Private Sub WriteSurfer(ByVal fname As String)
            Dim h = m_header
            Dim zmin = Minimum, zmax = Maximum
            Using w As New StreamWriter(fname, False, Encoding.ASCII)
                w.WriteLine("DSAA")
                w.WriteLine(h.NumberCols & " " & h.NumberRows)
                w.WriteLine(h.XllCenter.ToString("R", Inv) & " " & (h.XllCenter + (h.NumberCols - 1) * h.dX).ToString("R", Inv))
                w.WriteLine(h.YllCenter.ToString("R", Inv) & " " & (h.YllCenter + (h.NumberRows - 1) * h.dY).ToString("R", Inv))
                w.WriteLine(zmin.ToString("R", Inv) & " " & zmax.ToString("R", Inv))
                Dim sb As New StringBuilder
                For r = h.NumberRows - 1 To 0 Step -1
                    sb.Clear()
                    For c = 0 To h.NumberCols - 1
                        Dim v = m_data(r, c)
                        If v = h.NodataValue Then v = SurferBlank
                        If c > 0 Then sb.Append(" "c)
                        sb.Append(v.ToString("R", Inv))
                    Next
                    w.WriteLine(sb.ToString())
                Next
            End Using
        End Sub

        ' ---- GeoTIFF: little-endian, one band, uncompressed strips ----

        Private Sub WriteTiff(ByVal fname As String)
            Dim h = m_header
            Dim nd = Encoding.ASCII.GetBytes(h.NodataValue.ToString("R", Inv) & ChrW(0))
            Const nTags As Integer = 14
            Dim ifdSize = 2 + nTags * 12 + 4
            Dim scaleOff = 8 + ifdSize, tieOff = scaleOff + 24, ndOff = tieOff + 48
            Dim dataOff = ndOff + nd.Length + (nd.Length Mod 2)
            Dim nbytes = h.NumberCols * h.NumberRows * 8
            Using w As New BinaryWriter(File.Create(fname))
                w.Write(AscW("I"c) Or (AscW("I"c) << 8) Or (42 << 16))   ' "II" 42
                w.Write(8)
                w.Write(CShort(nTags))
                Dim tag = Sub(t As Integer, typ As Integer, cnt As Integer, v As Integer)
                              w.Write(CUShort(t)) : w.Write(CShort(typ)) : w.Write(cnt)
                              If typ = 3 AndAlso cnt = 1 Then w.Write(CShort(v)) : w.Write(CShort(0)) Else w.Write(v)
                          End Sub
                tag(256, 4, 1, h.NumberCols)
                tag(257, 4, 1, h.NumberRows)
                tag(258, 3, 1, 64)
                tag(259, 3, 1, 1)
                tag(262, 3, 1, 1)
                tag(273, 4, 1, dataOff)
                tag(277, 3, 1, 1)
                tag(278, 4, 1, h.NumberRows)
                tag(279, 4, 1, nbytes)
                tag(284, 3, 1, 1)
                tag(339, 3, 1, 3)
                tag(33550, 12, 3, scaleOff)
                tag(33922, 12, 6, tieOff)
                tag(42113, 2, nd.Length, ndOff)
                w.Write(0)
                w.Write(h.dX) : w.Write(h.dY) : w.Write(0.0#)
                w.Write(0.0#) : w.Write(0.0#) : w.Write(0.0#)
                w.Write(h.XllCenter - h.dX / 2) : w.Write(h.YllCenter - h.dY / 2 + h.NumberRows * h.dY) : w.Write(0.0#)
                w.Write(nd)
                If nd.Length Mod 2 = 1 Then w.Write(CByte(0))
                For r = 0 To h.NumberRows - 1
                    For c = 0 To h.NumberCols - 1
                        w.Write(m_data(r, c))
                    Next
                Next
            End Using
        End Sub

        Private Sub ReadTiff(ByVal fname As String)
            Dim b = File.ReadAllBytes(fname)
            Dim ifd = BitConverter.ToInt32(b, 4)
            Dim n = BitConverter.ToUInt16(b, ifd)
            Dim tags As New Dictionary(Of Integer, Double())
            Dim nodataText As String = Nothing
            For k = 0 To n - 1
                Dim e = ifd + 2 + 12 * k
                Dim t As Integer = BitConverter.ToUInt16(b, e)
                Dim typ As Integer = BitConverter.ToUInt16(b, e + 2)
                Dim cnt = BitConverter.ToInt32(b, e + 4)
                Dim size = Choose(Math.Min(Math.Max(typ, 1), 12), 1, 1, 2, 4, 8, 1, 1, 2, 4, 8, 4, 8)
                Dim off = If(size * cnt <= 4, e + 8, BitConverter.ToInt32(b, e + 8))
                If typ = 2 Then
                    nodataText = Encoding.ASCII.GetString(b, off, cnt).TrimEnd(ChrW(0))
                    Continue For
                End If
                Dim vals(cnt - 1) As Double
                For m = 0 To cnt - 1
                    Select Case typ
                        Case 3 : vals(m) = BitConverter.ToUInt16(b, off + 2 * m)
                        Case 4 : vals(m) = BitConverter.ToUInt32(b, off + 4 * m)
                        Case 12 : vals(m) = BitConverter.ToDouble(b, off + 8 * m)
                        Case Else : vals(m) = b(off + m)
                    End Select
                Next
                tags(t) = vals
            Next
            Dim h As New GridHeader
            h.NumberCols = CInt(tags(256)(0)) : h.NumberRows = CInt(tags(257)(0))
            Dim bits = CInt(tags(258)(0))
            Dim fmt = If(tags.ContainsKey(339), CInt(tags(339)(0)), 1)
            ' A compressed TIFF throws here, so Open returns False; MapWinGIS reads compressed
            ' GeoTIFF through GDAL.
            If tags.ContainsKey(259) AndAlso tags(259)(0) <> 1 Then Throw New IOException("compressed TIFF")
            If tags.ContainsKey(33550) Then h.dX = tags(33550)(0) : h.dY = tags(33550)(1)
            If tags.ContainsKey(33922) Then
                Dim tp = tags(33922)
                h.XllCenter = tp(3) - tp(0) * h.dX + h.dX / 2
                h.YllCenter = tp(4) + tp(1) * h.dY - h.NumberRows * h.dY + h.dY / 2
            End If
            If nodataText IsNot Nothing Then h.NodataValue = Num(nodataText)
            Init(h, fname)
            Dim offs = tags(273)
            Dim rowsPerStrip = If(tags.ContainsKey(278), CInt(Math.Min(tags(278)(0), h.NumberRows)), h.NumberRows)
            Dim bpp = bits \ 8
            For r = 0 To h.NumberRows - 1
                Dim p = CInt(offs(r \ rowsPerStrip)) + (r Mod rowsPerStrip) * h.NumberCols * bpp
                For c = 0 To h.NumberCols - 1
                    Dim q = p + c * bpp
                    Select Case fmt * 100 + bits
                        Case 364 : m_data(r, c) = BitConverter.ToDouble(b, q)
                        Case 332 : m_data(r, c) = BitConverter.ToSingle(b, q)
                        Case 232 : m_data(r, c) = BitConverter.ToInt32(b, q)
                        Case 216 : m_data(r, c) = BitConverter.ToInt16(b, q)
                        Case 132 : m_data(r, c) = BitConverter.ToUInt32(b, q)
                        Case 116 : m_data(r, c) = BitConverter.ToUInt16(b, q)
                        Case Else : m_data(r, c) = b(q)
                    End Select
                Next
            Next
        End Sub

    End Class

End Namespace
