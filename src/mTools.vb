' Helpers that assign colors and captions to wells and tracking end codes, and that load a
' worksheet, database table or dBASE file through OLE DB into a two-dimensional Object array. The
' color helpers search name/color pairs held in WellsColors and capDescColors. The caption helpers
' turn an IREM code into text, and codes above 10 point into WellsNames. The Excel and Access
' readers first fill listsheets and numsht, then show dlgWorksheet, then read selected_sheet to
' choose what to load. Every reader fills marray in the same layout: column names in row 0, a True
' flag in column 0 of each data row, and cell values from index 1.
Imports MapWinGeoProc
Imports MapWinInterfaces
Imports System

Imports Microsoft.Office.Interop.Excel
Imports xcel = Microsoft.Office.Interop.Excel
Partial Module mTools

#Region "Definition"
    ''' <summary>
    ''' Module-level loop counter used by the lookup loops and the reader loops. update_colors
    ''' declares its own i and j, so calling get_wellcolor inside its loops does not disturb its
    ''' counters.
    ''' </summary>
    Dim i, j, m As Integer
    Dim objRng As Range
    Dim strCol, strCell As String
    Dim Books As Workbooks
    Dim Book As Workbook
    Dim Sheet As Worksheet
    Dim line As String
    Dim m_objOpt As Object = System.Reflection.Missing.Value
#End Region

#Region "Mapping functions"

    ''' <summary>
    ''' Each channel is Rnd() * 255, in the range 0 up to just under 255. RGB takes Integer
    ''' arguments, so a value such as 254.7 rounds to 255. RGB packs red + 256 green + 65536 blue,
    ''' and the negation makes every result zero or negative.
    ''' </summary>
    Public Function MakeRandomColor() As Integer
        Dim red As Single
        Dim green As Single
        Dim blue As Single
        Dim color As Integer

        red = Rnd() * 255
        green = Rnd() * 255
        blue = Rnd() * 255

        color = RGB(red, green, blue)
        MakeRandomColor = -color
    End Function
    Function update_colors() As Boolean
        Dim MyTempValues(,) As Object
        Dim MyNewColor, MyNewColor1 As System.Drawing.Color
        Dim i, j As Integer
        Try


            ' Row 0 holds well names and row 1 their colors, with one column per WellsNames
            ' column.
            ReDim MyTempValues(1, WellsNames.GetUpperBound(1))
            For i = 0 To WellsNames.GetUpperBound(1)
                MyTempValues(0, i) = WellsNames(1, i)
                ' Every pass of this loop writes the same slot, so the last pass decides the
                ' result. If WellsColors has no columns, the color slot stays Nothing. If
                ' WellsColors is Nothing, GetUpperBound throws and the Catch returns False.
                For j = 0 To WellsColors.GetUpperBound(1)
                    MyNewColor = getRandomColor()
                    MyNewColor1 = get_wellcolor(WellsNames(1, i))

                    ' get_wellcolor returns the stored color for a known name and a getRandomColor
                    ' result otherwise. When the two compare equal, the same value is stored
                    ' either way, so a known well keeps its color and an unknown well gets a new
                    ' one.
                    If MyNewColor1 <> MyNewColor Then
                        MyTempValues(1, i) = MyNewColor1
                    Else
                        MyTempValues(1, i) = MyNewColor
                    End If
                Next
            Next
            ' Both arrays have shape 2 x (n + 1), so Array.Copy walks them in the same row-major
            ' order and copies each element in place. For example, three wells give 6 elements.
            ReDim WellsColors(1, WellsNames.GetUpperBound(1))
            Array.Copy(MyTempValues, WellsColors, 2 * (WellsNames.GetUpperBound(1) + 1))
            MyTempValues = Nothing

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
        Return True
    End Function
    Function get_wellcolori(ByVal name As String) As UInteger
        Dim temprColor As UInteger

        ' Returns 0 when the name has no entry in WellsColors. The Color held there is given as
        ' red + 256 green + 65536 blue.
        temprColor = 0
        For i = 0 To WellsColors.GetUpperBound(1)
            If WellsColors(0, i) = name Then
                temprColor = CUInt(ColorTranslator.ToOle(WellsColors(1, i)))
                Exit For
            End If
        Next
        get_wellcolori = temprColor

    End Function
    ''' <summary>
    ''' Linear search on row 0 of WellsColors, and the first match wins. The getRandomColor result
    ''' is returned for an unknown name but is never stored, so repeated calls for that name can
    ''' differ.
    ''' </summary>
    Function get_wellcolor(ByVal name As String) As System.Drawing.Color
        Dim temprColor As System.Drawing.Color

        temprColor = getRandomColor()
        For i = 0 To WellsColors.GetUpperBound(1)
            If WellsColors(0, i) = name Then
                temprColor = WellsColors(1, i)
                Exit For
            End If
        Next
        get_wellcolor = temprColor

    End Function
    ''' <summary>
    ''' On the first call, while capDescColors is Nothing, each captDesc entry is paired with a
    ''' getRandomColor result. The table is not rebuilt after that, so later changes to captDesc are
    ''' not picked up. An unknown name returns the default Color, whose components are all zero.
    ''' </summary>
    Function get_capDesColor(ByVal name As String) As System.Drawing.Color
        Dim temprColor As System.Drawing.Color
        Dim k As Integer

        temprColor = New System.Drawing.Color

        If capDescColors Is Nothing Then
            ReDim capDescColors(1, captDesc.GetUpperBound(0))
            For k = 0 To captDesc.GetUpperBound(0)
                capDescColors(0, k) = captDesc(k)
                capDescColors(1, k) = getRandomColor()
            Next
        End If


        For i = 0 To capDescColors.GetUpperBound(1)
            If capDescColors(0, i) = name Then
                temprColor = capDescColors(1, i)
                Exit For
            End If
        Next
        get_capDesColor = temprColor

    End Function
    ''' <summary>
    ''' Inverse of get_caption_unique: the name in WellsNames column i maps to code i + 11. For
    ''' example, the name in column 0 gives 11, and get_caption_unique(11) reads WellsNames(1, 0)
    ''' back. Returns -1 when WellsNames is Nothing or holds no match; caption is only read.
    ''' </summary>
    Function get_newIREM(ByRef caption As String) As Integer
        Dim dVal As Integer = -1

        If WellsNames Is Nothing Then Return dVal

        For i = 0 To WellsNames.GetUpperBound(1)
            If WellsNames(1, i) = caption Then
                dVal = i + 11
                Exit For
            End If
        Next
        get_newIREM = dVal
    End Function

    ''' <summary>
    ''' Maps a fixed IREM code to its text. Codes below 1 and code 10 both give "Internal
    ''' Stagnation". Code 2 matches no branch, so caption keeps whatever it held on entry. For codes
    ''' above 10, row 7 of wells at column IREM - 11 is used; for example, 12 reads wells(7, 1).
    ''' </summary>
    Public Sub get_caption(ByVal IREM As Integer, ByRef caption As String, ByVal wells As Object)

        If (IREM < 1) Then
            caption = "Internal Stagnation"
        ElseIf (IREM = 1) Then
            caption = "Boundary"
        ElseIf (IREM = 3) Then
            caption = "2d-LineSink"
        ElseIf (IREM = 4) Then
            caption = "End of Stress Period"
        ElseIf (IREM = 5) Then
            caption = "Stagnation-gradient"
        ElseIf (IREM = 6) Then
            caption = "Stagnation-stepsize"
        ElseIf (IREM = 7) Then
            caption = "2d-Pond"
        ElseIf (IREM = 8) Then
            caption = "Maxtime-exceeded"
        ElseIf (IREM = 9) Then
            caption = "Nptp-exceeded"
        ElseIf (IREM = 10) Then
            caption = "Internal Stagnation"
        ElseIf (IREM > 10) Then
            ' IREM is passed ByVal, so this decrement stays local to the call.
            IREM = IREM - 10
            caption = wells(7, IREM - 1)
        End If

    End Sub
    ''' <summary>
    ''' Same code table as get_caption, except that codes above 10 read row 1 of WellsNames at
    ''' column IREM - 11. This matches the numbering that get_newIREM produces.
    ''' </summary>
    Public Sub get_caption_unique(ByVal IREM As Integer, ByRef caption As String)

        If (IREM < 1) Then
            caption = "Internal Stagnation"
        ElseIf (IREM = 1) Then
            caption = "Boundary"
        ElseIf (IREM = 3) Then
            caption = "2d-LineSink"
        ElseIf (IREM = 4) Then
            caption = "End of Stress Period"
        ElseIf (IREM = 5) Then
            caption = "Stagnation-gradient"
        ElseIf (IREM = 6) Then
            caption = "Stagnation-stepsize"
        ElseIf (IREM = 7) Then
            caption = "2d-Pond"
        ElseIf (IREM = 8) Then
            caption = "Maxtime-exceeded"
        ElseIf (IREM = 9) Then
            caption = "Nptp-exceeded"
        ElseIf (IREM = 10) Then
            caption = "Internal Stagnation"
        ElseIf (IREM > 10) Then
            IREM = IREM - 10
            caption = WellsNames(1, IREM - 1)
        End If

    End Sub

    ''' <summary>
    ''' Lists the workbook's sheets, lets the user pick one and copies it into marray. lcol and lrow
    ''' return the column and data-row counts. Returns False when the dialog is not confirmed or no
    ''' sheet is selected.
    ''' </summary>
    Public Function read_excelfile(ByVal excelfile As String, ByRef marray As Object(,), ByRef lcol As Integer, ByRef lrow As Integer) As Boolean
        ' HDR=Yes makes the first sheet row the column names, and IMEX=1 makes Jet read mixed-type
        ' columns as text.
        Dim connectionstring As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + excelfile + ";Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1"""
        Dim cn As System.Data.OleDb.OleDbConnection
        Dim dt As System.Data.DataTable
        cn = New System.Data.OleDb.OleDbConnection(connectionstring)
        cn.Open()
        ' The restriction array keeps only entries of type TABLE. Column 2 of each schema row is
        ' the table name.
        dt = cn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        numsht = dt.Rows.Count
        ' listsheets is sized for every schema row, but numsht then counts only the names it
        ' keeps. Slots past numsht stay Nothing.
        ReDim listsheets(numsht - 1)
        numsht = 0
        For i = 0 To dt.Rows.Count - 1
            If Microsoft.VisualBasic.Right(dt.Rows(i)(2).ToString, 1) <> "_" Then
                numsht = numsht + 1
                Dim sht As String
                ' The last character (a "$" or a closing quote) is dropped, leading quotes are
                ' removed, then a trailing "$" is removed. For example, 'My Sheet$' becomes 'My
                ' Sheet$, then My Sheet$, then My Sheet, and Sheet1$ becomes Sheet1.
                sht = Left(dt.Rows(i)(2).ToString, Len(dt.Rows(i)(2).ToString) - 1)
                Do While Left(sht, 1) = "'" : sht = Right(sht, Len(sht) - 1) : Loop
                If Microsoft.VisualBasic.Right(sht, 1) = "$" Then sht = Left(sht, Len(sht) - 1)
                listsheets(numsht - 1) = sht
            End If
        Next
        ' The connection stays open while the dialog is shown and is reused by the adapter.
        ' selected_sheet is read as a 1-based index into listsheets.
        Dim frmworksheet As New dlgWorksheet
        If frmworksheet.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If selected_sheet < 1 Then
                Return False
            End If
            Dim sheet As String
            sheet = listsheets(selected_sheet - 1)
            ' The "$" that was stripped for display is appended again, because Jet addresses a
            ' worksheet as name$.
            Dim da As New System.Data.OleDb.OleDbDataAdapter("Select * from [" + sheet + "$]", cn)
            Dim ds As New System.Data.DataSet("Workbooks")
            da.Fill(ds, sheet)
            lcol = ds.Tables(sheet).Columns.Count
            lrow = ds.Tables(sheet).Rows.Count
            ' marray is sized with both bounds inclusive. For example, 2 columns and 3 rows give
            ' marray(2, 3): marray(1, 0) and marray(2, 0) hold the names, marray(0, 1 to 3) hold
            ' True, and marray(0, 0) stays Nothing.
            ReDim marray(lcol, lrow)
            Dim dTmp As Date
            Try
                For comp = 0 To ds.Tables(sheet).Columns.Count - 1
                    marray(comp + 1, 0) = ds.Tables(sheet).Columns.Item(comp).ColumnName
                Next
                For j As Integer = 0 To ds.Tables(sheet).Rows.Count - 1
                    For comp = 0 To ds.Tables(sheet).Columns.Count - 1
                        If Not ds.Tables(sheet).Rows.Item(j).Item(comp).GetType.ToString = "System.DBNull" Then
                            marray(comp + 1, j + 1) = ds.Tables(sheet).Rows.Item(j).Item(comp)
                        Else
                            marray(comp + 1, j + 1) = ""
                        End If
                        ' The check uses the type of the source cell, not the copied value. The
                        ' date is formatted as text with the current culture's month
                        ' abbreviations.
                        If ds.Tables(sheet).Rows.Item(j).Item(comp).GetType().Name = "DateTime" Then
                            dTmp = CType(marray(comp + 1, j + 1), Date)
                            marray(comp + 1, j + 1) = dTmp.ToString("dd-MMM-yyyy")
                        End If
                        ' Column 0 of each data row is set to True for every cell written, so it
                        ' ends up True for each row that was read.
                        marray(0, j + 1) = True
                    Next
                Next
            Catch ex As Exception
                MsgBox(ex.Message)
                ds.Tables(sheet).Dispose()
                da.Dispose()
                cn.Close()
                cn.Dispose()
            Finally
                cn.Close()
                cn.Dispose()
            End Try
            Return True

        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Chooses the provider from the file extension: ACE 12.0 with Excel 12.0 Xml, Macro or binary
    ''' properties for .xlsx, .xlsm and .xlsb, and Jet 4.0 for .xls and .mdb. The rest matches
    ''' read_excelfile, except that rows are compacted and lrow is the kept count.
    ''' </summary>
    Public Function read_excel2007file(ByVal excelfile As String, ByRef marray As Object(,), ByRef lcol As Integer, ByRef lrow As Integer) As Boolean
        Dim connectionstring As String
        If LCase(System.IO.Path.GetExtension(excelfile)) = ".xlsx" Then
            connectionstring = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + excelfile + ";Extended Properties=""Excel 12.0 Xml;HDR=Yes;IMEX=1"""
        ElseIf LCase(System.IO.Path.GetExtension(excelfile)) = ".xlsm" Then
            connectionstring = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + excelfile + ";Extended Properties=""Excel 12.0 Macro;HDR=Yes;IMEX=1"""
        ElseIf LCase(System.IO.Path.GetExtension(excelfile)) = ".xlsb" Then
            connectionstring = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + excelfile + ";Extended Properties=""Excel 12.0;HDR=Yes;IMEX=1"""
        ElseIf LCase(System.IO.Path.GetExtension(excelfile)) = ".xls" Then
            connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + excelfile + ";Extended Properties=""Excel 8.0;HDR=Yes;IMEX=1"""
        ElseIf LCase(System.IO.Path.GetExtension(excelfile)) = ".mdb" Then
            connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + excelfile + ";User Id=admin;Password=;"
        End If
        Dim cn As System.Data.OleDb.OleDbConnection
        Dim dt As System.Data.DataTable
        cn = New System.Data.OleDb.OleDbConnection(connectionstring)
        cn.Open()
        Try
            dt = cn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        numsht = dt.Rows.Count
        ReDim listsheets(numsht - 1)
        numsht = 0
        For i = 0 To dt.Rows.Count - 1
            If Microsoft.VisualBasic.Right(dt.Rows(i)(2).ToString, 1) <> "_" Then
                numsht = numsht + 1
                Dim sht As String
                sht = Left(dt.Rows(i)(2).ToString, Len(dt.Rows(i)(2).ToString) - 1)
                Do While Left(sht, 1) = "'" : sht = Right(sht, Len(sht) - 1) : Loop
                If Microsoft.VisualBasic.Right(sht, 1) = "$" Then sht = Left(sht, Len(sht) - 1)
                listsheets(numsht - 1) = sht
            End If
        Next
        Dim frmworksheet As New dlgWorksheet
        If frmworksheet.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If selected_sheet < 1 Then
                Return False
            End If
            Dim sheet As String
            sheet = listsheets(selected_sheet - 1)
            Dim da As New System.Data.OleDb.OleDbDataAdapter("Select * from [" + sheet + "$]", cn)
            Dim ds As New System.Data.DataSet("Workbooks")
            da.Fill(ds, sheet)
            lcol = ds.Tables(sheet).Columns.Count
            lrow = ds.Tables(sheet).Rows.Count
            ReDim marray(lcol, lrow)
            Dim dTmp As Date
            Dim iActuallRows As Integer = 0
            Try
                For comp = 0 To ds.Tables(sheet).Columns.Count - 1
                    marray(comp + 1, 0) = ds.Tables(sheet).Columns.Item(comp).ColumnName
                Next
                For j As Integer = 0 To ds.Tables(sheet).Rows.Count - 1
                    ' Rows are compacted here. Only a row with a value in its second column is
                    ' copied, and copying of a row stops at its first null cell. This needs at
                    ' least two columns.
                    If Not ds.Tables(sheet).Rows.Item(j).Item(1).GetType.ToString = "System.DBNull" Then
                        ' iActuallRows is both the count of kept rows and the marray row being
                        ' filled, so kept rows land at 1, 2, 3 and so on with no gaps.
                        iActuallRows = iActuallRows + 1
                    Else
                        Continue For
                    End If
                    For comp = 0 To ds.Tables(sheet).Columns.Count - 1
                        If ds.Tables(sheet).Rows.Item(j).Item(comp).GetType.ToString = "System.DBNull" Then
                            ' Cells after the first null in a row keep Nothing rather than an
                            ' empty string. If the first column is null, this exit comes before
                            ' marray(0, row) is set, so that counted row keeps Nothing in its
                            ' flag.
                            Exit For
                        End If
                        If Not ds.Tables(sheet).Rows.Item(j).Item(comp).GetType.ToString = "System.DBNull" Then
                            marray(comp + 1, iActuallRows) = ds.Tables(sheet).Rows.Item(j).Item(comp)
                        Else
                            marray(comp + 1, iActuallRows) = ""
                        End If
                        If ds.Tables(sheet).Rows.Item(j).Item(comp).GetType().Name = "DateTime" Then
                            dTmp = CType(marray(comp + 1, iActuallRows), Date)
                            marray(comp + 1, iActuallRows) = dTmp.ToString("dd-MMM-yyyy")
                        End If
                        marray(0, iActuallRows) = True
                    Next
                Next
                lrow = iActuallRows
                ' Preserve can resize only the last dimension, which here is the row index, so the
                ' layout (column, row) lets unused rows be trimmed. For example, 5 source rows of
                ' which 2 have a null second column give lrow = 3 and marray(lcol, 3).
                ReDim Preserve marray(lcol, lrow)
            Catch ex As Exception
                MsgBox(ex.Message)
                ds.Tables(sheet).Dispose()
                da.Dispose()
                cn.Close()
                cn.Dispose()
                Return False
            Finally
                cn.Close()
                cn.Dispose()
            End Try
            Return True

        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Lists both tables and views of an Access database, lets the user pick one and copies it into
    ''' marray in the same layout as read_excelfile. A .mdb file opens through Jet 4.0 as user
    ''' admin, and any other extension opens through ACE 12.0.
    ''' </summary>
    Public Function read_access(ByVal accessfile As String, ByRef marray As Object(,), ByRef lcol As Integer, ByRef lrow As Integer) As Boolean
        Dim connectionstring As String
        Dim cn As System.Data.OleDb.OleDbConnection
        Dim dt As System.Data.DataTable
        Dim dt1 As System.Data.DataTable
        Dim numsht1, numsht2 As Integer

        If LCase(System.IO.Path.GetExtension(accessfile)) = ".mdb" Then
            connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + accessfile + ";User Id=admin;Password=;"
        Else
            connectionstring = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + accessfile + ";Persist Security Info=False;"
        End If

        cn = New System.Data.OleDb.OleDbConnection(connectionstring)
        cn.Open()
        dt = cn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        numsht2 = dt.Rows.Count

        dt1 = cn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "VIEW"})
        numsht1 = dt1.Rows.Count


        ' Tables fill listsheets first and views after them, so selected_sheet counts across both
        ' lists in that order.
        ReDim listsheets(numsht2 + numsht1 - 1)
        numsht = 0
        For i = 0 To dt.Rows.Count - 1
            If Microsoft.VisualBasic.Right(dt.Rows(i)(2).ToString, 1) <> "_" Then
                numsht = numsht + 1
                Dim sht As String
                ' Access names are used as they stand, with no quote or "$" trimming; only names
                ' ending in "_" are skipped.
                sht = dt.Rows(i)(2).ToString
                listsheets(numsht - 1) = sht
            End If
        Next
        For i = 0 To dt1.Rows.Count - 1
            If Microsoft.VisualBasic.Right(dt1.Rows(i)(2).ToString, 1) <> "_" Then
                numsht = numsht + 1
                Dim sht As String
                sht = dt1.Rows(i)(2).ToString
                listsheets(numsht - 1) = sht
            End If
        Next


        Dim frmworksheet As New dlgWorksheet
        If frmworksheet.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            If selected_sheet < 1 Then
                Return False
            End If
            Dim sheet As String
            sheet = listsheets(selected_sheet - 1)
            ' Access objects are queried by their plain name, with no "$" suffix.
            Dim da As New System.Data.OleDb.OleDbDataAdapter("Select * from [" + sheet + "]", cn)
            Dim ds As New System.Data.DataSet("Workbooks")
            da.Fill(ds, sheet)
            lcol = ds.Tables(sheet).Columns.Count
            lrow = ds.Tables(sheet).Rows.Count
            ReDim marray(lcol, lrow)
            Dim dTmp As Date
            Try
                For comp = 0 To ds.Tables(sheet).Columns.Count - 1
                    marray(comp + 1, 0) = ds.Tables(sheet).Columns.Item(comp).ColumnName
                Next
                For j As Integer = 0 To ds.Tables(sheet).Rows.Count - 1
                    For comp = 0 To ds.Tables(sheet).Columns.Count - 1
                        If Not ds.Tables(sheet).Rows.Item(j).Item(comp).GetType.ToString = "System.DBNull" Then
                            marray(comp + 1, j + 1) = ds.Tables(sheet).Rows.Item(j).Item(comp)
                        Else
                            marray(comp + 1, j + 1) = ""
                        End If
                        If ds.Tables(sheet).Rows.Item(j).Item(comp).GetType().Name = "DateTime" Then
                            dTmp = CType(marray(comp + 1, j + 1), Date)
                            marray(comp + 1, j + 1) = dTmp.ToString("dd-MMM-yyyy")
                        End If
                        marray(0, j + 1) = True
                    Next
                Next
            Catch ex As Exception
                MsgBox(ex.Message)
                ds.Tables(sheet).Dispose()
                da.Dispose()
                cn.Close()
                cn.Dispose()
            Finally
                cn.Close()
                cn.Dispose()
            End Try
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Loads one dBASE file without any dialog, in the same marray layout as the other readers.
    ''' Returns False if copying the rows fails.
    ''' </summary>
    Public Function read_dbffile(ByVal dbffile As String, ByRef marray As Object(,), ByRef lcol As Integer, ByRef lrow As Integer) As Boolean
        ' For the dBASE IV driver the data source is the folder, and each file in it acts as a
        ' table.
        Dim connectionstring As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + System.IO.Path.GetDirectoryName(dbffile) + ";Extended Properties=DBASE IV"
        Dim cn As System.Data.OleDb.OleDbConnection
        Dim dt As System.Data.DataTable
        cn = New System.Data.OleDb.OleDbConnection(connectionstring)
        cn.Open()
        dt = cn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        Dim sht As String
        ' The file name, extension included, serves as the table name in the query and as the
        ' DataSet table key.
        sht = System.IO.Path.GetFileName(dbffile)
        Dim da As New System.Data.OleDb.OleDbDataAdapter("Select * from [" + sht + "]", cn)
        Dim ds As New System.Data.DataSet("Workbooks")
        da.Fill(ds, sht)
        lcol = ds.Tables(sht).Columns.Count
        lrow = ds.Tables(sht).Rows.Count
        ReDim marray(lcol, lrow)
        Dim dTmp As Date
        Try
            For comp = 0 To ds.Tables(sht).Columns.Count - 1
                marray(comp + 1, 0) = ds.Tables(sht).Columns.Item(comp).ColumnName
            Next
            For j As Integer = 0 To ds.Tables(sht).Rows.Count - 1
                For comp = 0 To ds.Tables(sht).Columns.Count - 1
                    If Not ds.Tables(sht).Rows.Item(j).Item(comp).GetType.ToString = "System.DBNull" Then
                        marray(comp + 1, j + 1) = ds.Tables(sht).Rows.Item(j).Item(comp)
                    Else
                        marray(comp + 1, j + 1) = ""
                    End If
                    If ds.Tables(sht).Rows.Item(j).Item(comp).GetType().Name = "DateTime" Then
                        dTmp = CType(marray(comp + 1, j + 1), Date)
                        marray(comp + 1, j + 1) = dTmp.ToString("dd-MMM-yyyy")
                    End If
                    marray(0, j + 1) = True
                Next
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            ds.Tables(sht).Dispose()
            da.Dispose()
            cn.Close()
            cn.Dispose()
            Return False
        Finally
            cn.Close()
            cn.Dispose()

        End Try
        Return True
    End Function

#End Region

End Module
