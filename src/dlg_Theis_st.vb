' Loads well records from a spreadsheet, Access, point-shape or text file into a preview grid
' (DGV_excel) and a well grid (dgv_well), then copies the well grid into the shared array
' theiswelldata on OK. The caller sets newdrift and append before the form loads: newdrift reads a
' new file, append reads a file whose rows are added after the existing ones, and neither refills
' the grid from theiswelldata for editing. read_file hands warray, lcol and lrow to a reader,
' draws the preview and seeds the well grid. set_combos then selects default source columns, and
' each selection change copies one warray column into one dgv_well column through
' populate_dgw_well. warray, lcol, lrow, header_exists and the loop counters i and j are form
' fields shared by all of these methods, so the last file read decides what every combo handler
' copies.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports VB = Microsoft.VisualBasic
Public Class dlg_Theis_st

    Public Event DataError As System.Windows.Forms.DataGridViewDataErrorEventHandler
    Public error_populate As Boolean = False
    Private Filter As String
    ''' <summary>
    ''' Highest data column index in warray; columns run from 1 to lcol and the preview grid gets
    ''' lcol + 1 columns, with column 0 used for the row number.
    ''' </summary>
    Dim lcol As Integer
    ''' <summary>
    ''' Highest row index in warray; with a header, data rows are 1 to lrow and row 0 holds the
    ''' column titles.
    ''' </summary>
    Dim lrow As Integer
    ''' <summary>
    ''' Form-level loop counters used by most methods here, so a loop over i or j must not call
    ''' another method that loops on the same field.
    ''' </summary>
    Dim i As Integer
    Dim j As Integer
    ''' <summary>
    ''' True when warray row 0 holds column titles; read_file sets it for every file type and only
    ''' rb_noheader clears it.
    ''' </summary>
    Dim header_exists As Boolean = True
    ''' <summary>
    ''' Loaded table indexed as (column, row); populate_dgw_well, the preview builders and
    ''' set_combos all read it.
    ''' </summary>
    Dim warray(,) As Object
    ''' <summary>
    ''' Row buffer for DGV_excel.Rows.Add: slot 0 gets the row number and slots 1 to lcol the cell
    ''' values.
    ''' </summary>
    Dim mrow() As Object
    ''' <summary>
    ''' Drag state for moving the borderless form by SplitContainer2.Panel2; set on mouse down,
    ''' cleared on mouse up.
    ''' </summary>
    Dim _MouseDown As Boolean
    Dim _MouseX As Integer
    Dim _MouseY As Integer
    ''' <summary>
    ''' Set by the caller before the form loads; the Load handler and ok() both branch on it.
    ''' </summary>
    Public newdrift As Boolean
    ''' <summary>
    ''' When True, ok() adds the grid rows after the existing theiswelldata columns instead of
    ''' replacing the array.
    ''' </summary>
    Public append As Boolean
    Public inputfile As String
    ''' <summary>
    ''' Reset to 0 before each read; in the append path a nonzero value ends Load before any file is
    ''' read.
    ''' </summary>
    Dim er As Integer
    Dim welr As Integer

    ''' <summary>
    ''' For a ConstraintException it puts error text on the row and cell and sets ThrowException to
    ''' False; every other error shows the context messages and keeps the default ThrowException
    ''' value.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)

        'Display a dialog to user.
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

        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub

    ''' <summary>
    ''' ok() already sets DialogResult and calls Close before returning True, so get_uniquewells
    ''' runs after the close request with theiswelldata already rewritten. When ok() returns False
    ''' the dialog stays open for the user to correct the highlighted cell.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If ok() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            get_uniquewells()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' j is the grid row index; the message shows it 1-based, so row index 4 is reported as row 5.
    ''' On failure it scrolls to and selects the offending cell so the user sees what to correct.
    ''' </summary>
    Public Function check_numeric(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        If Not IsNumeric(dgv_well.Rows(j).Cells(xcol_num).Value) Then
            MsgBox("Entered value in row " & CStr(j + 1) & " must be numeric", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Compares the text of the value after CInt with its original text, so "3" passes while "3.0"
    ''' fails ("3" &lt;&gt; "3.0") and "2.5" fails. CInt throws on non-numeric text, so
    ''' check_numeric must pass first.
    ''' </summary>
    Public Function check_Integer(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        Dim icheck As String = CInt(dgv_well.Rows(j).Cells(xcol_num).Value).ToString
        Dim acheck As String = dgv_well.Rows(j).Cells(xcol_num).Value.ToString
        If icheck <> acheck Then
            MsgBox("Drift Term value in row " & CStr(j + 1) & " must be an integer", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            Return False
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Validates dgv_well and writes it into theiswelldata as (field, well), where field 0 to 6 is
    ''' the grid column. Returns False, leaving the dialog open, at the first failed check.
    ''' </summary>
    Public Function ok() As Boolean
        If newdrift Then
            ' q2dfile is built by plain concatenation, so defaultpath must end with a path
            ' separator; for xparfile "run.par" the name part becomes "run_WD.txt".
            If xparfile <> "" Then
                IO.Directory.SetCurrentDirectory(defaultpath)
                q2dfile = defaultpath & IO.Path.GetFileNameWithoutExtension(xparfile) & "_WD.txt"
            End If
        End If
        Dim k As Integer
        Dim h As Integer
        Dim dim1 As Integer
        Dim dim0 As Integer
        If Not append Then
            ' The grid keeps a trailing new row, so the last data row is Count - 2 and nwell is an
            ' upper bound, not a count: 5 data rows give Count 6 and nwell 4.
            nwell = dgv_well.Rows.Count - 2
            ' Every row is checked before theiswelldata is replaced, so a failed check keeps it.
            For i = 0 To nwell
                If Not (check_numeric(1, i) AndAlso check_numeric(2, i) AndAlso check_numeric(3, i)) Then Return False
            Next
            ' One column per grid row; the earlier contents of theiswelldata are discarded here.
            ReDim theiswelldata(6, nwell)
            For i = 0 To dgv_well.Rows.Count - 2
                theiswelldata(0, i) = dgv_well.Rows(i).Cells(0).Value
                'numeric check
                If Not check_numeric(1, i) Then
                    Return False
                End If
                theiswelldata(1, i) = dgv_well.Rows(i).Cells(1).Value
                'numeric check
                If Not check_numeric(2, i) Then
                    Return False
                End If
                theiswelldata(2, i) = dgv_well.Rows(i).Cells(2).Value
                'numeric check
                If Not check_numeric(3, i) Then
                    Return False
                End If
                theiswelldata(3, i) = dgv_well.Rows(i).Cells(3).Value
                theiswelldata(4, i) = dgv_well.Rows(i).Cells(4).Value
                theiswelldata(5, i) = dgv_well.Rows(i).Cells(5).Value
                theiswelldata(6, i) = dgv_well.Rows(i).Cells(6).Value
            Next
            ' Compares every pair i < j on the values in grid columns 1, 2 and 6 (filled from
            ' cb_x, cb_y and cb_event). A match in rows 2 and 5 reports "row 2 and row 5" and
            ' selects the later row. theiswelldata already holds the new rows when this returns
            ' False.
            For i = 0 To theiswelldata.GetUpperBound(1)
                For j = i + 1 To theiswelldata.GetUpperBound(1)
                    If theiswelldata(1, i) = theiswelldata(1, j) And theiswelldata(2, i) = theiswelldata(2, j) And theiswelldata(6, i) = theiswelldata(6, j) Then
                        MsgBox("There are duplicates in data in row " & i + 1 & " and row " & j + 1, MsgBoxStyle.Critical)
                        dgv_well.FirstDisplayedScrollingRowIndex = j
                        dgv_well.FirstDisplayedScrollingColumnIndex = 1
                        dgv_well.Rows(j).Cells(1).Selected = True
                        Return False
                    End If
                Next
            Next
            If cb_AllEvents.Checked Then
                ' Find number of events
                Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
                ' Enlarge array
                ReDim Preserve theiswelldata(6, (nwell + 1) * tot_num_event - 1)
                ' First event
                For i = 0 To nwell
                    ' Rows written from the grid all get the first event, replacing whatever was
                    ' read from grid column 6.
                    theiswelldata(6, i) = m_events(0)
                Next
                k = nwell
                ' Each further event h gets a copy of all nwell + 1 wells. With 3 wells (nwell 2)
                ' and 3 events the upper bound becomes 8: k runs 3 to 5 for h = 1 and 6 to 8 for h
                ' = 2.
                For h = 1 To tot_num_event - 1
                    For i = 0 To nwell
                        k = k + 1
                        theiswelldata(0, k) = theiswelldata(0, i)
                        theiswelldata(1, k) = theiswelldata(1, i)
                        theiswelldata(2, k) = theiswelldata(2, i)
                        theiswelldata(3, k) = theiswelldata(3, i)
                        theiswelldata(4, k) = theiswelldata(4, i)
                        theiswelldata(5, k) = theiswelldata(5, i)
                        theiswelldata(6, k) = m_events(h)
                    Next
                Next
            End If
        Else
            ' Append mode writes the rows as they are, with no duplicate check and no event
            ' expansion.
            nwell = dgv_well.Rows.Count - 2
            For i = 0 To dgv_well.Rows.Count - 2
                ' All rows are checked before theiswelldata is enlarged, so a failed check leaves
                ' it unchanged.
                If Not (check_numeric(1, i) AndAlso check_numeric(2, i) AndAlso check_numeric(3, i)) Then Return False
            Next
            ' dim0 = -1 makes the first appended column index 0 when there is no earlier data.
            If theiswelldata Is Nothing Then
                dim0 = -1
                dim1 = 6
                ReDim theiswelldata(dim1, dim0 + 1 + nwell)
            Else
                ' ReDim Preserve may only change the last dimension, so the field count is kept
                ' and the well count grows. With an upper bound of 4 and nwell 2 the new bound is
                ' 7 and rows go to 5, 6 and 7.
                dim0 = theiswelldata.GetUpperBound(1)
                dim1 = theiswelldata.GetUpperBound(0)
                ReDim Preserve theiswelldata(dim1, dim0 + 1 + nwell)
            End If
            For i = 0 To dgv_well.Rows.Count - 2
                theiswelldata(0, dim0 + 1 + i) = dgv_well.Rows(i).Cells(0).Value
                'numeric check
                If Not check_numeric(1, i) Then
                    Return False
                End If
                theiswelldata(1, dim0 + 1 + i) = dgv_well.Rows(i).Cells(1).Value
                'numeric check
                If Not check_numeric(2, i) Then
                    Return False
                End If
                theiswelldata(2, dim0 + 1 + i) = dgv_well.Rows(i).Cells(2).Value
                'numeric check
                If Not check_numeric(3, i) Then
                    Return False
                End If
                theiswelldata(3, dim0 + 1 + i) = dgv_well.Rows(i).Cells(3).Value
                theiswelldata(4, dim0 + 1 + i) = dgv_well.Rows(i).Cells(4).Value
                theiswelldata(5, dim0 + 1 + i) = dgv_well.Rows(i).Cells(5).Value
                theiswelldata(6, dim0 + 1 + i) = dgv_well.Rows(i).Cells(6).Value
            Next
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' Drops the loaded table once its rows are stored.
        warray = Nothing
        Me.Close()
        Return True
    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' col is a combo index minus one and the reads use col + 1, so combo item k reads warray
    ''' column k (cb_x at index 3 reads column 3). The lrow and warray parameters hide the fields of
    ''' the same name. Without a header, warray rows 0 to lrow go to grid rows 0 to lrow; with one,
    ''' rows 1 to lrow go to grid rows 0 to lrow - 1.
    ''' </summary>
    Public Sub populate_dgw_well(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)
        Dim well_selected As Boolean
        Try
            If Not header_exists Then
                For i = 0 To lrow
                    ' Grid column 5 takes only True, False, n, N, r or R as exact text; any other
                    ' value leaves that cell unchanged. n, N and False become False, and r, R and
                    ' True become True.
                    If gridcol = 5 Then

                        If warray(col + 1, i) <> "True" And warray(col + 1, i) <> "False" And warray(col + 1, i) <> "n" And warray(col + 1, i) <> "N" And warray(col + 1, i) <> "r" And warray(col + 1, i) <> "R" Then
                            Continue For
                        End If
                        If warray(col + 1, i) = "n" Or warray(col + 1, i) = "N" Or warray(col + 1, i) = "False" Then
                            well_selected = False
                        ElseIf warray(col + 1, i) = "r" Or warray(col + 1, i) = "R" Or warray(col + 1, i) = "True" Then
                            well_selected = True
                        End If

                        Try
                            dgv_well.Rows(i).Cells(gridcol).Value = well_selected

                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                    Else
                        Try
                            ' Errors writing other columns are ignored, so a warray row with no
                            ' matching grid row is skipped silently.
                            dgv_well.Rows(i).Cells(gridcol).Value = warray(col + 1, i)
                        Catch ex As Exception
                        End Try

                    End If

                Next
            Else

                For i = 1 To lrow
                    If gridcol = 5 Then

                        If warray(col + 1, i).ToString <> "True" And warray(col + 1, i).ToString <> "False" And warray(col + 1, i).ToString <> "n" And warray(col + 1, i).ToString <> "N" And warray(col + 1, i).ToString <> "r" And warray(col + 1, i).ToString <> "R" Then
                            Continue For
                        End If
                        If warray(col + 1, i).ToString = "n" Or warray(col + 1, i).ToString = "N" Or LCase(warray(col + 1, i).ToString) = "false" Then
                            well_selected = False
                        ElseIf warray(col + 1, i).ToString = "r" Or warray(col + 1, i).ToString = "R" Or LCase(warray(col + 1, i).ToString) = "true" Then
                            well_selected = True
                        End If

                        Try
                            dgv_well.Rows(i - 1).Cells(gridcol).Value = well_selected

                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                    Else
                        Try
                            dgv_well.Rows(i - 1).Cells(gridcol).Value = warray(col + 1, i)
                        Catch ex As Exception
                        End Try
                    End If

                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads warray(col, i) with no +1 offset. Columns 1 to 3 stop at the first non-numeric value,
    ''' column 4 stops at the first value outside 0 to 10 and stores the rest as integers, and
    ''' column 5 stops at the first numeric value. Rows after the stop are left untouched.
    ''' </summary>
    Public Sub populate_dgw_well_old(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)
        Try
            If Not header_exists Then
                For i = 0 To lrow
                    If gridcol = 1 Or gridcol = 2 Or gridcol = 3 Then
                        If Not IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i).Cells(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 4 Then
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then Exit Sub
                        dgv_well.Rows(i).Cells(gridcol).Value = CInt(warray(col, i))
                    ElseIf gridcol = 5 Then
                        If IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i).Cells(gridcol).Value = warray(col, i)
                    Else
                        dgv_well.Rows(i).Cells(gridcol).Value = warray(col, i)
                    End If
                Next
            Else
                For i = 1 To lrow
                    If gridcol = 1 Or gridcol = 2 Or gridcol = 3 Then
                        If Not IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i - 1).Cells(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 4 Then
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then Exit Sub
                        dgv_well.Rows(i - 1).Cells(gridcol).Value = CInt(warray(col, i))
                    ElseIf gridcol = 5 Then
                        If IsNumeric(warray(col, i)) Then Exit Sub
                        dgv_well.Rows(i - 1).Cells(gridcol).Value = warray(col, i)
                    Else
                        dgv_well.Rows(i - 1).Cells(gridcol).Value = warray(col, i)
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the preview from a table with a header row: column 0 gets the row number, columns 1
    ''' to lcol are titled from warray(i, 0), and data rows 1 to lrow are added in order.
    ''' </summary>
    Public Sub popul_dgv_w_header(ByVal warray, ByVal lcol, ByVal lrow)
        Dim twidth As Integer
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
            DGV_excel.Columns(i).Name = warray(i, 0)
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
            twidth = 0

            For i = 0 To lcol
                twidth = twidth + DGV_excel.Columns(i).Width
            Next
            ' The preview width is the sum of the column widths plus 20, capped at 260: widths of
            ' 30, 80 and 90 give 220, while a sum of 300 gives 260.
            twidth = twidth + 20
            If twidth < 260 Then
                DGV_excel.Width = twidth
            Else
                DGV_excel.Width = 260
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the preview from the form fields with colnames as column titles, treating warray
    ''' row 0 as data.
    ''' </summary>
    Public Sub popul_dgv_n_header()
        Dim twidth As Integer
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
        ' In VB CInt(True) is -1 and CInt(False) is 0; this is called after header_exists is
        ' cleared, so it starts at row 0 and shows it as row 1 (j + 1).
        For j = CInt(header_exists) To lrow
            mrow(0) = j + 1
            For i = 1 To lcol
                mrow(i) = warray(i, j)
            Next
            DGV_excel.Rows.Add(mrow)

        Next
        DGV_excel.AutoResizeColumns()
        twidth = 0

        For i = 0 To lcol
            twidth = twidth + DGV_excel.Columns(i).Width
        Next
        twidth = twidth + 20
        If twidth < 260 Then
            DGV_excel.Width = twidth
        Else
            DGV_excel.Width = 260
        End If

        ' Row 0 is now data, so the well grid needs one more row than in header mode; rb_noheader
        ' removes it again when the header is switched back on.
        dgv_well.Rows.Add()


    End Sub
    ''' <summary>
    ''' Toggles between the narrow width (574 with small fonts, 578 otherwise) and the wide width
    ''' that shows the preview (920 or 980). Any width other than the narrow one counts as open, so
    ''' the next click narrows the form.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        If mPublics.SmallFonts Then
            If Me.Width = 574 Then
                Me.Width = 920
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 574
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
        Else
            If Me.Width = 578 Then
                Me.Width = 980
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 578
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the layout for the font size, empties the well grid, then takes one of three paths
    ''' chosen by newdrift and append.
    ''' </summary>
    Private Sub dlg_2DWellDrift_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ftitle As String
        Dim ffilter As String
        Dim fpath As String
        ftitle = "Select Data File."
        ffilter = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        ' Replaces the filter assigned on the line above.
        ffilter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb" & _
            "|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        fpath = ""
        If mPublics.SmallFonts Then
            Me.Width = 574
        Else
            TableLayoutPanel1.ColumnStyles(0).Width = 45
            TableLayoutPanel1.ColumnStyles(1).Width = 45
            TableLayoutPanel1.ColumnStyles(3).Width = 95
            TableLayoutPanel1.ColumnStyles(4).Width = 95
            TableLayoutPanel1.ColumnStyles(5).Width = 70
            TableLayoutPanel1.ColumnStyles(6).Width = 90
            TableLayoutPanel1.ColumnStyles(7).Width = 60
            TableLayoutPanel1.ColumnStyles(8).Width = 80
            dgv_well.Columns(0).Width = 20
            dgv_well.Columns(1).Width = 95
            dgv_well.Columns(2).Width = 95
            dgv_well.Columns(3).Width = 70
            dgv_well.Columns(4).Width = 90
            dgv_well.Columns(5).Width = 60
            dgv_well.Columns(6).Width = 80
            SplitContainer6.SplitterDistance = 636

            Me.Width = 578
            Me.Height = 328
            Label1.Left = 400
            Label7.Left = 516
            OK_Button.Left = 45
            Cancel_Button.Left = 150
        End If

        welr = 1

        ' Removing the row at Count - 2 each time deletes the data rows from the bottom up until
        ' only the new row is left.
        While dgv_well.Rows.Count > 1
            dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
        End While

        If newdrift Then
            Dim openFileDialog1 As New OpenFileDialog()

            openFileDialog1.Title = ftitle
            openFileDialog1.Filter = ffilter
            openFileDialog1.FileName = fpath

            If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                inputfile = openFileDialog1.FileName
                er = 0
                ' A failed read ends Load with the grid as read_file left it, and datafl_box is
                ' not updated.
                If Not read_file(inputfile) Then Exit Sub
            End If
        ElseIf Not newdrift Then
            If append Then
                Dim openFileDialog1 As New OpenFileDialog()
                openFileDialog1.Title = ftitle
                openFileDialog1.Filter = ffilter
                openFileDialog1.FileName = fpath

                If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                Else
                    inputfile = openFileDialog1.FileName
                    If er <> 0 Then Exit Sub
                    er = 0
                    If Not read_file(inputfile) Then Exit Sub
                End If

                If Not theiswelldata Is Nothing Then
                    ' Scrolls to the first appended row when oldwellnumber is below the upper
                    ' bound of theiswelldata.
                    If oldwellnumber < theiswelldata.GetUpperBound(1) Then
                        dgv_well.FirstDisplayedScrollingRowIndex = oldwellnumber + 1
                        dgv_well.FirstDisplayedScrollingColumnIndex = 1
                        dgv_well.Rows(oldwellnumber + 1).Selected = True
                    End If
                End If

            Else
                ' Edit path: refills the grid from theiswelldata. Calling GetUpperBound on Nothing
                ' throws, and the empty Catch then leaves the grid with no rows.
                Try
                    For i = 0 To theiswelldata.GetUpperBound(1)
                        dgv_well.Rows.Add()
                        dgv_well.Rows(i).Cells(0).Value = theiswelldata(0, i)
                        dgv_well.Rows(i).Cells(1).Value = theiswelldata(1, i)
                        dgv_well.Rows(i).Cells(2).Value = theiswelldata(2, i)
                        dgv_well.Rows(i).Cells(3).Value = theiswelldata(3, i)
                        dgv_well.Rows(i).Cells(4).Value = theiswelldata(4, i)
                        dgv_well.Rows(i).Cells(5).Value = theiswelldata(5, i)
                        ' Column 5 keeps the stored value only when it reads r or true in any
                        ' case; anything else is shown as False.
                        If LCase(theiswelldata(5, i).ToString) = "r" Or LCase(theiswelldata(5, i).ToString) = "true" Then
                            dgv_well.Rows(i).Cells(5).Value = theiswelldata(5, i)
                        Else
                            dgv_well.Rows(i).Cells(5).Value = False
                        End If
                        dgv_well.Rows(i).Cells(6).Value = theiswelldata(6, i)
                        If Not mPublics.SmallFonts Then
                            dgv_well.Rows(i).Height = 25
                        End If
                    Next

                Catch ex As Exception
                End Try
            End If
        End If
        ' In the edit path inputfile is not set here, so the box shows the value the field already
        ' held.
        datafl_box.Text = inputfile
    End Sub

    ''' <summary>
    ''' Picks the reader by file extension, ignoring case, and treats every file type as having a
    ''' header. A reader that returns False ends the function with the default result False. The
    ''' return value of read_txtfile is not checked.
    ''' </summary>
    Public Function read_file(ByVal fnam As String) As Boolean
        Dim fext = IO.Path.GetExtension(fnam)

        If LCase(IO.Path.GetExtension(fnam)) = ".xls" Or LCase(IO.Path.GetExtension(fnam)) = ".xlsx" Or LCase(IO.Path.GetExtension(fnam)) = ".xlsm" Or LCase(IO.Path.GetExtension(fnam)) = ".xlsb" Then
            header_exists = True
            GroupBox7.Enabled = True
            If Not read_excel2007file(fnam, warray, lcol, lrow) Then Exit Function

            DGV_excel.ColumnCount = lcol + 1

            popul_dgv_w_header(warray, lcol, lrow)

        ElseIf LCase(IO.Path.GetExtension(fnam)) = ".mdb" Or LCase(IO.Path.GetExtension(fnam)) = ".accdb" Then
            header_exists = True
            If Not read_access(fnam, warray, lcol, lrow) Then Exit Function
            popul_dgv_w_header(warray, lcol, lrow)
        ElseIf LCase(IO.Path.GetExtension(fnam)) = ".shp" Then
            header_exists = True
            If Not read_point_shp(fnam, warray, lcol, lrow) Then Exit Function
            popul_dgv_w_header(warray, lcol, lrow)
        Else
            GroupBox7.Enabled = True
            header_exists = True
            read_txtfile(fnam, lcol, lrow, warray)
            popul_dgv_w_header(warray, lcol, lrow)
        End If
        ' Adds lrow well rows seeded from warray rows 1 to lrow (skipping the header row), using
        ' columns 1 and 2 for grid columns 1 and 2. With lrow 3, grid rows 0 to 2 come from warray
        ' rows 1 to 3.
        For i = 0 To lrow - 1
            dgv_well.Rows.Add()
            dgv_well.Rows(i).Cells(0).Value = True
            dgv_well.Rows(i).Cells(1).Value = warray(1, i + 1)
            dgv_well.Rows(i).Cells(2).Value = warray(2, i + 1)
            dgv_well.Rows(i).Cells(5).Value = "R"
            If Not mPublics.SmallFonts Then
                dgv_well.Rows(i).Height = 25
            End If
        Next
        set_combos()
        Return True
    End Function
    ''' <summary>
    ''' Index 0 of every combo is colnames(0), which the handlers ignore, so combo index k stands
    ''' for warray column k. With a header each item also shows the title from row 0.
    ''' </summary>
    Public Sub set_combos()
        cb_x.Items.Clear()
        cb_y.Items.Clear()
        cb_q.Items.Clear()
        cb_welname.Items.Clear()
        cb_type.Items.Clear()
        cb_event.Items.Clear()
        cb_x.Items.Add(colnames(0))
        cb_y.Items.Add(colnames(0))
        cb_q.Items.Add(colnames(0))
        cb_welname.Items.Add(colnames(0))
        cb_type.Items.Add(colnames(0))
        cb_event.Items.Add(colnames(0))
        For i = 1 To lcol
            If Not header_exists Then
                cb_x.Items.Add(colnames(i))
                cb_y.Items.Add(colnames(i))
                cb_q.Items.Add(colnames(i))
                cb_welname.Items.Add(colnames(i))
                cb_type.Items.Add(colnames(i))
                cb_event.Items.Add(colnames(i))
            Else
                cb_x.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_y.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_q.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_welname.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_type.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_event.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
            End If
        Next
        ' Setting SelectedIndex raises SelectedIndexChanged, so each default selection copies
        ' warray columns 1 to 6 into the grid. With fewer columns an assignment throws and the
        ' later combos stay unselected.
        Try
            cb_x.SelectedIndex = CInt(1)
            cb_y.SelectedIndex = CInt(2)
            cb_q.SelectedIndex = CInt(3)
            cb_welname.SelectedIndex = CInt(4)
            cb_type.SelectedIndex = CInt(5)
            cb_event.SelectedIndex = CInt(6)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Writes default values into the row at Count - 2, the last row before the new row.
    ''' </summary>
    Private Sub dgv_well_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs)
        Try
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(0).Value = CInt(0)
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(1).Value = CInt(0)
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(2).Value = CInt(0)
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(3).Value = "_"
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(4).Value = ("1")
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(5).Value = ("R")
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(6).Value = ("-")
        Catch ex As Exception
        End Try
    End Sub
    Private Sub dgv_well_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs)
        Dim j As Integer = 1
        For Each row As DataGridViewRow In dgv_well.Rows
            If row.IsNewRow Then
                Continue For
            End If
            j = j + 1
        Next

    End Sub

    ''' <summary>
    ''' Selection handlers: index 0 is the placeholder, and cb_x, cb_y, cb_q, cb_welname, cb_type
    ''' and cb_event fill grid columns 1, 2, 3, 4, 5 and 6.
    ''' </summary>
    Private Sub cb_x_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_x.SelectedIndexChanged
        Try
            If cb_x.SelectedIndex > 0 Then
                populate_dgw_well(cb_x.SelectedIndex - 1, lrow, warray, 1)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cb_y_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_y.SelectedIndexChanged
        Try
            If cb_y.SelectedIndex > 0 Then
                populate_dgw_well(cb_y.SelectedIndex - 1, lrow, warray, 2)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cb_q_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_q.SelectedIndexChanged
        Try
            If cb_q.SelectedIndex > 0 Then

                populate_dgw_well(cb_q.SelectedIndex - 1, lrow, warray, 3)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub cb_type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_type.SelectedIndexChanged
        Try
            If cb_type.SelectedIndex > 0 Then

                ' Unlike the other handlers, errors here are dropped without a message.
                populate_dgw_well(cb_type.SelectedIndex - 1, lrow, warray, 5)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cb_name_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_event.SelectedIndexChanged
        Try
            If cb_event.SelectedIndex > 0 Then

                populate_dgw_well(cb_event.SelectedIndex - 1, lrow, warray, 6)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Switching the header mode redraws the preview, rebuilds the combos and, through their
    ''' default selections, refills the well grid.
    ''' </summary>
    Private Sub rb_noheader_CheckedChanged(ByVal sender As System.Object, _
              ByVal e As System.EventArgs) Handles rb_noheader.CheckedChanged
        If rb_noheader.Checked Then
            header_exists = False
            popul_dgv_n_header()
        Else
            header_exists = True
            ' Removes the extra row that popul_dgv_n_header added, but only when the grid has more
            ' than lrow data rows plus the new row.
            If dgv_well.Rows.Count > lrow + 1 Then
                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            End If
            popul_dgv_w_header(warray, lcol, lrow)
        End If
        set_combos()
    End Sub

    Private Sub cb_welr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_welname.SelectedIndexChanged
        Try
            If cb_welname.SelectedIndex > 0 Then
                populate_dgw_well(cb_welname.SelectedIndex - 1, lrow, warray, 4)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a different file into the same dialog: clears the well grid and rereads through
    ''' read_file.
    ''' </summary>
    Private Sub datafl_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datafl_But.Click
        Dim ftitle As String
        Dim ffilter As String
        Dim fpath As String
        ftitle = "Select Data File."
        ffilter = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        ffilter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb" & _
            "|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        fpath = ""
        Dim openFileDialog1 As New OpenFileDialog()

        openFileDialog1.Title = ftitle
        openFileDialog1.Filter = ffilter
        openFileDialog1.FileName = fpath

        If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            fpath = openFileDialog1.FileName
            While dgv_well.Rows.Count > 1
                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            End While
            If Not read_file(fpath) Then Exit Sub
            datafl_box.Text = fpath
            ' The header choice is reset to match read_file, which always sets header_exists to
            ' True.
            rb_header.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Draws the 1-based row number (index 0 shows 1), right-aligned at X + 42 and Y + 4 of the row
    ''' bounds.
    ''' </summary>
    Private Sub dgv_well_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgv_well.RowPostPaint
        Dim strFormat As New StringFormat()
        strFormat.Alignment = StringAlignment.Far

        Using headerBrush As New SolidBrush(dgv_well.RowHeadersDefaultCellStyle.ForeColor)
            e.Graphics.DrawString(CDbl(e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture)) + 1, dgv_well.DefaultCellStyle.Font, headerBrush, e.RowBounds.Location.X + 42, e.RowBounds.Location.Y + 4, strFormat)
        End Using
        strFormat.Dispose()
    End Sub

    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y

    End Sub

    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown = True Then
            ' e.X and e.Y are relative to the panel, which moves with the form, so moving by the
            ' change from the press point keeps the cursor at the same place on the panel.
            Me.Left += e.X - _MouseX
            Me.Top += e.Y - _MouseY
        End If

    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Label7_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseHover
        Label7.BackColor = Color.FromArgb(216, 225, 242)
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseLeave
        Label7.BackColor = Color.FromArgb(102, 116, 163)
    End Sub

    ''' <summary>
    ''' Recreates mXY when it is Nothing or disposed, records mTheis_st as the active form, hides
    ''' this dialog and shows mXY.
    ''' </summary>
    Private Sub btn_getline1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_getline1.Click
        If mXY Is Nothing OrElse mXY.IsDisposed Then
            mXY = New frmXY
        End If
        Me.Hide()
        activefrm = m_activeform.mTheis_st
        mXY.Show()
    End Sub
End Class
