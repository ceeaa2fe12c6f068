' Lets the user pick a data file and preview its table in DGV_excel. The user then maps source
' columns into the five editable columns of dgv_well, and on OK each grid row is appended as a new
' column of marray. read_file picks a reader by extension; the reader fills warray, lcol and lrow.
' popul_dgv_w_header and set_combos then build the preview and the mapping combos, and each combo
' change calls populate_dgw_well to copy one source column into one grid column. The fields
' warray, lcol, lrow, header_exists, i and j are shared across these methods, so a loop on i in
' one method changes i for the others. The file dialog opens as soon as the form loads.
Imports MapWinUtility
Public Class dlg_Append_st
    Public Event DataError As System.Windows.Forms.DataGridViewDataErrorEventHandler

    Private Sub DataGridView1_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
        ' Each grid data error shows a general message and then a message for the matching
        ' context; several boxes can appear for one error.
        MessageBox.Show("Error happened " & e.Context.ToString())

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

        ' Only a ConstraintException is marked on the row and cell and kept from being rethrown;
        ' other exceptions keep the grid's default ThrowException value.
        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub

    Public error_populate As Boolean = False
    Dim Filter As String
    ''' <summary>
    ''' lcol and lrow are the last column and row indexes of warray, with row 0 holding header text
    ''' when header_exists is True. i and j are class-level loop counters that many methods reuse,
    ''' not locals.
    ''' </summary>
    Dim lcol, lrow, i, j As Integer
    Dim header_exists As Boolean = True
    ''' <summary>
    ''' warray is the raw table read from the file, indexed (column, row). mrow is a reusable buffer
    ''' that holds one preview row before it is added to DGV_excel.
    ''' </summary>
    Dim warray(,) As Object
    Dim mrow() As Object
    ''' <summary>
    ''' Drag state for moving the form by its panel: whether the button is down, and the press point
    ''' within the panel.
    ''' </summary>
    Dim _MouseDown As Boolean
    Dim _MouseX As Integer
    Dim _MouseY As Integer
    Public newdrift As Boolean
    Public inputfile As String
    ''' <summary>
    ''' Set to nonzero by read_file when a reader reports failure. Callers reset it to 0 before each
    ''' read.
    ''' </summary>
    Dim er As Integer
    Dim welr As Integer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' ok closes the form itself on success and returns False on any failed check, so the
        ' dialog stays open with the bad cell selected.
        If ok() = True Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Function check_numeric(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean

        ' IsNumeric accepts numeric strings as well as numbers. On failure the grid scrolls to the
        ' row and column and selects the cell, and the message gives the 1-based row number.
        If IsNumeric(dgv_well.Rows(j).Cells(xcol_num).Value) = False Then
            MsgBox("Entered value in row " & (j + 1) & " must be numeric", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            Return False
        End If
        Return True
    End Function
    Function check_Integer(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        ' Compares the value rounded by CInt, as text, against the raw text. For example "3"
        ' passes, while "3.5" becomes "4" and "3.0" becomes "3", so both fail. CInt throws on text
        ' that is not numeric, so the value should pass check_numeric first.
        Dim ipos As String = CInt(dgv_well.Rows(j).Cells(xcol_num).Value).ToString
        Dim tempi As String = dgv_well.Rows(j).Cells(xcol_num).Value.ToString

        If ipos <> tempi Then
            MsgBox("Drift Term value in row " & (j + 1) & " must be an integer", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            Return False
        End If
        Return True
    End Function
    Function ok() As Boolean
        Dim tempi, tempj As String

        ' Count includes the new-row placeholder, so for 4 filled rows Count is 5 and num is 3,
        ' giving indexes 0 to 3.
        Dim num As Integer = dgv_well.Rows.Count - 2 'Last row of dgv is a emty row
        Dim numcol As Integer = marray.GetUpperBound(1)
        Dim numrow As Integer = marray.GetUpperBound(0)
        ' All three numeric columns are checked for every row before marray is resized. A bad row
        ' therefore stops the function before marray grows.
        For i = 0 To num
            If Not check_numeric(0, i) OrElse Not check_numeric(1, i) OrElse Not check_numeric(2, i) Then Exit Function
        Next
        ' ReDim Preserve can only grow the last dimension, so each grid row becomes a new column
        ' of marray. For example, with numcol 9 and 4 rows the bound becomes 13 and the rows fill
        ' columns 10 to 13.
        ReDim Preserve marray(numrow, numcol + 1 + num)
        For i = 0 To num
            If Not check_numeric(0, i) Then
                Exit Function
            End If
            ' Rows 0 to 5 of each new marray column receive, in order, True and then grid cells 0
            ' to 4. Cells 3 and 4 are copied without checks.
            marray(0, numcol + 1 + i) = True
            marray(1, numcol + 1 + i) = dgv_well.Rows(i).Cells(0).Value
            If Not check_numeric(1, i) Then
                Exit Function
            End If
            marray(2, numcol + 1 + i) = dgv_well.Rows(i).Cells(1).Value
            If Not check_numeric(2, i) Then
                Exit Function
            End If
            marray(3, numcol + 1 + i) = dgv_well.Rows(i).Cells(2).Value
            marray(4, numcol + 1 + i) = dgv_well.Rows(i).Cells(3).Value
            marray(5, numcol + 1 + i) = dgv_well.Rows(i).Cells(4).Value
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
        Return True

    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    'populates column col of dgi_well with array warray.  lrow is the last row to be written.
    Sub populate_dgw_well(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)
        Try

            ' Without a header, warray row 0 is data and goes to grid row 0. With a header, data
            ' rows 1 to lrow go to grid rows 0 to lrow - 1; for example lrow 3 fills grid rows 0,
            ' 1 and 2.
            If header_exists = False Then
                For i = 0 To lrow
                    Try
                        ' A failure on one cell, such as a grid row that does not exist, is
                        ' ignored so the rest of the column still fills.
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col + 1, i)
                    Catch ex As Exception
                    End Try

                Next
                Exit Sub
            End If
            For i = 1 To lrow
                Try
                    dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col + 1, i)
                Catch ex As Exception
                End Try

            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    'populates column col of dgi_well with array warray.  lrow is the last row to be written.
    Sub populate_dgw_well_old(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)
        Try

            If header_exists = False Then
                For i = 0 To lrow
                    ' Grid columns 0 to 2 need numeric values. Column 3 needs a number from 0 to
                    ' 10 and stores it with CInt. Column 4 needs a value that is not numeric. Any
                    ' other column is copied as is.
                    If gridcol = 0 Or gridcol = 1 Or gridcol = 2 Then
                        If Not IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 3 Then
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then Exit Sub
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = CInt(warray(col, i))
                    ElseIf gridcol = 4 Then
                        If IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    Else
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)

                    End If

                Next
                Exit Sub
            End If
            For i = 1 To lrow
                If gridcol = 0 Or gridcol = 1 Or gridcol = 2 Then
                    If Not IsNumeric(warray(col, i)) Then Exit Sub
                    dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)
                ElseIf gridcol = 3 Then
                    If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then Exit Sub
                    dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = CInt(warray(col, i))
                ElseIf gridcol = 4 Then
                    If IsNumeric(warray(col, i)) Then Exit Sub
                    dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)
                Else

                    dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)

                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Sub popul_dgv_w_header(ByVal warray, ByVal lcol, ByVal lrow)

        Dim x As Integer
        DGV_excel.Rows.Clear()
        ' Column 0 shows the row number and columns 1 to lcol show the data. mrow is sized lcol +
        ' 1, one slot beyond the last column used.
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
        DGV_excel.Columns.Item(0).Name = "" 'set column 0 to blank entries.
        For i = 1 To lcol
            ' Header names come from warray row 0. Data rows 1 to lrow follow, each numbered by
            ' its warray row index.
            DGV_excel.Columns.Item(i).Name = warray(i, 0)
            DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Try

            For j = 1 To lrow
                mrow(0) = j
                For i = 1 To lcol
                    mrow(i) = warray(i, j)
                Next
                DGV_excel.Rows.Add(mrow)
            Next
            DGV_excel.AutoResizeColumns()
            x = 0
            ' The preview width is the sum of column widths plus 20, capped at 260. For example,
            ' widths 40, 60 and 80 give 200, while a sum of 300 gives 260.
            For i = 0 To lcol
                x += DGV_excel.Columns(i).Width
            Next
            x = x + 20
            If x < 260 Then
                DGV_excel.Width = x
            Else
                DGV_excel.Width = 260    'sets datagridview width to width of columns.
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Uses the fields warray, lcol and lrow rather than parameters. Column titles come from
    ''' colnames instead of the header row.
    ''' </summary>
    Sub popul_dgv_n_header()

        Dim x As Integer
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
        DGV_excel.Columns.Item(0).Name = "" 'set column 0 to blank entries.
        For i = 1 To lcol
            DGV_excel.Columns.Item(i).Name = colnames(i)

            DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        With DGV_excel
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        End With
        ' header_exists is a Boolean, and in Visual Basic True converts to -1, so the start is 1
        ' with a header and 0 without. This method is called after header_exists is set to False,
        ' so warray row 0 is shown as data. mrow(0) = j + 1 keeps the numbering starting at 1.
        For j = (-header_exists) To lrow

            mrow(0) = j + 1
            For i = 1 To lcol
                mrow(i) = warray(i, j)
            Next
            DGV_excel.Rows.Add(mrow)
        Next
        DGV_excel.AutoResizeColumns()
        x = 0
        For i = 0 To lcol
            x += DGV_excel.Columns(i).Width
        Next
        x = x + 20
        If x < 260 Then
            DGV_excel.Width = x
        Else
            DGV_excel.Width = 260    'sets datagridview width to width of columns.
        End If
        ' Row 0 now counts as data, so dgv_well gets one more row. rb_noheader_CheckedChanged
        ' removes this row again when headers are turned back on.
        dgv_well.Rows.Add()

    End Sub


    Private Sub Label7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.Click
        ' The toggle is the same whichever font mode SmallFonts reports. A width of 494 expands to
        ' 800 to show the data panel, and any other width collapses back to 494.
        If SmallFonts() = True Then
            If Me.Width = 494 Then
                Me.Width = 800
                Label7.Text = "<<"

                Label1.Text = "Hide Data"
            Else
                Me.Width = 494
                Label7.Text = ">>"

                Label1.Text = "Show Data"
            End If
        Else
            If Me.Width = 494 Then
                Me.Width = 800
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 494
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If

        End If
    End Sub

    Private Sub dlg_2DWellDrift_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim O As OpenFileDialog
        Dim sTitle As String
        Dim filFilter As String
        Dim filFilterNames As String
        sTitle = "Select Data File."
        filFilterNames = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        ' This second assignment replaces the first, so the load dialog offers Excel, Access,
        ' shapefile, text and all-files filters.
        filFilterNames = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|" & _
            "Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|" & _
            "ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        Dim curfilename As String = ""
        If SmallFonts() = True Then
            Me.Width = 494

        Else
            ' On the non-small-font path, fixed widths are set for the layout columns, grid
            ' columns and controls so the form fits in 494 pixels.
            TableLayoutPanel1.ColumnStyles(0).Width = 45
            TableLayoutPanel1.ColumnStyles(1).Width = 95
            TableLayoutPanel1.ColumnStyles(2).Width = 95
            TableLayoutPanel1.ColumnStyles(3).Width = 70
            TableLayoutPanel1.ColumnStyles(4).Width = 90
            TableLayoutPanel1.ColumnStyles(5).Width = 80
            dgv_well.Columns(0).Width = 95
            dgv_well.Columns(1).Width = 95
            dgv_well.Columns(2).Width = 70
            dgv_well.Columns(3).Width = 90
            dgv_well.Columns(4).Width = 60
            SplitContainer6.SplitterDistance = 492
            Me.Width = 494
            Me.Height = 328
            Label1.Left = 395
            Label7.Left = 459
            OK_Button.Left = 45
            Cancel_Button.Left = 150

        End If

        O = New OpenFileDialog
        O.Title = sTitle
        O.Filter = filFilterNames
        O.FileName = curfilename
        ' A result of 2 is DialogResult.Cancel, and it closes this dialog as cancelled. er starts
        ' at 0, so the file is read on the first load.
        If O.ShowDialog = 2 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Else
            inputfile = O.FileName
            If er = 0 Then
                datafl_box.Text = inputfile
                er = 0
                read_file(inputfile, er)
                If er <> 0 Then Exit Sub
            End If

        End If

    End Sub
    Sub read_file(ByVal fnam As String, ByRef er As Integer)
        Dim shpname, ext As String

        ext = System.IO.Path.GetExtension(fnam)

        ' The extension is compared in lower case, so ".XLSX" matches too. Every branch sets
        ' header_exists to True, so row 0 of warray is treated as column titles.
        If LCase(System.IO.Path.GetExtension(fnam)) = ".xls" Or LCase(System.IO.Path.GetExtension(fnam)) = ".xlsx" Or LCase(System.IO.Path.GetExtension(fnam)) = ".xlsm" Or LCase(System.IO.Path.GetExtension(fnam)) = ".xlsb" Then
            header_exists = True
            GroupBox7.Enabled = True
            ' Each reader is given the fields warray, lcol and lrow, and the code after it depends
            ' on their filled values. A False result sets er to 1 and leaves the grids unchanged.
            If read_excel2007file(fnam, warray, lcol, lrow) = False Then
                er = 1
                Exit Sub
            End If
            DGV_excel.ColumnCount = lcol + 1
            popul_dgv_w_header(warray, lcol, lrow)


        ElseIf LCase(System.IO.Path.GetExtension(fnam)) = ".mdb" Or LCase(System.IO.Path.GetExtension(fnam)) = ".accdb" Then

            header_exists = True
            If read_access(fnam, warray, lcol, lrow) = False Then er = 1 : Exit Sub
            popul_dgv_w_header(warray, lcol, lrow)




        ElseIf LCase(System.IO.Path.GetExtension(fnam)) = ".shp" Then

            header_exists = True

            If read_point_shp(fnam, warray, lcol, lrow) = False Then er = 1 : Exit Sub
            popul_dgv_w_header(warray, lcol, lrow)
        Else

            GroupBox7.Enabled = True
            header_exists = True
            ' The text reader receives a local copy of the array reference, and the result is
            ' stored back into warray.
            Dim warray3(,) As Object = warray
            read_txtfile(fnam, lcol, lrow, warray3)
            warray = warray3


            popul_dgv_w_header(warray, lcol, lrow)

        End If
        'populates datagrid
        For i = 0 To lrow - 1
            dgv_well.Rows.Add()
            ' GetUpperBound(0) is the last column index of warray, so a source with fewer than
            ' five columns leaves the later grid cells empty. Grid row i takes warray row i + 1,
            ' skipping the header.
            If warray.GetUpperBound(0) >= 1 Then dgv_well.Rows(i).Cells(0).Value = warray(1, i + 1)  'X Coordinate
            If warray.GetUpperBound(0) >= 2 Then dgv_well.Rows(i).Cells(1).Value = warray(2, i + 1)  'Y Coordinate
            If warray.GetUpperBound(0) >= 3 Then dgv_well.Rows(i).Cells(2).Value = warray(3, i + 1)  'variable 
            If warray.GetUpperBound(0) >= 4 Then dgv_well.Rows(i).Cells(3).Value = warray(4, i + 1)  'Well Name
            If warray.GetUpperBound(0) >= 5 Then dgv_well.Rows(i).Cells(4).Value = warray(5, i + 1)  'Event
            If SmallFonts() = True Then
            Else
                dgv_well.Rows(i).Height = 25
            End If
        Next
        ' Rebuilding the combos sets their default selections, and those fire the
        ' SelectedIndexChanged handlers that refill dgv_well.
        set_combos()
    End Sub
    Sub set_combos()
        cb_x.Items.Clear()
        cb_y.Items.Clear()
        cb_q.Items.Clear()
        cb_welname.Items.Clear()
        cb_event.Items.Clear()
        ' Entry 0 of every combo is colnames(0), and the handlers ignore index 0. Entry k stands
        ' for source column k, so a handler passes SelectedIndex - 1 and populate_dgw_well adds 1
        ' back.
        cb_x.Items.Add(colnames(0))
        cb_y.Items.Add(colnames(0))
        cb_q.Items.Add(colnames(0))
        cb_welname.Items.Add(colnames(0))
        cb_event.Items.Add(colnames(0))
        For i = 1 To lcol
            If Not header_exists Then
                cb_x.Items.Add(colnames(i))
                cb_y.Items.Add(colnames(i))
                cb_q.Items.Add(colnames(i))
                cb_welname.Items.Add(colnames(i))
                cb_event.Items.Add(colnames(i))
            Else
                ' With a header, each entry also shows the column's title from warray row 0 in
                ' parentheses.
                cb_x.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_y.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_q.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_welname.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")

                cb_event.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
            End If
        Next

        ' The defaults map source columns 1 to 5 onto the five combos in order. With fewer
        ' columns, setting an index past the list throws, and the remaining combos keep no
        ' selection.
        Try
            cb_x.SelectedIndex = 1
            cb_y.SelectedIndex = 2
            cb_q.SelectedIndex = 3
            cb_welname.SelectedIndex = 4
            cb_event.SelectedIndex = 5
        Catch ex As Exception
        End Try
    End Sub
    Private Sub dgv_well_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs)
        Try
            ' Count - 2 is the last committed row, just above the new-row placeholder. Default
            ' values go into it, and a missing cell such as 5 or 6 is ignored through the catch.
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

        Dim icnt As Integer = 1
        For Each r As DataGridViewRow In dgv_well.Rows
            If r.IsNewRow Then
            Else
                icnt += 1
            End If
        Next
    End Sub

    Private Sub cb_x_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_x.SelectedIndexChanged
        Try
            ' Each combo feeds one grid column: cb_x to 0, cb_y to 1, cb_q to 2, cb_welname to 3
            ' and cb_event to 4.
            If cb_x.SelectedIndex > 0 Then populate_dgw_well(cb_x.SelectedIndex - 1, lrow, warray, 0)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cb_y_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_y.SelectedIndexChanged
        Try
            If cb_y.SelectedIndex > 0 Then populate_dgw_well(cb_y.SelectedIndex - 1, lrow, warray, 1)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cb_q_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_q.SelectedIndexChanged
        Try
            If cb_q.SelectedIndex > 0 Then populate_dgw_well(cb_q.SelectedIndex - 1, lrow, warray, 2)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub cb_name_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_event.SelectedIndexChanged
        Try
            If cb_event.SelectedIndex > 0 Then populate_dgw_well(cb_event.SelectedIndex - 1, lrow, warray, 4)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub rb_noheader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_noheader.CheckedChanged
        If rb_noheader.Checked = True Then
            header_exists = False
            popul_dgv_n_header()
        Else
            header_exists = True

            ' The extra row added in no-header mode is dropped only if the grid holds more than
            ' lrow rows plus the placeholder.
            If dgv_well.Rows.Count > lrow + 1 Then
                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            End If
            popul_dgv_w_header(warray, lcol, lrow)

        End If
        set_combos()
    End Sub


    Private Sub cb_welr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_welname.SelectedIndexChanged
        Try
            If cb_welname.SelectedIndex <= 0 Then Exit Sub
            populate_dgw_well(cb_welname.SelectedIndex - 1, lrow, warray, 3)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub datafl_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datafl_But.Click
        Dim O As OpenFileDialog
        Dim sTitle As String
        Dim filFilter As String
        Dim filFilterNames As String
        sTitle = "Select Data File."
        filFilterNames = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"


        Dim curfilename As String = ""

        O = New OpenFileDialog
        O.Title = sTitle
        O.Filter = filFilterNames
        O.FileName = curfilename
        ' Cancelling leaves the current file and grid unchanged. This dialog offers a shorter
        ' filter list than the one used at load.
        If O.ShowDialog = 2 Then
            Exit Sub
        Else

            curfilename = O.FileName
            ' Removes the row just above the placeholder until only the placeholder is left,
            ' clearing all committed rows before the new file is read.
            Do While dgv_well.Rows.Count > 1
                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            Loop

            er = 0
            read_file(curfilename, er)
            If er <> 0 Then Exit Sub
            ' The path box and the header choice are updated only after a successful read,
            ' matching the header_exists value that read_file sets.
            datafl_box.Text = curfilename  'update text box
            rb_header.Checked = True

        End If
    End Sub

    Private Sub dgv_well_RowPostPaint(ByVal sender As Object, _
         ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) _
         Handles dgv_well.RowPostPaint
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Far
        Using brush As SolidBrush = New SolidBrush(dgv_well.RowHeadersDefaultCellStyle.ForeColor)
            ' The row index text plus 1 is evaluated as a number, so row index 0 is drawn as 1.
            ' Far alignment makes the text end 42 pixels into the row, right-aligned in the header
            ' area.
            e.Graphics.DrawString(e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture) + 1, _
                                    dgv_well.DefaultCellStyle.Font, brush, e.RowBounds.Location.X + 42,
                                    e.RowBounds.Location.Y + 4, sf)
        End Using
        sf.Dispose()
    End Sub

    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub

    ''' <summary>
    ''' e.X and e.Y are relative to the panel, which moves with the form. Each move shifts the form
    ''' by the offset from the press point, so the cursor keeps its place on the panel while
    ''' dragging.
    ''' </summary>
    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown Then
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
    Private Sub Label7_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseHover
        ' The label is highlighted while hovered, and Label4_MouseLeave restores its normal color.
        Label7.BackColor = Color.FromArgb(216, 225, 242)

    End Sub
    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseLeave
        Label7.BackColor = Color.FromArgb(102, 116, 163)
    End Sub
End Class
