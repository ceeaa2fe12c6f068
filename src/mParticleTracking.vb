Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Globalization
Imports System.Collections.Generic

''' <summary>
''' The particle tracker that the form runs on its own thread (AddressOf track_tread) or calls
''' directly. It reads the tracking input file "&lt;xpar&gt;_PT.in" that CreatePT_IN2 and
''' CreatePT_IN_TT write in the current folder, moves every particle with the seepage velocity
''' v = -K grad h / porosity of the head grid of each stress period, and fills ip, xp, yp, tp,
''' pirem and estperc, and Capture.asc for a regular release grid.
''' Status: test is 0 while it runs and 3 when it is done; on failure msg holds the reason and
''' test is 2; when the form sets test = 1 (ESC) it returns at once.
''' </summary>
Public Module mParticleTracking

    ' One stress period: the seepage velocity at the head-grid nodes, and its wells and line sinks.
    Private Class PTPeriod
        Public nx, ny As Integer
        Public xmn, ymn, dx, dy As Double
        ' Node values (ix, iy) with iy = 0 the southern row; ok is False at nodata nodes.
        Public vx(,), vy(,) As Double
        Public ok(,) As Boolean
        Public tend As Double
        ' Wells in file order (well i gives code 10 + i), recovery flag "R".
        Public wx(), wy(), wq(), wr() As Double
        Public wrec() As Boolean
        ' Line-sink segments.
        Public sx1(), sy1(), sx2(), sy2() As Double
    End Class

    Private pt_per As PTPeriod
    Private pt_sgn As Double
    Private pt_rnd As New Random()

    ' Nodata value of Capture.asc and of pirem for release cells that the mask leaves out.
    Private Const pt_nodata As Integer = -9999

    Public Sub track_tread()
        test = 0
        estperc = 0
        Try
            Dim fin As String = Path.GetFileNameWithoutExtension(xparfile) & "_PT.in"
            If Not File.Exists(fin) Then Throw New Exception("Particle tracking input file not found: " & fin)

            ' The file is read by its "#" sections: header, grid lines, tracking, particles.
            Dim sec As New List(Of List(Of String))
            For Each l As String In File.ReadAllLines(fin)
                If l.Trim().StartsWith("#") Then
                    sec.Add(New List(Of String))
                ElseIf l.Trim() <> "" AndAlso sec.Count > 0 Then
                    sec(sec.Count - 1).Add(l.Trim())
                End If
            Next
            If sec.Count < 4 Then Throw New Exception("Incomplete particle tracking input file: " & fin)

            ' Tracking information.
            Dim tk() As String = ktok(sec(2)(0))
            Dim t_iback As Integer = CInt(knum(tk(0)))
            Dim t_nptp As Integer = CInt(knum(tk(1)))
            Dim t_cond As Double = knum(tk(2))
            Dim t_por As Double = knum(tk(3))
            Dim t_step As Double = knum(tk(4))
            Dim t_nout As Integer = CInt(knum(tk(8)))
            Dim t_maxtime As Double = knum(tk(9))
            Dim li As Integer = 1
            Dim t_condfile As String = ""
            If t_cond <= 0 Then
                t_condfile = sec(2)(li)
                li += 1
            End If
            tk = ktok(sec(2)(li))
            Dim t_alpl As Double = knum(tk(0))
            Dim t_alpt As Double = knum(tk(1))
            tk = ktok(sec(2)(li + 1))
            Dim t_tiny As Double = knum(tk(1))
            Dim t_safety As Double = knum(tk(2))
            Dim t_eps As Double = knum(tk(3))
            Dim t_vsmall As Double = knum(tk(4))
            Dim t_sinks As Double = 0
            If tk.Length > 6 Then t_sinks = knum(tk(6))
            If t_por <= 0 Then Throw New Exception("Porosity must be greater than 0")
            If t_nout < 1 Then t_nout = 1
            ' iback = -1 is forward tracking, 1 backward (the form's "Forward" sets -1, and
            ' CreatePT_IN_TT lists the grids last to first for 1).
            pt_sgn = If(t_iback = 1, -1.0, 1.0)

            ' Conductivity grid, when cond <= 0.
            Dim knx, kny As Integer, kx0, ky0, kdx, kdy, knod As Double, kgrid(,) As Double = Nothing
            If t_cond <= 0 Then
                If Not File.Exists(t_condfile) Then Throw New Exception("Conductivity grid not found: " & t_condfile)
                kgrid = pt_read_asc(t_condfile, knx, kny, kx0, ky0, kdx, kdy, knod)
            End If

            ' Stress periods: head grid, well file, line-sink file, end time.
            Dim ngrd As Integer = sec(1).Count
            Dim per(ngrd - 1) As PTPeriod
            For s As Integer = 0 To ngrd - 1
                tk = ktok(sec(1)(s))
                Dim k As Integer = 0
                Dim fgrid As String = pt_name(tk, k)
                Dim fwell As String = pt_name(tk, k)
                Dim fsink As String = pt_name(tk, k)
                Dim p As New PTPeriod
                p.tend = Math.Min(knum(tk(tk.Length - 1)), t_maxtime)
                If Not File.Exists(fgrid) Then Throw New Exception("Head grid not found: " & fgrid)
                Dim hnod As Double
                Dim h(,) As Double = pt_read_asc(fgrid, p.nx, p.ny, p.xmn, p.ymn, p.dx, p.dy, hnod)
                If p.nx < 2 Or p.ny < 2 Then Throw New Exception("Head grid too small: " & fgrid)
                ReDim p.vx(p.nx - 1, p.ny - 1), p.vy(p.nx - 1, p.ny - 1), p.ok(p.nx - 1, p.ny - 1)
                For ix As Integer = 0 To p.nx - 1
                    For iy As Integer = 0 To p.ny - 1
                        p.ok(ix, iy) = Not (h(ix, iy) = hnod Or Double.IsNaN(h(ix, iy)))
                    Next
                Next
                For ix As Integer = 0 To p.nx - 1
                    For iy As Integer = 0 To p.ny - 1
                        If p.ok(ix, iy) Then
                            Dim kk As Double = t_cond
                            If t_cond <= 0 Then
                                kk = pt_interp(kgrid, knx, kny, kx0, ky0, kdx, kdy, knod, p.xmn + ix * p.dx, p.ymn + iy * p.dy)
                            End If
                            ' Central differences, one-sided next to an edge or a nodata node.
                            Dim gx, gy As Double
                            Dim il As Integer = If(ix > 0 AndAlso p.ok(ix - 1, iy), ix - 1, ix)
                            Dim ir As Integer = If(ix < p.nx - 1 AndAlso p.ok(ix + 1, iy), ix + 1, ix)
                            Dim jl As Integer = If(iy > 0 AndAlso p.ok(ix, iy - 1), iy - 1, iy)
                            Dim jr As Integer = If(iy < p.ny - 1 AndAlso p.ok(ix, iy + 1), iy + 1, iy)
                            If ir > il Then gx = (h(ir, iy) - h(il, iy)) / ((ir - il) * p.dx)
                            If jr > jl Then gy = (h(ix, jr) - h(ix, jl)) / ((jr - jl) * p.dy)
                            p.vx(ix, iy) = -kk * gx / t_por
                            p.vy(ix, iy) = -kk * gy / t_por
                        End If
                    Next
                Next
                pt_read_wells(fwell, p)
                pt_read_sinks(fsink, p)
                per(s) = p
            Next

            ' Release points: a regular grid (with the mask) or a list.
            Dim ps As List(Of String) = sec(3)
            Dim px As New List(Of Double), py As New List(Of Double)
            Dim released As New List(Of Boolean)
            Dim regular As Boolean = ktok(ps(0))(0).ToLower() = "space"
            Dim gnx, gny As Integer, gsp, gx0, gy0 As Double
            If regular Then
                Dim gx1, gy1 As Double
                For Each l As String In ps
                    tk = ktok(l)
                    If tk.Length >= 2 Then
                        Select Case tk(0).ToLower()
                            Case "space" : gsp = knum(tk(1))
                            Case "xmn" : gx0 = knum(tk(1))
                            Case "xmx" : gx1 = knum(tk(1))
                            Case "ymn" : gy0 = knum(tk(1))
                            Case "ymx" : gy1 = knum(tk(1))
                        End Select
                    End If
                Next
                If gsp <= 0 Then Throw New Exception("Particle grid spacing must be greater than 0")
                gnx = Int((gx1 - gx0) / gsp) + 1
                gny = Int((gy1 - gy0) / gsp) + 1
                ' The mask: release only where parttrack.asc has data (value not 0 or nodata).
                Dim mnx, mny As Integer, mx0, my0, mdx, mdy, mnod As Double, mask(,) As Double = Nothing
                Dim fmask As String = ps(ps.Count - 1)
                If File.Exists(fmask) Then mask = pt_read_asc(fmask, mnx, mny, mx0, my0, mdx, mdy, mnod)
                For iy As Integer = 0 To gny - 1
                    For ix As Integer = 0 To gnx - 1
                        Dim x As Double = gx0 + ix * gsp, y As Double = gy0 + iy * gsp
                        Dim rel As Boolean = True
                        If mask IsNot Nothing Then
                            Dim mi As Integer = CInt(Math.Round((x - mx0) / mdx))
                            Dim mj As Integer = CInt(Math.Round((y - my0) / mdy))
                            rel = mi >= 0 AndAlso mi < mnx AndAlso mj >= 0 AndAlso mj < mny
                            If rel Then rel = Not (mask(mi, mj) = mnod Or mask(mi, mj) = 0 Or Double.IsNaN(mask(mi, mj)))
                        End If
                        px.Add(x) : py.Add(y) : released.Add(rel)
                    Next
                Next
            Else
                ' "nparticles n" and then one "x y" line per particle; lines without two numbers
                ' (an empty row 0 of the caller's array, the mask name) are not particles.
                For i As Integer = 1 To ps.Count - 1
                    tk = ktok(ps(i))
                    Dim x, y As Double
                    If tk.Length >= 2 AndAlso pt_isnum(tk(0), x) AndAlso pt_isnum(tk(1), y) Then
                        px.Add(x) : py.Add(y) : released.Add(True)
                    End If
                Next
            End If

            ' Track.
            Dim code(px.Count - 1) As Integer
            For j As Integer = 0 To px.Count - 1
                If test = 1 Then Return
                If released(j) Then
                    code(j) = pt_track(j, px(j), py(j), per, t_nptp, t_nout, t_step, t_maxtime, t_alpl, t_alpt, _
                                       t_tiny, t_safety, t_eps, t_vsmall, t_sinks)
                    If code(j) < 0 Then Return
                Else
                    code(j) = pt_nodata
                    If ip IsNot Nothing AndAlso j <= ip.GetUpperBound(0) Then ip(j) = 0
                End If
                estperc = j + 1
            Next

            ' Capture codes per release cell, and Capture.asc.
            If regular Then
                Dim cap(gny - 1, gnx - 1) As Double
                For iy As Integer = 0 To gny - 1
                    For ix As Integer = 0 To gnx - 1
                        cap(iy, ix) = code(iy * gnx + ix)
                        If pirem IsNot Nothing AndAlso iy <= pirem.GetUpperBound(0) AndAlso ix <= pirem.GetUpperBound(1) Then
                            pirem(iy, ix) = code(iy * gnx + ix)
                        End If
                    Next
                Next
                If Not write_ASC_m("Capture.asc", gnx, gny, gx0, gy0, gsp, gsp, cap, pt_nodata) Then
                    Throw New Exception("Error writing Capture.asc")
                End If
            End If
            test = 3
        Catch ex As System.Threading.ThreadAbortException
            ' ESC: the form aborts the thread and sets test = 1 itself.
            test = 1
        Catch ex As Exception
            msg = ex.Message
            test = 2
        End Try
    End Sub

    ''' <summary>
    ''' Tracks particle j from (x, y) through the stress periods and returns its termination code
    ''' (10 + i for well i), or -1 when the run was cancelled.
    ''' </summary>
    Private Function pt_track(ByVal j As Integer, ByVal x As Double, ByVal y As Double, ByVal per() As PTPeriod, _
                              ByVal nptp As Integer, ByVal nout As Integer, ByVal step0 As Double, ByVal maxtime As Double, _
                              ByVal alpl As Double, ByVal alpt As Double, ByVal tiny As Double, _
                              ByVal safety As Double, ByVal eps As Double, ByVal vsmall As Double, ByVal sinks As Double) As Integer
        Dim t As Double = 0
        Dim npts As Integer = 0
        Dim code As Integer = 0
        pt_store(j, npts, x, y, t)
        Dim stored As Boolean = True

        For s As Integer = 0 To per.GetUpperBound(0)
            pt_per = per(s)
            Dim p As PTPeriod = pt_per
            Dim cell As Double = Math.Min(p.dx, p.dy)
            Dim dsmax As Double = Math.Max(step0, cell)
            Dim ds As Double = If(step0 > 0, Math.Min(step0, dsmax), cell)
            Dim nstep As Integer = 0
            Dim vx, vy As Double
            If Not pt_vel(x, y, vx, vy) Then
                code = 1
                Exit For
            End If
            Dim xe, ye As Double
            code = pt_capture(x, y, x, y, sinks, xe, ye)
            If code <> 0 Then
                x = xe : y = ye : stored = False
                Exit For
            End If

            Do While t < p.tend * (1 - 1.0E-12)
                If test = 1 Then Return -1
                pt_vel(x, y, vx, vy)
                Dim speed As Double = Math.Sqrt(vx * vx + vy * vy)
                If speed * maxtime <= vsmall * cell Then
                    code = 5
                    Exit Do
                End If
                If nstep >= nptp Then
                    code = 9
                    Exit Do
                End If

                ' Cash-Karp Runge-Kutta step over the time a step of length ds takes, with its
                ' error estimate; the step shrinks until the error is below eps * ds.
                Dim dt, xn, yn, errmax, vnx, vny As Double
                Do
                    dt = Math.Min(ds / speed, p.tend - t)
                    If pt_rkck(x, y, vx, vy, dt, xn, yn, errmax) Then
                        errmax = errmax / (eps * Math.Max(speed * dt, tiny))
                    Else
                        ' A stage left the grid or met nodata: a shorter step, or the Euler step
                        ' when it leaves the grid itself.
                        xn = x + vx * dt : yn = y + vy * dt
                        errmax = If(pt_vel(xn, yn, vnx, vny), 2.0, 0.0)
                    End If
                    If errmax <= 1 Then Exit Do
                    ds = Math.Max(safety * ds * errmax ^ -0.25, 0.1 * ds)
                    If ds < tiny * cell Then Exit Do
                Loop
                If errmax > 1 Then
                    code = 6
                    Exit Do
                End If

                ' Dispersion: a random-walk displacement along and across the flow.
                If alpl > 0 Or alpt > 0 Then
                    Dim z1, z2 As Double
                    pt_gauss(z1, z2)
                    Dim dl As Double = Math.Sqrt(2 * alpl * speed * dt) * z1
                    Dim dtr As Double = Math.Sqrt(2 * alpt * speed * dt) * z2
                    xn += (vx * dl - vy * dtr) / speed
                    yn += (vy * dl + vx * dtr) / speed
                End If

                t += dt
                nstep += 1
                code = pt_capture(x, y, xn, yn, sinks, xe, ye)
                If code = 0 AndAlso Not pt_vel(xn, yn, vnx, vny) Then
                    ' Left the grid or reached nodata: the path ends where it leaves.
                    code = 1
                    pt_clip(x, y, xn, yn, xe, ye)
                    Dim l As Double = Math.Sqrt((xn - x) ^ 2 + (yn - y) ^ 2)
                    If l > 0 Then t -= dt * (1 - Math.Sqrt((xe - x) ^ 2 + (ye - y) ^ 2) / l)
                End If
                If code <> 0 Then
                    x = xe : y = ye : stored = False
                    Exit Do
                End If
                x = xn : y = yn
                stored = (nstep Mod nout = 0)
                If stored Then
                    npts += 1
                    pt_store(j, npts, x, y, t)
                End If
                If errmax > 0.00018895 Then
                    ds = safety * ds * errmax ^ -0.2
                Else
                    ds = 5 * ds
                End If
                ds = Math.Min(ds, dsmax)
            Loop
            If code <> 0 Then Exit For
        Next
        ' Out of time: maxtime, or the end of the last stress period before it.
        If code = 0 Then code = If(t >= maxtime * (1 - 1.0E-09), 8, 4)

        If Not stored Then
            npts += 1
            pt_store(j, npts, x, y, t)
        End If
        If ip IsNot Nothing AndAlso j <= ip.GetUpperBound(0) Then
            ip(j) = npts + 1
            If xp IsNot Nothing Then ip(j) = Math.Min(npts + 1, xp.GetUpperBound(1) + 1)
        End If
        Return code
    End Function

    ' Stores point k of particle j; past the end of the arrays the last slot is overwritten, so the
    ' final position is always kept.
    Private Sub pt_store(ByVal j As Integer, ByVal k As Integer, ByVal x As Double, ByVal y As Double, ByVal t As Double)
        If xp Is Nothing Or yp Is Nothing Or tp Is Nothing Then Exit Sub
        If j > xp.GetUpperBound(0) Then Exit Sub
        k = Math.Min(k, xp.GetUpperBound(1))
        xp(j, k) = x : yp(j, k) = y : tp(j, k) = t
    End Sub

    ''' <summary>
    ''' Seepage velocity at (x, y), bilinear between the four surrounding nodes, times the tracking
    ''' direction. False outside the grid or next to a nodata node.
    ''' </summary>
    Private Function pt_vel(ByVal x As Double, ByVal y As Double, ByRef vx As Double, ByRef vy As Double) As Boolean
        Dim p As PTPeriod = pt_per
        Dim fx As Double = (x - p.xmn) / p.dx, fy As Double = (y - p.ymn) / p.dy
        If Double.IsNaN(fx) Or Double.IsNaN(fy) Then Return False
        If fx < 0 Or fy < 0 Or fx > p.nx - 1 Or fy > p.ny - 1 Then Return False
        Dim i As Integer = Math.Min(CInt(Math.Floor(fx)), p.nx - 2)
        Dim k As Integer = Math.Min(CInt(Math.Floor(fy)), p.ny - 2)
        If Not (p.ok(i, k) And p.ok(i + 1, k) And p.ok(i, k + 1) And p.ok(i + 1, k + 1)) Then Return False
        Dim a As Double = fx - i, b As Double = fy - k
        vx = pt_sgn * ((1 - a) * (1 - b) * p.vx(i, k) + a * (1 - b) * p.vx(i + 1, k) + (1 - a) * b * p.vx(i, k + 1) + a * b * p.vx(i + 1, k + 1))
        vy = pt_sgn * ((1 - a) * (1 - b) * p.vy(i, k) + a * (1 - b) * p.vy(i + 1, k) + (1 - a) * b * p.vy(i, k + 1) + a * b * p.vy(i + 1, k + 1))
        Return True
    End Function

    ''' <summary>
    ''' One Cash-Karp step of length dt from (x, y) with start velocity (vx, vy); gives the fifth-order
    ''' position and the size of its difference from the fourth-order one. False if a stage leaves
    ''' the grid.
    ''' </summary>
    Private Function pt_rkck(ByVal x As Double, ByVal y As Double, ByVal vx As Double, ByVal vy As Double, ByVal dt As Double, _
                             ByRef xn As Double, ByRef yn As Double, ByRef err As Double) As Boolean
        Dim ax2, ay2, ax3, ay3, ax4, ay4, ax5, ay5, ax6, ay6 As Double
        If Not pt_vel(x + dt * 0.2 * vx, y + dt * 0.2 * vy, ax2, ay2) Then Return False
        If Not pt_vel(x + dt * (3.0 / 40 * vx + 9.0 / 40 * ax2), y + dt * (3.0 / 40 * vy + 9.0 / 40 * ay2), ax3, ay3) Then Return False
        If Not pt_vel(x + dt * (0.3 * vx - 0.9 * ax2 + 1.2 * ax3), y + dt * (0.3 * vy - 0.9 * ay2 + 1.2 * ay3), ax4, ay4) Then Return False
        If Not pt_vel(x + dt * (-11.0 / 54 * vx + 2.5 * ax2 - 70.0 / 27 * ax3 + 35.0 / 27 * ax4), _
                      y + dt * (-11.0 / 54 * vy + 2.5 * ay2 - 70.0 / 27 * ay3 + 35.0 / 27 * ay4), ax5, ay5) Then Return False
        If Not pt_vel(x + dt * (1631.0 / 55296 * vx + 175.0 / 512 * ax2 + 575.0 / 13824 * ax3 + 44275.0 / 110592 * ax4 + 253.0 / 4096 * ax5), _
                      y + dt * (1631.0 / 55296 * vy + 175.0 / 512 * ay2 + 575.0 / 13824 * ay3 + 44275.0 / 110592 * ay4 + 253.0 / 4096 * ay5), ax6, ay6) Then Return False
        xn = x + dt * (37.0 / 378 * vx + 250.0 / 621 * ax3 + 125.0 / 594 * ax4 + 512.0 / 1771 * ax6)
        yn = y + dt * (37.0 / 378 * vy + 250.0 / 621 * ay3 + 125.0 / 594 * ay4 + 512.0 / 1771 * ay6)
        Dim c1 As Double = 37.0 / 378 - 2825.0 / 27648, c3 As Double = 250.0 / 621 - 18575.0 / 48384
        Dim c4 As Double = 125.0 / 594 - 13525.0 / 55296, c5 As Double = -277.0 / 14336, c6 As Double = 512.0 / 1771 - 0.25
        Dim ex As Double = dt * (c1 * vx + c3 * ax3 + c4 * ax4 + c5 * ax5 + c6 * ax6)
        Dim ey As Double = dt * (c1 * vy + c3 * ay3 + c4 * ay4 + c5 * ay5 + c6 * ay6)
        err = Math.Sqrt(ex * ex + ey * ey)
        Return True
    End Function

    ''' <summary>
    ''' Capture on the step from (x0, y0) to (x1, y1): forward, a recovery well ("R", |Q| above
    ''' SinkS) takes the particle when the step enters the head-grid cell around it or comes within
    ''' its radius (code 10 + i, the path ends at the well); a line sink when the step comes within
    ''' half a cell diagonal of it (code 3). Returns 0 otherwise.
    ''' </summary>
    Private Function pt_capture(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, _
                                ByVal sinks As Double, ByRef xe As Double, ByRef ye As Double) As Integer
        Dim p As PTPeriod = pt_per
        If pt_sgn > 0 And p.wx IsNot Nothing Then
            For i As Integer = 0 To p.wx.GetUpperBound(0)
                If p.wrec(i) And Math.Abs(p.wq(i)) > sinks Then
                    Dim cx0, cy0 As Double
                    If pt_segdist(p.wx(i), p.wy(i), x0, y0, x1, y1) <= p.wr(i) OrElse _
                       pt_segbox(x0, y0, x1, y1, p.wx(i) - p.dx / 2, p.wy(i) - p.dy / 2, p.wx(i) + p.dx / 2, p.wy(i) + p.dy / 2, cx0, cy0) Then
                        xe = p.wx(i) : ye = p.wy(i)
                        Return 10 + i + 1
                    End If
                End If
            Next
        End If
        If p.sx1 IsNot Nothing Then
            Dim tol As Double = 0.5 * Math.Sqrt(p.dx * p.dx + p.dy * p.dy)
            For i As Integer = 0 To p.sx1.GetUpperBound(0)
                Dim d As Double = Math.Min(Math.Min(pt_segdist(x0, y0, p.sx1(i), p.sy1(i), p.sx2(i), p.sy2(i)), _
                                                    pt_segdist(x1, y1, p.sx1(i), p.sy1(i), p.sx2(i), p.sy2(i))), _
                                           Math.Min(pt_segdist(p.sx1(i), p.sy1(i), x0, y0, x1, y1), _
                                                    pt_segdist(p.sx2(i), p.sy2(i), x0, y0, x1, y1)))
                If d <= tol Or pt_segcross(x0, y0, x1, y1, p.sx1(i), p.sy1(i), p.sx2(i), p.sy2(i)) Then
                    xe = x1 : ye = y1
                    Return 3
                End If
            Next
        End If
        Return 0
    End Function

    ' Distance from point (x, y) to the segment (x0, y0)-(x1, y1).
    Private Function pt_segdist(ByVal x As Double, ByVal y As Double, ByVal x0 As Double, ByVal y0 As Double, _
                                ByVal x1 As Double, ByVal y1 As Double) As Double
        Dim ux As Double = x1 - x0, uy As Double = y1 - y0
        Dim l2 As Double = ux * ux + uy * uy
        Dim f As Double = 0
        If l2 > 0 Then f = Math.Max(0, Math.Min(1, ((x - x0) * ux + (y - y0) * uy) / l2))
        Return Math.Sqrt((x0 + f * ux - x) ^ 2 + (y0 + f * uy - y) ^ 2)
    End Function

    ' True when the segments (a)-(b) and (c)-(d) cross.
    Private Function pt_segcross(ByVal ax As Double, ByVal ay As Double, ByVal bx As Double, ByVal by As Double, _
                                 ByVal cx As Double, ByVal cy As Double, ByVal dx As Double, ByVal dy As Double) As Boolean
        Dim d1 As Double = (bx - ax) * (cy - ay) - (by - ay) * (cx - ax)
        Dim d2 As Double = (bx - ax) * (dy - ay) - (by - ay) * (dx - ax)
        Dim d3 As Double = (dx - cx) * (ay - cy) - (dy - cy) * (ax - cx)
        Dim d4 As Double = (dx - cx) * (by - cy) - (dy - cy) * (bx - cx)
        Return d1 * d2 < 0 And d3 * d4 < 0
    End Function

    ''' <summary>
    ''' Liang-Barsky: True when the segment (x0, y0)-(x1, y1) meets the box; (xe, ye) is the last
    ''' point of the segment inside it.
    ''' </summary>
    Private Function pt_segbox(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, _
                               ByVal bx0 As Double, ByVal by0 As Double, ByVal bx1 As Double, ByVal by1 As Double, _
                               ByRef xe As Double, ByRef ye As Double) As Boolean
        Dim f0 As Double = 0, f1 As Double = 1
        Dim pp() As Double = {-(x1 - x0), x1 - x0, -(y1 - y0), y1 - y0}
        Dim qq() As Double = {x0 - bx0, bx1 - x0, y0 - by0, by1 - y0}
        For i As Integer = 0 To 3
            If pp(i) = 0 Then
                If qq(i) < 0 Then Return False
            Else
                Dim r As Double = qq(i) / pp(i)
                If pp(i) < 0 Then
                    f0 = Math.Max(f0, r)
                Else
                    f1 = Math.Min(f1, r)
                End If
            End If
        Next
        If f0 > f1 Then Return False
        xe = x0 + f1 * (x1 - x0) : ye = y0 + f1 * (y1 - y0)
        Return True
    End Function

    ' The point where the step (x0, y0)-(x1, y1) leaves the grid.
    Private Sub pt_clip(ByVal x0 As Double, ByVal y0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByRef xe As Double, ByRef ye As Double)
        Dim p As PTPeriod = pt_per
        If Not pt_segbox(x0, y0, x1, y1, p.xmn, p.ymn, p.xmn + (p.nx - 1) * p.dx, p.ymn + (p.ny - 1) * p.dy, xe, ye) Then
            xe = x0 : ye = y0
        End If
    End Sub

    ' Two independent standard normal numbers (Box-Muller).
    Private Sub pt_gauss(ByRef z1 As Double, ByRef z2 As Double)
        Dim u1 As Double = 1.0 - pt_rnd.NextDouble(), u2 As Double = pt_rnd.NextDouble()
        Dim r As Double = Math.Sqrt(-2 * Math.Log(u1))
        z1 = r * Math.Cos(2 * Math.PI * u2)
        z2 = r * Math.Sin(2 * Math.PI * u2)
    End Sub

    ''' <summary>
    ''' Reads an ESRI ASCII grid (cell centres or corners, CELLSIZE or DX and DY) into a(ix, iy)
    ''' with iy = 0 the southern row; x0, y0 are the centre of the south-west cell. The kriging
    ''' engine reads its external drift grids with it too.
    ''' </summary>
    Friend Function pt_read_asc(ByVal fname As String, ByRef nc As Integer, ByRef nr As Integer, ByRef x0 As Double, ByRef y0 As Double, _
                                 ByRef dx As Double, ByRef dy As Double, ByRef nodata As Double) As Double(,)
        Dim tok() As String
        Using sr As New StreamReader(fname)
            tok = sr.ReadToEnd().Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
        Dim k As Integer = 0
        Dim xc, yc As Boolean
        dx = 0 : dy = 0 : nodata = Double.NaN
        Do While k < tok.Length - 1 AndAlso Char.IsLetter(tok(k)(0))
            Dim v As Double = knum(tok(k + 1))
            Select Case tok(k).ToUpper()
                Case "NCOLS" : nc = CInt(v)
                Case "NROWS" : nr = CInt(v)
                Case "XLLCENTER" : x0 = v : xc = True
                Case "XLLCORNER" : x0 = v
                Case "YLLCENTER" : y0 = v : yc = True
                Case "YLLCORNER" : y0 = v
                Case "CELLSIZE" : dx = v : dy = v
                Case "DX" : dx = v
                Case "DY" : dy = v
                Case "NODATA_VALUE" : nodata = v
            End Select
            k += 2
        Loop
        If dy = 0 Then dy = dx
        If dx <= 0 Or nc < 1 Or nr < 1 Then Throw New Exception("Grid header error: " & fname)
        If Not xc Then x0 += dx / 2
        If Not yc Then y0 += dy / 2
        If tok.Length - k < nc * nr Then Throw New Exception("Grid data incomplete: " & fname)
        Dim a(nc - 1, nr - 1) As Double
        For r As Integer = nr - 1 To 0 Step -1
            For c As Integer = 0 To nc - 1
                a(c, r) = knum(tok(k))
                k += 1
            Next
        Next
        Return a
    End Function

    ' Bilinear value of grid a at (x, y) over the nodes that have data; positions outside take the
    ' nearest edge.
    Private Function pt_interp(ByVal a(,) As Double, ByVal nc As Integer, ByVal nr As Integer, ByVal x0 As Double, ByVal y0 As Double, _
                               ByVal dx As Double, ByVal dy As Double, ByVal nodata As Double, ByVal x As Double, ByVal y As Double) As Double
        Dim fx As Double = Math.Max(0, Math.Min(nc - 1, (x - x0) / dx))
        Dim fy As Double = Math.Max(0, Math.Min(nr - 1, (y - y0) / dy))
        Dim i As Integer = CInt(Math.Floor(fx)), k As Integer = CInt(Math.Floor(fy))
        Dim s, w As Double
        For m As Integer = 0 To 1
            For n As Integer = 0 To 1
                Dim ii As Integer = Math.Min(i + m, nc - 1), kk As Integer = Math.Min(k + n, nr - 1)
                Dim f As Double = (1 - Math.Abs(fx - (i + m))) * (1 - Math.Abs(fy - (k + n)))
                If f > 0 AndAlso Not (a(ii, kk) = nodata Or Double.IsNaN(a(ii, kk))) Then
                    s += a(ii, kk) * f : w += f
                End If
            Next
        Next
        If w > 0 Then Return s / w
        Return 0
    End Function

    ' Wells of a well file (see read_wellfile); "nowells.dat" stands for none.
    Private Sub pt_read_wells(ByVal fname As String, ByVal p As PTPeriod)
        If fname = "" OrElse Path.GetFileName(fname).ToLower() = "nowells.dat" Then Exit Sub
        If Not File.Exists(fname) Then Throw New Exception("Well file not found: " & fname)
        Dim ws As List(Of String()) = read_wellfile(fname)
        Dim n As Integer = ws.Count
        If n <= 0 Then Exit Sub
        ReDim p.wx(n - 1), p.wy(n - 1), p.wq(n - 1), p.wr(n - 1), p.wrec(n - 1)
        For i As Integer = 0 To n - 1
            Dim tk() As String = ws(i)
            p.wx(i) = knum(tk(0)) : p.wy(i) = knum(tk(1)) : p.wq(i) = knum(tk(2))
            If tk.Length > 3 Then p.wr(i) = knum(tk(3))
            p.wrec(i) = tk.Length > 5 AndAlso tk(5).ToUpper() = "R"
        Next
    End Sub

    ' Segments of a line-sink file (see read_sinkfile); "nosinks.dat" stands for none.
    Private Sub pt_read_sinks(ByVal fname As String, ByVal p As PTPeriod)
        If fname = "" OrElse Path.GetFileName(fname).ToLower() = "nosinks.dat" Then Exit Sub
        If Not File.Exists(fname) Then Throw New Exception("Line sink file not found: " & fname)
        Dim sg As List(Of Double()) = read_sinkfile(fname)
        If sg.Count = 0 Then Exit Sub
        p.sx1 = sg.Select(Function(g) g(0)).ToArray() : p.sy1 = sg.Select(Function(g) g(1)).ToArray()
        p.sx2 = sg.Select(Function(g) g(2)).ToArray() : p.sy2 = sg.Select(Function(g) g(3)).ToArray()
    End Sub

    ' A file name from tokens(k...) of a grid line; names with spaces are joined up to the first
    ' existing file. The last token (the end time) is never taken.
    Private Function pt_name(ByVal tk() As String, ByRef k As Integer) As String
        Dim s As String = tk(k)
        For m As Integer = k To tk.Length - 2
            If m > k Then s &= " " & tk(m)
            If File.Exists(s) Then
                k = m + 1
                Return s
            End If
        Next
        s = tk(k)
        k += 1
        Return s
    End Function

    Private Function pt_isnum(ByVal s As String, ByRef v As Double) As Boolean
        If Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, v) Then Return True
        Return Double.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, v)
    End Function

End Module
