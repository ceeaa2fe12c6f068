' Reads spreadsheet and grid files into arrays, writes a grid back out as text, and splits text
' lines into tokens. The three Excel readers all fill marray the same way: row 0 holds the header
' row, rows 1 to lrow hold the data, columns 1 to lcol hold the cells, and column 0 holds a True
' flag for every row. The two automation readers first fill listsheets and numsht, then show
' dlgWorksheet, and read selected_sheet only if the dialog returns OK. read_surfer_grd reads its
' header and values through wordparse. Each wordparse call removes one token from the front of its
' ByRef line, so repeated calls on the same string walk through its fields.
Imports Microsoft.Office.Interop

Partial Module mTools

    ''' <summary>
    ''' Reads every row of the worksheet named WL_data through the Jet OLE DB provider. The result
    ''' is True whenever the method returns, and connection or query errors reach the caller as
    ''' exceptions.
    ''' </summary>
    Function read_excelfile_mmm(ByVal excelfile As String, ByRef marray(,) As Object, ByRef lcol As Integer, ByRef lrow As Integer) As Boolean
        ' http://msdn.microsoft.com/en-us/library/e31j93fc(VS.80).aspx
        ' https://support.microsoft.com/en-ca/help/306022/how-to-use-the-ole-db-provider-to-connect-and-run-queries-between-exc
        Dim cnstr As OleDb.OleDbConnection = New OleDb.OleDbConnection()
        ' With Excel 8.0 in Extended Properties, Jet treats the workbook as a database in which
        ' each worksheet is a table named with a trailing $, as in the query below.
        cnstr.ConnectionString = "provider=Microsoft.Jet.OLEDB.4.0;data source=" & excelfile & ";Extended Properties=Excel 8.0"
        ' open data adapter
        Dim da As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter()
        da.SelectCommand = New OleDb.OleDbCommand()
        da.SelectCommand.Connection = cnstr
        ' query
        da.SelectCommand.CommandText = "Select * From [WL_data$]"
        ' create the Dataset object and fill it
        Dim ds As DataSet = New DataSet()
        ' Fill opens the closed connection itself and closes it again afterwards, so no explicit
        ' Open or Close is needed.
        da.Fill(ds, "WL_data")
        ' Row 0 of marray holds the column names and rows 1 to lrow hold the data rows.
        ' Column 0 holds a flag set True for each row, as in read_excelfile_old.
        Dim tbl As DataTable = ds.Tables("WL_data")
        lcol = tbl.Columns.Count
        lrow = tbl.Rows.Count
        ' ReDim takes inclusive upper bounds, so index 0 in each dimension is left free for the
        ' flag column and the header row. For example, 3 columns and 10 data rows give
        ' marray(3,10), with the names in marray(1..3,0).
        ReDim marray(lcol, lrow)
        For i As Integer = 1 To lcol
            marray(i, 0) = tbl.Columns(i - 1).ColumnName
        Next i
        marray(0, 0) = True
        For j As Integer = 1 To lrow
            For i As Integer = 1 To lcol
                marray(i, j) = tbl.Rows(j - 1)(i - 1)
            Next i
            marray(0, j) = True
        Next j
        Return True

    End Function

    ''' <summary>
    ''' Returns True once the whole file is written and False if any step throws. The result is
    ''' typed as Object because no As clause is given.
    ''' </summary>
    Function write_ASC_m(ByVal fname As String, ByVal nx As Integer, ByVal ny As Integer, ByVal xmin As Double, ByVal ymin As Double, ByVal xsize As Double, ByVal ysize As Double, ByVal array(,) As Double, ByVal nodata As Double)
        ' writes an ASCII raster grid file
        Dim i, j As Integer
        Dim f As Integer = FreeFile()

        Try
            ' OpenMode.Output replaces any existing file, and LockWrite stops other writers while
            ' the file is open.
            FileOpen(f, fname, OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)
            ' header info
            Print(f, "NCOLS", TAB)
            ' Print followed by TAB moves to the next print zone, so each header line holds a
            ' keyword and its value separated by whitespace.
            Print(f, nx, TAB)
            PrintLine(f)
            Print(f, "NROWS", TAB)
            Print(f, ny, TAB)
            PrintLine(f)
            Print(f, "XLLCENTER", TAB)
            Print(f, xmin, TAB)
            PrintLine(f)
            Print(f, "YLLCENTER", TAB)
            Print(f, ymin, TAB)
            PrintLine(f)
            Print(f, "DX", TAB)
            Print(f, xsize, TAB)
            PrintLine(f)
            Print(f, "DY", TAB)
            Print(f, ysize, TAB)
            PrintLine(f)
            Print(f, "NODATA_VALUE", TAB)
            Print(f, nodata, TAB)
            PrintLine(f)

            ' data
            For j = ny - 1 To 0 Step -1
                For i = 0 To nx - 1
                    ' array is indexed (row j, column i), and the loop runs j downward, so the
                    ' first data line is row ny-1. For example, ny=3 writes rows 2, 1, 0 in that
                    ' order.
                    Print(f, array(j, i), TAB)
                Next i
                PrintLine(f)
            Next j
            FileClose(f)
        Catch Ex As Exception
            FileClose(f)
            Return (False)
        End Try
        Return (True)
    End Function

    ''' <summary>
    ''' Reads an ASCII grid that starts with DSAA, followed by lines for nx ny, xmin xmax, ymin
    ''' ymax, zmin zmax, and then nx*ny values. Each value is stored in array(col, row, 1) with
    ''' 1-based indices. The array is sized from the caller's ncol and nrow, not from the file, so
    ''' the caller must pass values of at least nx and ny.
    ''' </summary>
    Public Sub read_surfer_grd(ByVal gridfile, ByVal ncol, ByVal nrow, ByRef array, ByRef dx, ByRef dy)
        'read surfer grid file from file res3d.out
        Dim nx, ny, ii, jj, iunit As Integer
        Dim xmin As Double = 0
        Dim ymin As Double = 0
        Dim xmax, ymax, zmin, zmax As Double
        Dim word As String
        xmax = 0
        ymax = 0
        iunit = FreeFile()
        FileOpen(iunit, gridfile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Try
        line = LineInput(iunit)
        ' wordparse with cmax 0 takes the next space-, comma- or tab-delimited token and removes
        ' it from line, so two calls in a row read the first and second numbers on a header line.
        word = wordparse(line, 0, 0)
        If word = "DSAA" Then
            line = LineInput(iunit)
            nx = wordparse(line, 0, 0)
            ny = wordparse(line, 0, 0)
            line = LineInput(iunit)
            xmin = wordparse(line, 0, 0)
            xmax = wordparse(line, 0, 0)
            line = LineInput(iunit)
            ymin = wordparse(line, 0, 0)
            ymax = wordparse(line, 0, 0)
            line = LineInput(iunit)
            zmin = wordparse(line, 0, 0)
            zmax = wordparse(line, 0, 0)
            ReDim array(ncol, nrow, 1)
            For jj = 1 To ny 'row
                For ii = 1 To nx ' col
                    ' A new line is read only when the previous one has been used up. This works
                    ' because wordparse empties line after its last token, so values may wrap
                    ' across lines in any count, and blank lines are skipped.
                    While line = ""
                        line = LineInput(iunit)
                    End While
                    ' vflg 1 makes wordparse return "0" for any token that is not numeric.
                    array(ii, jj, 1) = wordparse(line, 0, 1)
                Next ii
            Next jj
        ElseIf word <> "DSBB" Then
            ' A DSBB file skips parsing without a message, and any other first word shows an
            ' error. The Finally block closes the file on every path.
            MsgBox("File Type Error (UTL_READSRFGRD)")
        End If
        Finally
            FileClose(iunit)
        End Try
        ' xmin and xmax are the first and last node positions, so the spacing divides by nx-1. For
        ' example, xmin 0, xmax 100 and nx 11 give dx 10.
        dx = (xmax - xmin) / (nx - 1)
        dy = (ymax - ymin) / (ny - 1)
    End Sub

    ''' <summary>
    ''' Late-bound copy of read_excelfile_old: the Excel objects are typed Object, so their members
    ''' are resolved at run time.
    ''' </summary>
    Function read_excelfile_old_notworking(ByVal excelfile As String, ByRef marray(,) As Object, ByRef lcol As Integer, ByRef lrow As Integer) As Boolean
        'read excel file containing pumping well information
        Dim x As New Object
        x = CreateObject("Excel.Application")
        Dim objSheet As Object
        x.Visible = False
        Dim vWorksheet As dlgWorksheet

        Dim wbx, wbk, shtx As Object

        wbx = x.Workbooks
        wbk = wbx.open(excelfile)
        shtx = wbk.Worksheets
        numsht = wbk.Worksheets.Count
        ReDim listsheets(numsht - 1)
        For i = 1 To numsht
            listsheets(i - 1) = wbk.Worksheets.Item(i).name
        Next
        vWorksheet = New dlgWorksheet
        If vWorksheet.ShowDialog = Windows.Forms.DialogResult.OK Then
            If selected_sheet >= 1 Then
                objSheet = wbk.Worksheets(selected_sheet)

                objSheet.Unprotect()

                x.Visible = False
                objRng = objSheet.Range("IV1")
                lcol = objRng.End(-4159).Column
                objRng = objSheet.Range("A65536")  ' WorkSheet 'eu.xls'
                lrow = objRng.End(-4162).Row
                ' Sheet row 1 becomes marray row 0 and sheet row j+1 becomes marray row j.
                ' Decrementing lrow at the end makes it count data rows only. For example, 11 used
                ' rows give marray rows 0 to 10 and lrow 10.
                ReDim marray(lcol, lrow - 1)
                Dim val(,) As Object
                ReDim val(lcol, lrow)
                objRng = objSheet.Range(objSheet.Cells(1, 1), objSheet.Cells(lrow, lcol))
                'Assign the Values of the Range object to a Variant.
                val = objRng.Value
                For j = 0 To lrow - 1
                    For i = 1 To lcol
                        marray(i, j) = val(j + 1, i)
                    Next i
                    marray(0, j) = True
                Next j
                lrow = lrow - 1
                NAR(objSheet)
                wbk.Close(False)
                NAR(wbk)
                NAR(wbx)
                x.Quit()
                NAR(x)
                Return True
            End If
        End If    ' get pumping data from xls file
        ' Reached when the dialog is cancelled or selected_sheet is below 1. The workbook is
        ' closed unsaved, Excel quits, and marray is left as it was.
        wbk.Close(False)
        NAR(wbk)
        NAR(wbx)
        x.Quit()
        NAR(x)
        Return False


    End Function

    ''' <summary>
    ''' Opens the workbook through Excel automation, lets the user choose a sheet, and copies its
    ''' used block into marray.
    ''' </summary>
    Function read_excelfile_old(ByVal excelfile As String, ByRef marray(,) As Object, ByRef lcol As Integer, ByRef lrow As Integer) As Boolean
        'read excel file containing pumping well information
        Dim x As New Excel.Application
        Dim wbk As Excel.Workbook
        Dim shtx As Excel.Workbooks = x.Workbooks
        ' The positional arguments are Filename, UpdateLinks False and ReadOnly True, so the later
        ' Unprotect and Close(False) leave the file on disk unchanged.
        wbk = shtx.Open(excelfile, False, True)

        Dim objSheet As Excel.Worksheet
        x.Visible = False
        Dim vWorksheet As dlgWorksheet

        ' listsheets is 0-based, but selected_sheet is used as a 1-based Worksheets index, so the
        ' value 1 means the first sheet.
        numsht = wbk.Worksheets.Count
        ReDim listsheets(numsht - 1)
        For i = 1 To numsht
            listsheets(i - 1) = wbk.Worksheets.Item(i).name
        Next
        vWorksheet = New dlgWorksheet
        If vWorksheet.ShowDialog = Windows.Forms.DialogResult.OK Then
            If selected_sheet >= 1 Then
                objSheet = wbk.Worksheets(selected_sheet)
                objSheet.Unprotect()
                x.Visible = False
                ' IV1 is the last cell of row 1 in the 256-column sheet format. Moving left from
                ' it finds the last used header column.
                objRng = objSheet.Range("IV1")
                lcol = objRng.End(Excel.XlDirection.xlToLeft).Column
                ' A65536 is the bottom cell of column A in the 65536-row format. Moving up from it
                ' finds the last used row, judged by column A only.
                objRng = objSheet.Range("A65536")  ' WorkSheet 'eu.xls'
                lrow = objRng.End(Excel.XlDirection.xlUp).Row
                ReDim marray(lcol, lrow - 1)
                Dim val(,) As Object
                ReDim val(lcol, lrow)
                objRng = objSheet.Range(objSheet.Cells(1, 1), objSheet.Cells(lrow, lcol))
                'Assign the Values of the Range object to a Variant.
                val = objRng.Value
                For j = 0 To lrow - 1
                    For i = 1 To lcol
                        marray(i, j) = val(j + 1, i)
                    Next i
                    marray(0, j) = True
                Next j
                lrow = lrow - 1
                NAR(objSheet)
                wbk.Close(False)
                NAR(wbk)
                NAR(shtx)
                x.Quit()
                NAR(x)
                Return True
            End If
        End If    ' get pumping data from xls file
        wbk.Close(False)
        NAR(wbk)
        NAR(shtx)
        x.Quit()
        NAR(x)
        Return False

    End Function

    ''' <summary>
    ''' Returns the next token and shortens line in place. If cmax is 0 or more, tokens are split on
    ''' space, comma or tab. If cmax is negative, -cmax is a fixed field width.
    ''' </summary>
    Function wordparse(ByRef line As String, ByVal cmax As Integer, Optional ByRef vflg As Integer = 0) As String
        'returns next value in de|limited line
        Dim xx, c1, c2, c3, c0, cmin As Integer
        Dim mode As Boolean
        Dim word As String = ""
        ' The sentinel makes Min pick the earliest delimiter found. InStr is 1-based, so
        ' subtracting 1 gives the number of characters before that delimiter.
        cmin = 999999999 'max value allowed
        c0 = 1
        If cmax >= 0 Then
            mode = True
        Else
            cmax = -cmax
            mode = False
        End If
        If mode Then
            'delimited mode
            While (Microsoft.VisualBasic.Left(line, 1) = " " Or Microsoft.VisualBasic.Left(line, 1) = "," _
                                        Or Microsoft.VisualBasic.Left(line, 1) = Chr(9))
                line = Microsoft.VisualBasic.Right(line, Microsoft.VisualBasic.Len(line) - 1)
            End While
            xx = Microsoft.VisualBasic.Len(line)
            line = Microsoft.VisualBasic.LTrim(line)
            xx = xx - Microsoft.VisualBasic.Len(line)
            ' xx counts spaces left after the loop above. Since that loop already stripped every
            ' leading space, xx ends up 0.
            c1 = InStr(1, line, " ") - 1
            c2 = InStr(1, line, ",") - 1
            c3 = InStr(1, line, Chr(9)) - 1
            If c1 = -1 And c2 = -1 And c3 = -1 Then
                cmin = -1
            Else
                If c1 <> -1 Then
                    cmin = System.Math.Min(c1, cmin)
                End If
                If c2 <> -1 Then
                    cmin = System.Math.Min(c2, cmin)
                End If
                If c3 <> -1 Then
                    cmin = System.Math.Min(c3, cmin)
                End If
            End If
            ' If there is no delimiter, the whole rest of the line is the token. For example,
            ' "3.5" gives word "3.5" and line "".
            If cmin < 0 Then
                word = line
                line = ""
            Else
                ' A positive cmax caps the token length. For example, "12345 6" with cmax 3 gives
                ' cmin 5, 5-1 > 3, so word "123" and line "45 6".
                If cmax > 0 And cmin + xx - 1 > cmax Then
                    word = Microsoft.VisualBasic.Left(line, cmax - xx)
                    line = Microsoft.VisualBasic.Right(line, Microsoft.VisualBasic.Len(line) + xx - cmax)
                Else
                    ' For example, "10,20" gives c2 = 2, word "10" and line ",20", and the loop
                    ' below reduces line to "20".
                    word = Microsoft.VisualBasic.Left(line, cmin)
                    line = Microsoft.VisualBasic.Right(line, Microsoft.VisualBasic.Len(line) - cmin)
                End If
            End If
            ' Stripping trailing delimiters makes a runs of delimiters count as one and leaves
            ' line empty once no token remains, which the reading loop in read_surfer_grd depends
            ' on.
            While (Microsoft.VisualBasic.Left(line, 1) = " " Or Microsoft.VisualBasic.Left(line, 1) = "," _
                    Or Microsoft.VisualBasic.Left(line, 1) = Chr(9))
                line = Microsoft.VisualBasic.Right(line, Microsoft.VisualBasic.Len(line) - 1)
            End While
        Else
            'fixed column width
            If Microsoft.VisualBasic.Len(line) = cmax Then
                word = line
                line = ""
            Else
                ' For example, "  12  34" with cmax -4 gives word "12" and line "  34". If the
                ' line is shorter than the width, Right throws, and the Catch empties line.
                word = Microsoft.VisualBasic.LTrim(Microsoft.VisualBasic.Left(line, cmax))
                Try
                    line = Microsoft.VisualBasic.Right(line, Microsoft.VisualBasic.Len(line) - cmax)
                Catch ex As Exception
                    line = ""
                End Try
            End If
        End If
        While (Microsoft.VisualBasic.Right(word, 1) = " " Or Microsoft.VisualBasic.Right(word, 1) = "," _
                Or Microsoft.VisualBasic.Right(word, 1) = Chr(9))
            word = Microsoft.VisualBasic.Left(word, Microsoft.VisualBasic.Len(word) - 1)
        End While
        ' An empty line gives "" here, which IsNumeric rejects, so with vflg set an exhausted line
        ' reads as "0".
        If vflg > 0 And Not IsNumeric(word) Then word = "0"
        Return (word)
    End Function
End Module
