' Collects a seven-column table into Ponddriftdata: selected flag, X, Y, ID, drift term, strength
' and radius. The rows come either from an earlier Ponddriftdata (newdrift False) or from a
' spreadsheet, Access, shapefile or text file. read_file loads such a file into the class fields
' warray, lcol and lrow and shows it raw in DGV_excel. Six combo boxes map source columns onto
' dgv_well columns: each selection change copies one warray column through populate_dgw_well, and
' the header radio buttons decide whether warray row 0 holds titles or data. OK checks numbers,
' integer drift terms and duplicate X/Y pairs before committing, and puts the old array back when
' any check fails. Fields such as i, header_exists and warray are shared by these steps, so
' read_file has to run before set_combos and the combo handlers.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
#Region "Namespace Imports"
Imports MapWinGIS
#End Region
Public Class dlg_2DPond

    Public Event DataError As DataGridViewDataErrorEventHandler
    ''' <summary>
    ''' Reports each grid data error first by its context name and then by one specific message. The
    ''' tests use =, so a context made of several combined flags, such as Commit together with
    ''' Parsing, matches none of the four and only the first message appears.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles dgv_well.DataError
        MessageBox.Show("Error happened " & e.Context.ToString)
        If e.Context = DataGridViewDataErrorContexts.Commit Then
            MessageBox.Show("Commit error")
        End If
        If e.Context = DataGridViewDataErrorContexts.CurrentCellChange Then
            MessageBox.Show("Cell change")
        End If
        If e.Context = DataGridViewDataErrorContexts.Parsing Then
            MessageBox.Show("parsing error")
        End If
        If e.Context = DataGridViewDataErrorContexts.LeaveControl Then
            MessageBox.Show("leave control error")
        End If

        ' Only a ConstraintException is marked on the row and cell and kept from being rethrown;
        ' for any other exception ThrowException keeps the value the grid gave it.
        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim senderGrid As DataGridView = CType(sender, DataGridView)
            senderGrid.Rows(e.RowIndex).ErrorText = "an error"
            senderGrid.Rows(e.RowIndex).Cells(e.ColumnIndex). _
                  ErrorText = "an error"
            e.ThrowException = False
        End If
    End Sub
    Public error_populate As Boolean = False
    Private Filter As String
    ''' <summary>
    ''' lcol and lrow hold the highest column and row index of warray as set by the readers in
    ''' read_file.
    ''' </summary>
    Private lcol As Integer
    ''' <summary>
    ''' i and j are class fields used as loop counters by most methods here, so every method that
    ''' loops with them shares the same counters.
    ''' </summary>
    Private lrow, i, j As Integer
    ''' <summary>
    ''' True means warray row 0 holds column titles and data starts at row 1; False means row 0 is
    ''' data. Set by read_file and by the header radio buttons.
    ''' </summary>
    Private header_exists As Boolean = True
    ''' <summary>
    ''' warray is indexed (column, row), so a source column is the first index and a record the
    ''' second.
    ''' </summary>
    Private warray(,) As Object
    ''' <summary>
    ''' Row buffer for DGV_excel.Rows.Add: element 0 holds the displayed row number and elements 1
    ''' to lcol hold the values.
    ''' </summary>
    Private mrow() As Object
    ''' <summary>
    ''' _MouseDown is True only between a press and a release on the drag panel; _MouseX and _MouseY
    ''' keep the press point in panel coordinates.
    ''' </summary>
    Dim _MouseDown As Boolean
    Dim _MouseX, _MouseY As Int32
#Region "Input Data File Handling"
    ''' <summary>
    ''' Read in Load: True asks for a data file and reads it, False rebuilds the grid from the
    ''' existing Ponddriftdata.
    ''' </summary>
    Public newdrift As Boolean
    Public inputfile As String
    ''' <summary>
    ''' read_file sets er to 1 when a reader fails and leaves it at 0 otherwise; callers stop on any
    ''' nonzero value.
    ''' </summary>
    Dim er As Integer
    Dim welr As Integer
    ''' <summary>
    ''' Tests one dgv_well cell with IsNumeric. On failure it reports the 1-based row, scrolls so
    ''' that row and column come first, selects the cell so the user lands on it, and returns False.
    ''' </summary>
    Public Function check_numeric(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        If Not IsNumeric(dgv_well.Rows(j).Cells(xcol_num).Value) Then
            MsgBox("Entered value in row " & j + 1 & " must be numeric", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j : dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True

            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Passes when the cell text equals its CInt value written back as text. "3" gives "3" and
    ''' passes; "3.5" rounds to 4 and fails; "3.0" gives "3" and also fails. OK runs it only after
    ''' check_numeric, because CInt on non-numeric text throws.
    ''' </summary>
    Public Function check_Integer(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        Dim i1 As String = CInt(dgv_well.Rows(j).Cells(xcol_num).Value).ToString
        Dim i2 As String = dgv_well.Rows(j).Cells(xcol_num).Value.ToString
        If i1 <> i2 Then
            MsgBox("Drift Term value in row " & j + 1 & " must be an integer", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j : dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Closes with OK only when OK() accepts every row; otherwise the dialog stays open on the
    ''' failing cell.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If OK() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Copies dgv_well into Ponddriftdata row by row, checking each numeric column before storing
    ''' it. It then rejects any two rows with equal X and equal Y. The ID in column 3 is copied
    ''' without a check.
    ''' </summary>
    Public Function OK() As Boolean
        Dim nrows As Integer
        ' The grid's last row is its empty new-entry row, so Count - 2 is the upper bound of the
        ' real rows: 3 filled rows plus the new row give Count 4 and nrows 2, which means indices
        ' 0 to 2.
        nrows = dgv_well.Rows.Count - 2
        ' Ponddriftdata by first index holds 0 selected flag, 1 X, 2 Y, 3 pond ID, 4 drift term, 5
        ' strength and 6 radius; the second index is the row. It is resized and filled before
        ' every check has passed, so a False return puts the previous array back.
        Dim saved As Object = Ponddriftdata
        ReDim Ponddriftdata(6, nrows)
        For i = 0 To nrows
            Ponddriftdata(0, i) = dgv_well.Rows(i).Cells(0).Value

            If Not check_numeric(1, i) Then Ponddriftdata = saved : Return False
            Ponddriftdata(1, i) = dgv_well.Rows(i).Cells(1).Value
            If Not check_numeric(2, i) Then Ponddriftdata = saved : Return False
            Ponddriftdata(2, i) = dgv_well.Rows(i).Cells(2).Value
            Ponddriftdata(3, i) = dgv_well.Rows(i).Cells(3).Value
            If Not check_numeric(4, i) Then Ponddriftdata = saved : Return False
            If Not check_Integer(4, i) Then Ponddriftdata = saved : Return False
            Ponddriftdata(4, i) = dgv_well.Rows(i).Cells(4).Value
            If Not check_numeric(5, i) Then Ponddriftdata = saved : Return False
            Ponddriftdata(5, i) = dgv_well.Rows(i).Cells(5).Value
            If Not check_numeric(6, i) Then Ponddriftdata = saved : Return False
            Ponddriftdata(6, i) = dgv_well.Rows(i).Cells(6).Value
        Next
        ' Each pair i < j is compared once, so n rows take n(n-1)/2 comparisons. The first
        ' matching pair is reported and the later row is selected.
        For i = 0 To Ponddriftdata.GetUpperBound(1)
            For j = i + 1 To Ponddriftdata.GetUpperBound(1)
                If Ponddriftdata(1, i) = Ponddriftdata(1, j) And Ponddriftdata(2, i) = Ponddriftdata(2, j) Then
                    MsgBox("There are duplicates in data in row " & i + 1 & " and row " & j + 1, MsgBoxStyle.Critical)
                    dgv_well.FirstDisplayedScrollingRowIndex = j : dgv_well.FirstDisplayedScrollingColumnIndex = 1
                    dgv_well.Rows(j).Cells(1).Selected = True
                    Ponddriftdata = saved
                    Return False
                End If
            Next
        Next
        ' On success the process working directory becomes defaultpath, and p2dfile gets only a
        ' file name built from xparfile: "model.par" in any folder gives "model_PD.txt".
        System.IO.Directory.SetCurrentDirectory(defaultpath)
        p2dfile = System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_PD.txt"
        Return True
    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies warray column col into dgv_well column gridcol. With a header, warray row i lands in
    ''' grid row i - 1, which skips the title in row 0. Without one it writes grid rows 0 to lrow,
    ''' which relies on the extra row that popul_dgv_n_header adds. Each cell has its own Try, so a
    ''' failing row shows a message and the loop goes on.
    ''' </summary>
    Public Sub populate_dgw_well(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)
        Try
            If header_exists = False Then

                For i = 0 To lrow
                    Try
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Next

            Else
                For i = 1 To lrow
                    Try
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same row mapping as populate_dgw_well but adds per-column checks. A failed check
    ''' leaves at once, with the earlier rows already written. Columns 0 to 2 need numbers, column 3
    ''' needs a number from 0 to 10 stored through CInt, and columns above 4 are copied as they are.
    ''' </summary>
    Public Sub populate_dgw_well_old(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)
        Try
            If header_exists = False Then

                For i = 0 To lrow
                    If gridcol = 0 Or gridcol = 1 Or gridcol = 2 Then
                        'test if numeric data selected
                        If Not IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 3 Then
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then Exit Sub
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = CInt(warray(col, i))
                        '4
                    ElseIf gridcol = 4 Then
                        If IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                        '/.4
                    Else
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    End If
                Next
            Else
                For i = 1 To lrow
                    If gridcol = 0 Or gridcol = 1 Or gridcol = 2 Then
                        'test if numeric data selected
                        If Not IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 3 Then
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then Exit Sub
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = CInt(warray(col, i))
                        '4
                    ElseIf gridcol = 4 Then
                        If IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)
                        '/.4
                    Else
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the source table in DGV_excel, using warray row 0 as column titles; column 0 holds the
    ''' data row number, 1 to lrow.
    ''' </summary>
    Public Sub popul_dgv_w_header(ByVal warray As Object, ByVal lcol As Object, ByVal lrow As Object)
        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1  'added an empty column number for index
        ReDim mrow(lcol + 1)
        With DGV_excel  'Adusting the looks and the style of datagridview data
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With
        DGV_excel.Columns(0).Name = "" 'Create the first column which is index: called empty

        For i = 1 To lcol 'variable i used for columns of the dgv_excel 
            DGV_excel.Columns(i).Name = warray(i, 0) 'Populate the columns name using the header in the spreadsheet
            DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft 'text Alignment
            DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Try
            ' Each data row j of warray becomes one grid row; the same mrow buffer is refilled for
            ' every Add.
            For j = 1 To lrow
                mrow(0) = j
                For i = 1 To lcol
                    mrow(i) = warray(i, j)
                Next
                DGV_excel.Rows.Add(mrow)
            Next
            DGV_excel.AutoResizeColumns()
            ' The width is the sum of the autosized column widths plus 20, capped at 347. Columns
            ' of 40, 100 and 120 give 280 and the grid takes that width; a total of 400 is cut to
            ' 347.
            Dim DGV_Width As Integer = 0
            For i = 0 To lcol
                DGV_Width = DGV_Width + DGV_excel.Columns(i).Width
            Next
            DGV_Width = DGV_Width + 20
            If DGV_Width < 347 Then
                DGV_excel.Width = DGV_Width
            Else
                DGV_excel.Width = 347
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds DGV_excel for data with no title row, naming columns from colnames instead of
    ''' warray row 0. It runs after header_exists is set False, so CInt(header_exists) is 0, row 0
    ''' is shown as data, and mrow(0) = j + 1 numbers the rows from 1.
    ''' </summary>
    Public Sub popul_dgv_n_header()
        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1 'added an empty column number for index

        ReDim mrow(lcol + 1)

        'Dims the datagridview and populating it
        With DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)
            .GridColor = Color.Black
            .RowHeadersVisible = False
        End With
        DGV_excel.Columns(0).Name = "" 'names the empty column

        For i = 1 To lcol 'Populating the dgv_excel column name with colnames value
            DGV_excel.Columns(i).Name = colnames(i)
            DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft 'Dims the dgv_excel cells
            DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Then populating the dgv_excel with the rest of records of all the columns

        With DGV_excel
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With
        For j = CInt(header_exists) To lrow
            mrow(0) = j + 1
            For i = 1 To lcol
                mrow(i) = warray(i, j)
            Next
            DGV_excel.Rows.Add(mrow)
        Next
        DGV_excel.AutoResizeColumns()
        Dim DGV_Width As Integer = 0
        For i = 0 To lcol
            DGV_Width = DGV_Width + DGV_excel.Columns(i).Width
        Next
        DGV_Width = DGV_Width + 20
        If DGV_Width < 347 Then
            DGV_excel.Width = DGV_Width
        Else
            DGV_excel.Width = 347
        End If
        ' The former title row is now a data row, so dgv_well needs one more row;
        ' rb_noheader_CheckedChanged removes it again when headers are turned back on.
        dgv_well.Rows.Add()
    End Sub
    ''' <summary>
    ''' Toggles the dialog between its narrow width of 587 and a wide width showing the data panel:
    ''' 840 with small fonts and 884 otherwise. Any width other than 587 counts as wide and is set
    ''' back to 587.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.Click
        If SmallFonts() Then
            If Me.Width = 587 Then
                Me.Width = 840
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 587
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
        Else
            If Me.Width = 587 Then
                Me.Width = 884
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 587
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lays out the dialog for the font size, then either asks for a new data file or reloads
    ''' earlier entries. Cancelling the file dialog ends Load with an empty grid and no file read.
    ''' </summary>
    Private Sub dlg_2DWellDrift_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strFilter As String, filename As String
        Dim fdlogTitle As String = "Select Data File."

        strFilter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|" & _
                          "Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|" & "ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        filename = ""

        ' For larger fonts the layout column widths are set to numbers that mirror the dgv_well
        ' column widths below, and the dialog is forced to its narrow size.
        If SmallFonts() Then
            Me.Width = 587
        Else
            TableLayoutPanel1.ColumnStyles(0).Width = 45.0F
            TableLayoutPanel1.ColumnStyles(0).Width = 20.0F
            TableLayoutPanel1.ColumnStyles(1).Width = 95.0F
            TableLayoutPanel1.ColumnStyles(2).Width = 95.0F
            TableLayoutPanel1.ColumnStyles(3).Width = 80.0F
            TableLayoutPanel1.ColumnStyles(4).Width = 70.0F
            TableLayoutPanel1.ColumnStyles(5).Width = 100.0F
            TableLayoutPanel1.ColumnStyles(6).Width = 100.0F

            dgv_well.Columns(0).Width = 20
            dgv_well.Columns(1).Width = 95
            dgv_well.Columns(2).Width = 95
            dgv_well.Columns(3).Width = 80
            dgv_well.Columns(4).Width = 70
            dgv_well.Columns(5).Width = 100
            dgv_well.Columns(6).Width = 60
            SplitContainer3.SplitterDistance = 585
            Me.Width = 587
            Me.Height = 328
            Label1.Left = 440
            Label7.Left = 513
            OK_Button.Left = 45
            Cancel_Button.Left = 150
        End If

        If newdrift Then
            Dim fd As OpenFileDialog = New OpenFileDialog()
            fd.Title = fdlogTitle
            fd.Filter = strFilter
            fd.FileName = filename
            If fd.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            inputfile = fd.FileName

        End If
        datafl_box.Text = inputfile

        ' Reloading writes each stored entry of Ponddriftdata into one grid row. Rows.Add also
        ' fires dgv_well_RowsAdded, whose defaults the values here then overwrite.
        If Not newdrift Then
            For i = 0 To Ponddriftdata.GetUpperBound(1)
                dgv_well.Rows.Add()
                dgv_well.Rows(i).Cells(0).Value = Ponddriftdata(0, i)
                dgv_well.Rows(i).Cells(1).Value = Ponddriftdata(1, i)
                dgv_well.Rows(i).Cells(2).Value = Ponddriftdata(2, i)
                dgv_well.Rows(i).Cells(3).Value = Ponddriftdata(3, i)
                dgv_well.Rows(i).Cells(4).Value = Ponddriftdata(4, i)
                dgv_well.Rows(i).Cells(5).Value = Ponddriftdata(5, i)
                dgv_well.Rows(i).Cells(6).Value = Ponddriftdata(6, i)
                If Not SmallFonts() Then dgv_well.Rows(i).Height = 25
            Next
        Else
            er = 0
            read_file(inputfile, er)
            If er <> 0 Then Exit Sub

        End If
    End Sub
    ''' <summary>
    ''' Picks a reader by the lower-cased file extension. The Excel, Access and shapefile readers
    ''' return False on failure, which sets er to 1 and stops. Any other extension goes to the text
    ''' reader with no failure check. Every branch treats warray row 0 as titles and shows the table
    ''' in DGV_excel.
    ''' </summary>
    Public Sub read_file(ByVal fnam As String, ByRef er As Integer)


        Dim fext As String

        fext = System.IO.Path.GetExtension(fnam)
        If LCase(System.IO.Path.GetExtension(fnam)) = ".xls" Or LCase(System.IO.Path.GetExtension(fnam)) = ".xlsx" Or _
                        LCase(System.IO.Path.GetExtension(fnam)) = ".xlsm" Or LCase(System.IO.Path.GetExtension(fnam)) = ".xlsb" Then 'Reads the excel files
            header_exists = True
            GroupBox7.Enabled = True
            If Not read_excel2007file(fnam, warray, lcol, lrow) Then
                er = 1
                Exit Sub
            End If
            DGV_excel.ColumnCount = lcol + 1
            popul_dgv_w_header(warray, lcol, lrow)
        ElseIf LCase(System.IO.Path.GetExtension(fnam)) = ".mdb" Or LCase(System.IO.Path.GetExtension(fnam)) = ".accdb" Then 'Reads ODBC(Access) file
            header_exists = True
            GroupBox7.Enabled = True
            If Not read_access(fnam, warray, lcol, lrow) Then
                er = 1
                Exit Sub

            End If
            popul_dgv_w_header(warray, lcol, lrow)

        ElseIf LCase(System.IO.Path.GetExtension(fnam)) = ".shp" Then
            header_exists = True
            If Not read_polygon_shp(fnam, warray, lcol, lrow) Then
                er = 1
                Exit Sub
            End If
            popul_dgv_w_header(warray, lcol, lrow)

        Else
            GroupBox7.Enabled = True
            header_exists = True
            read_txtfile(fnam, lcol, lrow, warray)
            popul_dgv_w_header(warray, lcol, lrow)
        End If

        ' Adds one dgv_well row per data row 1 to lrow, marked selected, with X and Y taken from
        ' warray columns 1 and 2. For a shapefile these are the computed centre or point
        ' coordinates. The other columns keep the dgv_well_RowsAdded defaults until a combo
        ' selection fills them.
        For i = 0 To lrow - 1

            dgv_well.Rows.Add()
            dgv_well.Rows(i).Cells(0).Value = True
            dgv_well.Rows(i).Cells(1).Value = warray(1, i + 1)
            dgv_well.Rows(i).Cells(2).Value = warray(2, i + 1)
            If Not SmallFonts() Then dgv_well.Rows(i).Height = 25
        Next
        ' set_combos also applies default selections, and each selection change copies a source
        ' column into dgv_well, so the grid fills further here.
        set_combos()

    End Sub
    ''' <summary>
    ''' Reads a polygon or point shapefile into array in the (column, row) layout of warray, with
    ''' titles in row 0 and one data row per shape; col and row come back as the highest column used
    ''' and the highest row index. Any other shape type, or any exception, shows a message and
    ''' returns False.
    ''' </summary>
    Public Function read_polygon_shp(ByRef shapefilename, ByRef array, ByRef col, ByRef row) As Boolean
        Dim nrows As Integer
        Dim count, i, j, nvars As Integer
        Dim shpType As ShpfileType = Nothing
        Dim shp As New MapWinGIS.Shape
        Dim pgat As Integer
        Dim points() As Double
        Dim point0 As New MapWinGIS.Point
        Dim shpfl As New MapWinGIS.Shapefile
        Dim point1 As New MapWinGIS.Point
        Dim shpfile As MapWinGIS.Shapefile = Nothing
        Dim xmin, xmax, ymin, ymax As Double
        Try
            shpfile = New MapWinGIS.Shapefile
            shpfile.Open(shapefilename)
            ' Get shape file type 
            shpType = shpfile.ShapefileType
            ' For polygons, columns 1 to 3 are computed from each shape's bounding box and the
            ' attribute fields follow from column 4.
            If shpType = ShpfileType.SHP_POLYGON Then
                nrows = shpfile.NumShapes
                For i = 0 To nrows - 1
                    points = shpfile.QuickPoints(i, pgat)
                    row = row + pgat
                Next
                nvars = shpfile.NumFields
                col = nvars + 3
                ReDim array(col + 1, nrows)
                array(0, 0) = True
                array(0, 0) = True
                array(1, 0) = "CalcX"
                array(2, 0) = "CalcY"
                array(3, 0) = "CalcRadius"
                For i = 0 To nvars - 1
                    array(i + 4, 0) = shpfile.Field(i).Name
                Next
                ' row ends up as the number of shapes, so the data rows run from 1 to nrows.
                row = nrows

                For i = 0 To nrows - 1

                    ' The box starts at plus and minus 1E30, so the first point replaces all four
                    ' limits.
                    ymin = 1.0E+30
                    ymax = -1.0E+30
                    xmin = ymin
                    xmax = ymax
                    ' QuickPoints returns the coordinates flat as x0, y0, x1, y1 and so on, and
                    ' sets pgat to the point count, so point j sits at indices 2j and 2j + 1.
                    points = shpfile.QuickPoints(i, pgat)
                    For j = 0 To pgat - 1
                        xmin = Math.Min(xmin, points(j * 2))
                        xmax = Math.Max(xmax, points(j * 2))
                        ymax = Math.Max(ymax, points(j * 2 + 1))
                        ymin = Math.Min(ymin, points(j * 2 + 1))
                    Next
                    For count = 0 To nvars
                        array(count + 4, i + 1) = shpfile.CellValue(count, i)
                    Next

                    array(0, i + 1) = True
                    ' The centre is the box midpoint and the radius is half the longer side. x
                    ' from 10 to 30 and y from 5 to 11 give centre (20, 8) and radius max(3, 10) =
                    ' 10.
                    array(1, i + 1) = (xmax + xmin) / 2.0#
                    array(2, i + 1) = (ymax + ymin) / 2.0#
                    array(3, i + 1) = Math.Max((ymax - ymin) / 2.0#, (xmax - xmin) / 2.0#)
                Next
            ElseIf shpType = ShpfileType.SHP_POINT Then
                row = shpfile.NumShapes
                nvars = shpfile.NumFields
                col = nvars + 2
                ReDim array(col + 1, row)
                array(0, 0) = True
                array(1, 0) = "X"
                array(2, 0) = "Y"
                For i = 0 To nvars - 1
                    array(i + 3, 0) = shpfile.Field(i).Name
                Next

                For j = 0 To row - 1

                    point0 = shpfile.Shape(j).Point(0)
                    array(0, j + 1) = True
                    array(1, j + 1) = point0.x
                    array(2, j + 1) = point0.y
                Next
                ' reading attributes for field from 1 to n
                For i = 0 To shpfile.NumShapes - 1  ' number of well locations
                    For j = 0 To nvars - 1  'number of columns
                        array(j + 3, i + 1) = shpfile.CellValue(j, i)
                    Next
                Next
            Else
                shpfile.Close()
                MsgBox("To import Pond drift please select polygon or point shape file, your shape file is " & shpType.ToString)
                Return False
            End If
        Catch x As Exception
            MessageBox.Show(x.Message)
            Return False
        Finally
            ' Runs on every path, including the early Return False, so the shapefile is closed
            ' whether reading succeeds or not.
            If shpfile IsNot Nothing Then shpfile.Close()
        End Try
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Fills the six mapping combo boxes with the same list: entry 0 is colnames(0), and entry i
    ''' stands for warray column i, with its title added in brackets when header_exists is True. The
    ''' selection handlers pass SelectedIndex straight on as the warray column.
    ''' </summary>
    Public Sub set_combos()
        cb_x.Items.Clear() : cb_y.Items.Clear() : cb_drift.Items.Clear() : cb_radius.Items.Clear() : cb_strenght.Items.Clear() : cb_pondID.Items.Clear()
        cb_x.Items.Add(colnames(0)) : cb_y.Items.Add(colnames(0)) : cb_drift.Items.Add(colnames(0))
        cb_radius.Items.Add(colnames(0)) : cb_strenght.Items.Add(colnames(0)) : cb_pondID.Items.Add(colnames(0))
        For i = 1 To lcol
            If Not header_exists Then
                cb_x.Items.Add(colnames(i))
                cb_y.Items.Add(colnames(i))
                cb_drift.Items.Add(colnames(i))
                cb_radius.Items.Add(colnames(i))
                cb_strenght.Items.Add(colnames(i))
                cb_pondID.Items.Add(colnames(i))
            Else
                cb_x.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_y.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_drift.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_radius.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_strenght.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_pondID.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
            End If
        Next
        Try
            ' The default mapping is column 1 to X, 2 to Y, 3 to ID, 4 to drift, 5 to strength and
            ' 6 to radius, and each assignment fires its handler and fills a grid column. With
            ' fewer than six source columns an index is out of range; the exception is swallowed
            ' and the rest of the line is skipped. With lcol 4, strength and radius stay
            ' unselected.
            cb_x.SelectedIndex = 1 : cb_y.SelectedIndex = 2 : cb_pondID.SelectedIndex = 3 : cb_drift.SelectedIndex = 4 : cb_strenght.SelectedIndex = 5 : cb_radius.SelectedIndex = 6
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Gives the last real row, at Count - 2 just above the new-entry row, default values:
    ''' selected, with zeros in columns 1 to 5 and column 6 left empty. The Try swallows the
    ''' out-of-range error when Count - 2 is negative.
    ''' </summary>
    Private Sub dgv_well_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgv_well.RowsAdded
        Try
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(0).Value = True
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(1).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(2).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(3).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(4).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(5).Value = 0
        Catch ex As Exception

        End Try

    End Sub
    Private Sub dgv_well_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgv_well.RowsRemoved
        Dim nrows As Integer = 1
        For Each r As DataGridViewRow In DirectCast(dgv_well.Rows, IEnumerable)
            ' process each row here
            If r.IsNewRow Then

            Else
                nrows = nrows + 1
            End If

        Next

    End Sub
    ''' <summary>
    ''' Entry 0 leaves the X column as it is; any other index copies that warray column into grid
    ''' column 1.
    ''' </summary>
    Private Sub cb_x_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_x.SelectedIndexChanged

        Try
            If cb_x.SelectedIndex > 0 Then
                populate_dgw_well(cb_x.SelectedIndex, lrow, warray, 1)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Entry 0 leaves the Y column as it is; any other index fills grid column 2.
    ''' </summary>
    Private Sub cb_y_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_y.SelectedIndexChanged
        Try
            If cb_y.SelectedIndex > 0 Then
                populate_dgw_well(cb_y.SelectedIndex, lrow, warray, 2)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The drift source goes to grid column 4; OK later requires these values to be integers.
    ''' </summary>
    Private Sub cb_drift_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_drift.SelectedIndexChanged
        Try
            If cb_drift.SelectedIndex > 0 Then
                populate_dgw_well(cb_drift.SelectedIndex, lrow, warray, 4)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Choosing entry 0 fills every radius with 1. A temporary array whose column 0 is all ones is
    ''' passed with col 0, so with a header row grid rows 0 to lrow - 1 get 1.
    ''' </summary>
    Private Sub cb_radius_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_radius.SelectedIndexChanged

        Try
            If cb_radius.SelectedIndex > 0 Then
                populate_dgw_well(cb_radius.SelectedIndex, lrow, warray, 6)
            Else
                Dim r(1, lrow) As Integer
                For i = 0 To lrow
                    r(0, i) = 1
                Next
                populate_dgw_well(cb_radius.SelectedIndex, lrow, r, 6)
                r = Nothing
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The strength source goes to grid column 5; entry 0 leaves the column as it is.
    ''' </summary>
    Private Sub cb_strenght_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_strenght.SelectedIndexChanged
        Try
            If cb_strenght.SelectedIndex > 0 Then
                populate_dgw_well(cb_strenght.SelectedIndex, lrow, warray, 5)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Switching to no header rebuilds DGV_excel with row 0 as data and adds a grid row. Switching
    ''' back removes that extra row only when the grid holds more than lrow + 1 rows: with lrow 5,
    ''' six data rows plus the new-entry row make 7, so row index 5 goes. set_combos then relabels
    ''' the lists and reapplies the default selections, which refill the grid.
    ''' </summary>
    Private Sub rb_noheader_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_noheader.CheckedChanged
        If rb_noheader.Checked Then
            header_exists = False
            popul_dgv_n_header()
        Else
            header_exists = True
            If dgv_well.Rows.Count > lrow + 1 Then dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            popul_dgv_w_header(warray, lcol, lrow)
        End If
        set_combos()

    End Sub
    ''' <summary>
    ''' Loads a different file. The grid is first emptied by removing the row just above the
    ''' new-entry row until only that row is left. The text box and header option change only after
    ''' read_file succeeds.
    ''' </summary>
    Private Sub datafl_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datafl_But.Click
        Dim strFilter As String, filename As String
        Dim fdlogTitle As String = "Select Data File."
        strFilter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|" & _
                          "Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|" & "ESRI Shape File(*.shp)|*.shp|" & "ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        filename = ""
        Dim fd As OpenFileDialog = New OpenFileDialog()
        fd.Title = fdlogTitle
        fd.Filter = strFilter
        fd.FileName = filename
        If fd.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            filename = fd.FileName


            While dgv_well.Rows.Count > 1

                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            End While
            er = 0
            read_file(filename, er)
            If er <> 0 Then Exit Sub
            datafl_box.Text = filename
            rb_header.Checked = True
        End If

    End Sub
    Private Sub dgv_well_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_well.CellContentClick
    End Sub
    ''' <summary>
    ''' Draws the 1-based row number in each row header. With Option Strict Off, adding 1 to the
    ''' index text converts it to a number, so index 0 draws 1. StringAlignment.Far right-aligns the
    ''' text so it ends 42 pixels right of the row's left edge.
    ''' </summary>
    Private Sub dgv_well_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgv_well.RowPostPaint
        'This code had to be added for the datagridview so that every new row can be populated by index
        Dim strFormat As StringFormat = New StringFormat()
        strFormat.Alignment = StringAlignment.Far
        Using b As New SolidBrush(dgv_well.RowHeadersDefaultCellStyle.ForeColor)
            e.Graphics.DrawString( _
               (e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture) + 1), _
                dgv_well.DefaultCellStyle.Font, _
                b, _
                e.RowBounds.Location.X + 42, _
                e.RowBounds.Location.Y + 4, _
                strFormat)
        End Using
        strFormat.Dispose()
    End Sub
#Region "Moving the dialog without border"
    ''' <summary>
    ''' Pressing on the panel starts a drag and keeps the press point. While the button is held,
    ''' each move shifts the form by the distance from that point, so the spot under the cursor
    ''' stays put.
    ''' </summary>
    Private Sub SplitContainer2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub
    Private Sub SplitContainer2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove

        If _MouseDown = True Then
            Me.Left = Me.Left + (e.X - _MouseX)
            Me.Top = Me.Top + (e.Y - _MouseY)
        End If
    End Sub
    Private Sub SplitContainer2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False

    End Sub
#End Region
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Hover and leave swap Label7 between a light and a darker background.
    ''' </summary>
    Private Sub Label7_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.MouseHover
        Label7.BackColor = Color.FromArgb(216, 225, 242)
    End Sub
    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseLeave
        Label7.BackColor = Color.FromArgb(102, 116, 163)
    End Sub

    Private Sub SplitContainer2_Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer2.Panel2.Paint

    End Sub

    Private Sub cb_screenponds_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The ID source goes to grid column 3; entry 0 leaves the column as it is.
    ''' </summary>
    Private Sub cb_pondID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_pondID.SelectedIndexChanged
        Try
            If cb_pondID.SelectedIndex > 0 Then
                populate_dgw_well(cb_pondID.SelectedIndex, lrow, warray, 3)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
