' Collects line-drift points (X, Y, line ID, drift term and head) for a groundwater model, either
' re-shown from the shared Linedriftdata array or imported from a spreadsheet, Access database,
' shapefile or text file. An import fills larray, lcol and lrow; popul_dgv_w_header then shows the
' raw table in DGV_excel, read_file copies it into dgv_2dline, and set_combos preselects source
' columns, whose change handlers refill grid columns through populate_dgw_well. The cell handlers
' keep the drift term and selection uniform across rows that share a line ID. OK validates each
' row, copies the grid into Linedriftdata and requires at least two points per line term,
' restoring the old array on any failure. Many methods loop on the shared class fields i and j.
Imports System.IO
Imports System.Globalization
Public Class dlg_2dLineDrift
    Public error_populate As Boolean = False
    Public Event DataError As DataGridViewDataErrorEventHandler
    Dim Filter As String
    ''' <summary>
    ''' lcol is the highest source column index shown and lrow the highest data row index of larray;
    ''' with a header, larray row 0 holds the column titles and data rows run from 1 to lrow. i and
    ''' j are shared loop counters, so a method looping on them must not call another that does.
    ''' </summary>
    Dim lcol, lrow, i, j As Integer
    Dim header_exists As Boolean = True
    ''' <summary>
    ''' larray is indexed (column, row) throughout; mrow is the row buffer handed to
    ''' DGV_excel.Rows.Add, sized lcol + 2.
    ''' </summary>
    Dim larray(,) As Object, mrow() As Object
    ''' <summary>
    ''' Drag state for moving the borderless form, set on MouseDown and cleared on MouseUp.
    ''' </summary>
    Private _MouseDown As Boolean, _MouseX As Integer, _MouseY As Integer
    ''' <summary>
    ''' newdrift makes Load ask for a file and import it; otherwise Load re-shows Linedriftdata and
    ''' inputfile is only displayed.
    ''' </summary>
    Public newdrift As Boolean, inputfile As String
    Dim segments As Integer, er As Integer

    ''' <summary>
    ''' Copies an edited drift term to every row with the same line ID, so a line cannot carry mixed
    ''' terms.
    ''' </summary>
    Private Sub dgv_2dline_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_2dline.CellEndEdit

        If e.ColumnIndex = col_drift.DisplayIndex Then
            ' Non-numeric text leaves the other rows alone; an empty cell passes and converts to
            ' 0, so clearing one cell sets 0 on the whole line.
            If dgv_2dline.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot Nothing AndAlso Not IsNumeric(dgv_2dline.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Exit Sub
            ' Assigning to an Integer rounds, so 2.6 entered on a row with line ID 7 puts 3 on all
            ' rows with ID 7.
            Dim cell_value As Integer = dgv_2dline.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Dim rowid = dgv_2dline.Rows(e.RowIndex).Cells(col_lineID.DisplayIndex).Value

            For i = 0 To dgv_2dline.Rows.Count - 1
                If dgv_2dline.Rows(i).Cells(col_lineID.DisplayIndex).Value = rowid Then
                    dgv_2dline.Rows(i).Cells(e.ColumnIndex).Value = cell_value
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Spreads the selected check box state of the clicked row to every row with the same line ID,
    ''' so a line is selected or cleared as a unit.
    ''' </summary>
    Private Sub dgv_2dline_CellMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv_2dline.CellMouseClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = col_selected.DisplayIndex Then
            Dim cell_value As Boolean = dgv_2dline.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Dim rowid = dgv_2dline.Rows(e.RowIndex).Cells(col_lineID.DisplayIndex).Value

            For i = 0 To dgv_2dline.Rows.Count - 1
                If dgv_2dline.Rows(i).Cells(col_lineID.DisplayIndex).Value = rowid Then
                    dgv_2dline.Rows(i).Cells(e.ColumnIndex).Value = cell_value
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Commits a check box change at once rather than when the cell loses focus, so the click
    ''' handlers read the new Value.
    ''' </summary>
    Private Sub dgv_2dline_CurrentCellDirtyStateChanged(sender As Object, e As System.EventArgs) Handles dgv_2dline.CurrentCellDirtyStateChanged
        If dgv_2dline.IsCurrentCellDirty Then
            dgv_2dline.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Reports grid conversion errors by context; only a ConstraintException gets error text on the
    ''' row and cell and has its rethrow turned off.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles dgv_2dline.DataError
        MessageBox.Show("Error happened " & e.Context.ToString)
        If (e.Context = DataGridViewDataErrorContexts.Commit) Then
            MessageBox.Show("Commit error")
        End If
        If (e.Context = DataGridViewDataErrorContexts.CurrentCellChange) Then
            MessageBox.Show("Cell change")
        End If
        If (e.Context = DataGridViewDataErrorContexts.Parsing) Then
            MessageBox.Show("parsing error")
        End If
        If (e.Context = DataGridViewDataErrorContexts.LeaveControl) Then
            MessageBox.Show("leave control error")
        End If

        If TypeOf (e.Exception) Is ConstraintException Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub


    ''' <summary>
    ''' The dialog closes with OK only when OK() has accepted and stored the grid; on a failed check
    ''' it stays open with the bad cell selected.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If OK() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' On failure scrolls the failing row and column into view, selects the cell and reports the
    ''' 1-based row number.
    ''' </summary>
    Public Function check_numeric(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        If Not IsNumeric(dgv_2dline.Rows(j).Cells(xcol_num).Value) Then
            MsgBox("Entered value in row " & j + 1 & " must be numeric", MsgBoxStyle.Critical)
            dgv_2dline.FirstDisplayedScrollingRowIndex = j
            dgv_2dline.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_2dline.Rows(j).Cells(xcol_num).Selected = True
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Compares the text of the value after an Integer conversion with its original text; 3 passes,
    ''' while 3.5 becomes 4 and the text 3.0 becomes 3, so both fail.
    ''' </summary>
    Public Function check_Integer(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        Dim x As String = CType(dgv_2dline.Rows(j).Cells(xcol_num).Value, Integer).ToString
        Dim y As String = dgv_2dline.Rows(j).Cells(xcol_num).Value.ToString

        If x <> y Then
            MsgBox("Drift Term value in row " & j + 1 & " must be an integer", MsgBoxStyle.Critical)
            dgv_2dline.FirstDisplayedScrollingRowIndex = j
            dgv_2dline.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_2dline.Rows(j).Cells(xcol_num).Selected = True
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Validates the grid and copies it into Linedriftdata(5, n), one array column per grid row,
    ''' then checks that each drift term index has at least two rows.
    ''' </summary>
    Public Function OK() As Boolean

        Dim idrift As Integer
        Dim nrows As Integer
        Dim linedriftvalues() As Integer
        Dim drifttermindex() As Object
        Dim nlinedrifts, nlinedriftrows As Integer
        Dim temp2 As Integer
        Dim fnam As String

        ' For a new drift with parfile and defaultpath set, the working directory becomes
        ' defaultpath; the name is made by plain concatenation, so defaultpath must end in a path
        ' separator.
        If newdrift = True Then
            fnam = ""
            If parfile <> "" Then
                If defaultpath <> "" Then
                        System.IO.Directory.SetCurrentDirectory(defaultpath)
                        fnam = defaultpath & Path.GetFileNameWithoutExtension(parfile) & "_LD.txt"
                Else
                    fnam = ""
                End If
            End If
        End If

        ' The last grid row is skipped, so nrows is the index of the last data row and the array
        ' width; three data rows plus the last grid row give nrows 2.
        nrows = dgv_2dline.Rows.Count - 2
        ' ReDim allocates a new array, so saved keeps the earlier contents for the restore on each
        ' failure path.
        Dim saved As Object = Linedriftdata
        ReDim Linedriftdata(5, nrows)
        ' Columns are copied in grid order: 0 selected, 1 X, 2 Y, 3 line ID, 4 drift term, 5 head.
        ' The first failed check returns at once and selects the cell, and puts the previous
        ' array back.
        For i = 0 To dgv_2dline.Rows.Count - 2

            Linedriftdata(0, i) = dgv_2dline.Rows(i).Cells(0).Value
            If Not check_numeric(1, i) Then Linedriftdata = saved : Return False
            Linedriftdata(1, i) = dgv_2dline.Rows(i).Cells(1).Value
            If Not check_numeric(2, i) Then Linedriftdata = saved : Return False
            Linedriftdata(2, i) = dgv_2dline.Rows(i).Cells(2).Value

            ' Columns 0 and 3 are copied without a numeric check.
            Linedriftdata(3, i) = dgv_2dline.Rows(i).Cells(3).Value
            If Not check_numeric(4, i) Then Linedriftdata = saved : Return False
            If Not check_Integer(4, i) Then Linedriftdata = saved : Return False
            Linedriftdata(4, i) = dgv_2dline.Rows(i).Cells(4).Value

            If Not check_numeric(5, i) Then Linedriftdata = saved : Return False
            Linedriftdata(5, i) = dgv_2dline.Rows(i).Cells(5).Value

        Next


        ' Find_unique fills drifttermindex and nlinedrifts from Linedriftdata with these
        ' arguments; the loop below only relies on entries 0 to nlinedrifts - 1 being compared
        ' with row 3.
        nlinedrifts = -1
        nlinedriftrows = 3
        Find_unique(nlinedrifts, drifttermindex, linedriftvalues, Linedriftdata, nlinedriftrows, False)
        temp2 = 0

        ' For each entry, rows whose line ID in row 3 equals it are counted, stopping once two are
        ' found; line IDs 5, 5, 8 give entry 8 one match, which fails.
        For idrift = 0 To nlinedrifts - 1
            For i = 0 To nrows
                If Linedriftdata(3, i) = drifttermindex(idrift) Then temp2 = temp2 + 1
                If temp2 = 2 Then Exit For
            Next
            If temp2 < 2 Then
                MsgBox("LineSink require minimum 2 points per for each Line Drift Term", MsgBoxStyle.Critical, "EERROR")
                Linedriftdata = saved
                Return False
            End If
            ' The counter is reset before the next entry, since it is shared across the outer
            ' loop.
            temp2 = 0
        Next
        
        ' For a new drift the output name is defaultpath plus the base name of xparfile plus
        ' _LD.txt, stored in ls2dfile.
        If newdrift = True Then
            If xparfile <> "" Then
                    If defaultpath <> "" Then System.IO.Directory.SetCurrentDirectory(defaultpath)
                    ls2dfile = defaultpath & Path.GetFileNameWithoutExtension(xparfile) & "_LD.txt"
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes segment records grouped by the integer in column 2: each group's rows are stored in
    ''' order and every consecutive pair is written as two lines, after a first line holding the
    ''' segment count.
    ''' </summary>
    Public Sub create_file_old()

        Dim fnam As String, larray As Object(,), m As Integer, n As Integer, p As Integer, o As Integer
        ' Counts rows per value of column 2 to find n, the largest value, and m, the largest group
        ' size; values must lie between 0 and the row count minus 1 to index temp.
        Dim temp(dgv_2dline.Rows.Count - 1) As Integer
        n = 0
        m = 0
        Try
            For i = 0 To dgv_2dline.Rows.Count - 2
                temp(dgv_2dline.Rows(i).Cells(2).Value) = temp(dgv_2dline.Rows(i).Cells(2).Value) + 1
                n = Math.Max(n, dgv_2dline.Rows(i).Cells(2).Value)
                m = Math.Max(m, temp(dgv_2dline.Rows(i).Cells(2).Value))
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ReDim temp(n)
        ReDim larray(n, m)
        ReDim Linedriftdata(3, dgv_2dline.Rows.Count - 2)
        For i = 0 To dgv_2dline.Rows.Count - 2
            fnam = ""
            For j = 0 To 3
                ' The first non-numeric cell among columns 0 to 3 ends the method before the file
                ' is opened, with Linedriftdata already resized.
                If Not ValidateNumeric(dgv_2dline.Rows(i).Cells(j).Value) Then Exit Sub
                ' Each row becomes one tab-separated line of its four cells, stored at
                ' larray(group, k) for the k-th row of that group, starting at 1.
                fnam = fnam & dgv_2dline.Rows(i).Cells(j).Value & Chr(9)
                Linedriftdata(j, i) = dgv_2dline.Rows(i).Cells(j).Value
            Next j
            o = dgv_2dline.Rows(i).Cells(2).Value
            temp(o) = temp(o) + 1
            larray(o, temp(o)) = fnam
        Next i

        ' Segment count is the sum over groups 1 to n of size minus 1; groups of 3 and 2 points
        ' give 2 + 1 = 3. Group 0 is not written.
        p = 0
        For i = 1 To n
            p = p + temp(i) - 1
        Next

        FileOpen(2, ls2dfile, OpenMode.Output)

        PrintLine(2, p)
        ' A group with points a, b, c writes a, b, then b, c, so each segment's end point repeats
        ' as the next one's start.
        For i = 1 To n
            For j = 2 To temp(i)
                PrintLine(2, larray(i, j - 1))
                PrintLine(2, larray(i, j))
            Next
        Next
        FileClose(2)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    ''' <summary>
    ''' Reports the failure with a message box; callers stop on False.
    ''' </summary>
    Function ValidateNumeric(ByVal value As Object) As Boolean
        If Not IsNumeric(value) Then
            MsgBox("Error Creating creating Line Drift File")
            Return False
        End If
        Return True

    End Function
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picks a reader from the lower-cased extension, each filling larray, lcol and lrow, shows the
    ''' raw table and copies columns into the grid. Grid row i is filled from source row i + 1, so
    ''' the grid must hold no data rows when this is called.
    ''' </summary>
    Public Sub read_file(ByVal fnam As Object)
        Dim myFile As String

        myFile = Path.GetExtension(fnam)
        If LCase(Path.GetExtension(fnam)) = ".xls" Or LCase(Path.GetExtension(fnam)) = ".xlsx" Or LCase(Path.GetExtension(fnam)) = ".xlsm" Or LCase(Path.GetExtension(fnam)) = ".xlsb" Then
            header_exists = True
            GroupBox7.Enabled = True
            If Not read_excelfile(fnam, larray, lcol, lrow) Then Exit Sub
            DGV_excel.ColumnCount = lcol + 1
            popul_dgv_w_header(larray, lcol, lrow)
        ElseIf LCase(Path.GetExtension(fnam)) = ".mdb" Or LCase(Path.GetExtension(fnam)) = ".accdb" Then
            header_exists = True
            GroupBox7.Enabled = True
            If Not read_access(fnam, larray, lcol, lrow) Then Exit Sub
            DGV_excel.ColumnCount = lcol + 1
            popul_dgv_w_header(larray, lcol, lrow)
        ElseIf LCase(Path.GetExtension(fnam)) = ".shp" Then
            header_exists = True
            ' The shapefile branch copies its own columns and returns early, skipping the shared
            ' copy loop and leaving GroupBox7 as it is.
            If Not read_point_shp(fnam, larray, lcol, lrow) Then Exit Sub
            popul_dgv_w_header(larray, lcol, lrow)
            For i = 0 To lrow - 1
                dgv_2dline.Rows.Add()
                dgv_2dline.Rows(i).Cells(0).Value = larray(0, i + 1)
                dgv_2dline.Rows(i).Cells(1).Value = larray(1, i + 1)
                dgv_2dline.Rows(i).Cells(2).Value = larray(2, i + 1)
                dgv_2dline.Rows(i).Cells(4).Value = larray(3, i + 1)
                ' A source with fewer than five columns makes larray(4, ...) fail; the empty Catch
                ' leaves that cell blank and continues.
                Try
                    dgv_2dline.Rows(i).Cells(4).Value = larray(4, i + 1)
                Catch ex As Exception

                End Try

            Next i
            set_combos()
            Exit Sub
        Else
            GroupBox7.Enabled = True
            header_exists = True
            read_txtfile(fnam, lcol, lrow, larray)
            popul_dgv_w_header(larray, lcol, lrow)
        End If

        For i = 0 To lrow - 1
            dgv_2dline.Rows.Add()
            dgv_2dline.Rows(i).Cells(0).Value = larray(0, i + 1)
            dgv_2dline.Rows(i).Cells(1).Value = larray(1, i + 1)
            dgv_2dline.Rows(i).Cells(2).Value = larray(2, i + 1)
            dgv_2dline.Rows(i).Cells(3).Value = larray(3, i + 1)
            Try
                dgv_2dline.Rows(i).Cells(4).Value = larray(4, i + 1)
            Catch ex As Exception

            End Try

        Next i
        ' set_combos preselects source columns, and its selection changes refill grid columns
        ' through populate_dgw_well.
        set_combos()

    End Sub

    ''' <summary>
    ''' Copies one source column into one grid column. With a header, source rows 1 to lrow go to
    ''' grid rows 0 to lrow - 1; without one, rows 0 to lrow go to the same-numbered grid rows,
    ''' which needs the extra grid row popul_dgv_n_header adds.
    ''' </summary>
    Public Sub populate_dgw_well(ByVal col As Object, ByVal lrow As Object, ByVal larray As Object, ByVal gridcol As Object)
        Try
            If Not header_exists Then
                For i = 0 To lrow
                    dgv_2dline.Rows(i).Cells(gridcol).Value = larray(col, i)
                Next
            Else
                For i = 1 To lrow
                    dgv_2dline.Rows(i - 1).Cells(gridcol).Value = larray(col, i)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Like populate_dgw_well but checks values: columns 0, 1 and 3 stop at the first non-numeric
    ''' value, and in column 2 the codes 1 and 2 become text labels while other numbers leave the
    ''' cell unchanged.
    ''' </summary>
    Public Sub populate_dgw_well_old(ByVal col As Object, ByVal lrow As Object, ByVal larray As Object, ByVal gridcol As Object)
        Try
            If Not header_exists Then
                For i = 0 To lrow
                    If gridcol = 0 Or gridcol = 1 Then
                        If Not IsNumeric(larray(col, i)) Then Exit Sub
                        dgv_2dline.Rows(i).Cells(gridcol).Value = larray(col, i)
                    ElseIf gridcol = 2 Then
                        If Not IsNumeric(larray(col, i)) Then Exit Sub
                        If larray(col, i) = 1 Then
                            dgv_2dline.Rows(i).Cells(gridcol).Value = "1 - River"
                        ElseIf larray(col, i) = 2 Then
                            dgv_2dline.Rows(i).Cells(gridcol).Value = "2 - Horizontal Well"
                        End If
                    ElseIf gridcol = 3 Then

                        If IsNumeric(larray(col, i)) Then
                            dgv_2dline.Rows(i).Cells(gridcol).Value = larray(col, i)
                        Else
                            Exit Sub
                        End If
                    End If
                Next
            Else
                For i = 1 To lrow
                    If gridcol = 0 Or gridcol = 1 Then
                        If Not IsNumeric(larray(col, i)) Then Exit Sub
                        dgv_2dline.Rows(i - 1).Cells(gridcol).Value = larray(col, i)
                    ElseIf gridcol = 2 Then
                        If Not IsNumeric(larray(col, i)) Then Exit Sub
                        If larray(col, i) = 1 Then
                            dgv_2dline.Rows(i - 1).Cells(gridcol).Value = "1 - River"
                        ElseIf larray(col, i) = 2 Then
                            dgv_2dline.Rows(i - 1).Cells(gridcol).Value = "2 - Horizontal Well"
                        End If
                    ElseIf gridcol = 3 Then
                        If IsNumeric(larray(col, i)) Then
                            dgv_2dline.Rows(i - 1).Cells(gridcol).Value = larray(col, i)
                        Else
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Shows larray in DGV_excel with row 0 as column titles; grid column 0 numbers the rows from 1
    ''' and columns 1 to lcol hold the data.
    ''' </summary>
    Public Sub popul_dgv_w_header(ByVal larray As Object, ByVal lcol As Object, ByVal lrow As Object)
        Dim col_width As Integer
        DGV_excel.Rows.Clear()

        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)
        With DGV_excel
            'General DGV's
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

        DGV_excel.Columns(0).Name = ""
        For i = 1 To lcol
            DGV_excel.Columns(i).Name = larray(i, 0)
            DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Try
            For j = 1 To lrow


                mrow(0) = j
                For i = 1 To lcol
                    mrow(i) = larray(i, j)
                Next i
                DGV_excel.Rows.Add(mrow)
            Next j
            DGV_excel.AutoResizeColumns()
        
            ' The preview width is the sum of the column widths plus 20, capped at 260; columns of
            ' 40, 60 and 70 give 190.
            col_width = 0
            For i = 0 To lcol
                col_width = col_width + DGV_excel.Columns(i).Width

            Next
            col_width = col_width + 20
            If col_width < 260 Then
                DGV_excel.Width = col_width
            Else
                DGV_excel.Width = 260
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Shows larray with no title row, numbering columns by colnames; called with header_exists
    ''' False, so CInt(False) is 0 and j runs from row 0, giving lrow + 1 rows numbered 1 to lrow +
    ''' 1.
    ''' </summary>
    Public Sub popul_dgv_n_header()
        Dim col_width As Integer
        DGV_excel.Rows.Clear()

        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)
        With DGV_excel
            'General DGV's
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)
            .GridColor = Color.Black
            .RowHeadersVisible = False
        End With

        DGV_excel.Columns(0).Name = ""
        For i = 1 To lcol
            DGV_excel.Columns(i).Name = colnames(i)
            DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        With DGV_excel
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With

        For j = CInt(header_exists) To lrow
            mrow(0) = j + 1
            For i = 1 To lcol
                mrow(i) = larray(i, j)
            Next i
            DGV_excel.Rows.Add(mrow)
        Next j
        DGV_excel.AutoResizeColumns()

        col_width = 0
        For i = 0 To lcol
            col_width = col_width + DGV_excel.Columns(i).Width

        Next
        col_width = col_width + 20
        If col_width < 260 Then
            DGV_excel.Width = col_width
        Else
            DGV_excel.Width = 260
        End If

        ' Adds the extra grid row that the header-less mapping in populate_dgw_well fills from
        ' source row lrow.
        dgv_2dline.Rows.Add()

    End Sub

    ''' <summary>
    ''' Toggles the data panel by switching the form between 494 and 772 pixels wide, updating the
    ''' arrow and caption to match.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.Click
        If SmallFonts() Then
            If Me.Width = 494 Then
                Me.Width = 772
                Label4.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 494
                Label4.Text = ">>"
                Label1.Text = "Show Data"
            End If
        Else
            If Me.Width = 494 Then
                Me.Width = 772
                Label4.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 494
                Label4.Text = ">>"
                Label1.Text = "Show Data"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lays out the form for the font size, then either asks for a file and imports it (new drift)
    ''' or rebuilds the grid from Linedriftdata.
    ''' </summary>
    Private Sub dlg_2DWellDrift_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim caption As String, filt As String

        caption = "Select Data File."
        filt = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        filt = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"

        Dim myfile As String
        myfile = ""

        If SmallFonts() Then
            Me.Width = 494
        Else
            TableLayoutPanel1.ColumnStyles(0).Width = 45
            TableLayoutPanel1.ColumnStyles(1).Width = 20
            TableLayoutPanel1.ColumnStyles(2).Width = 90
            TableLayoutPanel1.ColumnStyles(3).Width = 90
            TableLayoutPanel1.ColumnStyles(4).Width = 80
            TableLayoutPanel1.ColumnStyles(5).Width = 60
            TableLayoutPanel1.ColumnStyles(6).Width = 90

            dgv_2dline.Columns(0).Width = 20
            dgv_2dline.Columns(1).Width = 90
            dgv_2dline.Columns(2).Width = 90
            dgv_2dline.Columns(3).Width = 80
            dgv_2dline.Columns(4).Width = 60
            dgv_2dline.Columns(5).Width = 90

            SplitContainer6.SplitterDistance = 492
            Label4.Left = 400
            Label1.Left = 327
            OK_Button.Left = 45
            Cancel_Button.Left = 150
            datafl_box.Width = 200
            datafl_But.Left = 210

            Me.Width = 494
            Me.Height = 333


        End If
        If newdrift Then
            Dim openfile As New OpenFileDialog
            openfile.Title = caption
            openfile.Filter = filt
            openfile.FileName = myfile
            ' Cancelling the file choice closes the dialog with Cancel before any grid is filled.
            If openfile.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            Else
                Me.inputfile = openfile.FileName
                If er Then Exit Sub
            End If

        End If

        datafl_box.Text = Me.inputfile
        If Not newdrift Then
            ' Linedriftdata is indexed (field, row), so its second dimension gives the row count
            ' and fields 0 to 5 map to grid columns 0 to 5.
            For i = 0 To Linedriftdata.GetUpperBound(1)
                dgv_2dline.Rows.Add()

                dgv_2dline.Rows(i).Cells(0).Value = Linedriftdata(0, i)
                dgv_2dline.Rows(i).Cells(1).Value = Linedriftdata(1, i)
                dgv_2dline.Rows(i).Cells(2).Value = Linedriftdata(2, i)
                dgv_2dline.Rows(i).Cells(3).Value = Linedriftdata(3, i)
                dgv_2dline.Rows(i).Cells(4).Value = Linedriftdata(4, i)
                dgv_2dline.Rows(i).Cells(5).Value = Linedriftdata(5, i)
            Next
        Else
            er = 0
            read_file(Me.inputfile)
            If er Then Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the five column pickers with the same items: item 0 is colnames(0) and item i names
    ''' source column i, plus its header text when one exists.
    ''' </summary>
    Public Sub set_combos()
        cb_x.Items.Clear()
        cb_y.Items.Clear()
        cb_q.Items.Clear()
        cb_Drift.Items.Clear()
        cb_lineID.Items.Clear()

        cb_x.Items.Add(colnames(0))
        cb_y.Items.Add(colnames(0))
        cb_q.Items.Add(colnames(0))
        cb_Drift.Items.Add(colnames(0))
        cb_lineID.Items.Add(colnames(0))

        For i = 1 To lcol
            If Not header_exists Then
                cb_x.Items.Add(colnames(i))
                cb_y.Items.Add(colnames(i))
                cb_q.Items.Add(colnames(i))
                cb_Drift.Items.Add(colnames(i))
                cb_lineID.Items.Add(colnames(i))
            Else
                cb_x.Items.Add(colnames(i) & " (" & larray(i, 0) & ")")
                cb_y.Items.Add(colnames(i) & " (" & larray(i, 0) & ")")
                cb_q.Items.Add(colnames(i) & " (" & larray(i, 0) & ")")
                cb_Drift.Items.Add(colnames(i) & " (" & larray(i, 0) & ")")
                cb_lineID.Items.Add(colnames(i) & " (" & larray(i, 0) & ")")
            End If
        Next
        ' Default picks are source columns 1 to 5 for X, Y, line ID, drift term and head. With
        ' lcol 3 only items 0 to 3 exist, so setting drift term to 4 throws, and the catch leaves
        ' it and head unchanged.
        Try
            cb_x.SelectedIndex = 1
            cb_y.SelectedIndex = 2
            cb_lineID.SelectedIndex = 3
            cb_Drift.SelectedIndex = 4
            cb_q.SelectedIndex = 5
        Catch ex As Exception

        End Try

    End Sub

#Region "DataGridView"
    Private Sub dgv_well_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgv_2dline.RowsAdded
        Try
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Counts the data rows left after a removal, skipping the new-row placeholder.
    ''' </summary>
    Private Sub dgv_well_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgv_2dline.RowsRemoved
        Dim count As Integer = 1
        For Each row As DataGridViewRow In dgv_2dline.Rows
            If (row.IsNewRow) Then Continue For
            count += 1
        Next
    End Sub

    ''' <summary>
    ''' Each picker handler maps its selection to a fixed grid column: X to 1, Y to 2, line ID to 3,
    ''' drift term to 4, head to 5.
    ''' </summary>
    Private Sub cb_x_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_x.SelectedIndexChanged
        Try
            If cb_x.SelectedIndex > 0 Then
                populate_dgw_well(cb_x.SelectedIndex, lrow, larray, 1)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub cb_y_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_y.SelectedIndexChanged
        Try
            If cb_y.SelectedIndex > 0 Then
                populate_dgw_well(cb_y.SelectedIndex, lrow, larray, 2)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Choosing item 0 fills the head column from an all-zero array in place of a source column.
    ''' </summary>
    Private Sub cb_q_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_q.SelectedIndexChanged
        Try
            If cb_q.SelectedIndex > 0 Then
                populate_dgw_well(cb_q.SelectedIndex, lrow, larray, 5)
            Else
                Dim temp(1, lrow) As Integer

                For i = 1 To lrow
                    temp(0, i) = 0
                Next
                populate_dgw_well(cb_q.SelectedIndex, lrow, temp, 5)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Choosing item 0 gives every row drift term 1, by passing a temporary array whose column 0 is
    ''' all ones.
    ''' </summary>
    Private Sub cb_type_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cb_Drift.SelectedIndexChanged
        Try
            If cb_Drift.SelectedIndex > 0 Then
                populate_dgw_well(cb_Drift.SelectedIndex, lrow, larray, 4)
            Else
                Dim temp(1, lrow) As Integer

                For i = 0 To lrow
                    temp(0, i) = 1
                Next
                populate_dgw_well(cb_Drift.SelectedIndex, lrow, temp, 4)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Switching to no header treats larray row 0 as data, which needs one more grid row; that
    ''' row's column 2 is set to 1. Switching back removes it when the grid holds more than lrow
    ''' data rows plus the last row.
    ''' </summary>
    Private Sub rb_noheader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_noheader.CheckedChanged
        If rb_noheader.Checked Then
            header_exists = False
            popul_dgv_n_header()
            dgv_2dline.Rows(dgv_2dline.Rows.Count - 2).Cells(2).Value = 1
        Else
            header_exists = True
            If dgv_2dline.Rows.Count > lrow + 1 Then
                dgv_2dline.Rows.Remove(dgv_2dline.Rows(dgv_2dline.Rows.Count - 2))
            End If
            popul_dgv_w_header(larray, lcol, lrow)
        End If
        set_combos()
    End Sub

    ''' <summary>
    ''' After a file is chosen, every data row is removed, leaving one grid row, so read_file can
    ''' fill rows from index 0; cancelling changes nothing.
    ''' </summary>
    Private Sub datafl_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datafl_But.Click
        Dim caption, filt, IniDir, myfile As String
        caption = "Select Data File."
        filt = "ASCII (*.txt, *.dat)|*.txt; *.dat|Microsoft Excel (*.xls)|*.xls|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        filt = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"

        myfile = datafl_box.Text
        Dim openfile As New OpenFileDialog
        openfile.Title = caption
        openfile.Filter = filt
        openfile.FileName = myfile
        If openfile.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            myfile = openfile.FileName
            Do Until dgv_2dline.Rows.Count <= 1
                dgv_2dline.Rows.Remove(dgv_2dline.Rows(dgv_2dline.Rows.Count - 2))
            Loop
            read_file(myfile)
            datafl_box.Text = myfile
        Else
            Exit Sub
        End If
    End Sub


#End Region

#Region "MoveForm"
    ''' <summary>
    ''' Dragging the lower panel moves the form by the mouse offset from the press point; pressing
    ''' at (10, 5) and moving to (14, 5) shifts the form 4 pixels right.
    ''' </summary>
    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub

    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If (_MouseDown) Then
            Me.Left = Me.Left + (e.X - _MouseX)
            Me.Top = Me.Top + (e.Y - _MouseY)
        End If
    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws each row's 1-based number right-aligned 42 pixels from the row's left edge. Adding 1
    ''' to the index text makes a number, so index 0 is drawn as 1.
    ''' </summary>
    Private Sub dgv_well_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgv_2dline.RowPostPaint
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Far

        Using b As New SolidBrush(dgv_2dline.RowHeadersDefaultCellStyle.ForeColor)

            e.Graphics.DrawString((e.RowIndex.ToString(Globalization.CultureInfo.CurrentUICulture) + 1), dgv_2dline.DefaultCellStyle.Font, b, e.RowBounds.Location.X + 42, e.RowBounds.Location.Y + 4, sf)

        End Using
        sf.Dispose()
    End Sub
#End Region

    Private Sub Label4_MouseHover(sender As Object, e As System.EventArgs) Handles Label4.MouseHover

        Me.Label4.BackColor = Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))

    End Sub
    Private Sub Label4_MouseLeave(sender As Object, e As System.EventArgs) Handles Label4.MouseLeave
        Me.Label4.BackColor = Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
    End Sub

    ''' <summary>
    ''' Blank input is accepted; column 2 must parse as an Integer and other columns must be
    ''' numeric, so 2.5 passes elsewhere but is refused in column 2.
    ''' </summary>
    Private Sub ValidateNumeric(ByVal dgv As DataGridView, ByVal newValue As DataGridViewCellValidatingEventArgs)
        If String.IsNullOrEmpty(newValue.FormattedValue.ToString()) Then Exit Sub
        If Not (IsNumeric(newValue.FormattedValue)) Then
            If newValue.ColumnIndex = 2 Then
                Dim test As String = newValue.FormattedValue.ToString()
                Dim x As Integer
                If Not Integer.TryParse(test, x) Then
                    NotifyUserAndForceRedo("Enter Numeric Integer value", newValue)
                End If
            Else
                NotifyUserAndForceRedo("Enter numeric value", newValue)
            End If
        Else
            If newValue.ColumnIndex = 2 Then
                Dim test As String = newValue.FormattedValue.ToString()
                Dim x As Integer
                If Not Integer.TryParse(test, x) Then
                    NotifyUserAndForceRedo("Enter Numeric Integer value", newValue)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting Cancel keeps focus in the cell until the user enters an accepted value.
    ''' </summary>
    Private Shared Sub NotifyUserAndForceRedo(ByVal errorMessage As String, ByVal newValue As DataGridViewCellValidatingEventArgs)
        MessageBox.Show(errorMessage)
        newValue.Cancel = True
    End Sub


    Private Sub dgv_2dline_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        ValidateNumeric(sender, e)
    End Sub

    Private Sub cb_lineID_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cb_lineID.SelectedIndexChanged
        Try
            If cb_lineID.SelectedIndex > 0 Then
                populate_dgw_well(cb_lineID.SelectedIndex, lrow, larray, 3)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the selection spreading of CellMouseClick, only while the grid has focus.
    ''' </summary>
    Private Sub dgv_2dline_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_2dline.CellContentClick
        If dgv_2dline.Focused Then
            If e.RowIndex >= 0 AndAlso e.ColumnIndex = col_selected.DisplayIndex Then
                Dim cell_value As Boolean = dgv_2dline.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                Dim rowid = dgv_2dline.Rows(e.RowIndex).Cells(col_lineID.DisplayIndex).Value

                For i = 0 To dgv_2dline.Rows.Count - 1
                    If dgv_2dline.Rows(i).Cells(col_lineID.DisplayIndex).Value = rowid Then
                        dgv_2dline.Rows(i).Cells(e.ColumnIndex).Value = cell_value
                    End If
                Next
            End If
        End If
    End Sub
End Class
