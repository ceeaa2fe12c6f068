' Loads tabular data from a spreadsheet, database, shape or text file, lets the user map its
' columns onto a seven-column grid (dgv_well) through combo boxes, and writes the validated grid
' into the shared IRRPonddriftdata array. On Load the newdrift and append flags pick the mode:
' pick a file and read it, or refill the grid from IRRPonddriftdata. read_file fills warray, lcol
' and lrow, shows them in the DGV_excel preview, seeds the grid and calls set_combos, whose index
' changes copy source columns into the grid through populate_dgw_well. ok() then either replaces
' IRRPonddriftdata or appends to it. Grid edit handlers copy a drift, strength or selection change
' to every row with the same pond ID and event.
Imports System.IO
Imports KT3D_H2O.mTools
Imports KT3D_H2O.mPublics

Public Class dlg_IRRPondDrift_st

    Public Event DataError As System.Windows.Forms.DataGridViewDataErrorEventHandler

    ''' <summary>
    ''' Load and datafl_But_Click each declare a local Filter, so their file dialogs use the local
    ''' string, not this field.
    ''' </summary>
    Dim Filter As String
    Dim lcol As Integer
    Dim lrow As Integer
    ''' <summary>
    ''' Loop counters shared by all methods that loop with For i or For j; a method looping on i
    ''' must not call another that also loops on i inside that loop.
    ''' </summary>
    Dim i As Integer
    Dim j As Integer
    ''' <summary>
    ''' True means row 0 of warray holds column headers and data starts at row 1. Every read_file
    ''' branch sets it True; only rb_noheader clears it.
    ''' </summary>
    Dim header_exists As Boolean = True
    ''' <summary>
    ''' Source data indexed (column, row), as returned by the reader in read_file; row 0 is the
    ''' header row when header_exists is True.
    ''' </summary>
    Dim warray(,) As Object
    ''' <summary>
    ''' Reused buffer for one preview row: slot 0 holds the row number and slots 1..lcol the values,
    ''' so it is re-dimensioned to the column count before each rebuild.
    ''' </summary>
    Dim mrow() As Object
    Public error_populate As Boolean = False
    ''' <summary>
    ''' Drag state for moving the borderless form by SplitContainer2.Panel2: set on mouse down,
    ''' cleared on mouse up.
    ''' </summary>
    Dim _MouseDown As Boolean
    Dim _MouseX, _MouseY As Integer

    ''' <summary>
    ''' Shows the error context, then a second message for the four contexts tested. Only for a
    ''' ConstraintException does it mark the row and cell with error text and set ThrowException to
    ''' False, so the grid does not raise it.
    ''' </summary>
    Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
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

        If TypeOf e.Exception Is System.Data.ConstraintException Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub


    ''' <summary>
    ''' Set by the caller before showing: newdrift picks a file for a fresh set, append without
    ''' newdrift picks a file to add rows, and neither flag rebuilds the grid from IRRPonddriftdata.
    ''' </summary>
    Public newdrift As Boolean
    Public append As Boolean
    ''' <summary>
    ''' Path picked in Load; it is displayed in datafl_box once Load finishes.
    ''' </summary>
    Public inputfile As String
    ''' <summary>
    ''' Reset to 0 before each read_file call in Load; the append path leaves Load if it is nonzero
    ''' before reading.
    ''' </summary>
    Dim er As Integer
    ''' <summary>
    ''' ok() already sets DialogResult and closes on success; on failure the dialog stays open with
    ''' the bad cell selected.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If ok() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Tests the cell with IsNumeric; a blank cell fails. On failure it reports the 1-based row,
    ''' scrolls row j and column xcol_num into view and selects the cell. The parameter j hides the
    ''' class-level j.
    ''' </summary>
    Public Function check_numeric(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        If Not IsNumeric(dgv_well.Rows(j).Cells(xcol_num).Value) Then
            MsgBox("Entered value in row " & j + 1 & " must be numeric", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            Return False
        Else
            Return True

        End If

    End Function
    ''' <summary>
    ''' Compares the text of the CInt-converted value with the original text: "3" passes; "2.5"
    ''' becomes "2" and fails; "3.0" becomes "3" and fails too. CInt throws on text, so callers run
    ''' check_numeric on the same cell first.
    ''' </summary>
    Public Function check_Integer(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        Dim cnvrt As String = CInt(dgv_well.Rows(j).Cells(xcol_num).Value).ToString
        Dim nvrt As String = dgv_well.Rows(j).Cells(xcol_num).Value.ToString

        If cnvrt <> nvrt Then
            MsgBox("Drift Term value in row " & j + 1 & " must be an integer", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            Return False
        Else
            Return True

        End If

    End Function
    ''' <summary>
    ''' Validates the grid and stores it as IRRPonddriftdata(field, row) with the seven grid columns
    ''' as fields 0..6. It returns False at the first failing cell, with the dialog left open, and
    ''' returns True after closing the dialog.
    ''' </summary>
    Public Function ok() As Boolean
        Dim tot_num_col As Integer
        Dim strt As Integer
        Dim mul As Integer
        Dim incr As Integer
        Dim oldrows As Integer

        ' For a new set with a nonblank xparfile, the output name is built by plain concatenation,
        ' e.g. xparfile "...\model.par" gives defaultpath & "model_IRP.txt", so defaultpath must
        ' supply any trailing separator.
        If newdrift Then
            If xparfile = "" Then
                GoTo NextCode
            End If
            'If xparfile exists the code after NextCode changes the working dir
            'away from KT3D_H2O, which terminates KT3D_H2O for floating licence
            'users. Returning to the default working directory must be forced.
            System.IO.Directory.SetCurrentDirectory(defaultpath)

            IRRpfile = defaultpath & Path.GetFileNameWithoutExtension(xparfile) & "_IRP.txt"
        End If
NextCode:

        ' Replace mode. The grid's last row is treated as the empty new-row line, so Rows.Count -
        ' 2 is the index of the last data row: 4 data rows give Count 5 and mul 3.
        If Not append Then
            mul = dgv_well.Rows.Count - 2
            ' Every row is checked before IRRPonddriftdata is replaced, so a failed check keeps it.
            For i = 0 To mul
                ' AndAlso stops at the first failure, and check_numeric(4) runs before
                ' check_Integer(4) so CInt never sees text.
                If Not (check_numeric(1, i) AndAlso check_numeric(2, i) AndAlso check_numeric(4, i) AndAlso check_Integer(4, i) AndAlso check_numeric(5, i)) Then Return False
            Next
            ' ReDim without Preserve drops the previous contents; the pre-pass above has already
            ' passed every row by this point.
            ReDim IRRPonddriftdata(6, mul)
            For i = 0 To dgv_well.Rows.Count - 2

                IRRPonddriftdata(0, i) = dgv_well.Rows(i).Cells(0).Value
                If Not check_numeric(1, i) Then Return False
                IRRPonddriftdata(1, i) = dgv_well.Rows(i).Cells(1).Value
                If Not check_numeric(2, i) Then Return False
                IRRPonddriftdata(2, i) = dgv_well.Rows(i).Cells(2).Value
                IRRPonddriftdata(3, i) = dgv_well.Rows(i).Cells(3).Value
                If Not check_numeric(4, i) Then Return False
                If Not check_Integer(4, i) Then Return False
                IRRPonddriftdata(4, i) = dgv_well.Rows(i).Cells(4).Value
                If Not check_numeric(5, i) Then Return False
                IRRPonddriftdata(5, i) = dgv_well.Rows(i).Cells(5).Value
                IRRPonddriftdata(6, i) = dgv_well.Rows(i).Cells(6).Value
            Next
            ' Expands the set to one copy of the grid rows per event. Find_events supplies
            ' tot_num_event and m_events, and field 6 of each copy is overwritten with that event.
            ' Example: 3 grid rows (mul 2) and 4 events give 12 rows; rows 0-2 get m_events(0),
            ' rows 3-5 m_events(1), and so on.
            If cb_AllEvents.Checked Then
                Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
                ' ReDim Preserve can only change the last dimension, which is why rows are the
                ' second index.
                ReDim Preserve IRRPonddriftdata(6, (mul + 1) * tot_num_event - 1)

                For i = 0 To mul
                    IRRPonddriftdata(6, i) = m_events(0)
                Next

                ' incr holds the last written row index, so the first copy lands at mul + 1.
                incr = mul
                For oldrows = 1 To tot_num_event - 1
                    For i = 0 To mul
                        incr = incr + 1
                        IRRPonddriftdata(0, incr) = IRRPonddriftdata(0, i)
                        IRRPonddriftdata(1, incr) = IRRPonddriftdata(1, i)
                        IRRPonddriftdata(2, incr) = IRRPonddriftdata(2, i)
                        IRRPonddriftdata(3, incr) = IRRPonddriftdata(3, i)
                        IRRPonddriftdata(4, incr) = IRRPonddriftdata(4, i)
                        IRRPonddriftdata(5, incr) = IRRPonddriftdata(5, i)
                        IRRPonddriftdata(6, incr) = m_events(oldrows)
                    Next
                Next
            End If
        Else
            ' Append mode. nwell is the index of the last grid data row, also written to the
            ' shared nwell. With no existing array, strt = -1, so new rows start at index 0.
            nwell = dgv_well.Rows.Count - 2
            If IRRPonddriftdata Is Nothing Then
                strt = -1
                tot_num_col = 6
                ReDim IRRPonddriftdata(tot_num_col, strt + 1 + nwell)

            Else
                ' Example: 5 stored rows (upper bound 4) and 3 grid rows (nwell 2) grow the array
                ' to upper bound 7, with the new rows at 5, 6 and 7.
                strt = IRRPonddriftdata.GetUpperBound(1)
                tot_num_col = IRRPonddriftdata.GetUpperBound(0)
                ReDim Preserve IRRPonddriftdata(tot_num_col, strt + 1 + nwell)
            End If

            ' Checks run as each row is copied, so when False is returned the array is already
            ' enlarged and rows before the failing one are already stored.
            For i = 0 To dgv_well.Rows.Count - 2

                IRRPonddriftdata(0, strt + 1 + i) = dgv_well.Rows(i).Cells(0).Value
                If Not check_numeric(1, i) Then Return False
                IRRPonddriftdata(1, strt + 1 + i) = dgv_well.Rows(i).Cells(1).Value
                If Not check_numeric(2, i) Then Return False
                IRRPonddriftdata(2, strt + 1 + i) = dgv_well.Rows(i).Cells(2).Value
                IRRPonddriftdata(3, strt + 1 + i) = dgv_well.Rows(i).Cells(3).Value
                If Not check_numeric(4, i) Then Return False
                If Not check_Integer(4, i) Then Return False
                IRRPonddriftdata(4, strt + 1 + i) = dgv_well.Rows(i).Cells(4).Value
                If Not check_numeric(5, i) Then Return False
                IRRPonddriftdata(5, strt + 1 + i) = dgv_well.Rows(i).Cells(5).Value
                IRRPonddriftdata(6, strt + 1 + i) = dgv_well.Rows(i).Cells(6).Value

            Next
        End If


        ' Closing here means any caller of ok(), not only the OK button, closes the dialog on
        ' success; warray is released.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        warray = Nothing
        Me.Close()
        Return True
    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies warray column col into grid column gridcol. With a header, source row i goes to grid
    ''' row i - 1, so rows 1..lrow fill rows 0..lrow-1; without one, row i maps to row i. Each cell
    ''' write has its own empty Catch, so a missing grid row or source index skips that cell
    ''' silently. Parameters are untyped, so any two-dimensional array, such as the Integer tmp in
    ''' cb_drift, works.
    ''' </summary>
    Public Sub populate_dgw_well(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)
        Try
            'populates dgw_well grid based on combo box user selection
            If Not header_exists Then
                For i = 0 To lrow
                    Try

                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    Catch ex As Exception

                    End Try
                Next
            Else
                For i = 1 To lrow
                    Try
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)

                    Catch ex As Exception

                    End Try
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Per-column rules: columns 0-2 stop at the first non-numeric value, column 3 needs a number
    ''' from 0 to 10 and stores it with CInt, and column 4 stops at the first numeric value. Exit
    ''' Sub abandons the remaining rows.
    ''' </summary>
    Public Sub populate_dgw_well_old(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)
        'OBSOLETE

        Try
            'populates dgw_well grid based on combo box user selection
            If Not header_exists Then
                For i = 0 To lrow
                    If gridcol = 0 Or gridcol = 1 Or gridcol = 2 Then
                        If Not IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    ElseIf (gridcol = 3) Then
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then Exit Sub
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = CInt(warray(col, i))
                    ElseIf gridcol = 4 Then
                        If IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    Else
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    End If

                Next
            Else
                For i = 1 To lrow
                    If gridcol = 0 Or gridcol = 1 Or gridcol = 2 Then
                        If Not IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)
                    ElseIf (gridcol = 3) Then
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then Exit Sub
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = CInt(warray(col, i))
                    ElseIf gridcol = 4 Then
                        If IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)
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
    ''' Rebuilds the DGV_excel preview from warray with headers taken from row 0. Column 0 shows a
    ''' 1-based row number and source columns 1..lcol follow, so source column 0 is not previewed.
    ''' </summary>
    Public Sub popul_dgv_w_header(ByVal warray, ByVal lcol, ByVal lrow)
        'populates dgv_excel grid based on user selection
        DGV_excel.Rows.Clear()
        ' One display column for the row number plus lcol source columns; mrow gets one spare slot
        ' beyond that.
        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)
        Dim w As Integer
        With DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font(DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)
            .CellBorderStyle = DataGridViewCellBorderStyle.Single

            .GridColor = Color.Black
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With

        DGV_excel.Columns(0).Name = ""
        For i = 1 To lcol
            DGV_excel.Columns(i).Name = warray(i, 0)
            DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Try
            ' Data rows 1..lrow only; the header row 0 is used only for column names.
            For j = 1 To lrow
                mrow(0) = j

                For i = 1 To lcol

                    mrow(i) = warray(i, j)
                Next
                DGV_excel.Rows.Add(mrow)
            Next

            DGV_excel.AutoResizeColumns()
            ' Preview width is the sum of column widths plus 20, capped at 260: widths totalling
            ' 200 give 220, and totalling 300 give 260.
            w = 0
            For i = 0 To lcol
                w = w + DGV_excel.Columns(i).Width
            Next
            w = w + 20

            If w < 260 Then
                DGV_excel.Width = w
            Else
                DGV_excel.Width = 260
            End If

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' No-header preview: column names come from colnames, and row 0 of warray is shown as data.
    ''' </summary>
    Public Sub popul_dgv_n_header()

        'populates dgv_excel grid based on user selection
        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)
        Dim w As Integer

        With DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single

            .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font(DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)
            .GridColor = Color.Black
            .RowHeadersVisible = False
            DGV_excel.Columns(0).Name = ""
            For i = 1 To lcol
                DGV_excel.Columns(i).Name = colnames(i)
                DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With
        ' rb_noheader sets header_exists False before calling this, and CInt(False) is 0, so rows
        ' 0..lrow are shown, numbered from 1.
        For j = CInt(header_exists) To lrow
            mrow(0) = j + 1

            For i = 1 To lcol

                mrow(i) = warray(i, j)
            Next
            DGV_excel.Rows.Add(mrow)
        Next

        DGV_excel.AutoResizeColumns()
        w = 0
        For i = 0 To lcol
            w = w + DGV_excel.Columns(i).Width
        Next
        w = w + 20

        If w < 260 Then
            DGV_excel.Width = w
        Else
            DGV_excel.Width = 260
        End If

        ' Row 0 is now data, so the grid needs lrow + 1 data rows; rb_noheader removes this extra
        ' row again when switching back to header mode.
        dgv_well.Rows.Add()

    End Sub
    ''' <summary>
    ''' Toggles between the collapsed width 564 and the expanded width (860, or 920 when
    ''' SmallFonts() is False). In that mode 566 also counts as collapsed because Load sets 566.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        If SmallFonts() Then
            If Me.Width = 564 Then
                Me.Width = 860
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 564
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
        Else
            If Me.Width = 564 Or Me.Width = 566 Then
                Me.Width = 920
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 564
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
        End If
    End Sub
    ''' <summary>
    ''' When SmallFonts() is False it applies fixed column widths, positions and size, then fills
    ''' the grid according to newdrift and append.
    ''' </summary>
    Private Sub dlg_2DWellDrift_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim fTitle As String = "Select Data File."
        Dim Filter As String = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        ' The second assignment replaces the first and adds Access and the extra Excel extensions.
        Filter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        Dim fnam As String = ""

        If SmallFonts() Then
            Me.Width = 564
        Else
            TableLayoutPanel1.ColumnStyles(0).Width = 45
            TableLayoutPanel1.ColumnStyles(1).Width = 20
            TableLayoutPanel1.ColumnStyles(2).Width = 95
            TableLayoutPanel1.ColumnStyles(3).Width = 95
            TableLayoutPanel1.ColumnStyles(4).Width = 70
            TableLayoutPanel1.ColumnStyles(5).Width = 60
            TableLayoutPanel1.ColumnStyles(6).Width = 80
            TableLayoutPanel1.ColumnStyles(7).Width = 80
            TableLayoutPanel1.ColumnStyles(8).Width = 80
            dgv_well.Columns(0).Width = 20
            dgv_well.Columns(1).Width = 95
            dgv_well.Columns(2).Width = 95
            dgv_well.Columns(3).Width = 70
            dgv_well.Columns(4).Width = 90
            dgv_well.Columns(5).Width = 60
            dgv_well.Columns(6).Width = 60
            SplitContainer6.SplitterDistance = 564
            Me.Width = 566
            Me.Height = 328
            Label1.Left = 400
            Label7.Left = 476
            OK_Button.Left = 45
            Cancel_Button.Left = 150

        End If

        If newdrift Then
            Dim OpenFileDialog1 As New OpenFileDialog()
            OpenFileDialog1.Title = fTitle
            OpenFileDialog1.Filter = Filter
            OpenFileDialog1.FileName = fnam
            ' Cancelling the file dialog closes this dialog with Cancel before it is shown.
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            Else
                inputfile = OpenFileDialog1.FileName
                er = 0
                ' read_file returns False when a reader fails; Load then exits before datafl_box
                ' is set.
                If Not read_file(inputfile) Then Exit Sub

            End If

        ElseIf Not newdrift And append Then
            Dim OpenFileDialog1 As New OpenFileDialog()
            OpenFileDialog1.Title = fTitle
            OpenFileDialog1.Filter = Filter
            OpenFileDialog1.FileName = fnam
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            Else
                inputfile = OpenFileDialog1.FileName
                If er <> 0 Then Exit Sub

                er = 0
                If Not read_file(inputfile) Then Exit Sub

                ' After an append read, scrolls to and selects grid row oldwellnumber + 1 when
                ' that index is below the stored upper bound.
                If Not IRRPonddriftdata Is Nothing Then
                    If oldwellnumber < IRRPonddriftdata.GetUpperBound(1) Then
                        dgv_well.FirstDisplayedScrollingRowIndex = oldwellnumber + 1
                        dgv_well.FirstDisplayedScrollingColumnIndex = 1
                        dgv_well.Rows(oldwellnumber + 1).Selected = True
                    End If
                End If
            End If

        ElseIf Not newdrift Then
            ' Edit mode: one grid row per stored row, fields 0..6 into cells 0..6.
            ' IRRPonddriftdata must not be Nothing here, because GetUpperBound is called on it.
            For i = 0 To mPublics.IRRPonddriftdata.GetUpperBound(1)
                dgv_well.Rows.Add()
                dgv_well.Rows(i).Cells(0).Value = mPublics.IRRPonddriftdata(0, i)
                dgv_well.Rows(i).Cells(1).Value = mPublics.IRRPonddriftdata(1, i)
                dgv_well.Rows(i).Cells(2).Value = mPublics.IRRPonddriftdata(2, i)
                dgv_well.Rows(i).Cells(3).Value = mPublics.IRRPonddriftdata(3, i)
                dgv_well.Rows(i).Cells(4).Value = mPublics.IRRPonddriftdata(4, i)
                dgv_well.Rows(i).Cells(5).Value = mPublics.IRRPonddriftdata(5, i)
                dgv_well.Rows(i).Cells(6).Value = mPublics.IRRPonddriftdata(6, i)
                If Not SmallFonts() Then
                    dgv_well.Rows(i).Height = 25
                End If
            Next

        End If

        datafl_box.Text = inputfile

    End Sub
    ''' <summary>
    ''' Dispatches on the lower-cased extension; anything unrecognised goes to the text reader. A
    ''' failing Excel, Access or shape reader ends the function through Exit Function, which returns
    ''' False; the text reader's result is not checked. Every branch marks the data as having a
    ''' header.
    ''' </summary>
    Public Function read_file(ByVal fnam As String) As Boolean
        Dim file_extension As String = System.IO.Path.GetExtension(fnam)

        If LCase(Path.GetExtension(fnam)) = ".xls" Or LCase(Path.GetExtension(fnam)) = ".xlsx" _
            Or LCase(Path.GetExtension(fnam)) = ".xlsm" Or LCase(Path.GetExtension(fnam)) = ".xlsb" Then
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
            read_txtfile(fnam, lcol, lrow, warray)
            popul_dgv_w_header(warray, lcol, lrow)

        End If
        ' Seeds one grid row per data row from source columns 0..2, skipping header row 0: lrow 10
        ' fills grid rows 0..9 from warray rows 1..10.
        For i = 0 To lrow - 1

            dgv_well.Rows.Add()
            dgv_well.Rows(i).Cells(0).Value = warray(0, i + 1)
            dgv_well.Rows(i).Cells(1).Value = warray(1, i + 1)
            dgv_well.Rows(i).Cells(2).Value = warray(2, i + 1)
            If Not SmallFonts() Then
                dgv_well.Rows(i).Height = 25
            End If
        Next
        ' set_combos runs last because its default selections copy columns into the rows just
        ' added.
        set_combos()

        Return True
    End Function
    ''' <summary>
    ''' Fills all six combos with the same list: entry 0 is colnames(0), then entries 1..lcol,
    ''' labelled with the header text in parentheses when there is a header. Combo index i therefore
    ''' equals warray column i, and the handlers treat index 0 as no column.
    ''' </summary>
    Public Sub set_combos()
        cb_x.Items.Clear()
        cb_y.Items.Clear()
        cb_pondID.Items.Clear()
        cb_strenght.Items.Clear()
        cb_drift.Items.Clear()
        cb_event.Items.Clear()

        cb_x.Items.Add(colnames(0))
        cb_y.Items.Add(colnames(0))
        cb_pondID.Items.Add(colnames(0))
        cb_strenght.Items.Add(colnames(0))
        cb_drift.Items.Add(colnames(0))
        cb_event.Items.Add(colnames(0))
        For i = 1 To lcol
            If Not header_exists Then
                cb_x.Items.Add(colnames(i))
                cb_y.Items.Add(colnames(i))
                cb_pondID.Items.Add(colnames(i))
                cb_strenght.Items.Add(colnames(i))
                cb_drift.Items.Add(colnames(i))
                cb_event.Items.Add(colnames(i))
            Else
                cb_x.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_y.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_pondID.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_strenght.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_drift.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_event.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
            End If
        Next
        ' Each assignment fires its SelectedIndexChanged handler at once, filling a grid column.
        ' If lcol is under 6, the first out-of-range index throws and the Catch leaves the later
        ' combos unset: lcol 3 sets cb_x, cb_y and cb_pondID only.
        Try
            cb_x.SelectedIndex = 1
            cb_y.SelectedIndex = 2
            cb_pondID.SelectedIndex = 3
            cb_drift.SelectedIndex = 4
            cb_strenght.SelectedIndex = 5
            cb_event.SelectedIndex = 6

        Catch ex As Exception

        End Try

    End Sub

    Private Sub dgv_well_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs)


    End Sub

    Private Sub dgv_well_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs)
        Dim count As Integer = 1
        For Each row As DataGridViewRow In dgv_well.Rows
            If row.IsNewRow Then Continue For
            count = count + 1
        Next

    End Sub

    ''' <summary>
    ''' Index above 0 copies that warray column into grid column 1; index 0 leaves the column
    ''' unchanged.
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
    ''' Same mapping into grid column 2.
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
    ''' Same mapping into grid column 3, which the edit handlers use as the pond ID.
    ''' </summary>
    Private Sub cb_q_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_pondID.SelectedIndexChanged
        Try
            If cb_pondID.SelectedIndex > 0 Then
                populate_dgw_well(cb_pondID.SelectedIndex, lrow, warray, 3)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' The only mapping handler with an else branch; index 0 fills grid column 4 with 1 from tmp
    ''' column 0.
    ''' </summary>
    Private Sub cb_drift_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_drift.SelectedIndexChanged
        Try
            If cb_drift.SelectedIndex > 0 Then
                populate_dgw_well(cb_drift.SelectedIndex, lrow, warray, 4)
            Else
                ' With no source column chosen, the drift term defaults to 1. tmp(0, i) is set for
                ' rows 0..lrow, so both the header and the no-header layouts are covered.
                Dim tmp(1, lrow) As Integer
                For i = 0 To lrow
                    tmp(0, i) = 1
                Next
                populate_dgw_well(cb_drift.SelectedIndex, lrow, tmp, 4)
                tmp = Nothing
            End If

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Same mapping into grid column 6, which the edit handlers use as the event.
    ''' </summary>
    Private Sub cb_name_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_event.SelectedIndexChanged
        Try
            If cb_event.SelectedIndex > 0 Then
                populate_dgw_well(cb_event.SelectedIndex, lrow, warray, 6)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Example with lrow 5: header mode has 6 grid rows including the new row, no-header mode has
    ''' 7, and switching back removes index 5, the last data row. set_combos then rebuilds the
    ''' labels and reapplies the default mapping.
    ''' </summary>
    Private Sub rb_noheader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_noheader.CheckedChanged
        If rb_noheader.Checked Then
            header_exists = False
            popul_dgv_n_header()
        Else
            header_exists = True
            If dgv_well.Rows.Count > lrow + 1 Then
                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            End If
            popul_dgv_w_header(warray, lcol, lrow)
        End If
        set_combos()
    End Sub

    ''' <summary>
    ''' Same mapping into grid column 5.
    ''' </summary>
    Private Sub cb_welr_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cb_strenght.SelectedIndexChanged
        Try
            If cb_strenght.SelectedIndex > 0 Then
                populate_dgw_well(cb_strenght.SelectedIndex, lrow, warray, 5)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Reloads from a newly picked file; this filter offers only .xls for Excel and no Access
    ''' types.
    ''' </summary>
    Private Sub datafl_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datafl_But.Click
        Dim fTitle As String = "Select Data File."
        Dim Filter As String = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        Dim fnam As String = ""
        Dim OpenFileDialog1 As New OpenFileDialog()
        OpenFileDialog1.Title = fTitle
        OpenFileDialog1.Filter = Filter
        OpenFileDialog1.FileName = fnam
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub

        Else

            fnam = OpenFileDialog1.FileName
            ' Removes the row above the new-row placeholder until only the placeholder is left,
            ' since that row cannot be removed.
            While dgv_well.Rows.Count > 1
                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            End While

            If Not read_file(fnam) Then Exit Sub
            datafl_box.Text = fnam
            ' If no-header mode was on, this unchecks rb_noheader and fires its handler. The grid
            ' then has exactly lrow + 1 rows, so nothing is removed and the header preview is
            ' rebuilt.
            rb_header.Checked = True

        End If

    End Sub

    ''' <summary>
    ''' Copies a committed drift or strength value to every row whose pond ID and event match the
    ''' edited row, including the edited row. Cells are indexed by the columns' DisplayIndex, which
    ''' matches the cell index only while columns keep their order.
    ''' </summary>
    Private Sub dgv_well_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_well.CellEndEdit

        Dim dr As Object = dgv_well.Rows(e.RowIndex).Cells(Col_Event.DisplayIndex).Value
        If e.ColumnIndex = Col_Drift.DisplayIndex Then
            Dim old_val As Integer
            Dim pondid As Object
            If Not IsNumeric(dgv_well.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Exit Sub
            ' Despite its name, old_val holds the new value converted to Integer, so an entered
            ' 2.7 is written back as 3 to all matching rows.
            old_val = dgv_well.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            pondid = dgv_well.Rows(e.RowIndex).Cells(Col_pondID.DisplayIndex).Value
            For i = 0 To dgv_well.Rows.Count - 1
                If dgv_well.Rows(i).Cells(Col_pondID.DisplayIndex).Value = pondid And dgv_well.Rows(i).Cells(Col_Event.DisplayIndex).Value = dr Then
                    dgv_well.Rows(i).Cells(e.ColumnIndex).Value = old_val
                End If
            Next
        End If

        If e.ColumnIndex = col_Strenght.DisplayIndex Then
            Dim old_val As Double
            Dim pondid As Object
            If Not IsNumeric(dgv_well.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Exit Sub
            ' Double here, so strength values keep their fractions.
            old_val = dgv_well.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            pondid = dgv_well.Rows(e.RowIndex).Cells(Col_pondID.DisplayIndex).Value
            For i = 0 To dgv_well.Rows.Count - 1
                If dgv_well.Rows(i).Cells(Col_pondID.DisplayIndex).Value = pondid And dgv_well.Rows(i).Cells(Col_Event.DisplayIndex).Value = dr Then
                    dgv_well.Rows(i).Cells(e.ColumnIndex).Value = old_val
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Commits as soon as the cell becomes dirty, so Value holds the change without the user
    ''' leaving the cell.
    ''' </summary>
    Private Sub dgv_well_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_well.CurrentCellDirtyStateChanged
        If Me.dgv_well.IsCurrentCellDirty Then

            dgv_well.CommitEdit(DataGridViewDataErrorContexts.Commit)

        End If
    End Sub

    Private Sub dgv_well_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgv_well.RowPostPaint
        'Put number on the rowheader of datagridview dgv_well
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Far


        Using b As SolidBrush = New SolidBrush(dgv_well.RowHeadersDefaultCellStyle.ForeColor)

            ' Draws the 1-based row number (RowIndex 0 shows "1") right-aligned at a fixed
            ' 42-pixel offset inside the row header.
            e.Graphics.DrawString(CStr(CDbl(e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture)) + 1), dgv_well.DefaultCellStyle.Font, b, e.RowBounds.Location.X + 42, e.RowBounds.Location.Y + 4, sf)
        End Using
        sf.Dispose()
    End Sub

    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub

    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown Then
            ' e.X and e.Y are relative to the panel, which moves with the form, so each move
            ' applies the offset from the press point.
            Me.Left = Me.Left + (e.X - _MouseX)
            Me.Top = Me.Top + (e.Y - _MouseY)
        End If
    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult here.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub Label7_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseHover
        Label7.BackColor = Drawing.Color.FromArgb(216, 225, 242)
    End Sub
    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseLeave
        Label7.BackColor = Drawing.Color.FromArgb(102, 116, 163)
    End Sub

    Private Sub dgv_well_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_well.CellContentClick


        ' Only for clicks the user makes in the focused grid on a data row; a header click gives
        ' RowIndex -1.
        If dgv_well.Focused AndAlso e.RowIndex >= 0 Then
            Dim dr As Object = dgv_well.Rows(e.RowIndex).Cells(Col_Event.DisplayIndex).Value
            ' Copies the clicked row's selection checkbox to every row with the same pond ID and
            ' event.
            If e.ColumnIndex = col_selected.DisplayIndex Then
                Dim old_val As Boolean
                Dim pondid As Object
                old_val = dgv_well.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                pondid = dgv_well.Rows(e.RowIndex).Cells(Col_pondID.DisplayIndex).Value
                For i = 0 To dgv_well.Rows.Count - 1
                    If dgv_well.Rows(i).Cells(Col_pondID.DisplayIndex).Value = pondid And dgv_well.Rows(i).Cells(Col_Event.DisplayIndex).Value = dr Then
                        dgv_well.Rows(i).Cells(e.ColumnIndex).Value = old_val
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checking ticks the selection column on every row; unchecking changes nothing.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then

            For i = 0 To dgv_well.Rows.Count - 1
                dgv_well.Rows(i).Cells(col_selected.DisplayIndex).Value = True
            Next

        End If

    End Sub

    ''' <summary>
    ''' No action on toggle; ok() reads cb_AllEvents.Checked when saving.
    ''' </summary>
    Private Sub cb_AllEvents_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_AllEvents.CheckedChanged

    End Sub
End Class
