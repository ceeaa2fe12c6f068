''' <summary>
''' Builds and paints a small 3D figure with System.Drawing: three 100-point circles lying in the
''' xy, yz and xz planes, and an axis cross with ends at ±90. Points sit in matrices whose rows 1–3
''' are x, y, z with one column per point, index 0 unused; generate_matrices fills them and keeps
''' originals for reset. MatrixRotate, MatrixScale and mtrxTranslate transform the matrices, and
''' Draw and Drawx project each point to (midx + x·unitx, midy − y·unity), so those four values must
''' be set before painting.
''' </summary>
Module _3D

    Private xx, yy, p As Object
    ''' <summary>
    ''' cMR and xMR are the working points of the circles and of the axis cross; orig and xorig keep
    ''' their untransformed layouts.
    ''' </summary>
    Public cMR(,), cML(,), orig(,), xorig(,) As Single
    ''' <summary>
    ''' Row k holds the column indices of the two points joined by connection k.
    ''' </summary>
    Public cDraw(,) As Integer
    Public xMR(,) As Single
    Public xDraw(,) As Integer
    Public xn, yn As Integer
    Private x1, y1, z1 As Single
    Public midx, midy, unitx, unity, unitPx, unitPy, angl3D As Single
    ''' <summary>
    ''' Projected points of the three circles in connection order, filled by drawLineP; each takes
    ''' exactly 100 points.
    ''' </summary>
    Private m_p1(99) As System.Drawing.Point
    Private m_p2(99) As System.Drawing.Point
    Private m_p3(99) As System.Drawing.Point
    Public threeD As Boolean
    Public showP As Boolean
    Public pzHide As Boolean
    Public pFill As Boolean
    Public persp As Boolean
    Public lns As Boolean
    Public showGrid As Boolean
    Public fileOpened As Boolean
    Public gridColor
    ''' <summary>
    ''' Must run before any transform or painting. With i = 100, cMR columns 1–100 hold the xy
    ''' circle, 101–200 the yz circle and 201–300 the xz circle.
    ''' </summary>
    Public Sub generate_matrices()
        Try
            Dim i As Integer
            Dim carray(,) As Single

            i = 100 ' Initial number of points to define; use i*3+1 points to draw cirlce

            ' Dimension matrices and draw array

            ReDim cMR(3, i * 3)
            ReDim cML(3, i * 3)
            ReDim orig(3, i * 3)
            ReDim cDraw(i * 3, 2)
            ReDim xMR(3, 6) ' a cross with 3 lines, each line starts in 0,0,0 and ends in (-90,0,0) as example for c-line
            ReDim xDraw(3, 2)
            ReDim xorig(3, 6)


            generate_circlepoints(i, carray)


            For j As Integer = 1 To i
                ' c-Line:
                cMR(1, j) = carray(0, j)
                cMR(2, j) = carray(1, j)
                cMR(3, j) = 0
                ' b-Line:
                cMR(1, j + i) = 0
                cMR(2, j + i) = carray(1, j)
                cMR(3, j + i) = carray(0, j)
                ' a-Line:
                cMR(1, j + 2 * i) = carray(0, j)
                cMR(2, j + 2 * i) = 0
                cMR(3, j + 2 * i) = carray(1, j)
            Next
            ' Array assignment shares the reference, so orig stays untransformed only while cMR is
            ' replaced by a new array, as MatrixRotate and MatrixScale do, rather than changed in
            ' place, as mtrxTranslate does.
            orig = cMR ' save original point-matrix for future reset-function


            Dim n As Integer
            n = 0
            ' Connection n joins point n to n+1 within each circle; the second and third circles
            ' are offset by 100 and 200.
            For n = 1 To (i - 1)
                Dim x, y As Single
                x = n
                y = n + 1
                ' Connecting Lines
                ' (i = number of point per axe)
                ' c-Line:
                cDraw(n, 1) = x
                cDraw(n, 2) = y
                ' b-Line:
                cDraw(n + i, 1) = (x + i)
                cDraw(n + i, 2) = (y + i)
                ' a-Line:
                cDraw(n + 2 * i, 1) = (x + 2 * i)
                cDraw(n + 2 * i, 2) = (y + 2 * i)
            Next
            ' close axis when passed j deenumerator:
            cDraw(i, 1) = i
            ' Connections 100, 200 and 300 close each ring by joining its last point to its first
            ' (1, 101, 201).
            cDraw(i, 2) = cDraw(1, 1)
            ' 
            cDraw(i + i, 1) = (i + i) '101
            cDraw(i + i, 2) = cDraw(i + 1, 1) '101
            '
            cDraw(i + 2 * i, 1) = (i + 2 * i)
            cDraw(i + 2 * i, 2) = cDraw(2 * i + 1, 1)

            ' Points 1–2 lie on the x axis, 3–4 on y and 5–6 on z; xDraw joins them in those
            ' pairs.
            xMR(1, 1) = -90 ' X-MATRIX, FIRST POINT / y-AXE
            xMR(2, 1) = 0
            xMR(3, 1) = 0
            xMR(1, 2) = 90
            xMR(2, 2) = 0
            xMR(3, 2) = 0
            '
            xMR(1, 3) = 0
            xMR(2, 3) = 90
            xMR(3, 3) = 0
            xMR(1, 4) = 0
            xMR(2, 4) = -90
            xMR(3, 4) = 0
            '
            xMR(1, 5) = 0 ' X-MATRIX, FIRST POINT / z-AXE
            xMR(2, 5) = 0
            xMR(3, 5) = 90
            xMR(1, 6) = 0
            xMR(2, 6) = 0
            xMR(3, 6) = -90
            '
            ' X DRAWING MATRIX / CONNECTING LINES
            xorig = xMR
            xDraw(1, 1) = 1 ' y-axe
            xDraw(1, 2) = 2
            xDraw(2, 1) = 3
            xDraw(2, 2) = 4
            xDraw(3, 1) = 5 'z-axe
            xDraw(3, 2) = 6
            '
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub
    Sub generate_circlepoints(ByVal np As Integer, ByRef temparray(,) As Single)
        '
        '   this function generates (x,y) coordinates
        '   on a circular curve, given the number of points (np) to define
        '   into the function. 
        '
        Dim alfa, pi, pif, r As Single
        Dim i As Integer
        Dim radgr As Single

        pi = 0.01
        pif = 1
        r = 50
        ReDim temparray(1, np)


        ' x = r·cos a − r·sin a, y = r·sin a + r·cos a traces a circle of radius r·√2 ≈ 70.7
        ' turned by 45°; with np = 100, i = 25 gives a = 90 and (−50, 50). Column 0 stays 0.
        For i = 1 To np
            alfa = 360 / np * i
            radgr = Math.PI / 180 * alfa
            temparray(0, i) = r * Math.Cos(radgr) - r * Math.Sin(radgr) 'pix
            temparray(1, i) = r * Math.Sin(radgr) + r * Math.Cos(radgr) 'piy
        Next

    End Sub
    'three dimensions
    Sub drawCirclex(ByRef x As Double, ByRef y As Double, ByRef Z As Double, ByRef s As Double, ByRef g As System.Drawing.Graphics, ByVal axis As String)

        Dim pf, p As Double
        Dim Font As New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Bold)
        Dim pFactor, myOffset As Double
        Dim format As New StringFormat

        format.Alignment = StringAlignment.Center

        ' p is Z + 1, or 1/(1 − Z) when that would be negative, so it never drops below 0: Z = −3
        ' gives 0.25. Under persp s grows by s·p, and s is ByRef.
        Pf = 1
        p = Z + Pf
        If Z + Pf < 0 Then
            p = 1 / (Pf - Z)
        End If
        If persp Then
            myOffset = Z * pFactor
            s = s + s * p
        Else
            myOffset = 0
        End If

        If LCase(axis) = "y" Then
            Dim yl As Single
            ' The y label is drawn 20 units above its point.
            yl = y + 20
            g.DrawString(axis, Font, Brushes.Black, midx + x * (unitx + myOffset), midy - yl * (unity + myOffset))
        Else
            g.DrawString(axis, Font, Brushes.Black, midx + x * (unitx + myOffset), midy - y * (unity + myOffset))
        End If
        Font.Dispose()
        format.Dispose()

    End Sub
    'three dimensions
    Sub drawLinePx(ByVal p1 As Integer, ByVal p2 As Integer, ByVal mtrx(,) As Single, ByRef g As System.Drawing.Graphics)
        Dim pn As New System.Drawing.Pen(System.Drawing.Color.Purple, 2.0)
        Dim p, myPersp1, myPersp2 As Single

        If persp Then
            myPersp1 = mtrx(3, p1) * p
            myPersp2 = mtrx(3, p2) * p
        End If

        ' Screen y is midy minus the scaled y, since pixel y grows downward.
        g.DrawLine(pn, midx + mtrx(1, p1) * (unitx + myPersp1), midy - mtrx(2, p1) * (unity + myPersp1), midx + mtrx(1, p2) * (unitx + myPersp2), midy - mtrx(2, p2) * (unity + myPersp2))
        pn.Dispose()

    End Sub
    Sub Draw(ByVal md(,) As Integer, ByVal ma(,) As Single, ByRef g As System.Drawing.Graphics)
        Dim i As Integer
        Dim b As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(40, 255, 0, 0))
        Dim bb As New System.Drawing.SolidBrush(Color.FromArgb(40, 0, 255, 0))
        Dim borderPen As New Pen(mPublics.sbMedLight, 1)
        Dim b2 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(40, 102, 116, 163))
        Try
            ' lns is forced True, so the loop always runs; an exception in it is swallowed and the
            ' polygons keep whatever points the buffers already hold.
            lns = True
            If lns Then
                ' Row i passes its start point to drawLineP as slot i − 1, so rows 1–100, 101–200
                ' and 201–300 fill m_p1, m_p2 and m_p3; md must follow cDraw's 300-row layout.
                For i = 1 To md.GetUpperBound(0) 'connecting lines
                    Call drawLineP(i - 1, md(i, 1), md(i, 2), ma, g)
                Next
            End If
        Catch ex As Exception

        End Try

        ' The xy and yz rings are filled only when vardim is 3; the xz ring always is. Alpha 40
        ' keeps the fills translucent.
        If vardim = 3 Then
            g.DrawPolygon(Pens.Red, m_p1)
            g.DrawPolygon(Pens.Green, m_p2)
            g.FillPolygon(b, m_p1)
            g.FillPolygon(bb, m_p2)

        End If
        g.DrawPolygon(borderPen, m_p3)
        g.FillPolygon(b2, m_p3)
        b.Dispose()
        bb.Dispose()
        borderPen.Dispose()
        b2.Dispose()

        showP = True
        If showP Then
            Dim t As Single
            For i = 1 To UBound(ma, 2)
                If pzHide Then
                    If ma(3, i) > 0 Then
                        t = 2
                        drawCircle(ma(1, i), ma(2, i), ma(3, i), t, g)
                    End If
                Else
                    t = 2
                    drawCircle(ma(1, i), ma(2, i), ma(3, i), t, g)
                End If
            Next
        End If


    End Sub

    Sub drawCircle(ByRef x As Single, ByRef y As Single, ByRef Z As Single, ByRef s As Single, ByRef g As System.Drawing.Graphics)

        Dim Pf, pz As Single
        Dim Font As New System.Drawing.Font("Arial", 7, System.Drawing.FontStyle.Bold)
        Dim myOffset As Single
        Dim format As New StringFormat

        format.Alignment = StringAlignment.Center

        Pf = 1
        pz = Z + Pf

        If Z + Pf < 0 Then
            pz = 1 / (Pf - Z)
        End If
        If persp Then
            myOffset = Z * p
            s = s + s * pz
        Else
            myOffset = 0
        End If
        Font.Dispose()
        format.Dispose()

    End Sub
    ''' <summary>
    ''' Stores the projected start point of connection p1→p2 in the buffer chosen by i (0–99,
    ''' 100–199, 200–299); Point takes integers, so coordinates are rounded to whole pixels.
    ''' </summary>
    Sub drawLineP(ByVal i As Integer, ByVal p1 As Integer, ByVal p2 As Integer, ByVal mtrx(,) As Single, ByRef g As System.Drawing.Graphics)
        Dim p3 As System.Drawing.Point
        p3 = New System.Drawing.Point
        Dim myPersp1, myPersp2 As Single

        If persp Then

            myPersp1 = mtrx(3, p1) * p
            myPersp2 = mtrx(3, p2) * p
        End If
        p3 = New System.Drawing.Point(midx + mtrx(1, p1) * (unitx + myPersp1), midy - mtrx(2, p1) * (unity + myPersp1))

        If i < 100 Then
            m_p1(i) = p3
        ElseIf i < 200 Then
            m_p2(i - 100) = p3
        Else
            m_p3(i - 200) = p3
        End If

    End Sub
    'three dimensions
    Sub MatrixRotateMa(ByVal x As Single, ByVal y As Single, ByVal Z As Single)
        'rotiert die kopie der originalmatrix cOrig
        MatrixRotate(x, y, Z, cMR)
    End Sub
    ''' <summary>
    ''' Angles are in radians. The arrays use indices 1–3, the first index being the row as
    ''' MatrixMult reads it. Rotation about x is applied first, then y, then z, giving Rz·Ry·Rx·ma;
    ''' another order gives another orientation.
    ''' </summary>
    Sub MatrixRotate(ByRef x As Single, ByRef y As Single, ByRef Z As Single, ByRef ma(,) As Single)
        ': erzeugt Rotationsmatrix mR
        Dim mRx(3, 3), mRy(3, 3), mRz(3, 3) As Single '4x4 Matrix
        '
        mRx(1, 1) = 1
        mRx(2, 1) = 0
        mRx(3, 1) = 0
        mRx(1, 2) = 0
        mRx(2, 2) = Math.Cos(x)
        mRx(3, 2) = -Math.Sin(x)
        mRx(1, 3) = 0
        mRx(2, 3) = Math.Sin(x)
        mRx(3, 3) = Math.Cos(x)
        '
        mRy(1, 1) = Math.Cos(y)
        mRy(2, 1) = 0
        mRy(3, 1) = Math.Sin(y)
        mRy(1, 2) = 0
        mRy(2, 2) = 1
        mRy(3, 2) = 0
        mRy(1, 3) = -Math.Sin(y)
        mRy(2, 3) = 0
        mRy(3, 3) = Math.Cos(y)
        '
        mRz(1, 1) = Math.Cos(Z)
        mRz(2, 1) = -Math.Sin(Z)
        mRz(3, 1) = 0
        mRz(1, 2) = Math.Sin(Z)
        mRz(2, 2) = Math.Cos(Z)
        mRz(3, 2) = 0
        mRz(1, 3) = 0
        mRz(2, 3) = 0
        mRz(3, 3) = 1
        '

        ma = MatrixMult(mRx, ma)
        ma = MatrixMult(mRy, ma)
        ma = MatrixMult(mRz, ma)
    End Sub
    'three dimensions
    Public Function MatrixMult(ByRef matrixA(,) As Single, ByRef matrixB(,) As Single) As Single(,)
        '
        ' purpose:      multiply two matrices
        '

        Dim c, i, j, rows1, rows2, cols1, cols2 As Integer
        Dim p As Single
        Dim matrix3(,) As Single

        ' All loops start at 1, so index 0 of the inputs is ignored and stays 0 in the result;
        ' bounds (3,3) by (3,300) give (3,300).
        rows1 = UBound(matrixA)
        cols1 = UBound(matrixA, 2)
        rows2 = UBound(matrixB)
        cols2 = UBound(matrixB, 2)

        ' Check for matrix compatibility
        If cols1 <> rows2 Then
            ' On a mismatch the caller gets matrixB back unchanged.
            MatrixMult = matrixB
            MsgBox("ERROR: Matrix dimensions are not valid for multiplication", MsgBoxStyle.Critical, "MatrixMult()")
            Exit Function
        End If

        ReDim matrix3(rows1, cols2)

        ' Multiple matrices
        For i = 1 To rows1
            For j = 1 To cols2

                ' multiple all values for current row and colum of output matrix
                For c = 1 To cols1
                    p = p + (matrixA(i, c) * matrixB(c, j))

                Next

                ' output values
                matrix3(i, j) = p
                ' Nothing sets a Single to 0, resetting the sum for the next entry.
                p = Nothing

            Next
        Next

        MatrixMult = matrix3
    End Function
    'three dimensions
    Sub mtrxTranslate(ByRef x As Single, ByRef y As Single, ByRef Z As Single, ByRef ma(,) As Single)
        ': verschiebt alle Punkte einer Matrix um [Einheiten]

        Dim i As Integer
        ' Changes ma in place, so every reference to that array sees the shift.
        For i = 1 To UBound(ma, 2) 'extract no. of cols
            ma(1, i) = ma(1, i) + x
            ma(2, i) = ma(2, i) + y
            ma(3, i) = ma(3, i) + Z
        Next i

    End Sub
    'three dimensions
    Sub scale3D(ByVal scalh, ByVal scalv)
        ' The two steps reduce to 1/scal: scalh = 0.5 becomes 0.5, then 1/(1 − 0.5) = 2; scalh = 2
        ' gives 0.5, and 0 gives an infinite factor. z keeps scale 1.
        scalh = (100 - scalh * 100) / 100
        scalv = (100 - scalv * 100) / 100
        MatrixScale1(1 / (1 - scalh), 1 / (1 - scalv), 1)

    End Sub
    'three dimensions
    Sub MatrixScale1(ByVal x As Single, ByVal y As Single, ByVal Z As Single)
        'skaliert die kopie der originalmatrix cOrig
        MatrixScale(x, y, Z, cMR)
    End Sub
    'three dimensions
    Sub MatrixScale(ByVal x As Single, ByVal y As Single, ByVal Z As Single, ByRef ma(,) As Single)
        ': skaliert eine Matrix

        Dim mSCA(3, 3) As Single
        '
        mSCA(1, 1) = x
        mSCA(2, 1) = 0
        mSCA(3, 1) = 0
        mSCA(1, 2) = 0
        mSCA(2, 2) = y
        mSCA(3, 2) = 0
        mSCA(1, 3) = 0
        mSCA(2, 3) = 0
        mSCA(3, 3) = Z
        '
        ma = MatrixMult(mSCA, ma)

    End Sub
    'three dimensions
    Sub reset_matrix()
        frmVar.xxt = xx
        frmVar.yyt = yy
        frmVar.x1t = x1
        frmVar.y1t = y1
    End Sub
    'three dimensions
    Sub reset()
        xx = 0
        yy = 0
        x1 = 0
        y1 = 0

        ' Makes cMR and xMR refer to the arrays saved by generate_matrices.
        cMR = orig
        xMR = xorig
    End Sub
    'three dimensions
    Sub Drawx(ByVal md(,) As Integer, ByVal ma(,) As Single, ByRef g As System.Drawing.Graphics)
        Dim i As Integer

        Try

            lns = True
            If lns Then
                For i = 1 To md.GetUpperBound(0) 'connecting lines
                    drawLinePx(md(i, 1), md(i, 2), ma, g)
                Next
            End If
        Catch ex As Exception

        End Try

        Dim arr(5) As String
        arr(1) = "X"
        arr(3) = "Z"
        arr(5) = "Y"

        showP = True
        If showP Then
            ' Only odd points, the first of each axis pair, get labels: point 1 (x axis) is
            ' labelled X, point 3 (y axis) Z and point 5 (z axis) Y.
            For i = 1 To UBound(ma, 2) Step 2
                If pzHide Then
                    ' With pzHide, labels whose point has z ≤ 0 are skipped.
                    If ma(3, i) > 0 Then
                        drawCirclex(ma(1, i), ma(2, i), ma(3, i), 2, g, arr(i)) 'cmr+cml
                    End If
                Else
                    drawCirclex(ma(1, i), ma(2, i), ma(3, i), 2, g, arr(i))
                End If
            Next
        End If
    End Sub
End Module
