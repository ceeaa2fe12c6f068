' Moves drift data between disk and a two-dimensional Object table, where the first index is the
' column and the second is the row. A file chooser picks the path. read_txtfile loads a delimited
' text file with a header into such a table and keeps a per-row flag in column 0. The three
' writers turn a table into well, line or pond drift files; the line and pond writers group rows
' by the value in column 3 through Find_unique. read_well_drift reads a well drift file back into
' a seven-column table, all parsing goes through wordparse on the shared variable line, and the
' writers use file number 2 while read_well_drift uses 1.
Option Strict Off
Option Explicit On

Partial Module mTools

    ''' <summary>
    ''' Shows an OpenFileDialog seeded with title, filter and starting name; on OK the chosen path
    ''' is written back through fname and True is returned, otherwise False is returned.
    ''' </summary>
    Public Function openfile(ByRef title As Object, ByRef filter As Object, ByRef fname As Object) As Boolean
        Dim chooseFile As New Windows.Forms.OpenFileDialog
        ' The marker "noparfile" is cleared so the dialog opens with an empty name box; because
        ' fname is ByRef, the caller's variable is cleared even if the user cancels.
        If fname = "noparfile" Then fname = ""
        With chooseFile
            .Title = title
            .Filter = filter
            .FileName = fname
            If (.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                fname = .FileName
                openfile = True
            Else
                openfile = False
            End If
        End With
    End Function

    ''' <summary>
    ''' Fills array(col, row) from a text file, with row 0 holding the header fields, later rows
    ''' holding data fields, and array(0, row) set True for each loaded row. col and row return the
    ''' field count and the last row index, and errors are shown in a message box rather than
    ''' raised.
    ''' </summary>
    Public Sub read_txtfile(ByRef fnam As String, ByRef col As Integer, ByRef row As Integer, ByRef array As Object)
        Dim file As Integer = FreeFile()
        Dim dum1(256) As Object
        Dim deciphered As Date
        col = 0
        row = 0
        Try
            FileOpen(file, fnam, OpenMode.Input)
            ' The first line is split into header fields; the loop ends only once line is empty,
            ' so it depends on each wordparse call removing a field from line.
            line = LineInput(file)
            Do While line <> ""
                col = col + 1
                dum1(col - 1) = wordparse(line, 0, 0) 'wordparse gets a csv list of delimited values
                If line = "" Then Exit Do
            Loop
            ' A first line that yields a single field is treated as a title, and the next line
            ' supplies the header instead; col is reset so the title is dropped.
            If col = 1 Then
                col = 0
                line = LineInput(file)
                Do While line <> ""
                    col = col + 1
                    dum1(col - 1) = wordparse(line, 0, 0)
                Loop
            End If
            ReDim Preserve dum1(col - 1)
            ' Room is made for up to 100000 data rows; the table is trimmed to the real row count
            ' after reading.
            ReDim array(col, 100000)
            For i = 1 To col
                array(i, 0) = dum1(i - 1)
            Next
            array(0, 0) = True 'there is a header row
            Do While Not EOF(file)
                line = LineInput(file)
                ' A blank line ends the data even if more lines follow it.
                If line = "" Then Exit Do
                row += 1
                ' Lines beginning with # are comments; row is stepped back so the next data line
                ' reuses the index, e.g. data, #note, data fills rows 1 and 2.
                If Left(line, 1) <> "#" Then
                    array(0, row) = True 'Note that arrays default value is false so I don't always have to specify a false value.
                    For i = 1 To col
                        array(i, row) = wordparse(line, 0, 0)
                    Next 'i
                    array(0, j) = True 'array(0,j) is a 1 for a datum in the column row i
                Else
                    row -= 1
                End If
            Loop
            FileClose(file)
            ' ReDim Preserve can resize only the last dimension, which is why rows are the second
            ' index.
            ReDim Preserve array(col, row)
            ' Every cell that parses as a date and contains a slash or hyphen is rewritten as
            ' dd-MMM-yyyy text, header row included.
            For i = 0 To row
                For j = 1 To col
                    'convert dates to txt dates
                    If IsDate(array(j, i)) Then
                        If InStr(array(j, i), "/") <> 0 Or InStr(array(j, i), "-") <> 0 Then
                            deciphered = CDate(array(j, i))
                            array(j, i) = deciphered.ToString("dd-MMM-yyyy")
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            FileClose(file)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a count line, then one tab-separated line of columns 1 to 7 for each row whose column
    ''' 3 is nonzero; column 0 is not written, and any error closes file 2 and returns False.
    ''' </summary>
    Public Function write_welldrift(ByRef file As String, ByRef array As Object) As Boolean
        Dim numdatum, numdatufile As Integer
        ' Row count includes row 0; e.g. column 3 values 4, 0, 2 give a count of 2 and two output
        ' lines.
        numdatum = array.GetUpperBound(1) + 1
        numdatufile = 0
        For i = 0 To numdatum - 1
            'note that number of points is unknown
            If array(3, i) <> 0 Then
                numdatufile = numdatufile + 1
            End If
        Next
        Try
            FileOpen(2, file, OpenMode.Output)
            PrintLine(2, numdatufile)
            For i = 0 To numdatum - 1
                If array(3, i) <> 0 Then
                    For j = 1 To 7
                        Print(2, CStr(array(j, i)), TAB())
                    Next
                    ' No line break follows the table's last row, so the file ends without an
                    ' empty line when that row is written.
                    If i < numdatum - 1 Then
                        PrintLine(2)
                    End If
                End If
            Next
            FileClose(2)
            Return True
        Catch ex As Exception
            FileClose(2)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Groups rows by the line name in column 3 and writes the group count. Each group gets a
    ''' header of its uniquerowofvalues entry and the column 4 value of its first row, then one line
    ''' per member row with columns 1, 2, 5 and 3.
    ''' </summary>
    Public Function write_LineDriftN(ByRef file As String, ByRef array As Object) As Boolean
        Dim numdatum, numdatufile, uniqueline, numuniq As Integer
        Dim uniquerowofvalues() As Integer
        Dim k As Integer
        ' Here numdatum is the last row index, so the loops below include it.
        numdatum = array.GetUpperBound(1)
        numdatufile = 0
        uniqueline = -1
        Dim finduniq(1) As Object
        Dim col As Integer = 3 'column with line name
        ReDim uniquerowofvalues(1)
        ' The group count is taken from the length of uniquerowofvalues after this call, and
        ' finduniq(k) is the key matched against column 3.
        Find_unique(uniqueline, finduniq, uniquerowofvalues, array, col, Not header_exists)
        numuniq = uniquerowofvalues.GetUpperBound(0) + 1
        Try
            FileOpen(2, file, OpenMode.Output)
            'find max counts and number of lines
            PrintLine(2, numuniq)
            For k = 1 To numuniq
                Print(2, uniquerowofvalues(k - 1), TAB())
                ' Only the first matching row supplies the header's column 4 value.
                For i = 0 To numdatum
                    If array(3, i) = finduniq(k - 1) Then
                        PrintLine(2, array(4, i))
                        Exit For
                    End If
                Next
                For i = 0 To numdatum
                    If array(3, i) = finduniq(k - 1) Then
                        Print(2, array(1, i), TAB())
                        Print(2, array(2, i), TAB())
                        Print(2, array(5, i), TAB())
                        PrintLine(2, array(3, i), TAB())
                    End If
                Next
            Next
            FileClose(2)
            Return True
        Catch ex As Exception
            FileClose(2)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses the same column 3 grouping as write_LineDriftN, but the header carries columns 5 and 4
    ''' of the group's first row and member lines carry only columns 1 and 2; e.g. keys A, B, A in
    ''' rows 0 to 2 give group A with rows 0 and 2.
    ''' </summary>
    Public Function write_IRRponddrift(ByRef file As String, ByRef array As Object) As Boolean
        'the first name in the array is in the third column
        Dim numdatum, numdatufile, uniqueline, numuniq As Integer
        Dim firstrow As Boolean
        Dim col As Integer = 3
        Dim uniquerowofvalues() As Integer
        Dim k, m As Integer
        ReDim uniquerowofvalues(1)
        numdatum = array.GetUpperBound(1) + 1
        numdatufile = 0 ' unknown
        uniqueline = -1
        Dim finduniq(1) As Object
        Find_unique(uniqueline, finduniq, uniquerowofvalues, array, col, Not header_exists)
        numuniq = uniquerowofvalues.GetUpperBound(0) + 1
        Try
            FileOpen(2, file, OpenMode.Output)
            'find max counts and number of lines
            PrintLine(2, numuniq)
            For k = 0 To numuniq - 1
                Print(2, uniquerowofvalues(k), TAB())
                'get date and time at first instance of the drifted pond
                firstrow = True
                For m = 0 To array.GetUpperBound(1)
                    If array(col, m) = finduniq(k) Then
                        If firstrow = True Then 'only need the first date
                            Print(2, array(5, m), TAB())
                            PrintLine(2, array(4, m))
                        End If
                        firstrow = False
                        Print(2, array(1, m), TAB())
                        PrintLine(2, array(2, m))
                    End If
                Next
            Next
            FileClose(2)
            Return True
        Catch ex As Exception
            FileClose(2)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A read error reaches the caller after file 1 is closed.
    ''' </summary>
    Public Sub read_well_drift(ByRef q2dfile As String, ByRef numdata As Integer, ByRef weldriftdata As Object, ByRef maxdrift_w As Integer)
        Dim n As Integer
        FileOpen(1, q2dfile, OpenMode.Input)
        Try
        'get the number of data in the file
        Input(1, numdata)

        ReDim weldriftdata(6, numdata - 1) ' columns x1, y1, x2, y2, diameter of wel, drift of well, date of drift, time of drift 
        ' Starts low so the first record's column 4 sets the maximum; CInt needs that field to be
        ' numeric and rounds it to a whole number.
        maxdrift_w = -100000

        For n = 0 To numdata - 1
            line = LineInput(1)
            ' Lines starting with # are skipped and do not count toward numdata.
            Do While Left(line, 1) = "#"
                line = LineInput(1)
            Loop
            ' Fields are taken in order from line by successive wordparse calls.
            weldriftdata(0, n) = wordparse(line, 0, 0)
            weldriftdata(1, n) = wordparse(line, 0, 0)
            weldriftdata(2, n) = wordparse(line, 0, 0)
            weldriftdata(3, n) = wordparse(line, 0, 0)
            weldriftdata(4, n) = wordparse(line, 0, 0)
            maxdrift_w = System.Math.Max(maxdrift_w, CInt(weldriftdata(4, n)))
            weldriftdata(5, n) = wordparse(line, 0, 0)
            weldriftdata(6, n) = wordparse(line, 0, 0)
        Next n

        Finally
            FileClose(1)
        End Try

    End Sub

End Module
