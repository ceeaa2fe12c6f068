' Reads line-drift records from a text file into a two-dimensional Object array indexed as
' (column, record), and writes such arrays back out as tab-separated text that begins with a count
' line. The two readers skip lines starting with #, take lines in pairs and tag each record with a
' running uid in the last column; the _st reader carries one extra value per record. The writers
' take an array of the same (column, record) shape. Some write one line per record, and others
' write two endpoint lines per segment between consecutive points. Readers use file channel 1 and
' writers use channel 2, so these calls must not overlap with other open use of those channel
' numbers.
Partial Module mTools

#Region "Public"

#Region "GEO-EAS"
    ''' <summary>
    ''' Read line drift grid data (include internal counter)
    ''' </summary>
    ''' <param name="ls2dfile">Input File Name</param>
    ''' <param name="numdata">Returns the number of records read</param>
    ''' <param name="linedriftdata">Output drift array</param>
    Public Sub read_line_drift(ByRef ls2dfile As String, ByRef numdata As Integer, ByRef linedriftdata As Object)
        Dim counter As Integer
        Dim xtemp As Double
        Dim ytemp As Double
        Dim uid As Integer
        ' uid starts at 1 and rises only when the second line of a pair is stored, so a pair's
        ' first record keeps the previous uid: records 0 and 1 get 1, records 2 and 3 get 2, and
        ' record 4 gets 3.
        uid = 1
        ' Channel 1 stays open until the end of the sub and is closed in the Finally block.
        FileOpen(1, ls2dfile, OpenMode.Input)
        Try
        ' The first value in the file is taken as the count before any # lines are skipped.
        Input(1, numdata)

        ' The array has column rows 0 to 5 and record slots 0 to numdata*2, which leaves room for
        ' two records per counted pair; for example, a count of 3 gives slots 0 to 6.
        ReDim linedriftdata(5, numdata * 2)

        counter = 0
        'Title line
        line = LineInput(1)
        While Left$(line, 1) = "#"
            line = LineInput(1)
        End While
        ' Columns 0 to 3 take successive wordparse results from the same line, converted to
        ' double, double, integer and double; columns 0 and 1 are later compared as x and y.
        linedriftdata(0, 0) = CDbl(wordparse(line, 0))
        linedriftdata(1, 0) = CDbl(wordparse(line, 0))
        linedriftdata(2, 0) = CInt(wordparse(line, 0))
        linedriftdata(3, 0) = CDbl(wordparse(line, 0))
        linedriftdata(4, 0) = uid

        ' Each pass stores one line unconditionally as the start of a pair, then tries to store
        ' the line after it as the pair's second record.
        While Not EOF(1)
            counter = counter + 1
            line = LineInput(1)
            While Left$(line, 1) = "#"
                line = LineInput(1)
            End While
            linedriftdata(0, counter) = CDbl(wordparse(line, 0))
            linedriftdata(1, counter) = CDbl(wordparse(line, 0))
            linedriftdata(2, counter) = CInt(wordparse(line, 0))
            linedriftdata(3, counter) = CDbl(wordparse(line, 0))
            linedriftdata(4, counter) = uid

            ' An exception in this second read is swallowed, such as reading past the end of the
            ' file or a field that won't convert. The pair keeps only what was stored before the
            ' failure, and the loop then tests EOF again.
            Try


                line = LineInput(1)
                xtemp = wordparse(line, 0)
                ytemp = wordparse(line, 0)


                ' The point must differ from the previous point in x or y. A point equal to the
                ' previous one is dropped and does not advance uid.
                If xtemp <> linedriftdata(0, counter) Or ytemp <> linedriftdata(1, counter) Then
                    uid = uid + 1
                    counter = counter + 1
                    linedriftdata(0, counter) = xtemp
                    linedriftdata(1, counter) = ytemp

                    linedriftdata(2, counter) = CInt(wordparse(line, 0))
                    linedriftdata(3, counter) = CDbl(wordparse(line, 0))
                    linedriftdata(4, counter) = uid
                End If


            Catch e As Exception

            End Try
        End While

        Finally
            FileClose(1)
        End Try

        ' numdata becomes the index of the last stored record, not the count, so the records
        ' occupy slots 0 to numdata.
        numdata = counter
    End Sub
    ''' <summary>
    ''' Same pairing, comment skipping and uid rules as read_line_drift, but each record has a
    ''' further double in column 4, and the uid moves to column 5.
    ''' </summary>
    Public Sub read_line_drift_st(ByRef ls2dfile As String, ByRef numdata As Integer, ByRef linedriftdata As Object)
        Dim counter As Integer
        Dim xtemp As Double
        Dim ytemp As Double
        Dim uid As Integer
        uid = 1
        FileOpen(1, ls2dfile, OpenMode.Input)
        Try
        Input(1, numdata)

        ReDim linedriftdata(5, numdata * 2)

        counter = 0
        'Title line
        line = LineInput(1)
        While Left$(line, 1) = "#"
            line = LineInput(1)
        End While
        linedriftdata(0, 0) = CDbl(wordparse(line, 0))
        linedriftdata(1, 0) = CDbl(wordparse(line, 0))
        linedriftdata(2, 0) = CInt(wordparse(line, 0))
        linedriftdata(3, 0) = CDbl(wordparse(line, 0))
        linedriftdata(4, 0) = CDbl(wordparse(line, 0))
        linedriftdata(5, 0) = uid

        While Not EOF(1)
            counter = counter + 1
            line = LineInput(1)
            While Left$(line, 1) = "#"
                line = LineInput(1)
            End While
            linedriftdata(0, counter) = CDbl(wordparse(line, 0))
            linedriftdata(1, counter) = CDbl(wordparse(line, 0))
            linedriftdata(2, counter) = CInt(wordparse(line, 0))
            linedriftdata(3, counter) = CDbl(wordparse(line, 0))
            linedriftdata(4, counter) = CDbl(wordparse(line, 0))
            linedriftdata(5, counter) = uid

            Try


                line = LineInput(1)
                xtemp = wordparse(line, 0)
                ytemp = wordparse(line, 0)


                If xtemp <> linedriftdata(0, counter) Or ytemp <> linedriftdata(1, counter) Then
                    uid = uid + 1
                    counter = counter + 1
                    linedriftdata(0, counter) = xtemp
                    linedriftdata(1, counter) = ytemp

                    linedriftdata(2, counter) = CInt(wordparse(line, 0))
                    linedriftdata(3, counter) = CDbl(wordparse(line, 0))
                    linedriftdata(4, counter) = CDbl(wordparse(line, 0))
                    linedriftdata(5, counter) = uid
                End If


            Catch e As Exception

            End Try
        End While

        Finally
            FileClose(1)
        End Try

        numdata = counter
    End Sub

    ''' <summary>
    ''' Every record from index 0 to the upper bound is written. The header is the negated record
    ''' count, so an upper bound of 9 writes -10.
    ''' </summary>
    Public Function write_linedriftold(ByRef linef As String, ByRef array As Object(,)) As Boolean

        Dim num As Integer
        num = array.GetUpperBound(1)


        Try

            FileOpen(2, linef, OpenMode.Output)

            'number of data
            PrintLine(2, -num - 1)

            'data

            For i = 0 To num
                ' Column 0 is not written; the columns go out in the order 1, 2, 4, 5, 3, each
                ' followed by a tab.
                Print(2, array(1, i), TAB)
                Print(2, array(2, i), TAB)
                Print(2, array(4, i), TAB)
                Print(2, array(5, i), TAB)
                Print(2, array(3, i), TAB)
                ' A line break goes only between records, so the file ends without a trailing
                ' newline.
                If i < num Then
                    PrintLine(2)
                End If
            Next i

            FileClose(2)

        Catch e As Exception
            FileClose(2)
            MsgBox(e.Message)
            Return False
        End Try


        Return True


    End Function
    ''' <summary>
    ''' The header is the record count num+1. Each record then writes every column from 1 to the
    ''' array's last column, skipping column 0.
    ''' </summary>
    Public Function write_ponddrift(ByRef pondf As String, ByRef array As Object(,)) As Boolean

        Dim num As Integer
        num = array.GetUpperBound(1)


        Try

            FileOpen(2, pondf, OpenMode.Output)

            'number of data
            PrintLine(2, num + 1)

            'data

            For i = 0 To num
                For j = 1 To array.GetUpperBound(0)
                    Print(2, array(j, i), TAB)
                Next

                If i < num Then
                    PrintLine(2)
                End If
            Next i

            FileClose(2)

        Catch e As Exception
            FileClose(2)
            MsgBox(e.Message)
            Return False
        End Try

        FileClose(2)
        Return True

    End Function

    ''' <summary>
    ''' Records are grouped by the integer id in column 2, and each group is written as segments
    ''' between its consecutive points in input order.
    ''' </summary>
    Public Function write_linedrift_old(ByRef linef As String, ByRef array As Object(,)) As Boolean

        Dim maxdrift As Integer = 0
        Dim totalnum As Integer
        Dim maxnumpts As Integer = 0
        Dim numperline As Integer()
        totalnum = array.GetUpperBound(1)

        ' In the first pass, numperline is indexed by the column 2 id, so every id must lie
        ' between 0 and the record upper bound. The pass finds the largest id and the largest
        ' group size.
        ReDim numperline(array.GetUpperBound(1))

        Try

            For i = 0 To totalnum
                maxdrift = Math.Max(maxdrift, CInt(array(2, i)))
                numperline(array(2, i)) = (numperline(array(2, i))) + 1
                maxnumpts = Math.Max(maxnumpts, numperline(array(2, i)))
            Next
            ' The ReDim clears the counts so the second pass can rebuild them while filling
            ' driftmat, where group members are stored from index 1.
            ReDim numperline(maxdrift)
            Dim driftmat(maxdrift, maxnumpts) As Object
            Dim pointy As String
            Dim drifttr As Integer
            For i = 0 To totalnum
                pointy = ""
                For j = 0 To array.GetUpperBound(0)
                    ' Each point becomes all its columns joined, with a tab after each one,
                    ' including the last.
                    pointy = pointy & array(j, i) & Chr(9)
                Next

                drifttr = array(2, i)
                numperline(drifttr) = numperline(drifttr) + 1
                driftmat(drifttr, numperline(drifttr)) = pointy

            Next
            ' The header counts segments: a group of n points gives n-1 and an empty group gives
            ' 0, so groups of 3 and 1 points give 2. Id 0 is left out because the sum starts at 1.
            totalnum = 0
            For i = 1 To maxdrift
                totalnum = totalnum + Math.Max(numperline(i) - 1, 0)
            Next

            FileOpen(2, linef, OpenMode.Output)

            'number of data
            PrintLine(2, totalnum)

            'data

            For i = 1 To maxdrift
                ' Each segment writes both endpoints on separate lines, so inner points repeat:
                ' points p1, p2, p3 come out as p1, p2, p2, p3.
                For j = 2 To numperline(i)
                    PrintLine(2, driftmat(i, j - 1))
                    PrintLine(2, driftmat(i, j))
                Next

            Next

            FileClose(2)

        Catch e As Exception
            FileClose(2)
            MsgBox(e.Message)
            Return False
        End Try


        Return True


    End Function
    ''' <summary>
    ''' Data comes from Linedriftdata, not a parameter. Each pair of neighbouring records (i-1, i)
    ''' is written as one segment, and the header is the upper bound, which equals the number of
    ''' such pairs.
    ''' </summary>
    Public Function write_linedrift_old_old(ByRef linef As String) As Boolean

        Try

            FileOpen(2, linef, OpenMode.Output)

            'number of data
            PrintLine(2, Linedriftdata.GetUpperBound(1))

            'data

            For i = 1 To Linedriftdata.GetUpperBound(1)
                For j = 0 To 3
                    If j = 2 Then
                        ' Only the first character of column 2's text form is written.
                        Print(2, Left(CStr(Linedriftdata(j, i - 1)), 1), TAB)

                    Else

                        Print(2, Linedriftdata(j, i - 1), TAB)

                    End If
                Next
                PrintLine(2)
                For j = 0 To 3
                    If j = 2 Then
                        Print(2, Left(CStr(Linedriftdata(j, i)), 1), TAB)

                    Else

                        Print(2, Linedriftdata(j, i), TAB)

                    End If
                Next

                If i < Linedriftdata.GetUpperBound(1) Then
                    PrintLine(2)
                End If
            Next i
            FileClose(2)
            Return True
        Catch e As Exception
            FileClose(2)
            Return False
        End Try

    End Function
#End Region

#End Region

End Module
