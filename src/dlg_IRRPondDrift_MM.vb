' Lets the user build or edit a table of drift rows kept in the shared array IRRPonddriftdata,
' indexed (field, entry). On load, the public flags newdrift and append choose the mode. In either
' file mode a file picker feeds read_file, which loads the file into warray, shows it in the
' DGV_excel preview and seeds dgv_well with one row per distinct value of warray column 3. With
' neither flag set, dgv_well is filled from IRRPonddriftdata. The column combos copy a chosen
' warray column into a dgv_well column through populate_dgw_well, and the header radio buttons
' rebuild the preview and the combos. ok validates dgv_well and writes it back, either replacing
' IRRPonddriftdata or extending it.
Imports System.IO

Public Class dlg_IRRPondDrift_MM
    Public error_populate As Boolean = False

    Public Event DataError As DataGridViewDataErrorEventHandler

    'Handles data error and messagebox shows the exception message.
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs)

        'Get the text description of the exception
        MessageBox.Show("Error happened " + e.Context.ToString())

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

        ' Only a ConstraintException is absorbed: the row and the cell get error text and the grid
        ' does not rethrow. Any other exception keeps the ThrowException value the grid set.
        If TypeOf (e.Exception) Is ConstraintException Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"
            e.ThrowException = False
        End If
    End Sub
    Private Filter As String
    ''' <summary>
    ''' lcol and lrow are the highest column and row indexes of warray as the file readers return
    ''' them. Loops run from 1 to lcol and from 0 or 1 to lrow, depending on header_exists.
    ''' </summary>
    Private lcol As Integer
    Private lrow As Integer
    ''' <summary>
    ''' i and j are class fields, so every loop in the class shares them, and a handler that runs
    ''' inside another loop moves that loop's counter.
    ''' </summary>
    Private i, j As Integer
    ''' <summary>
    ''' When True, row 0 of warray holds column titles and data starts at row 1. When False, row 0
    ''' is data.
    ''' </summary>
    Private header_exists As Boolean = True
    ''' <summary>
    ''' Records the extra dgv_well row that popul_dgv_n_header adds for the no-header layout, so
    ''' that the switch back removes only that row.
    ''' </summary>
    Private added_row As Boolean = False
    ''' <summary>
    ''' The table read from the chosen file, indexed (column, row). Column 0 is not shown in the
    ''' grids, which start at column 1.
    ''' </summary>
    Private warray(,) As Object
    ''' <summary>
    ''' Reusable row buffer for DGV_excel.Rows.Add. Element 0 holds the row number and elements 1 to
    ''' lcol hold the cells.
    ''' </summary>
    Private mrow() As Object
    ''' <summary>
    ''' Set by the caller before the dialog is shown. newdrift means start from a file, append with
    ''' newdrift False means add a file's rows to the existing data, and both False means edit
    ''' IRRPonddriftdata directly.
    ''' </summary>
    Public newdrift As Boolean
    Public append As Boolean
    Public inputfile As String
    ''' <summary>
    ''' Reset to 0 before each read_file call in the load handler. In append mode a nonzero value
    ''' left from earlier ends the load before the file is read.
    ''' </summary>
    Private er As Integer
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If ok() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' IsNumeric accepts any value Visual Basic can convert to a number. On failure the grid
    ''' scrolls to the offending cell and selects it, so the user lands on it after the message.
    ''' </summary>
    Public Function check_numeric(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        Dim snum As Double
        If Not IsNumeric(dgv_well.Rows(j).Cells(xcol_num).Value) Then
            MsgBox("Entered value in row " & CStr(j + 1) & " must be numeric", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Passes only when the value's text survives a round trip through CInt. For example 2.5
    ''' becomes "2", which differs from "2.5", and "2.0" becomes "2", which differs from "2.0", so
    ''' both fail. CInt throws on non-numeric text, so check_numeric must run first on the same
    ''' cell.
    ''' </summary>
    Public Function check_Integer(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        Dim snum As String
        snum = CInt(dgv_well.Rows(j).Cells(xcol_num).Value).ToString
        Dim nums As String

        nums = dgv_well.Rows(j).Cells(xcol_num).Value.ToString
        If snum <> nums Then
            MsgBox("Drift Term value in row " & CStr(j + 1) & " must be an integer", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Validates every data row of dgv_well, then copies its five columns into IRRPonddriftdata,
    ''' one array column per grid row. On the success path it sets DialogResult and closes the form
    ''' itself.
    ''' </summary>
    Public Function ok() As Boolean
        If newdrift Then
            ' For a new table the output name is the parameter file's base name plus "_IRRP.txt",
            ' joined to defaultpath by plain concatenation. For example "model.par" gives
            ' defaultpath & "model_IRRP.txt", so defaultpath needs its trailing separator.
            If Not xparfile = "" Then
                Directory.SetCurrentDirectory(defaultpath)
                IRRPfile = defaultpath & Path.GetFileNameWithoutExtension(xparfile) & "_IRRP.txt"
            End If
        End If

        Dim nc As Integer

        ' Count - 2 is the last real row, because the grid's trailing new-entry row is skipped.
        ' AndAlso stops at the first failing check, so check_Integer never reaches CInt with a
        ' non-numeric cell.
        For i = 0 To dgv_well.Rows.Count - 2
            If Not (check_numeric(0, i) AndAlso check_numeric(1, i) AndAlso check_numeric(3, i) AndAlso check_Integer(3, i)) Then Return False
        Next i

        If Not append Then

            ' nwell is an upper bound, not a count. With 3 data rows plus the new row, Count is 4,
            ' nwell is 2, and the array gets entries 0 to 2.
            nwell = dgv_well.Rows.Count - 2
            ReDim IRRPonddriftdata(4, nwell)

            For i = 0 To dgv_well.Rows.Count - 2
                ' Cells were all checked above, so these checks pass and no row is left half
                ' written.
                If Not check_numeric(0, i) Then Return False
                IRRPonddriftdata(0, i) = dgv_well.Rows(i).Cells(0).Value
                If Not check_numeric(1, i) Then Return False
                IRRPonddriftdata(1, i) = dgv_well.Rows(i).Cells(1).Value
                IRRPonddriftdata(2, i) = dgv_well.Rows(i).Cells(2).Value
                If Not check_numeric(3, i) Then Return False
                If Not check_Integer(3, i) Then Return False
                IRRPonddriftdata(3, i) = dgv_well.Rows(i).Cells(3).Value
                IRRPonddriftdata(4, i) = dgv_well.Rows(i).Cells(4).Value
            Next i
        Else
            ' Appended rows go after the existing entries, at index ndrift + 1 + i.
            nwell = dgv_well.Rows.Count - 2
            Dim ndrift As Integer
            If IRRPonddriftdata Is Nothing Then
                ' With no earlier data ndrift is -1, so the rows land at indexes 0 to nwell, the
                ' same layout as replace mode.
                ndrift = -1
                nc = 4
                ReDim IRRPonddriftdata(nc, ndrift + 1 + nwell)
            Else
                ndrift = IRRPonddriftdata.GetUpperBound(1)
                nc = IRRPonddriftdata.GetUpperBound(0)
                ' ReDim Preserve can only grow the last dimension, so the field dimension keeps
                ' its current bound nc. For example, existing bound 2 and nwell 2 give bound 5,
                ' and the new rows fill entries 3 to 5.
                ReDim Preserve IRRPonddriftdata(nc, ndrift + 1 + nwell)
            End If
            For i = 0 To dgv_well.Rows.Count - 2
                If Not check_numeric(0, i) Then Return False
                IRRPonddriftdata(0, ndrift + 1 + i) = dgv_well.Rows(i).Cells(0).Value
                If Not check_numeric(1, i) Then Return False
                IRRPonddriftdata(1, ndrift + 1 + i) = dgv_well.Rows(i).Cells(1).Value
                IRRPonddriftdata(2, ndrift + 1 + i) = dgv_well.Rows(i).Cells(2).Value
                If Not check_numeric(3, i) Then Return False
                If Not check_Integer(3, i) Then Return False
                IRRPonddriftdata(3, ndrift + 1 + i) = dgv_well.Rows(i).Cells(3).Value
                IRRPonddriftdata(4, ndrift + 1 + i) = dgv_well.Rows(i).Cells(4).Value
            Next i
        End If


        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' The file table is released here, so the combo handlers can no longer copy from it after
        ' a successful save.
        warray = Nothing
        Me.Close()
    End Function
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies warray column col + 1 into dgv_well column gridcol, row by row. The combo handlers
    ''' pass SelectedIndex - 1 as col, so combo item k reads warray column k.
    ''' </summary>
    Sub populate_dgw_well(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)

        Try

            If header_exists = False Then
                For i = 0 To lrow
                    Try
                        ' Each cell write has its own Try, so a missing grid row or an array index
                        ' out of range skips only that cell and the loop goes on.
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col + 1, i)
                    Catch ex As Exception
                    End Try
                Next i
            Else
                ' With a header, warray row i goes to grid row i - 1, because row 0 holds the
                ' titles.
                For i = 1 To lrow
                    Try
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col + 1, i)
                    Catch ex As Exception
                    End Try
                Next i
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Stricter copy from warray column col itself. Columns 0 to 2 must be numeric, column 3 must
    ''' be numeric from 0 to 10 and is stored as an integer, and column 4 must be non-numeric. The
    ''' first value that fails stops the whole fill, leaving the earlier rows written.
    ''' </summary>
    Sub populate_dgw_well_old(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)

        Try
            If header_exists = False Then
                For i = 0 To lrow
                    If (gridcol = 0 Or gridcol = 1 Or gridcol = 2) Then
                        If Not IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 3 Then
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then
                            Exit Sub
                        Else
                            dgv_well.Rows(i).Cells.Item(gridcol).Value = CInt(warray(col, i))
                        End If
                    ElseIf gridcol = 4 Then
                        If IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    Else
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    End If
                Next i
            Else

                For i = 1 To lrow
                    If (gridcol = 0 Or gridcol = 1 Or gridcol = 2) Then
                        If Not IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 3 Then
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then
                            Exit Sub
                        Else
                            dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = CInt(warray(col, i))
                        End If
                    ElseIf gridcol = 4 Then
                        If IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)
                    Else
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)
                    End If
                Next i
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the DGV_excel preview for a table whose row 0 holds titles. Grid column 0 shows a
    ''' 1-based row number, and columns 1 to lcol take their names from warray row 0.
    ''' </summary>
    Sub popul_dgv_w_header(ByVal warray, ByVal lcol, ByVal lrow)
        Dim sum As Integer
        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)


        With DGV_excel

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
            DGV_excel.Columns(i).Name = CStr(warray(i, 0))
            DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Try

            ' Add lrow number of rows.
            For j = 1 To lrow
                ' The number shown equals the warray row index, so the first data row shows 1.
                mrow(0) = j
                For i = 1 To lcol
                    mrow(i) = warray(i, j)
                Next

                DGV_excel.Rows.Add(mrow)
            Next j
            DGV_excel.AutoResizeColumns()
            sum = 0
            For i = 0 To lcol
                sum = sum + DGV_excel.Columns(i).Width
            Next
            ' The width is the sum of the column widths plus 20, capped at 260. For example,
            ' columns of 50, 80 and 90 give 240, and columns totalling 300 give 260.
            sum = sum + 20
            If sum < 260 Then
                DGV_excel.Width = sum
            Else
                DGV_excel.Width = 260
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same preview for a table without titles. Columns are named from colnames, and warray row 0
    ''' is shown as data.
    ''' </summary>
    Sub popul_dgv_n_header()
        Dim sum As Integer

        DGV_excel.Rows.Clear()

        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)

        With DGV_excel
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

        ' This is called only after header_exists is set to False, and CInt(False) is 0, so the
        ' rows start at warray row 0 and show as 1 upward.
        For j = CInt(header_exists) To lrow
            mrow(0) = j + 1
            For i = 1 To lcol
                mrow(i) = warray(i, j)
            Next
            DGV_excel.Rows.Add(mrow)
        Next
        DGV_excel.AutoResizeColumns()
        sum = 0
        For i = 0 To lcol
            sum = sum + DGV_excel.Columns(i).Width
        Next
        sum = sum + 20
        If sum < 260 Then
            DGV_excel.Width = sum
        Else
            DGV_excel.Width = 260
        End If
        ' Without a header, populate_dgw_well fills rows 0 to lrow, one more row than with a
        ' header, so dgv_well gets one extra row and added_row records it.
        dgv_well.Rows.Add()
        added_row = True
    End Sub
    ''' <summary>
    ''' Toggles the form between the collapsed width of 464 and the expanded width, which depends on
    ''' SmallFonts. Any width other than exactly 464 counts as expanded, so that click collapses the
    ''' form.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.Click
        If SmallFonts() Then
            If Me.Width = 464 Then
                Me.Width = 780
                Label7.Text = "<<"
                Label1.Text = "Hide Data"

            Else

                Me.Width = 464
                Label7.Text = ">>"
                Label1.Text = "Show Data"

            End If
        Else
            If Me.Width = 464 Then
                Me.Width = 840
                Label7.Text = "<<"
                Label1.Text = "Hide Data"

            Else
                Me.Width = 464
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
        End If

    End Sub

    Private Sub dlg_2DWellDrift_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Message As String = "Select Data File."

        Dim Filter As String = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        Filter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        Dim DefaultFilename As String = ""

        ' For large fonts the layout columns, the grid columns, the splitter and the buttons are
        ' resized to fixed pixel values.
        If SmallFonts() Then
            Me.Width = 484
        Else
            TableLayoutPanel1.ColumnStyles(0).Width = 45
            TableLayoutPanel1.ColumnStyles(1).Width = 95
            TableLayoutPanel1.ColumnStyles(2).Width = 95
            TableLayoutPanel1.ColumnStyles(3).Width = 70
            TableLayoutPanel1.ColumnStyles(4).Width = 60
            TableLayoutPanel1.ColumnStyles(5).Width = 80
            TableLayoutPanel1.ColumnStyles(6).Width = 80

            dgv_well.Columns(0).Width = 20
            dgv_well.Columns(1).Width = 70
            dgv_well.Columns(2).Width = 60
            dgv_well.Columns(3).Width = 80
            dgv_well.Columns(4).Width = 200

            SplitContainer6.SplitterDistance = 484

            Me.Width = 486
            Me.Height = 328
            Label1.Left = 320
            Label7.Left = 396

            OK_Button.Left = 45
            Cancel_Button.Left = 150

        End If
        If newdrift Then
            Dim Dialog As OpenFileDialog = New OpenFileDialog
            Dialog.Title = Message
            Dialog.Filter = Filter
            Dialog.FileName = DefaultFilename

            ' Cancelling the file picker closes the whole dialog with Cancel, so no file mode
            ' continues without a file.
            If Dialog.ShowDialog() = DialogResult.Cancel Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
                Return
            End If
            inputfile = Dialog.FileName

            er = 0
            ' If read_file fails, the load stops before datafl_box is updated.
            If Not read_file(inputfile) Then Exit Sub

        ElseIf Not newdrift And append Then

            Dim Dialog As OpenFileDialog = New OpenFileDialog
            Dialog.Title = Message
            Dialog.Filter = Filter
            Dialog.FileName = DefaultFilename

            If Dialog.ShowDialog() = DialogResult.Cancel Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
                Return
            End If
            inputfile = Dialog.FileName
            If er Then Exit Sub
            er = 0
            If Not read_file(inputfile) Then Exit Sub

            If Not IRRPonddriftdata Is Nothing Then
                ' When more entries exist than the caller's oldwellnumber, the grid scrolls to the
                ' first row after it and selects that row.
                If oldwellnumber < IRRPonddriftdata.GetUpperBound(1) Then
                    dgv_well.FirstDisplayedScrollingRowIndex = oldwellnumber + 1
                    dgv_well.FirstDisplayedScrollingColumnIndex = 1
                    dgv_well.Rows(oldwellnumber + 1).Selected = True
                End If
            End If
        ElseIf Not newdrift Then
            ' Edit mode requires IRRPonddriftdata to exist, because GetUpperBound is called on it.
            ' Each array column becomes one grid row, in order.
            For i = 0 To IRRPonddriftdata.GetUpperBound(1)
                dgv_well.Rows.Add()
                dgv_well.Rows(i).Cells(0).Value = IRRPonddriftdata(0, i)
                dgv_well.Rows(i).Cells(1).Value = IRRPonddriftdata(1, i)
                dgv_well.Rows(i).Cells(2).Value = IRRPonddriftdata(2, i)
                dgv_well.Rows(i).Cells(3).Value = IRRPonddriftdata(3, i)
                dgv_well.Rows(i).Cells(4).Value = IRRPonddriftdata(4, i)
                If Not SmallFonts() Then dgv_well.Rows(i).Height = 25
            Next
        End If
        datafl_box.Text = inputfile
    End Sub
    ''' <summary>
    ''' Picks a reader by extension, then builds dgv_well from the loaded warray. Returns True only
    ''' after the build finishes. A failed Excel, Access or shape read leaves the function with its
    ''' default False.
    ''' </summary>
    Public Function read_file(ByVal fnam As String) As Boolean
        Dim ext As String = Path.GetExtension(fnam)

        ' LCase makes the extension match case-insensitive, so ".XLSX" is treated like ".xlsx".
        If LCase(Path.GetExtension(fnam)) = ".xls" Or LCase(Path.GetExtension(fnam)) = ".xlsx" Or _
           LCase(Path.GetExtension(fnam)) = ".xlsm" Or LCase(Path.GetExtension(fnam)) = ".xlsb" Then
            header_exists = True
            GroupBox7.Enabled = True
            If Not read_excel2007file(fnam, warray, lcol, lrow) Then Exit Function

            DGV_excel.ColumnCount = lcol + 1

            popul_dgv_w_header(warray, lcol, lrow)
        ElseIf LCase(Path.GetExtension(fnam)) = ".mdb" Or LCase(Path.GetExtension(fnam)) = ".accdb" Then
            header_exists = True
            If Not read_access(fnam, warray, lcol, lrow) Then Exit Function
            popul_dgv_w_header(warray, lcol, lrow)

        ElseIf LCase(Path.GetExtension(fnam)) = ".shp" Then

            header_exists = True
            If Not read_point_shp(fnam, warray, lcol, lrow) Then Exit Function
            popul_dgv_w_header(warray, lcol, lrow)
        Else
            GroupBox7.Enabled = True
            header_exists = True
            ' The result of the text reader is not checked, so the preview is built from whatever
            ' it leaves in warray.
            read_txtfile(fnam, lcol, lrow, warray)
            popul_dgv_w_header(warray, lcol, lrow)
        End If

        Dim iunique As Integer = -1
        Dim unique(1) As Object
        Dim itype As Integer = 3
        Dim factor(1) As Integer
        Dim wellnumber As Integer = 1
        ' Column 3 of warray is searched for distinct values. The loop below treats iunique as the
        ' count found, and each value becomes one dgv_well row.
        Find_unique(iunique, unique, factor, warray, itype, True) 'search for unique wells

        For i = 0 To iunique - 1
            dgv_well.Rows.Add()
            dgv_well.Rows(i).Cells(0).Value = True

            dgv_well.Rows(i).Cells(1).Value = unique(i)

            ' Grid column 2 takes warray column 4 from the first row whose column 3 matches.
            For j = 1 To lrow 'search x,y coord for each unique well
                If warray(itype, j) = unique(i) Then
                    dgv_well.Rows(i).Cells(2).Value = warray(itype + 1, j)
                    Exit For
                End If
            Next
            Dim cbicell As DataGridViewComboBoxCell
            cbicell = dgv_well.Rows(i).Cells(4)

            For j = 1 To lrow
                ' Until the first match, wellnumber is 1 and the cell value follows warray column
                ' 1 of each scanned row. The match then raises wellnumber, so the value ends as
                ' column 1 of the first matching row.
                If wellnumber = 1 Then
                    dgv_well.Rows(i).Cells(4).Value = warray(1, j)
                End If
                If warray(itype, j) = unique(i) Then

                    ' Each matching row adds an entry such as "2: <col 1>, <col 2>" to that row's
                    ' combo cell. The entries are numbered within the group.
                    Dim ds As String = CStr(wellnumber) & ": " & warray(1, j) & ", " & warray(2, j)

                    cbicell.Items.Add(ds)
                    wellnumber = wellnumber + 1
                End If

            Next
            ' The numbering restarts at 1 for the next distinct value.
            wellnumber = 1
        Next
        Return True

    End Function
    ''' <summary>
    ''' Fills the five column combos. Item 0 is colnames(0), and item k stands for warray column k,
    ''' labelled with its title when a header exists.
    ''' </summary>
    Public Sub set_combos()

        cb_x.Items.Clear()
        cb_y.Items.Clear()
        cb_pondID.Items.Clear()
        cb_strenght.Items.Clear()
        cb_drift.Items.Clear()

        cb_x.Items.Add(colnames(0))
        cb_y.Items.Add(colnames(0))
        cb_pondID.Items.Add(colnames(0))
        cb_strenght.Items.Add(colnames(0))
        cb_drift.Items.Add(colnames(0))
        For i = 1 To lcol
            If header_exists = False Then
                cb_x.Items.Add(colnames(i))
                cb_y.Items.Add(colnames(i))
                cb_pondID.Items.Add(colnames(i))
                cb_strenght.Items.Add(colnames(i))
                cb_drift.Items.Add(colnames(i))
            Else
                cb_x.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_y.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_pondID.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")

                cb_strenght.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_drift.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
            End If
        Next
        ' Setting SelectedIndex raises each combo's handler, which fills the matching dgv_well
        ' column. With fewer than five data columns the first index out of range throws, and the
        ' combos after it stay unset.
        Try
            cb_x.SelectedIndex = 1
            cb_y.SelectedIndex = 2
            cb_pondID.SelectedIndex = 3
            cb_drift.SelectedIndex = 4
            cb_strenght.SelectedIndex = 5
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Gives the last real row default values, one per column. Each assignment sits in one Try, so
    ''' the first missing column ends the rest without a message.
    ''' </summary>
    Private Sub dgv_well_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs)

        Try
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(0).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(1).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(2).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(3).Value = "_"
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(4).Value = "1"
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(5).Value = "R"
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(6).Value = "-"
        Catch ex As Exception

        End Try

    End Sub
    Private Sub dgv_well_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs)
        Dim nextwell As Integer = 1
        For Each row As DataGridViewRow In dgv_well.Rows
            If row.IsNewRow Then
            Else
                nextwell = nextwell + 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' SelectedIndex 0 is the placeholder and copies nothing. Index 1 passes col 0, which reads
    ''' warray column 1.
    ''' </summary>
    Private Sub cb_x_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_x.SelectedIndexChanged
        Try
            If cb_x.SelectedIndex > 0 Then
                populate_dgw_well(cb_x.SelectedIndex - 1, lrow, warray, 0)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub cb_y_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_y.SelectedIndexChanged
        Try
            If cb_y.SelectedIndex > 0 Then
                populate_dgw_well(cb_y.SelectedIndex - 1, lrow, warray, 1)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub cb_q_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_pondID.SelectedIndexChanged
        Try
            If cb_pondID.SelectedIndex > 0 Then
                populate_dgw_well(cb_pondID.SelectedIndex - 1, lrow, warray, 2)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub cb_drift_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_drift.SelectedIndexChanged
        Try
            If cb_drift.SelectedIndex > 0 Then
                populate_dgw_well(cb_drift.SelectedIndex - 1, lrow, warray, 3)
            Else
                ' With index 0 the call below passes -1, so populate_dgw_well reads s(0, i) and
                ' every drift term becomes 1. At index -1 the column is out of range and every
                ' cell write is skipped.
                Dim s(1, lrow) As Integer
                For i = 0 To lrow
                    s(0, i) = 1
                Next
                populate_dgw_well(cb_drift.SelectedIndex - 1, lrow, s, 3)
                s = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Switching the header choice rebuilds the preview in the matching layout, then refills the
    ''' combos so their labels and default picks match it.
    ''' </summary>
    Private Sub rb_noheader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_noheader.CheckedChanged
        If rb_noheader.Checked = True Then
            header_exists = False
            popul_dgv_n_header()
        Else
            header_exists = True
            ' Drops that extra row, and only when one was added.
            If added_row Then
                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
                added_row = False
            End If

            popul_dgv_w_header(warray, lcol, lrow)
        End If
        set_combos()
    End Sub
    Private Sub cb_welr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_strenght.SelectedIndexChanged
        Try
            If cb_strenght.SelectedIndex > 0 Then
                populate_dgw_well(cb_strenght.SelectedIndex - 1, lrow, warray, 4)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads a new file into the open dialog. The grid is emptied first so that read_file adds its
    ''' rows from index 0.
    ''' </summary>
    Private Sub datafl_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datafl_But.Click
        Dim Message As String = "Select Data File."
        Dim Filter As String = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        Dim DefaultFilename As String = ""

        Dim Dialog As OpenFileDialog = New OpenFileDialog
        Dialog.Title = Message
        Dialog.Filter = Filter
        Dialog.FileName = DefaultFilename
        If Dialog.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        Else

            DefaultFilename = Dialog.FileName
            ' The trailing new-entry row cannot be removed, so rows are taken from just above it
            ' until only that row remains.
            While dgv_well.Rows.Count > 1
                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            End While
            added_row = False

            If Not read_file(DefaultFilename) Then Exit Sub
            datafl_box.Text = DefaultFilename
            ' Returns the header radio button to its default after each new file.
            rb_header.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Draws 1-based row numbers. The String plus Integer expression converts the text back to a
    ''' number, so row index 0 shows 1. Far alignment ends the text at 42 pixels from the row's left
    ''' edge.
    ''' </summary>
    Private Sub dgv_well_RowPostPaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)

        Dim strFormat As New StringFormat()
        strFormat.Alignment = StringAlignment.Far

        Using b As New SolidBrush(dgv_well.RowHeadersDefaultCellStyle.ForeColor)
            e.Graphics.DrawString((e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture) + 1), dgv_well.DefaultCellStyle.Font, b, e.RowBounds.Location.X + 42, e.RowBounds.Location.Y + 4, strFormat)
        End Using
    End Sub
    Private _MouseDown As Boolean
    Private _MouseX As Integer
    Private _MouseY As Integer
    ''' <summary>
    ''' Dragging this panel moves the form. e.X and e.Y are panel coordinates and the panel moves
    ''' with the form, so each move shifts the form by the distance from the original grab point.
    ''' </summary>
    Private Sub SplitContainer2_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub
    Private Sub SplitContainer2_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown Then
            Me.Left = Me.Left + (e.X - _MouseX)
            Me.Top = Me.Top + (e.Y - _MouseY)
        End If
    End Sub
    Private Sub SplitContainer2_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub Label7_MouseHover(sender As System.Object, e As System.EventArgs) Handles Label7.MouseHover
        Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
    End Sub
    Private Sub Label4_MouseLeave(sender As System.Object, e As System.EventArgs) Handles Label7.MouseLeave
        Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
    End Sub
    Private Sub dgv_well_CellContentClick_1(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_well.CellContentClick
    End Sub
    Private Sub dgv_well_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgv_well.CellValidating
    End Sub
    ''' <summary>
    ''' Having a handler for DataError, even an empty one, stops the grid from showing its default
    ''' error dialog for dgv_well.
    ''' </summary>
    Private Sub dgv_well_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgv_well.DataError
    End Sub

    ''' <summary>
    ''' For the Coord column the combo editor is switched to DropDown, so the user can type a value
    ''' as well as pick one from the list.
    ''' </summary>
    Private Sub dgv_well_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_well.EditingControlShowing
        'Check current cell's column index.
        If dgv_well.CurrentCellAddress.X = Coord.DisplayIndex Then

            'Try to cast to get datacombobox's dropdownstyle value.
            Dim cbo As System.Windows.Forms.ComboBox = DirectCast(e.Control, System.Windows.Forms.ComboBox)
            If Not cbo Is Nothing Then
                cbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
            End If
        End If
    End Sub

End Class
