' Three index finders locate the row, column and layer that hold a point in a finite-difference
' grid. An event selector runs the frmEvOpt dialog and turns its selected rows into 1-based event,
' grid-file and break-time arrays. For TT_parttrack events it first checks every chosen grid
' through check_grid, which reads each file header with read_asc. Results pass back through ByRef
' arguments and module-level variables such as gridfiles, endtime and line. Small helpers return
' the maximum, minimum, mean and sample standard deviation of an array, and read_cross_infile
' loads a column table.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Drawing.Color
Partial Module mTools
    Public Sub getI(ByRef i, ByRef j, ByRef k, ByVal xx, ByVal yy, ByVal zz, ByVal mmx, ByVal mmy, ByVal botm, ByVal nlay, ByVal nrow, ByVal ncol)
        '   ******************************************************************************
        '   get the i indices for all of the cells comprising the finite-difference
        '   subgrid around the requested general coordinates
        '   ******************************************************************************
        '
        For i = 1 To nrow
            ' Rows are numbered from the top, so row i covers yy in (mmy(nrow-i), mmy(nrow-i+1)].
            ' With nrow=3 and mmy = 0,10,20,30, a yy of 25 gives i=1 and a yy of 5 gives i=3. When
            ' no band matches, i is left at nrow+1.
            If yy <= mmy(nrow - i + 1) And yy > mmy(nrow - i) Then Exit For
        Next i
    End Sub
    Public Sub getJ(ByRef i, ByRef j, ByRef k, ByVal xx, ByVal yy, ByVal zz, ByVal mmx, ByVal mmy, ByVal botm, ByVal nlay, ByVal nrow, ByVal ncol)
        '   ******************************************************************************
        '   get the j indices for all of the cells comprising the finite-difference
        '   subgrid around the requested general coordinates
        '   ******************************************************************************
        '
        For j = 1 To ncol
            ' Column j covers xx in (mmx(j-1), mmx(j)], counted from mmx(0). An xx outside every
            ' column leaves j at ncol+1.
            If xx <= mmx(j) And xx > mmx(j - 1) Then Exit For
        Next j
    End Sub
    Public Sub getK(ByRef i, ByRef j, ByRef k, ByVal xx, ByVal yy, ByVal zz, ByVal mmx, ByVal mmy, ByVal botm, ByVal nlay, ByVal nrow, ByVal ncol)
        '   ******************************************************************************
        '   get the k indices for all of the cells comprising the finite-difference
        '   subgrid around the requested general coordinates
        '   ******************************************************************************
        '
        If zz < botm(nlay + 1, i, j) Then
            k = 0
            Exit Sub
        End If
        ' Layer k covers [botm(k+1), botm(k)). With bottoms 100, 50 and 0, a zz of 60 gives k=1. A
        ' zz at or above the top botm(1) runs the loop to its end, which also leaves k=0.
        For k = nlay To 1 Step -1
            If zz >= botm(k + 1, i, j) And zz < botm(k, i, j) Then Exit For
        Next k
        Return
    End Sub
    ''' <summary>
    ''' Returns False when the dialog is cancelled or a grid fails check_grid, and True otherwise.
    ''' Every output array is 1-based with element 0 unused and is trimmed to num_selected_events.
    ''' When multy is False, only one row can be selected.
    ''' </summary>
    Function event_selector(ByRef selected_events() As Object, ByRef tot_num_event As Integer, ByRef m_events() As Object, ByRef num_selected_events As Integer, ByRef breaktimes() As Double, ByRef maxtime As Double, Optional ByVal multy As Boolean = True) As Boolean
        Dim i As Integer
        Dim len As Integer
        mEvOpt = New frmEvOpt
        If multy = False Then
            mEvOpt.DGV_grdfiles.MultiSelect = False
        End If
        If mEvOpt.ShowDialog = Windows.Forms.DialogResult.OK Then
            i = 0
            len = 0
            If m_event_type = event_type.TT_parttrack Then
                Dim temp(1000) As Date
                ReDim selected_events(mEvOpt.DGV_grdfiles.Rows.Count)
                ReDim Preserve gridfiles(mEvOpt.DGV_grdfiles.Rows.Count)
                num_selected_events = 0
                ' This scan leaves out the final grid row, but that row's date is used below as
                ' the end of the last interval.
                For i = 0 To mEvOpt.DGV_grdfiles.Rows.Count - 2
                    If mEvOpt.DGV_grdfiles.Rows(i).Selected Then
                        num_selected_events = num_selected_events + 1
                        selected_events(num_selected_events) = mEvOpt.DGV_grdfiles.Rows(i).Cells(0).Value
                        gridfiles(num_selected_events) = mEvOpt.DGV_grdfiles.Rows(i).Cells(2).Value
                    End If
                Next
                ReDim Preserve selected_events(num_selected_events)
                ReDim Preserve gridfiles(num_selected_events)
                ' A grid mismatch exits with the default False result, after the selections have
                ' already been written.
                If check_grid(gridfiles, num_selected_events) = False Then
                    Exit Function
                End If
                For i = 0 To mEvOpt.DGV_grdfiles.Rows.Count - 2
                    If mEvOpt.DGV_grdfiles.Rows(i).Selected Then
                        len = len + 1
                        temp(len - 1) = mEvOpt.DGV_grdfiles.Rows(i).Cells(1).Value
                    End If
                Next
                len = len + 1
                ' After the loop, i equals Rows.Count-1, which is the final row. Its date is
                ' therefore appended as the last entry and also stored as endtime.
                temp(len - 1) = mEvOpt.DGV_grdfiles.Rows(i).Cells(1).Value
                endtime = mEvOpt.DGV_grdfiles.Rows(i).Cells(1).Value
                ReDim Preserve temp(len - 1)
                ' Preserve keeps the caller's breaktimes(0), which serves as the base for every
                ' running sum.
                ReDim Preserve breaktimes(len - 1)
                Dim lenN As Integer, j As Integer
                ' Break times are running totals of whole days between dates, because .Days drops
                ' partial days. For dates at day 0, 10 and 30 with base b, forward order gives b,
                ' b+10, b+30. Otherwise the intervals are taken from the end, giving b, b+20,
                ' b+30.
                If iback = -1 Then
                    For j = 1 To len - 1
                        breaktimes(j) = (temp(j) - temp(j - 1)).Days + breaktimes(j - 1)
                    Next
                Else
                    lenN = len - 1
                    For j = 1 To lenN
                        breaktimes(j) = (temp(lenN - j + 1) - temp(lenN - j)).Days + breaktimes(j - 1)
                    Next
                End If
            ElseIf m_event_type = event_type.ME_parttrack Then
                ReDim selected_events(mEvOpt.DGV_grdfiles.Rows.Count)
                ReDim Preserve gridfiles(mEvOpt.DGV_grdfiles.Rows.Count)
                num_selected_events = 0
                ' This branch scans every row, takes event names from column 1 and leaves
                ' tot_num_event unchanged.
                For i = 0 To mEvOpt.DGV_grdfiles.Rows.Count - 1
                    If mEvOpt.DGV_grdfiles.Rows(i).Selected Then
                        num_selected_events = num_selected_events + 1
                        selected_events(num_selected_events) = mEvOpt.DGV_grdfiles.Rows(i).Cells(1).Value
                        gridfiles(num_selected_events) = mEvOpt.DGV_grdfiles.Rows(i).Cells(2).Value
                    End If
                Next
                ReDim Preserve selected_events(num_selected_events)
                ReDim Preserve gridfiles(num_selected_events)
            ElseIf m_event_type = event_type.CompositeTarget Then
                ' Column 1 fills both selected_events and m_events, and the final row is skipped
                ' as in the first branch.
                ReDim selected_events(mEvOpt.DGV_grdfiles.Rows.Count - 1)
                ReDim Preserve gridfiles(mEvOpt.DGV_grdfiles.Rows.Count)
                ReDim m_events(mEvOpt.DGV_grdfiles.Rows.Count)
                num_selected_events = 0
                For i = 0 To mEvOpt.DGV_grdfiles.Rows.Count - 2
                    If mEvOpt.DGV_grdfiles.Rows(i).Selected Then
                        num_selected_events = num_selected_events + 1
                        selected_events(num_selected_events) = mEvOpt.DGV_grdfiles.Rows(i).Cells(1).Value
                        m_events(num_selected_events) = mEvOpt.DGV_grdfiles.Rows(i).Cells(1).Value
                        gridfiles(num_selected_events) = mEvOpt.DGV_grdfiles.Rows(i).Cells(2).Value
                    End If
                Next
                tot_num_event = num_selected_events
                ReDim Preserve selected_events(num_selected_events)
                ReDim Preserve m_events(num_selected_events)
                ReDim Preserve gridfiles(num_selected_events)
            Else
                ReDim selected_events(mEvOpt.DGV_grdfiles.Rows.Count)
                ReDim Preserve gridfiles(mEvOpt.DGV_grdfiles.Rows.Count)
                num_selected_events = 0
                ' All other event types scan every row and take event names from column 0.
                For i = 0 To mEvOpt.DGV_grdfiles.Rows.Count - 1
                    If mEvOpt.DGV_grdfiles.Rows(i).Selected Then
                        num_selected_events = num_selected_events + 1
                        selected_events(num_selected_events) = mEvOpt.DGV_grdfiles.Rows(i).Cells(0).Value
                        gridfiles(num_selected_events) = mEvOpt.DGV_grdfiles.Rows(i).Cells(2).Value
                    End If
                Next
                tot_num_event = num_selected_events
                ReDim Preserve selected_events(num_selected_events)
                ReDim Preserve gridfiles(num_selected_events)
            End If
        Else
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Stops at the first file whose header differs from the shared nx, ny, xmn, ymn, xsiz and
    ''' ysiz, shows a message and returns False. Real values are compared only by their Int parts,
    ''' so 100.2 and 100.9 match.
    ''' </summary>
    Function check_grid(ByVal gridfiles, ByVal num_selected_events) As Boolean
        'consistency check grid size
        Dim nx, ny As Integer
        Dim xmin, ymin, xsize, ysize As Double
        For i = 1 To num_selected_events
            ' If read_asc fails to set one of these values, it stays NaN and compares unequal to
            ' everything, so the file is reported as inconsistent.
            xmin = Double.NaN
            ymin = Double.NaN
            xsize = Double.NaN
            ysize = Double.NaN
            read_asc(gridfiles(i), nx, ny, xmin, ymin, xsize, ysize)
            If nx <> mPublics.nx Or ny <> mPublics.ny Or Int(xmin) <> Int(mPublics.xmn) Or Int(ymin) <> Int(mPublics.ymn) Or Int(xsize) <> Int(mPublics.xsiz) Or Int(ysize) <> Int(mPublics.ysiz) Then
                MsgBox("Error, Inconsistent Grid Size in file " & gridfiles(i) & " !?!", MsgBoxStyle.Critical)
                Return False
            End If
        Next
        Return True
    End Function
    Sub read_asc(ByVal grdf As String, ByRef nx As Integer, ByRef ny As Integer, ByRef xmin As Double, ByRef ymin As Double, ByRef dx As Double, ByRef dy As Double)
        ' File number 1 is fixed, so it must not already be open. A failure to open the file
        ' happens outside the Try block and reaches the caller.
        FileOpen(1, grdf, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Dim at_ncol, at_nrow, at_cellsize, at_xulcorner, at_yulcorner, at_BadValue As String
        Try
            ' The header lines are read in fixed order; a CELLSIZE line gives dx and dy, otherwise a
            ' sixth line gives dy. Any read or conversion error is ignored, which leaves the
            ' remaining ByRef values unchanged. A count above 32767 fails CShort the same way.
            line = LineInput(1)
            ' Each header line is read as a label and then a value, in the order column count, row
            ' count, x corner, y corner, cell size.
            at_ncol = wordparse(line, 0, 0)
            nx = CShort(wordparse(line, 0, 0))
            line = LineInput(1)
            at_nrow = wordparse(line, 0, 0)
            ny = CShort(wordparse(line, 0, 0))
            line = LineInput(1)
            at_xulcorner = wordparse(line, 0, 0)
            xmin = wordparse(line, 0, 0)
            line = LineInput(1)
            at_yulcorner = wordparse(line, 0, 0)
            ymin = wordparse(line, 0, 0)
            line = LineInput(1)
            at_cellsize = wordparse(line, 0, 0)
            dx = wordparse(line, 0, 0)
            If UCase(at_cellsize) = "CELLSIZE" Then
                dy = dx
            Else
                line = LineInput(1)
                at_BadValue = wordparse(line, 0, 0)
                dy = wordparse(line, 0, 0)
            End If
        Catch ex As Exception

        End Try
        FileClose(1)
    End Sub
    Public Function m_max(ByVal array() As Double) As Double
        'MAX value in an array
        Dim max As Double
        Dim i As Integer
        ' An empty array returns this starting value of -1.0E+30.
        max = -1.0E+30
        For i = 0 To array.GetUpperBound(0)
            max = Math.Max(max, array(i))
        Next i
        Return max
    End Function
    Public Function m_min(ByVal array() As Double) As Double
        'Minimum value in an array
        Dim min As Double
        Dim i As Integer
        ' An empty array returns this starting value of 1.0E+30.
        min = 1.0E+30
        For i = 0 To array.GetUpperBound(0)
            min = Math.Min(min, array(i))
        Next i
        Return min
    End Function
    Public Function m_ave(ByVal array() As Double) As Double
        'Average of the sample, only for now, missing values are not accounted for
        Dim ave As Double
        Dim i As Integer
        ave = 0.0#
        For i = 0 To array.GetUpperBound(0)
            ' Each element is divided by the count before it is added, so [2, 4] gives 1 + 2 = 3.
            ' An empty array skips the loop and returns 0.
            ave = ave + (array(i) / (array.GetUpperBound(0) + 1))
        Next i
        Return ave
    End Function
    ''' <summary>
    ''' Computes the sample standard deviation, dividing by the count minus one, over the elements
    ''' that IsNumeric accepts. For [2, 4, 6] the mean is 4 and the squared deviations sum to 8, so
    ''' 8/2 = 4 and the result is 2. Fewer than two numeric values return 0.
    ''' </summary>
    Function StDev(ByRef NumericArray) As Double
        Dim NumCount As Integer
        Dim TotalNums As Double
        Dim UBnd As Integer
        Dim Avg As Double
        Dim VarianceSum As Double
        Dim StartPointer As Integer
        Dim TheElement
        On Error GoTo Err_StDev
        ' Only a failing UBound, such as on a non-array, reaches Err_StDev, which raises the same
        ' error again.
        UBnd = UBound(NumericArray)
        On Error Resume Next
        ' Reading element 0 under Resume Next shows whether the array starts at 0 or at 1. Resume
        ' Next then stays in effect for the rest of the function.
        TheElement = NumericArray(0)
        StartPointer = IIf(Err.Number = 0, 0, 1)
        UBnd = UBound(NumericArray)
        For i = StartPointer To UBnd
            TheElement = NumericArray(i)
            If IsNumeric(TheElement) Then
                NumCount = NumCount + 1
                TotalNums = TotalNums + TheElement
            End If
        Next i
        If NumCount > 1 Then
            Avg = TotalNums / NumCount
            For i = StartPointer To UBnd
                TheElement = NumericArray(i)
                If IsNumeric(TheElement) Then
                    VarianceSum = VarianceSum + (TheElement - Avg) ^ 2
                End If
            Next i
            If NumCount > 1 Then
                NumCount = NumCount - 1
                StDev = Math.Sqrt(VarianceSum / (NumCount))
            End If
        End If
StDev_Exit:
        Exit Function
Err_StDev:
        Err.Raise(Err.Number)
        Resume StDev_Exit
    End Function
    ''' <summary>
    ''' The file holds a title line, then the column count, then one name line per column, which is
    ''' stored in row 0. Data rows follow until end of file or a blank line.
    ''' </summary>
    Sub read_cross_infile(ByRef fnam, ByRef array, ByRef col, ByRef row)
        'This reads in an ascii file and outputs the 2Darray as parsed data
        Dim ff As Integer = FreeFile()
        row = 0
        Try
            FileOpen(ff, fnam, OpenMode.Input)
            line = LineInput(ff)
            col = LineInput(ff)
            ' Space for 65536 data rows is allocated first and trimmed to row at the end. Both
            ' columns and data rows are numbered from 1.
            ReDim array(col, 65536)
            For i = 1 To col
                line = LineInput(ff)
                array(i, 0) = line
            Next
            Do While EOF(ff) = False
                line = LineInput(ff)
                If line = "" Then
                    Exit Do
                Else
                    row = row + 1
                End If
                ' Lines starting with # are skipped after row has been counted, so the next
                ' non-comment line fills that row.
                Do While Left(line, 1) = "#"
                    line = LineInput(ff)
                Loop
                For i = 1 To col
                    array(i, row) = wordparse(line, 0, 0)
                Next
            Loop
            FileClose(ff)
            ReDim Preserve array(col, row)
        Catch e As Exception
            ' On any error the file is closed, a message is shown and datafl is cleared. The array
            ' and row keep whatever was read up to that point.
            FileClose(ff)
            MsgBox("Program is failed to read " & fnam & ControlChars.CrLf & e.Message, MsgBoxStyle.Critical, "ERROR")
            datafl = ""
        End Try
    End Sub
End Module
