Imports System.IO
Imports System.Globalization

' The kriging engine that frmKT3D runs on a thread (run_kt3d1, run_runkt3d1_st), and the data
' checks the form calls before it. Kriging reads the parameter file written by write_parf, the
' GEO-EAS data file, the drift files (q2dfile, ls2dfile, p2dfile, IRRpfile), the clip mask and the
' external drift file, and fills catin (koption 0) or writes outfl (koption 1, 2 and 3).
' Status goes back through test (3 done, 2 error with msg, 1 cancelled by the user) and estperc.
Public Module mKriging

    ''' <summary>The "post-defined variance" check box (chkVar): 1 makes the grid hold the kriging variance.</summary>
    Public postdefined_variance As Long

    ''' <summary>
    ''' Small floor used in several places: the minimum range and anisotropy ratio, the minimum well
    ''' radius, and the squared lag below which cova treats two points as coincident.
    ''' </summary>
    Private Const EPSLON As Double = 0.000001
    ''' <summary>
    ''' The power model (it = 4) subtracts from this constant so its covariance stays positive, and
    ''' each power structure adds it to cmax.
    ''' </summary>
    Private Const PMX As Double = 999.0
    ''' <summary>
    ''' Written to outfl in place of the estimate, variance and error of a point that could not be
    ''' estimated.
    ''' </summary>
    Private Const UNEST As Double = -999.0

    ''' <summary>
    ''' Irregular pond read from IRRpfile: its vertex coordinates, the factor s its drift function
    ''' is multiplied by, and its one-based drift term dt.
    ''' </summary>
    Private Class Poly
        Public xs(), ys() As Double
        Public s As Double
        Public dt As Integer
    End Class

    ''' <summary>
    ''' Everything one run needs: the parameters from read_kpar, the data, the drift setup and the
    ''' block discretisation. Kriging makes a new instance for each run.
    ''' </summary>
    Private Class KPar
        Public datafl, jackfl, outfl, extfl As String
        Public ixl, iyl, izl, ivrl, iext As Integer
        Public tmin, tmax As Double
        Public koption As Integer
        Public ixlj, iylj, izlj, ivrlj, iextvj As Integer
        Public nx, ny, nz As Integer
        Public xmn, ymn, zmn, xsiz, ysiz, zsiz As Double
        Public nxdis, nydis, nzdis As Integer
        Public ndmin, ndmax, noct As Integer
        Public radius, radius1, radius2, sang1, sang2, sang3 As Double
        Public ktype As Integer
        Public skmean As Double
        ''' <summary>
        ''' Indices 1 to 9 switch the monomial drift terms on or off. Indices 10 to 13 are the
        ''' numbers of well, line sink, circular pond and irregular pond functions. Index 0 is
        ''' unused.
        ''' </summary>
        Public idrif(13) As Integer
        Public itrend As Integer
        Public iextve As Integer
        Public nst As Integer
        Public c0 As Double
        ''' <summary>
        ''' These arrays are per structure: model type, contribution (sill part) and range. For the
        ''' power model, aa is the exponent.
        ''' </summary>
        Public it(), cc(), aa() As Double
        Public rot(,,) As Double   ' rot(is, 3, 3); is = nst is the search ellipse
        ''' <summary>
        ''' Covariance at zero lag: c0 plus cc of each structure, or PMX in place of cc for a power
        ''' structure.
        ''' </summary>
        Public cmax As Double
        Public clip As Boolean
        Public clipfl As String
        ' data
        Public nd As Integer
        Public xd(), yd(), zd(), vr(), ve() As Double
        ''' <summary>
        ''' True when the value lies in the trimming interval [tmin, tmax).
        ''' </summary>
        Public use() As Boolean
        ' drift
        Public ncand As Integer
        Public active() As Boolean
        ''' <summary>
        ''' Per candidate column: active says whether the column enters the system, and scale is the
        ''' factor that makes its largest value at the used data equal 1.
        ''' </summary>
        Public scale() As Double
        Public ndr As Integer          ' number of active drift columns
        Public fd(,) As Double         ' fd(i, m) active drift m at datum i (scaled)
        Public wells As New List(Of Double())    ' x, y, q, rw, dt
        Public segs As New List(Of Double())     ' x1, y1, x2, y2, s, dt
        Public ponds As New List(Of Double())    ' x, y, s, R, dt
        Public polys As New List(Of Poly)
        ' block discretisation
        Public ndb As Integer
        Public xdb(), ydb(), zdb() As Double
        ''' <summary>
        ''' Mean covariance between the discretisation points of a block, with the nugget left out
        ''' of the same-point pairs. It is the first term of the estimation variance.
        ''' </summary>
        Public cbb As Double
    End Class

    ''' <summary>
    ''' Module-level state shared by every routine below, so only one run can use it at a time.
    ''' </summary>
    Private p As KPar

    ''' <summary>
    ''' Thread entry: runs the kriging described by parfile and reports through test/msg/estperc.
    ''' </summary>
    Public Sub Kriging()
        ' 0 tells the form the run is in progress. The end states are set below, or by the user
        ' (1).
        test = 0
        Try
            ' The order matters. read_kdata needs the column numbers, nz and ktype. read_kdrift
            ' needs idrif. setup_kdrift needs both data and drift features. setup_kblock needs the
            ' variogram for cova.
            p = New KPar
            read_kpar(parfile)
            read_kdata()
            read_kdrift()
            setup_kdrift()
            setup_kblock()
            Select Case p.koption
                Case 0
                    ' The estimators return False only on a singular case or when the user set
                    ' test to 1. In both cases test is left as it is, not set to 3.
                    If Not krige_grid() Then Return
                Case 1, 3
                    If Not krige_cross() Then Return
                Case 2
                    If Not krige_jack() Then Return
            End Select
            test = 3
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any other failure (missing file, bad number, index out of range) becomes msg with
            ' state 2.
            msg = "Kriging error: " & ex.Message
            test = 2
        End Try
    End Sub

#Region "input"

    ' A number as write_parf or the data writers put it: current-culture text, so a comma can
    ' only be the decimal separator.
    Friend Function knum(ByVal s As String) As Double
        ' Example: "12,5" and "12.5" both give 12.5. Text that is not a number throws, which
        ' Kriging turns into an error message.
        Return Double.Parse(s.Trim.Replace(","c, "."c), NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

    Friend Function ktok(ByVal s As String) As String()
        ' Runs of spaces or tabs count as one separator because empty entries are dropped.
        Return s.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ' Non-empty lines of a text file, as tokens.
    Friend Function klines(ByVal file As String) As List(Of String())
        ' Blank lines are skipped, so the line indices that callers compute count non-empty lines
        ' only.
        Dim l As New List(Of String())
        For Each s As String In IO.File.ReadAllLines(file)
            Dim t() As String = ktok(s)
            If t.Length > 0 Then l.Add(t)
        Next
        Return l
    End Function

    ' Well file: a count line, then "X Y Q Radius DriftTerm R|N Name" per well; the wells' tokens.
    Friend Function read_wellfile(ByVal file As String) As List(Of String())
        Dim l As List(Of String()) = klines(file)
        If l.Count = 0 Then Return l
        ' The count in the first token is capped at the lines present. A count of 5 with 3 well
        ' lines returns those 3.
        Return l.GetRange(1, Math.Min(CInt(knum(l(0)(0))), l.Count - 1))
    End Function

    ' Line-sink file: a line count, then per line "n DriftTerm" and its n vertex lines
    ' "X Y Head LineID"; the segments between neighbouring vertices as x1, y1, x2, y2, s, dt with
    ' s the mean head of their ends.
    Friend Function read_sinkfile(ByVal file As String) As List(Of Double())
        Dim l As List(Of String()) = klines(file)
        Dim segs As New List(Of Double())
        ' r is the index of the header line of the current line sink.
        Dim r As Integer = 1
        For k As Integer = 1 To CInt(knum(l(0)(0)))
            Dim n As Integer = CInt(knum(l(r)(0)))
            Dim dt As Double = knum(l(r)(1))
            For j As Integer = r + 1 To r + n - 1
                Dim a() As String = l(j), b() As String = l(j + 1)
                segs.Add(New Double() {knum(a(0)), knum(a(1)), knum(b(0)), knum(b(1)), (knum(a(2)) + knum(b(2))) / 2, dt})
            Next
            ' Skips the header and the n vertex lines to reach the next line sink.
            r += n + 1
        Next
        Return segs
    End Function

    Private Sub read_kpar(ByVal file As String)
        Dim all() As String = IO.File.ReadAllLines(file)
        Dim i0 As Integer = -1
        For i As Integer = 0 To all.Length - 1
            ' i0 is the first line after the marker. The parameters are then read strictly in
            ' order from there.
            If all(i).TrimStart.StartsWith("START OF PARAMETERS", StringComparison.OrdinalIgnoreCase) Then i0 = i + 1 : Exit For
        Next
        If i0 < 0 Then Throw New Exception("no START OF PARAMETERS in " & file)
        Dim ln As Integer = i0
        ' Each call returns the next line and moves ln on. The statements below must therefore
        ' follow the exact line order of the parameter file.
        Dim nextline As Func(Of String) = Function()
                                              ln += 1
                                              Return all(ln - 1).Trim
                                          End Function
        Dim nums As Func(Of Double()) = Function()
                                            Dim t() As String = ktok(nextline())
                                            Dim v(t.Length - 1) As Double
                                            For k As Integer = 0 To t.Length - 1
                                                ' A token that does not parse leaves 0 in its slot
                                                ' instead of throwing.
                                                Double.TryParse(t(k).Replace(","c, "."c), NumberStyles.Float, CultureInfo.InvariantCulture, v(k))
                                            Next
                                            Return v
                                        End Function
        Dim d() As Double
        p.datafl = nextline()
        ' The Integer fields take the Double by implicit conversion, which rounds to the nearest
        ' whole number, with halves going to even.
        d = nums() : p.ixl = d(0) : p.iyl = d(1) : p.izl = d(2) : p.ivrl = d(3) : p.iext = d(4)
        d = nums() : p.tmin = d(0) : p.tmax = d(1)
        d = nums() : p.koption = d(0)
        p.jackfl = nextline()
        d = nums() : p.ixlj = d(0) : p.iylj = d(1) : p.izlj = d(2) : p.ivrlj = d(3) : p.iextvj = d(4)
        ' These two lines are read only to keep the position; their values are not used.
        nextline() ' idbg
        nextline() ' dbgfl
        p.outfl = nextline()
        d = nums() : p.nx = d(0) : p.xmn = d(1) : p.xsiz = d(2)
        d = nums() : p.ny = d(0) : p.ymn = d(1) : p.ysiz = d(2)
        d = nums() : p.nz = d(0) : p.zmn = d(1) : p.zsiz = d(2)
        ' At least one discretisation point per axis, so ndb is never 0.
        d = nums() : p.nxdis = Math.Max(1, CInt(d(0))) : p.nydis = Math.Max(1, CInt(d(1))) : p.nzdis = Math.Max(1, CInt(d(2)))
        d = nums() : p.ndmin = d(0) : p.ndmax = d(1)
        d = nums() : p.noct = d(0)
        d = nums() : p.radius = d(0) : p.radius1 = d(1) : p.radius2 = d(2)
        d = nums() : p.sang1 = d(0) : p.sang2 = d(1) : p.sang3 = d(2)
        d = nums() : p.ktype = d(0) : p.skmean = d(1)
        ' Up to 13 drift flags. Flags missing from the line stay 0.
        d = nums()
        For k As Integer = 1 To 13
            If k - 1 < d.Length Then p.idrif(k) = d(k - 1)
        Next
        d = nums() : p.itrend = d(0)
        p.extfl = nextline()
        d = nums() : p.iextve = d(0)
        d = nums() : p.nst = d(0) : p.c0 = d(1)
        ReDim p.it(p.nst - 1), p.cc(p.nst - 1), p.aa(p.nst - 1)
        ' rot has nst + 1 entries: one per structure plus the search ellipse at index nst.
        ReDim p.rot(p.nst, 2, 2)
        p.cmax = p.c0
        For k As Integer = 0 To p.nst - 1
            ' Each structure takes two lines: type, contribution and three angles, then the major
            ' range and the two minor ranges. The minor ranges become ratios of aa.
            d = nums()
            p.it(k) = d(0) : p.cc(k) = d(1)
            Dim a1 As Double = d(2), a2 As Double = d(3), a3 As Double = d(4)
            d = nums()
            p.aa(k) = d(0)
            ' A zero or negative range is floored to EPSLON, which avoids division by zero in the
            ' ratios and in cova.
            If p.aa(k) <= 0 Then p.aa(k) = EPSLON
            setrot(a1, a2, a3, d(1) / p.aa(k), d(2) / p.aa(k), k)
            If p.it(k) = 4 Then p.cmax += PMX Else p.cmax += p.cc(k)
        Next
        ' The search ellipse uses the same rotation with ratios radius1/radius and radius2/radius,
        ' so sqdist with index nst measures distance in major-axis units.
        setrot(p.sang1, p.sang2, p.sang3, p.radius1 / p.radius, p.radius2 / p.radius, p.nst)
        ' last line: " 1 clipgrid.txt" or " 0 "
        p.clip = False
        ' ln now points just past the last line read. An optional clip line may follow it.
        If ln < all.Length Then
            Dim t() As String = ktok(all(ln))
            ' Clipping is on only when the first token is exactly "1" and a file name follows.
            If t.Length > 1 AndAlso t(0) = "1" Then p.clip = True : p.clipfl = t(1)
        End If
        ' a 2-D grid has no z: data and nodes both sit at z = 0
        If p.nz < 1 Then p.nz = 1
        ' In 2-D, zmn = 0 matches the zero z that read_kdata leaves in zd.
        If p.nz = 1 Then p.zmn = 0
    End Sub

    ' GSLIB-style anisotropy rotation for structure (or search ellipse) ind.
    Private Sub setrot(ByVal ang1 As Double, ByVal ang2 As Double, ByVal ang3 As Double, ByVal anis1 As Double, ByVal anis2 As Double, ByVal ind As Integer)
        Const DEG2RAD As Double = Math.PI / 180.0
        Dim alpha, beta, theta As Double
        ' Converts an azimuth measured clockwise from north into an angle measured
        ' counter-clockwise from east. Example: ang1 = 0 gives 90°, and ang1 = 300 gives 450 − 300
        ' = 150°.
        If ang1 >= 0 And ang1 < 270 Then alpha = (90.0 - ang1) * DEG2RAD Else alpha = (450.0 - ang1) * DEG2RAD
        beta = -ang2 * DEG2RAD
        theta = ang3 * DEG2RAD
        Dim sina = Math.Sin(alpha), sinb = Math.Sin(beta), sint = Math.Sin(theta)
        Dim cosa = Math.Cos(alpha), cosb = Math.Cos(beta), cost = Math.Cos(theta)
        ' Ratios are floored at EPSLON so the factors stay finite. A ratio of 0.5 gives afac 2,
        ' which doubles distances along that minor axis.
        Dim afac1 As Double = 1.0 / Math.Max(anis1, EPSLON)
        Dim afac2 As Double = 1.0 / Math.Max(anis2, EPSLON)
        ' Row 0 projects the lag onto the major axis unscaled. Rows 1 and 2 project onto the minor
        ' axes and stretch by afac1 and afac2.
        p.rot(ind, 0, 0) = cosb * cosa
        p.rot(ind, 0, 1) = cosb * sina
        p.rot(ind, 0, 2) = -sinb
        p.rot(ind, 1, 0) = afac1 * (-cost * sina + sint * sinb * cosa)
        p.rot(ind, 1, 1) = afac1 * (cost * cosa + sint * sinb * sina)
        p.rot(ind, 1, 2) = afac1 * (sint * cosb)
        p.rot(ind, 2, 0) = afac2 * (sint * sina + cost * sinb * cosa)
        p.rot(ind, 2, 1) = afac2 * (-sint * cosa + cost * sinb * sina)
        p.rot(ind, 2, 2) = afac2 * (cost * cosb)
    End Sub

    ' GEO-EAS file: title, number of variables, one name line each, then the rows.
    Private Function read_geoeas(ByVal file As String) As List(Of String())
        Dim all() As String = IO.File.ReadAllLines(file)
        Dim nv As Integer = CInt(knum(ktok(all(1))(0)))
        Dim rows As New List(Of String())
        For i As Integer = 2 + nv To all.Length - 1
            Dim t() As String = ktok(all(i))
            If t.Length > 0 Then rows.Add(t)
        Next
        Return rows
    End Function

    Private Function kcol(ByVal t() As String, ByVal col As Integer, ByVal row As Integer, ByVal file As String) As Double
        ' A column number of 0 or less means the variable is not used, and it reads as 0.
        If col <= 0 Then Return 0.0
        ' Column numbers are one-based; a row too short for the column is an error naming the row
        ' and file.
        If col > t.Length Then Throw New Exception("row " & row & " of " & file & " has no column " & col)
        Dim v As Double
        If Not Double.TryParse(t(col - 1).Replace(","c, "."c), NumberStyles.Float, CultureInfo.InvariantCulture, v) Then
            Throw New Exception("row " & row & " of " & file & ": '" & t(col - 1) & "' in column " & col & " is not a number")
        End If
        Return v
    End Function

    Private Sub read_kdata()
        Dim rows As List(Of String()) = read_geoeas(p.datafl)
        p.nd = rows.Count
        ReDim p.xd(p.nd - 1), p.yd(p.nd - 1), p.zd(p.nd - 1), p.vr(p.nd - 1), p.ve(p.nd - 1), p.use(p.nd - 1)
        ' The external drift or local mean column is needed only for ktype 2 and above.
        Dim needext As Boolean = (p.ktype >= 2)
        For i As Integer = 0 To p.nd - 1
            p.xd(i) = kcol(rows(i), p.ixl, i + 1, p.datafl)
            p.yd(i) = kcol(rows(i), p.iyl, i + 1, p.datafl)
            ' z is read only in 3-D. Otherwise it stays 0, matching zmn = 0.
            If p.nz > 1 Then p.zd(i) = kcol(rows(i), p.izl, i + 1, p.datafl)
            p.vr(i) = kcol(rows(i), p.ivrl, i + 1, p.datafl)
            If needext Then p.ve(i) = kcol(rows(i), p.iext, i + 1, p.datafl)
            ' Trimmed rows stay in the arrays so indices keep matching file rows. They never enter
            ' the search or the drift scaling.
            p.use(i) = (p.vr(i) >= p.tmin And p.vr(i) < p.tmax)
        Next
    End Sub

    ' The drift files are read only when their flag is on; the flag is the number of drift
    ' functions, and a feature adds to the function of its own "Drift Term".
    Private Sub read_kdrift()
        ' Simple kriging (0) and local-mean kriging (2) use no drift. The feature lists stay empty
        ' and add nothing in drift_raw.
        If p.ktype = 0 Or p.ktype = 2 Then Return
        Dim l As List(Of String())
        Dim k As Integer
        If p.idrif(10) > 0 Then
            For Each t() As String In read_wellfile(q2dfile)
                ' Stored as x, y, q, radius and drift term. The R|N flag and the name are not
                ' kept.
                p.wells.Add(New Double() {knum(t(0)), knum(t(1)), knum(t(2)), knum(t(3)), knum(t(4))})
            Next
        End If
        If p.idrif(11) > 0 Then p.segs = read_sinkfile(ls2dfile)
        If p.idrif(12) > 0 Then
            l = klines(p2dfile)
            For k = 1 To CInt(knum(l(0)(0)))
                Dim t() As String = l(k)
                ' Stored as x, y, s, radius and drift term. These are taken from the first,
                ' second, fifth, sixth and fourth tokens of the pond line.
                p.ponds.Add(New Double() {knum(t(0)), knum(t(1)), knum(t(4)), knum(t(5)), knum(t(3))})
            Next
        End If
        If p.idrif(13) > 0 Then
            l = klines(IRRpfile)
            Dim r As Integer = 1
            ' Each polygon has a header "n s dt", followed by its n vertex lines.
            For k = 1 To CInt(knum(l(0)(0)))
                Dim pl As New Poly
                Dim n As Integer = CInt(knum(l(r)(0)))
                pl.s = knum(l(r)(1))
                pl.dt = CInt(knum(l(r)(2)))
                ReDim pl.xs(n - 1), pl.ys(n - 1)
                For j As Integer = 0 To n - 1
                    pl.xs(j) = knum(l(r + 1 + j)(0))
                    pl.ys(j) = knum(l(r + 1 + j)(1))
                Next
                p.polys.Add(pl)
                r += n + 1
            Next
        End If
    End Sub

    ' External drift or local mean at the grid nodes: a GEO-EAS file (column iextve, x fastest,
    ' then y, then z) or an ESRI ASCII grid.
    Private Function read_kext() As Double()
        Dim n As Integer = p.nx * p.ny * p.nz
        Dim v(n - 1) As Double
        Dim first() As String = ktok(IO.File.ReadAllLines(p.extfl)(0))
        ' An ESRI ASCII grid is recognised by a first token of NCOLS in any case; anything else is
        ' read as GEO-EAS.
        If first.Length > 0 AndAlso first(0).ToUpper = "NCOLS" Then
            Dim nc, nr As Integer
            Dim x0, y0, dx, dy, nodata As Double
            Dim a(,) As Double = pt_read_asc(p.extfl, nc, nr, x0, y0, dx, dy, nodata)
            For iy As Integer = 0 To p.ny - 1
                For ix As Integer = 0 To p.nx - 1
                    ' Grid values are copied into the x-fastest node order that krige_grid indexes
                    ' with ix + iy * nx.
                    v(ix + iy * p.nx) = a(ix, iy)
                Next
            Next
        Else
            Dim rows As List(Of String()) = read_geoeas(p.extfl)
            For i As Integer = 0 To n - 1
                ' Row i of the file is node i in the order ix + iy·nx + iz·nx·ny. The column is at
                ' least 1.
                v(i) = kcol(rows(i), Math.Max(1, p.iextve), i + 1, p.extfl)
            Next
        End If
        Return v
    End Function

#End Region

#Region "drift and covariance"

    ' Raw drift columns: constant, external drift, the 9 monomials, then the well, line sink,
    ' circular pond and irregular pond functions (one per Drift Term index).
    Private Function drift_raw(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal e As Double) As Double()
        ' Column layout: 0 is the constant, 1 is the external drift, 2 to 10 are x, y, z, x², y²,
        ' z², xy, xz, yz, and the feature functions start at 11.
        Dim f(p.ncand - 1) As Double
        f(0) = 1.0
        f(1) = e
        f(2) = x : f(3) = y : f(4) = z
        f(5) = x * x : f(6) = y * y : f(7) = z * z
        f(8) = x * y : f(9) = x * z : f(10) = y * z
        Dim o As Integer = 11
        For Each w As Double() In p.wells
            ' A feature whose drift term is outside 1 to its count adds nothing.
            If w(4) >= 1 And w(4) <= p.idrif(10) Then
                Dim r As Double = Math.Sqrt((x - w(0)) ^ 2 + (y - w(1)) ^ 2)
                ' The distance is clamped to the well radius so the log stays finite near the
                ' well. Example: with rw 0.1 and r 0.02, r = 0.1 is used.
                If r < Math.Max(w(3), EPSLON) Then r = Math.Max(w(3), EPSLON)
                ' Adds q·ln(r)/(2π) to the column of the well's drift term. Wells that share a
                ' term add up in one column.
                f(o + CInt(w(4)) - 1) += w(2) * Math.Log(r) / (2 * Math.PI)
            End If
        Next
        ' Moves the offset past the well columns, so the line sink columns follow them.
        o += Math.Max(p.idrif(10), 0)
        For Each s As Double() In p.segs
            If s(5) >= 1 And s(5) <= p.idrif(11) Then
                f(o + CInt(s(5)) - 1) += s(4) * lnseg(x, y, s(0), s(1), s(2), s(3)) / (2 * Math.PI)
            End If
        Next
        o += Math.Max(p.idrif(11), 0)
        For Each c As Double() In p.ponds
            If c(4) >= 1 And c(4) <= p.idrif(12) Then
                Dim r As Double = Math.Sqrt((x - c(0)) ^ 2 + (y - c(1)) ^ 2)
                Dim R0 As Double = c(3)
                Dim v As Double
                ' Outside the pond the function is R0²/2 · ln r. The inside branch equals
                ' R0²·ln(R0)/2 at r = R0, so the function is continuous at the rim.
                If r >= R0 Then
                    v = R0 * R0 / 2 * Math.Log(Math.Max(r, EPSLON))
                Else
                    v = (R0 * R0 * Math.Log(R0) - (R0 * R0 - r * r) / 2) / 2
                End If
                ' Scaled by the pond's s value.
                f(o + CInt(c(4)) - 1) += c(2) * v
            End If
        Next
        o += Math.Max(p.idrif(12), 0)
        For Each pl As Poly In p.polys
            If pl.dt >= 1 And pl.dt <= p.idrif(13) Then
                f(o + pl.dt - 1) += pl.s * lnpoly(x, y, pl) / (2 * Math.PI)
            End If
        Next
        Return f
    End Function

    ' Antiderivative of ln(sqrt(t^2 + v^2)) dt.
    Private Function glog(ByVal t As Double, ByVal v As Double) As Double
        Dim r2 As Double = t * t + v * v
        ' At the origin the antiderivative is taken as 0, which is its limit there.
        If r2 = 0 Then Return 0.0
        Dim g As Double = t * 0.5 * Math.Log(r2) - t
        ' The atan term is dropped when v = 0, where t/v is undefined and the term's limit is 0.
        If v <> 0 Then g += v * Math.Atan(t / v)
        Return g
    End Function

    ' Integral of ln r along the segment (x1,y1)-(x2,y2), r the distance to (x,y).
    Private Function lnseg(ByVal x As Double, ByVal y As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Dim L As Double = Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
        ' A zero-length segment contributes nothing.
        If L = 0 Then Return 0.0
        ' Local coordinates: u is the position along the segment from (x1,y1), and v is the offset
        ' across it. The integral from 0 to L of ln√((t−u)²+v²) is then glog(L−u, v) − glog(−u,
        ' v).
        Dim dx As Double = (x2 - x1) / L, dy As Double = (y2 - y1) / L
        Dim u As Double = (x - x1) * dx + (y - y1) * dy
        Dim v As Double = -(x - x1) * dy + (y - y1) * dx
        Return glog(L - u, v) - glog(-u, v)
    End Function

    ' Integral of ln r over the polygon: by the divergence theorem, the sum over the edges of
    ' h * (lnseg / 2 - L / 4), h the distance from (x,y) to the edge line along the outward normal.
    Private Function lnpoly(ByVal x As Double, ByVal y As Double, ByVal pl As Poly) As Double
        Dim n As Integer = pl.xs.Length
        Dim area As Double = 0, sum As Double = 0
        For i As Integer = 0 To n - 1
            Dim j As Integer = (i + 1) Mod n
            ' Shoelace sum: twice the signed area, whose sign gives the vertex orientation.
            area += pl.xs(i) * pl.ys(j) - pl.xs(j) * pl.ys(i)
            Dim L As Double = Math.Sqrt((pl.xs(j) - pl.xs(i)) ^ 2 + (pl.ys(j) - pl.ys(i)) ^ 2)
            If L > 0 Then
                ' (dy, −dx) is the right-hand normal, which points outward when the vertices run
                ' counter-clockwise.
                Dim nx As Double = (pl.ys(j) - pl.ys(i)) / L, ny As Double = -(pl.xs(j) - pl.xs(i)) / L
                Dim h As Double = (pl.xs(i) - x) * nx + (pl.ys(i) - y) * ny
                sum += h * (lnseg(x, y, pl.xs(i), pl.ys(i), pl.xs(j), pl.ys(j)) / 2 - L / 4)
            End If
        Next
        ' Clockwise polygons have inward normals, so the sum changes sign.
        If area < 0 Then sum = -sum
        Return sum
    End Function

    Private Sub setup_kdrift()
        ' 11 fixed columns plus the number of functions of each feature type, with negative counts
        ' treated as 0.
        p.ncand = 11 + Math.Max(p.idrif(10), 0) + Math.Max(p.idrif(11), 0) + Math.Max(p.idrif(12), 0) + Math.Max(p.idrif(13), 0)
        ReDim p.active(p.ncand - 1), p.scale(p.ncand - 1)
        ' Only ktype 1, 3 and 4 use drift. For 0 and 2 every column stays inactive, ndr ends at 0
        ' and the system has covariance rows only.
        Dim uk As Boolean = (p.ktype = 1 Or p.ktype = 3 Or p.ktype = 4)
        If uk Then
            p.active(0) = True
            ' The external drift column is active only for ktype 3 and 4.
            p.active(1) = (p.ktype >= 3)
            For k As Integer = 1 To 9
                ' Flags idrif(1..9) switch the monomials at columns 2 to 10.
                p.active(k + 1) = (p.idrif(k) > 0)
            Next
            For k As Integer = 11 To p.ncand - 1
                p.active(k) = True
            Next
        End If
        ' drop columns that are zero at every datum (e.g. z terms in 2-D); scale the rest to 1
        Dim raw(p.nd - 1)() As Double
        For i As Integer = 0 To p.nd - 1
            raw(i) = drift_raw(p.xd(i), p.yd(i), p.zd(i), p.ve(i))
        Next
        p.ndr = 0
        For m As Integer = 0 To p.ncand - 1
            If p.active(m) Then
                Dim mx As Double = 0
                For i As Integer = 0 To p.nd - 1
                    ' The maximum is taken over the used data only.
                    If p.use(i) Then mx = Math.Max(mx, Math.Abs(raw(i)(m)))
                Next
                ' Example: if x ranges from 1000 to 5000 at the used data, its scale is 1/5000.
                ' Dropping all-zero columns avoids zero rows in the kriging matrix.
                If mx = 0 Then p.active(m) = False Else p.scale(m) = 1.0 / mx : p.ndr += 1
            End If
        Next
        ' Math.Max keeps the array non-empty when nd or ndr is 0.
        ReDim p.fd(Math.Max(p.nd - 1, 0), Math.Max(p.ndr - 1, 0))
        For i As Integer = 0 To p.nd - 1
            Dim c As Integer = 0
            For m As Integer = 0 To p.ncand - 1
                ' c packs the active columns into 0 to ndr − 1, in the same order drift_at uses.
                If p.active(m) Then p.fd(i, c) = raw(i)(m) * p.scale(m) : c += 1
            Next
        Next
    End Sub

    ' Active, scaled drift values at a point (averaged over the block discretisation).
    Private Function drift_at(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal e As Double) As Double()
        Dim f(Math.Max(p.ndr - 1, 0)) As Double
        ' Without drift, an unused one-element array is returned.
        If p.ndr = 0 Then Return f
        For b As Integer = 0 To p.ndb - 1
            ' The block offsets move the point, but the external value e stays the same for every
            ' offset.
            Dim raw() As Double = drift_raw(x + p.xdb(b), y + p.ydb(b), z + p.zdb(b), e)
            Dim c As Integer = 0
            For m As Integer = 0 To p.ncand - 1
                ' Average over the ndb points. With ndb = 1 the offsets are 0, so this is the
                ' point value.
                If p.active(m) Then f(c) += raw(m) * p.scale(m) / p.ndb : c += 1
            Next
        Next
        Return f
    End Function

    ''' <summary>
    ''' Rotates and stretches the lag with matrix ind, then sums the squares. Index nst gives the
    ''' search metric.
    ''' </summary>
    Private Function sqdist(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double, ByVal ind As Integer) As Double
        Dim s As Double = 0
        For i As Integer = 0 To 2
            Dim c As Double = p.rot(ind, i, 0) * dx + p.rot(ind, i, 1) * dy + p.rot(ind, i, 2) * dz
            s += c * c
        Next
        Return s
    End Function

    ' Covariance of the nested model: 1 spherical, 2 exponential, 3 Gaussian, 4 power, 5 hole effect.
    Private Function cova(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double) As Double
        ' A zero lag returns cmax, which includes the nugget. At any other lag the nugget adds
        ' nothing.
        If dx * dx + dy * dy + dz * dz < EPSLON Then Return p.cmax
        Dim c As Double = 0
        For k As Integer = 0 To p.nst - 1
            Dim h As Double = Math.Sqrt(sqdist(dx, dy, dz, k))
            Select Case CInt(p.it(k))
                Case 1
                    Dim hr As Double = h / p.aa(k)
                    ' Spherical model, zero at and beyond the range. Example: hr = 0.5 gives 1 −
                    ' 0.5·(1.5 − 0.125) = 0.3125 of cc.
                    If hr < 1 Then c += p.cc(k) * (1 - hr * (1.5 - 0.5 * hr * hr))
                Case 2
                    ' Exponential model with practical range aa: at h = aa it keeps exp(−3), about
                    ' 5% of cc.
                    c += p.cc(k) * Math.Exp(-3.0 * h / p.aa(k))
                Case 3
                    c += p.cc(k) * Math.Exp(-3.0 * (h / p.aa(k)) ^ 2)
                Case 4
                    ' Power model: PMX − cc·h^aa, with aa as the exponent.
                    c += PMX - p.cc(k) * h ^ p.aa(k)
                Case 5
                    ' Hole effect: cc·cos(π h / aa).
                    c += p.cc(k) * Math.Cos(h / p.aa(k) * Math.PI)
            End Select
        Next
        Return c
    End Function

    Private Sub setup_kblock()
        p.ndb = p.nxdis * p.nydis * p.nzdis
        ' In 2-D, nzdis is ignored.
        If p.nz = 1 Then p.ndb = p.nxdis * p.nydis
        ReDim p.xdb(p.ndb - 1), p.ydb(p.ndb - 1), p.zdb(p.ndb - 1)
        Dim b As Integer = 0
        Dim nzd As Integer = If(p.nz = 1, 1, p.nzdis)
        For i As Integer = 0 To p.nxdis - 1
            For j As Integer = 0 To p.nydis - 1
                For k As Integer = 0 To nzd - 1
                    ' Offsets are centred in the block. Example: nxdis = 2 and xsiz = 10 give −2.5
                    ' and 2.5.
                    p.xdb(b) = (i + 0.5) / p.nxdis * p.xsiz - p.xsiz / 2
                    p.ydb(b) = (j + 0.5) / p.nydis * p.ysiz - p.ysiz / 2
                    If nzd > 1 Then p.zdb(b) = (k + 0.5) / nzd * p.zsiz - p.zsiz / 2
                    b += 1
                Next
            Next
        Next
        ' A single point stands for the node itself, so the block variance is the point variance
        ' cmax.
        If p.ndb = 1 Then
            p.xdb(0) = 0 : p.ydb(0) = 0 : p.zdb(0) = 0
            p.cbb = p.cmax
        Else
            p.cbb = 0
            For i As Integer = 0 To p.ndb - 1
                For j As Integer = 0 To p.ndb - 1
                    Dim c As Double = cova(p.xdb(i) - p.xdb(j), p.ydb(i) - p.ydb(j), p.zdb(i) - p.zdb(j))
                    ' Same-point pairs get cmax from cova, which contains c0, so the nugget is
                    ' taken out of those pairs.
                    If i = j Then c -= p.c0
                    p.cbb += c
                Next
            Next
            ' Mean over all ndb² pairs.
            p.cbb /= p.ndb * p.ndb
        End If
    End Sub

#End Region

#Region "estimation"

    ' Kriging at one location. exclude is a datum left out (cross-validation), or -1.
    Private Function kestimate(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal e As Double, ByVal exclude As Integer,
                               ByVal trend As Boolean, ByRef est As Double, ByRef estv As Double) As Boolean
        ' search: data inside the ellipse, nearest first, at most noct per octant and ndmax in all
        Dim cand As New List(Of Integer)
        Dim dist As New List(Of Double)
        ' The search ellipse metric measures in major-axis units, so its radius compares directly.
        Dim radsqd As Double = p.radius * p.radius
        For i As Integer = 0 To p.nd - 1
            ' The excluded datum and trimmed data never become candidates.
            If p.use(i) And i <> exclude Then
                Dim d2 As Double = sqdist(p.xd(i) - x, p.yd(i) - y, p.zd(i) - z, p.nst)
                If d2 <= radsqd Then cand.Add(i) : dist.Add(d2)
            End If
        Next
        Dim idx() As Integer = cand.ToArray
        ' Sorts a copy of the distances and reorders idx with it, nearest first. Array.Sort does
        ' not fix the order of equal distances.
        Array.Sort(dist.ToArray, idx)
        Dim sel As New List(Of Integer)
        Dim oct(7) As Integer
        For Each i As Integer In idx
            ' ndmax caps the total number of selected data.
            If sel.Count >= p.ndmax Then Exit For
            If p.noct > 0 Then
                ' Octant code from the sides of the target: +1 east, +2 north, +4 above, with ties
                ' counted on the upper side. In 2-D every z is equal, so only codes 4 to 7 occur
                ' and this acts as a quadrant search.
                Dim o As Integer = If(p.xd(i) >= x, 1, 0) + If(p.yd(i) >= y, 2, 0) + If(p.zd(i) >= z, 4, 0)
                ' noct limits each octant; noct 0 switches the limit off.
                If oct(o) >= p.noct Then Continue For
                oct(o) += 1
            End If
            sel.Add(i)
        Next
        Dim na As Integer = sel.Count
        ' Too few data means no estimate, and the caller records a blank or UNEST.
        If na < p.ndmin Or na = 0 Then Return False

        ' The system has na covariance equations plus ndr unbiasedness equations. Its lower-right
        ' ndr×ndr block stays zero.
        Dim neq As Integer = na + p.ndr
        Dim a(neq - 1, neq - 1) As Double
        Dim r(neq - 1) As Double
        For i As Integer = 0 To na - 1
            Dim ii As Integer = sel(i)
            For j As Integer = i To na - 1
                Dim jj As Integer = sel(j)
                ' The matrix is symmetric: the upper triangle is computed and mirrored.
                a(i, j) = cova(p.xd(ii) - p.xd(jj), p.yd(ii) - p.yd(jj), p.zd(ii) - p.zd(jj))
                a(j, i) = a(i, j)
            Next
            For m As Integer = 0 To p.ndr - 1
                a(i, na + m) = p.fd(ii, m)
                a(na + m, i) = p.fd(ii, m)
            Next
            Dim c As Double = 0
            For b As Integer = 0 To p.ndb - 1
                ' Right-hand side: the covariance between a datum and the block, averaged over the
                ' discretisation points.
                c += cova(p.xd(ii) - x - p.xdb(b), p.yd(ii) - y - p.ydb(b), p.zd(ii) - z - p.zdb(b))
            Next
            ' In trend mode the covariance side is zero. The weights then only reproduce the
            ' drift, so the result is the kriged trend.
            r(i) = If(trend, 0.0, c / p.ndb)
        Next
        Dim f0() As Double = drift_at(x, y, z, e)
        For m As Integer = 0 To p.ndr - 1
            r(na + m) = f0(m)
        Next
        ' ksolve overwrites its right-hand side, and r is still needed for the variance.
        Dim s() As Double = CType(r.Clone, Double())
        ' A singular system gives no estimate.
        If Not ksolve(a, s, neq) Then Return False

        Dim mean0 As Double = p.skmean
        ' For local-mean kriging, the mean at the target is its external value e, and each datum
        ' is reduced by its own ve.
        If p.ktype = 2 Then mean0 = e
        est = 0
        ' Variance = cbb − Σ λi·r(i) − Σ μm·f0(m). In trend mode r(i) is 0, so only the drift part
        ' remains.
        estv = p.cbb
        For i As Integer = 0 To na - 1
            Dim v As Double = p.vr(sel(i))
            If p.ktype = 0 Then v -= p.skmean
            If p.ktype = 2 Then v -= p.ve(sel(i))
            est += s(i) * v
            estv -= s(i) * r(i)
        Next
        For m As Integer = 0 To p.ndr - 1
            estv -= s(na + m) * r(na + m)
        Next
        ' Simple and local-mean kriging add the mean back to the kriged residual.
        If p.ktype = 0 Or p.ktype = 2 Then est += mean0
        Return True
    End Function

    ' Gauss elimination with partial pivoting; b is replaced by the solution.
    Private Function ksolve(ByVal a(,) As Double, ByVal b() As Double, ByVal n As Integer) As Boolean
        ' The largest entry sets the relative pivot threshold. An all-zero matrix is singular at
        ' once.
        Dim amax As Double = 0
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To n - 1
                amax = Math.Max(amax, Math.Abs(a(i, j)))
            Next
        Next
        If amax = 0 Then Return False
        For k As Integer = 0 To n - 1
            Dim piv As Integer = k
            For i As Integer = k + 1 To n - 1
                If Math.Abs(a(i, k)) > Math.Abs(a(piv, k)) Then piv = i
            Next
            ' A pivot below 1e-12 of the largest entry is treated as singular.
            If Math.Abs(a(piv, k)) < 0.000000000001 * amax Then Return False
            If piv <> k Then
                ' Only columns from k on are swapped, since both rows already hold zeros to the
                ' left of k.
                For j As Integer = k To n - 1
                    Dim t As Double = a(k, j) : a(k, j) = a(piv, j) : a(piv, j) = t
                Next
                Dim tb As Double = b(k) : b(k) = b(piv) : b(piv) = tb
            End If
            For i As Integer = k + 1 To n - 1
                Dim f As Double = a(i, k) / a(k, k)
                ' Rows with nothing to eliminate in column k are skipped.
                If f <> 0 Then
                    For j As Integer = k To n - 1
                        a(i, j) -= f * a(k, j)
                    Next
                    b(i) -= f * b(k)
                End If
            Next
        Next
        ' Back substitution from the last unknown. b ends up holding the solution.
        For k As Integer = n - 1 To 0 Step -1
            Dim s As Double = b(k)
            For j As Integer = k + 1 To n - 1
                s -= a(k, j) * b(j)
            Next
            b(k) = s / a(k, k)
        Next
        Return True
    End Function

    Private Function krige_grid() As Boolean
        Dim mask() As Double = Nothing
        If p.clip Then
            Dim l() As String = IO.File.ReadAllLines(p.clipfl)
            ' One mask value per node of a single layer, read after one skipped first line. The
            ' same mask applies to every z layer.
            ReDim mask(p.nx * p.ny - 1)
            For i As Integer = 0 To p.nx * p.ny - 1
                mask(i) = knum(l(i + 1))
            Next
        End If
        Dim ext() As Double = Nothing
        If p.ktype >= 2 Then ext = read_kext()
        ' catin is resized to hold every node of the grid.
        ReDim catin(p.nx - 1, p.ny - 1, p.nz - 1)
        Dim done As Integer = 0
        For iz As Integer = 0 To p.nz - 1
            Dim z As Double = p.zmn + iz * p.zsiz
            For iy As Integer = 0 To p.ny - 1
                Dim y As Double = p.ymn + iy * p.ysiz
                For ix As Integer = 0 To p.nx - 1
                    ' The cancel flag is checked once per node.
                    If test = 1 Then Return False
                    Dim x As Double = p.xmn + ix * p.xsiz
                    ' Nodes that are masked out, or that have no estimate, keep blank.
                    Dim est As Double = blank, estv As Double
                    Dim e As Double = 0
                    If ext IsNot Nothing Then e = ext(ix + iy * p.nx + iz * p.nx * p.ny)
                    If mask Is Nothing OrElse mask(ix + iy * p.nx) <> 0 Then
                        If Not kestimate(x, y, z, e, -1, p.itrend = 1, est, estv) Then
                            est = blank
                        ElseIf postdefined_variance = 1 Then
                            est = estv
                        End If
                    End If
                    catin(ix, iy, iz) = est
                    done += 1
                    ' Progress counts nodes divided by nz, so it ends at nx·ny. The
                    ' cross-validation and jackknife loops scale to the same nx·ny.
                    estperc = done \ p.nz
                Next
            Next
        Next
        Return True
    End Function

    ' outfl as dlg_cross reads it: title, column count, names, one row per datum in file order.
    Private Sub write_kout(ByVal x() As Double, ByVal y() As Double, ByVal tv() As Double, ByVal es() As Double, ByVal ev() As Double, ByVal ok() As Boolean)
        ' The file is overwritten on each run.
        Using w As New StreamWriter(p.outfl, False)
            w.WriteLine("KT3D cross validation")
            w.WriteLine("7")
            For Each s As String In New String() {"X", "Y", "Value", "Name", "Estimate", "Est.Variance", "Error: Est-True"}
                w.WriteLine(s)
            Next
            For i As Integer = 0 To x.Length - 1
                If ok(i) Then
                    ' Numbers are concatenated as current-culture text, which knum reads back. The
                    ' Name column holds the one-based data row.
                    w.WriteLine(" " & x(i) & " " & y(i) & " " & tv(i) & " " & (i + 1) & " " & es(i) & " " & ev(i) & " " & (es(i) - tv(i)))
                Else
                    w.WriteLine(" " & x(i) & " " & y(i) & " " & tv(i) & " " & (i + 1) & " " & UNEST & " " & UNEST & " " & UNEST)
                End If
            Next
        End Using
    End Sub

    ' koption 1: each datum estimated from the others; koption 3: the residual of each datum
    ' from the kriged trend (all data used).
    Private Function krige_cross() As Boolean
        Dim es(p.nd - 1), ev(p.nd - 1) As Double
        Dim ok(p.nd - 1) As Boolean
        For i As Integer = 0 To p.nd - 1
            If test = 1 Then Return False
            ' Trimmed data keep ok False and are written with UNEST.
            If p.use(i) Then
                If p.koption = 1 Then
                    ' Leave-one-out estimate: datum i is excluded from its own search.
                    ok(i) = kestimate(p.xd(i), p.yd(i), p.zd(i), p.ve(i), i, p.itrend = 1, es(i), ev(i))
                Else
                    ' Trend mode, with datum i included; the error column is then the datum's
                    ' residual from the trend.
                    ok(i) = kestimate(p.xd(i), p.yd(i), p.zd(i), p.ve(i), -1, True, es(i), ev(i))
                End If
            End If
            ' Progress is scaled so that it ends at nx·ny, like the grid run.
            estperc = CInt(CDbl(i + 1) / p.nd * p.nx * p.ny)
        Next
        write_kout(p.xd, p.yd, p.vr, es, ev, ok)
        Return True
    End Function

    ' koption 2: estimates at the locations of jackfl, from all data.
    Private Function krige_jack() As Boolean
        Dim rows As List(Of String()) = read_geoeas(p.jackfl)
        Dim n As Integer = rows.Count
        Dim x(n - 1), y(n - 1), tv(n - 1), es(n - 1), ev(n - 1) As Double
        Dim ok(n - 1) As Boolean
        For i As Integer = 0 To n - 1
            If test = 1 Then Return False
            x(i) = kcol(rows(i), p.ixlj, i + 1, p.jackfl)
            y(i) = kcol(rows(i), p.iylj, i + 1, p.jackfl)
            Dim z As Double = 0
            If p.nz > 1 Then z = kcol(rows(i), p.izlj, i + 1, p.jackfl)
            tv(i) = kcol(rows(i), p.ivrlj, i + 1, p.jackfl)
            ' With iextvj 0 the external value reads as 0.
            Dim e As Double = kcol(rows(i), p.iextvj, i + 1, p.jackfl)
            ok(i) = kestimate(x(i), y(i), z, e, -1, p.itrend = 1, es(i), ev(i))
            estperc = CInt(CDbl(i + 1) / n * p.nx * p.ny)
        Next
        write_kout(x, y, tv, es, ev, ok)
        Return True
    End Function

#End Region

#Region "data checks"

    ' x, y of row j of a (col, row) array, when both are numbers.
    Private Function kxy(ByVal a As Object, ByVal cx As Integer, ByVal cy As Integer, ByVal j As Integer, ByRef x As Double, ByRef y As Double) As Boolean
        ' a is a (column, row) array accessed late-bound. A row counts only when both coordinates
        ' are numeric.
        If Not (IsNumeric(a(cx, j)) And IsNumeric(a(cy, j))) Then Return False
        x = CDbl(a(cx, j)) : y = CDbl(a(cy, j))
        Return True
    End Function

    ' False when two data rows (from row j0, flag in column 0) share x and y.
    Private Function kdupl(ByVal a As Object, ByVal cx As Integer, ByVal cy As Integer, ByVal j0 As Integer, ByVal show As Boolean) As Boolean
        Dim x1, y1, x2, y2 As Double
        ' Scans rows from j0 to the last row. Column 0 holds the row's selected flag.
        For i As Integer = j0 To a.GetUpperBound(1)
            If CBool(a(0, i)) AndAlso kxy(a, cx, cy, i, x1, y1) Then
                For j As Integer = i + 1 To a.GetUpperBound(1)
                    ' Coordinates must match exactly; no tolerance is applied.
                    If CBool(a(0, j)) AndAlso kxy(a, cx, cy, j, x2, y2) AndAlso x1 = x2 AndAlso y1 = y2 Then
                        ' The message reports array row indices, not file line numbers.
                        If show Then MsgBox("Colocated data found at X = " & x1 & ", Y = " & y1 & " (rows " & i & " and " & j & ")." & vbCrLf & "Remove or deselect one of them.", MsgBoxStyle.Exclamation, "Colocated data")
                        Return False
                    End If
                Next
            End If
        Next
        Return True
    End Function

    ' False when a data row (from row j0, flag in column 0) is at a drift well (columns 1, 2).
    Private Function kcoloc(ByVal a As Object, ByVal cx As Integer, ByVal cy As Integer, ByVal j0 As Integer, ByVal wells As Object) As Boolean
        Dim x1, y1, x2, y2 As Double
        ' With no wells there is nothing to collide with.
        If wells Is Nothing Then Return True
        For i As Integer = j0 To a.GetUpperBound(1)
            If CBool(a(0, i)) AndAlso kxy(a, cx, cy, i, x1, y1) Then
                ' In the wells array, columns 1 and 2 hold the coordinates and column 7 the name
                ' used in the message.
                For j As Integer = 0 To wells.GetUpperBound(1)
                    If kxy(wells, 1, 2, j, x2, y2) AndAlso x1 = x2 AndAlso y1 = y2 Then
                        MsgBox("The datum at X = " & x1 & ", Y = " & y1 & " is at the location of the drift well " & CStr(wells(7, j)) & "." & vbCrLf & "Remove or deselect one of them.", MsgBoxStyle.Exclamation, "Colocated data")
                        Return False
                    End If
                Next
            End If
        Next
        Return True
    End Function

    Public Function check_duplicates(ByVal data(,) As Object, ByVal show As Boolean) As Boolean
        ' Uses the module-level column numbers ixl and iyl. With a header row present, scanning
        ' starts at row 1.
        Return kdupl(data, ixl, iyl, If(header_exists, 1, 0), show)
    End Function

    Public Function check_duplicates_st(ByVal data(,) As Object, ByVal show As Boolean) As Boolean
        ' The _st variants use fixed columns 1 and 2 and always start at row 1.
        Return kdupl(data, 1, 2, 1, show)
    End Function

    Public Function check_colocat(ByVal data(,) As Object, ByVal wells As Object, ByVal header As Boolean) As Boolean
        Return kcoloc(data, ixl, iyl, If(header, 1, 0), wells)
    End Function

    Public Function check_colocat_st(ByVal data(,) As Object, ByVal wells As Object) As Boolean
        Return kcoloc(data, 1, 2, 1, wells)
    End Function

#End Region

End Module
