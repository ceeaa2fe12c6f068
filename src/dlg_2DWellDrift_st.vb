' Loads a table of well records from an Excel, Access, point shapefile or text file, shows it in
' the DGV_excel preview, and lets the user map its columns onto the dgv_well grid through the cb_*
' combo boxes. On OK the grid rows are checked and written into the shared weldriftdata array. The
' Load handler picks one of three modes from newdrift and append, which the caller sets before
' showing the form: read a new file, read a file to append, or edit the existing weldriftdata.
' read_file fills warray, lcol and lrow, then set_combos picks default columns, and the selection
' changes call populate_dgw_well to copy one source column into one grid column. ok() turns the
' grid into weldriftdata, laid out as field index by well index, and in edit mode Cancel restores
' the copy taken at load.
Imports System.IO

Public Class dlg_2DWellDrift_st

    Public Event DataError As DataGridViewDataErrorEventHandler
    ''' <summary>
    ''' Snapshot of weldriftdata taken by the Load handler in edit mode, so that Cancel_Button_Click
    ''' can put the array back as it was when the dialog opened.
    ''' </summary>
    Dim tempwelldriftdata(,) As Object
    ''' <summary>
    ''' Reports the grid's data-error context in message boxes. For a ConstraintException it marks
    ''' both the row and the cell with error text and sets ThrowException to False, so the grid does
    ''' not rethrow. Other exception types only get the messages.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs)
        MessageBox.Show("Error happened " & e.Context.ToString())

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

        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub
    Public error_populate As Boolean = False

    ''' <summary>
    ''' ok() sets DialogResult and closes the form itself when it succeeds, so this handler's own
    ''' close runs only after a True result; on False the dialog stays open with the bad cell
    ''' selected.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If ok() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    Dim Filter As String
    ''' <summary>
    ''' i and j are class fields used as loop counters by several methods. A method looping on them
    ''' must not call another method that also loops on them, or the outer loop's position is
    ''' overwritten.
    ''' </summary>
    Dim lcol As Integer, lrow As Integer, i As Integer, j As Integer, header_exists As Boolean = True
    ''' <summary>
    ''' warray holds the table read from the data file; with a header, row 0 holds the column titles
    ''' and rows 1 to lrow hold data. mrow is the reusable buffer for one preview row.
    ''' </summary>
    Dim warray(,) As Object, mrow() As Object
    ''' <summary>
    ''' Checks one dgv_well cell with IsNumeric. On failure it scrolls the grid to that row and
    ''' column and selects the cell, so the user lands on the value to correct. The message shows j
    ''' + 1 to match the 1-based row numbers painted in the row header.
    ''' </summary>
    Public Function check_numeric(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        If Not IsNumeric(dgv_well.Rows(j).Cells(xcol_num).Value) Then
            MsgBox("Entered value in row " & j + 1 & " must be numeric", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Must run after check_numeric on the same cell, because CInt on a non-numeric value throws
    ''' instead of returning False.
    ''' </summary>
    Public Function check_Integer(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean

        ' A value is an integer only if its text is unchanged by a round trip through CInt. For
        ' "3", CInt gives 3 and "3" matches, so it passes; "2.0" becomes "2" and "2.5" also
        ' becomes "2", and neither equals its original text, so both are rejected.
        Dim temp As String = CInt(dgv_well.Rows(j).Cells(xcol_num).Value).ToString, temp1 As String
        temp1 = dgv_well.Rows(j).Cells(xcol_num).Value.ToString

        If temp <> temp1 Then
            'not an integer
            MsgBox("Drift Term value in row " & j + 1 & " must be an integer", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Copies the grid into weldriftdata and returns True, or returns False at the first cell that
    ''' fails a check. Fields per well: 0 from grid column 0, 1 X, 2 Y, 3 from column 3, 4 welr, 5
    ''' the integer drift term, 6 "R" or "N" from the check box, 7 the name from column 4, 8 the
    ''' event from column 7.
    ''' </summary>
    Public Function ok() As Boolean
        If newdrift Then
            ' The output name is built by joining defaultpath directly to the base name, so
            ' defaultpath must end with a path separator. For xparfile "run.par" the name ends in
            ' "run_WD.txt".
            If xparfile <> "" Then
                Directory.SetCurrentDirectory(defaultpath)
                q2dfile = defaultpath & Path.GetFileNameWithoutExtension(xparfile) & "_WD.txt"
            End If
        End If
        Dim X As Integer, y As Integer, k As Integer, slen As Integer, tot_num_ev As Integer, stat_cells As Integer
        ' When append is False, weldriftdata is rebuilt from the grid alone. Otherwise the grid
        ' rows are added after the existing wells.
        If append = False Then
            ' The grid's last row is the empty new-row placeholder, so the last data row has index
            ' Count - 2, and nwell is the upper bound, not a count. With 5 data rows, Count is 6,
            ' nwell is 4, and the array gets 5 well slots.
            nwell = dgv_well.Rows.Count - 2
            ReDim weldriftdata(8, nwell)
            For i = 0 To dgv_well.Rows.Count - 2
                weldriftdata(0, i) = dgv_well.Rows(i).Cells(0).Value
                If Not check_numeric(1, i) Then Return False
                weldriftdata(1, i) = dgv_well.Rows(i).Cells(1).Value
                If Not check_numeric(2, i) Then Return False
                weldriftdata(2, i) = dgv_well.Rows(i).Cells(2).Value
                If Not check_numeric(3, i) Then Return False
                weldriftdata(3, i) = dgv_well.Rows(i).Cells(3).Value
                ' welr is set to 1 in the Load handler and nothing in this form changes it, so
                ' field 4 holds 1 for each well written here.
                weldriftdata(4, i) = welr
                If Not check_numeric(5, i) Then Return False

                If Not check_Integer(5, i) Then Return False

                weldriftdata(5, i) = dgv_well.Rows(i).Cells(5).Value
                ' The check box state is stored as a letter: checked gives "R", anything else
                ' gives "N". The Load handler reverses this when editing.
                If dgv_well.Rows(i).Cells(6).Value = True Then
                    weldriftdata(6, i) = "R"
                Else
                    weldriftdata(6, i) = "N"
                End If
                ' The grid and the array order differ: grid column 4 (name) goes to field 7, and
                ' grid column 7 (event) goes to field 8.
                weldriftdata(7, i) = dgv_well.Rows(i).Cells(4).Value
                weldriftdata(8, i) = dgv_well.Rows(i).Cells(7).Value
            Next i

            'checking if any of wells have the same location...(x,y)
            For i = 0 To weldriftdata.GetUpperBound(1)
                ' Compares every pair of wells once, with j starting after i. Two wells at the
                ' same X and Y are rejected if they share the same event (field 8), or if their
                ' names (field 7) differ. So a repeated location passes only for the same well
                ' name under different events.
                For j = i + 1 To weldriftdata.GetUpperBound(1)
                    If weldriftdata(1, i) = weldriftdata(1, j) And weldriftdata(2, i) = weldriftdata(2, j) And weldriftdata(8, i) = weldriftdata(8, j) Then
                        Text = "Your data set contains colocated wells" & vbNewLine & "Well - '" & weldriftdata(7, i) & "' in row " & i + 1 & " and " & vbNewLine & "Well - '" & weldriftdata(7, j) & "' in row " & j + 1 & vbNewLine & "(X=" & weldriftdata(1, i) & ", Y=" & weldriftdata(2, i) & ")"
                        MsgBox(Text, MsgBoxStyle.Critical, "ERROR: problem with colocated wells")
                        dgv_well.FirstDisplayedScrollingRowIndex = j
                        dgv_well.FirstDisplayedScrollingColumnIndex = 1
                        dgv_well.Rows(j).Cells(1).Selected = True
                        Return False
                    ElseIf weldriftdata(1, i) = weldriftdata(1, j) And weldriftdata(2, i) = weldriftdata(2, j) And weldriftdata(7, i) <> weldriftdata(7, j) Then
                        Text = "Your data set contains colocated wells" & vbNewLine & "Well - '" & weldriftdata(7, i) & "' in row " & i + 1 & " and " & vbNewLine & "Well - '" & weldriftdata(7, j) & "' in row " & j + 1 & vbNewLine & "(X=" & weldriftdata(1, i) & ", Y=" & weldriftdata(2, i) & ")"
                        MsgBox(Text, MsgBoxStyle.Critical, "ERROR: problem with colocated wells")
                        dgv_well.FirstDisplayedScrollingRowIndex = j
                        dgv_well.FirstDisplayedScrollingColumnIndex = 1
                        dgv_well.Rows(j).Cells(1).Selected = True
                        Return False
                    End If
                Next j
            Next i

            ' With all events chosen, every well is repeated once per event. The first block of
            ' nwell + 1 slots keeps the grid wells and gets event m_events(0), and each later
            ' event y gets a full copy of that block.
            If cb_AllEvents.Checked Then
                Call Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
                ' The upper bound becomes one less than wells times events. With 3 wells (nwell =
                ' 2) and 4 events it is 11: slots 0 to 2 hold event 0, and k runs 3 to 11 for
                ' events 1 to 3. Only the last dimension changes, which ReDim Preserve allows.
                ReDim Preserve weldriftdata(8, (nwell + 1) * tot_num_event - 1)
                For i = 0 To nwell
                    weldriftdata(8, i) = m_events(0)
                Next
                k = nwell
                For y = 1 To tot_num_event - 1
                    For i = 0 To nwell
                        k += 1
                        weldriftdata(0, k) = weldriftdata(0, i)
                        weldriftdata(1, k) = weldriftdata(1, i)
                        weldriftdata(2, k) = weldriftdata(2, i)
                        weldriftdata(3, k) = weldriftdata(3, i)
                        weldriftdata(4, k) = weldriftdata(4, i)
                        weldriftdata(5, k) = weldriftdata(5, i)
                        weldriftdata(6, k) = weldriftdata(6, i)
                        weldriftdata(7, k) = weldriftdata(7, i)
                        weldriftdata(8, k) = m_events(y)
                    Next i
                Next
            End If
        Else    'appending to weldriftdata

            ' The append branch uses the same per-cell checks but, unlike the replace branch,
            ' applies no colocation check and no event replication.
            nwell = dgv_well.Rows.Count - 2
            ' With no earlier data, slen = -1 makes the new wells start at index 0, and the field
            ' dimension is set to 8 to match the replace layout.
            If weldriftdata Is Nothing Then
                slen = -1
                stat_cells = 8
                ReDim weldriftdata(stat_cells, slen + 1 + nwell)
            Else
                slen = weldriftdata.GetUpperBound(1)
                stat_cells = weldriftdata.GetUpperBound(0)
                ReDim Preserve weldriftdata(stat_cells, slen + 1 + nwell)
            End If

            ' New wells go after the old ones at slen + 1 + i. With 5 existing wells (slen = 4)
            ' and 3 grid rows (nwell = 2), the array is resized to upper bound 7 and the rows land
            ' in slots 5, 6 and 7.
            For i = 0 To dgv_well.Rows.Count - 2
                weldriftdata(0, slen + 1 + i) = dgv_well.Rows(i).Cells(0).Value
                If Not check_numeric(1, i) Then Return False
                weldriftdata(1, slen + 1 + i) = dgv_well.Rows(i).Cells(1).Value
                If Not check_numeric(2, i) Then Return False
                weldriftdata(2, slen + 1 + i) = dgv_well.Rows(i).Cells(2).Value
                If Not check_numeric(3, i) Then Return False
                weldriftdata(3, slen + 1 + i) = dgv_well.Rows(i).Cells(3).Value
                weldriftdata(4, slen + 1 + i) = welr
                If Not check_numeric(5, i) Then Return False
                If Not check_Integer(5, i) Then Return False
                weldriftdata(5, slen + 1 + i) = dgv_well.Rows(i).Cells(5).Value
                If dgv_well.Rows(i).Cells(6).Value = True Then
                    weldriftdata(6, slen + 1 + i) = "R"
                Else
                    weldriftdata(6, slen + 1 + i) = "N"
                End If
                weldriftdata(7, slen + 1 + i) = dgv_well.Rows(i).Cells(4).Value
                weldriftdata(8, slen + 1 + i) = dgv_well.Rows(i).Cells(7).Value
            Next i

        End If
        ' get_uniquewells runs only after weldriftdata is complete. warray is dropped so the
        ' loaded file table is not kept after the dialog closes.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        get_uniquewells()
        Me.warray = Nothing
        Me.Close()
        Return True
    End Function

    ''' <summary>
    ''' In edit mode this copies the snapshot back into weldriftdata, undoing any change made to it
    ''' while the dialog was open. In the file modes no snapshot exists and weldriftdata is left as
    ''' it is.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        If tempwelldriftdata IsNot Nothing Then
            ReDim weldriftdata(tempwelldriftdata.GetUpperBound(0), tempwelldriftdata.GetUpperBound(1))
            ' Both arrays have the same bounds, so copying rows times columns elements in storage
            ' order reproduces the snapshot element for element.
            Array.Copy(tempwelldriftdata, weldriftdata, (tempwelldriftdata.GetUpperBound(0) + 1) * (tempwelldriftdata.GetUpperBound(1) + 1))
        End If
        Erase tempwelldriftdata
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies column col + 1 of warray into grid column gridcol. The combo handlers pass
    ''' SelectedIndex - 1, so the column read equals the chosen combo index. Source row i goes to
    ''' grid row i without a header, or to row i - 1 with one, because warray row 0 then holds
    ''' titles.
    ''' </summary>
    Public Sub populate_dgw_well(ByVal col As Object, ByVal lrow As Object, ByVal warray As Object, ByVal gridcol As Object)
        'col = col from well array
        'lrow = total number of rows in warray
        'gridcol = column number in dgv_well
        Dim e As Boolean
        Try


            ' Without a header, warray rows 0 to lrow are all data, so lrow + 1 grid rows are
            ' filled.
            If Not header_exists Then
                For i = 0 To lrow
                    If gridcol = 6 Then
                        ' For the type column (gridcol 6), "n", "N" and "False" clear the check
                        ' box and "r", "R" and "True" set it. Any other value skips the row and
                        ' leaves its cell unchanged.
                        If warray(col + 1, i) <> "True" And warray(col + 1, i) <> "False" And warray(col + 1, i) <> "n" And warray(col + 1, i) <> "N" _
                            And warray(col + 1, i) <> "r" And warray(col + 1, i) <> "R" Then
                            Continue For
                        ElseIf warray(col + 1, i) = "n" Or warray(col + 1, i) = "N" Or warray(col + 1, i) = "False" Then
                            e = False
                        ElseIf warray(col + 1, i) = "r" Or warray(col + 1, i) = "R" Or warray(col + 1, i) = "True" Then
                            e = True
                        End If
                        Try
                            dgv_well.Rows(i).Cells.Item(gridcol).Value = e
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    Else
                        Try

                            ' Values the cell refuses are dropped without a message, so that row
                            ' keeps its previous value.
                            dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col + 1, i)
                        Catch ex As Exception

                        End Try

                    End If

                Next

            Else

                ' With a header, rows 1 to lrow are data and are shifted up by one into grid rows
                ' 0 to lrow - 1.
                For i = 1 To lrow
                    If gridcol = 6 Then
                        If warray(col + 1, i).ToString <> "True" And warray(col + 1, i).ToString <> "False" And warray(col + 1, i).ToString <> "n" And warray(col + 1, i).ToString <> "N" _
                            And warray(col + 1, i).ToString <> "r" And warray(col + 1, i).ToString <> "R" Then
                            Continue For
                        ElseIf warray(col + 1, i).ToString = "n" Or warray(col + 1, i).ToString = "N" Or LCase(warray(col + 1, i).ToString) = "false" Then
                            e = False
                        ElseIf warray(col + 1, i).ToString = "r" Or warray(col + 1, i).ToString = "R" Or LCase(warray(col + 1, i).ToString) = "true" Then
                            e = True
                        End If
                        Try
                            dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = e
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    Else
                        Try

                            dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col + 1, i)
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
    ''' Fills a grid column like populate_dgw_well but reads warray(col, i) with no +1 offset. It
    ''' stops the whole fill at the first failing value, leaving later rows untouched.
    ''' </summary>
    Public Sub populate_dgw_well_old(ByVal col As Object, ByVal lrow As Object, ByVal warray As Object, ByVal gridcol As Object)
        'col = col from well array
        'lrow = total number of rows in warray
        'gridcol = column number in dgv_well

        Try


            If Not header_exists Then
                For i = 0 To lrow
                    If gridcol = 1 Or gridcol = 2 Or gridcol = 3 Then
                        If Not IsNumeric(warray(col, i)) Then
                            Exit Sub
                        End If
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 4 Then
                        ' Grid column 4 accepts only numbers from 0 to 10 and stores them
                        ' converted with CInt.
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then
                            Exit Sub
                        End If
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = CInt(warray(col, i))
                    ElseIf gridcol = 5 Then
                        ' Grid column 5 takes only non-numeric values; the first numeric one ends
                        ' the fill.
                        If IsNumeric(warray(col, i)) Then
                            Exit Sub
                        End If
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    Else
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    End If
                Next
            Else  'when there is a header row
                For i = 1 To lrow
                    If gridcol = 1 Or gridcol = 2 Or gridcol = 3 Then
                        If Not IsNumeric(warray(col, i)) Then
                            Exit Sub
                        End If
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 4 Then
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then
                            Exit Sub
                        End If
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = CInt(warray(col, i))
                    ElseIf gridcol = 5 Then
                        If IsNumeric(warray(col, i)) Then
                            Exit Sub
                        End If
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
    ''' Rebuilds the DGV_excel preview from a table whose row 0 holds titles. Column 0 shows the row
    ''' number, and columns 1 to lcol take their names from warray(i, 0) and the data rows 1 to
    ''' lrow.
    ''' </summary>
    Public Sub popul_dgv_w_header(ByVal warray As Object, ByVal lcol As Object, ByVal lrow As Object)
        DGV_excel.Rows.Clear()

        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)
        Dim twidth As Integer
        With DGV_excel
            '---------------
            '--- Format the grid.
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(DGV_excel.DefaultCellStyle.Font, _
            FontStyle.Bold)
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
                ' The row number shown is the warray row index j, which starts at 1 because row 0
                ' is the header.
                mrow(0) = j
                For i = 1 To lcol
                    mrow(i) = warray(i, j)
                Next
                DGV_excel.Rows.Add(mrow)
            Next
            '---------------
            '--- Resize.
            DGV_excel.AutoResizeColumns()
            twidth = 0
            For i = 0 To lcol
                twidth += DGV_excel.Columns(i).Width
            Next i
            ' Sums all column widths plus 20 and caps the preview width at 260. For columns of 30,
            ' 80 and 90, the total is 220, which is used as is.
            twidth += 20

            '--- Don't let it be too wide.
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
    ''' Rebuilds the preview treating warray row 0 as data. Column names come from colnames rather
    ''' than from warray, and the grid, lcol and lrow are read from the class fields instead of
    ''' parameters.
    ''' </summary>
    Public Sub popul_dgv_n_header()

        DGV_excel.Rows.Clear()

        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)

        Dim twidth As Integer
        With DGV_excel
            '---------------
            '--- Format the grid.
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(DGV_excel.DefaultCellStyle.Font, _
            FontStyle.Bold)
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

        ' The start row is CInt(header_exists). Its caller in rb_noheader_CheckedChanged sets
        ' header_exists to False first, so the loop starts at 0; CInt(True) would give -1. mrow(0)
        ' = j + 1 keeps the shown numbering 1-based.
        For j = CInt(header_exists) To lrow
            mrow(0) = j + 1
            For i = 1 To lcol
                mrow(i) = warray(i, j)
            Next
            DGV_excel.Rows.Add(mrow)
        Next
        '---------------
        '--- Resize.
        DGV_excel.AutoResizeColumns()
        twidth = 0
        For i = 0 To lcol
            twidth += DGV_excel.Columns(i).Width
        Next i
        twidth += 20

        '--- Don't let it be too wide.
        If twidth < 260 Then
            DGV_excel.Width = twidth
        Else
            DGV_excel.Width = 260
        End If

        ' Without a header there is one more data row than with one, so one blank row is added to
        ' dgv_well. rb_noheader_CheckedChanged removes it again when the header option returns.
        dgv_well.Rows.Add()
    End Sub
    ''' <summary>
    ''' Toggles between the narrow width and the wider width that shows the data preview. The pair
    ''' of sizes depends on SmallFonts(). Any width other than the narrow one counts as expanded, so
    ''' a click from such a width collapses the form.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        If SmallFonts() Then
            If Me.Width = 634 Then
                Me.Width = 920
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 634
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
        Else
            If Me.Width = 638 Then
                Me.Width = 980
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 638
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
        End If


    End Sub
    Public newdrift As Boolean, append As Boolean, inputfile As String
    Dim er As Integer
    Private Sub dlg_2DWellDrift_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim errstr As String, Filter As String, defaultFileName As String
        errstr = "Select Data File."
        ' This filter is replaced by the next assignment before use; only the second list reaches
        ' the file dialog.
        Filter = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        Filter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        defaultFileName = ""
        ' With small fonts the designer layout is kept and only the width is set. Otherwise the
        ' column widths, splitter, form size and button positions are set explicitly to fit the
        ' larger text.
        If SmallFonts() Then
            Me.Width = 634
        Else
            TableLayoutPanel1.ColumnStyles(0).Width = 45
            TableLayoutPanel1.ColumnStyles(1).Width = 45
            TableLayoutPanel1.ColumnStyles(3).Width = 95
            TableLayoutPanel1.ColumnStyles(4).Width = 95
            TableLayoutPanel1.ColumnStyles(5).Width = 70
            TableLayoutPanel1.ColumnStyles(6).Width = 90
            TableLayoutPanel1.ColumnStyles(7).Width = 60
            TableLayoutPanel1.ColumnStyles(8).Width = 60
            TableLayoutPanel1.ColumnStyles(9).Width = 80

            dgv_well.Columns(0).Width = 20
            dgv_well.Columns(1).Width = 95
            dgv_well.Columns(2).Width = 95
            dgv_well.Columns(3).Width = 70
            dgv_well.Columns(4).Width = 90
            dgv_well.Columns(5).Width = 60
            dgv_well.Columns(6).Width = 60
            dgv_well.Columns(7).Width = 60

            SplitContainer6.SplitterDistance = 636
            Me.Width = 638
            Me.Height = 328
            Label1.Left = 500
            Label7.Left = 576

            OK_Button.Left = 45
            Cancel_Button.Left = 150

        End If
        ' welr is set here before any mode runs, and ok() copies it into field 4 of every well.
        welr = 1
        ' newdrift means a new data file is read; append without newdrift reads a file to add to
        ' the current wells; otherwise the existing weldriftdata is loaded into the grid for
        ' editing.
        If newdrift Then
            Dim file_open As New OpenFileDialog
            file_open.Title = errstr
            file_open.Filter = Filter
            file_open.FileName = defaultFileName

            ' Cancelling the file picker also cancels the whole dialog, so the caller sees
            ' DialogResult Cancel and no data changes.
            If file_open.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If
            inputfile = file_open.FileName
            'openfile
            er = 0
            If Not read_file(inputfile) Then Exit Sub
        ElseIf Not newdrift AndAlso append Then

            Dim file_open As New OpenFileDialog
            file_open.Title = errstr
            file_open.Filter = Filter
            file_open.FileName = defaultFileName

            If file_open.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If
            inputfile = file_open.FileName
            ' er is reset to 0 before each read, so this check only stops the load when er was
            ' left non-zero beforehand.
            If er <> 0 Then
                Exit Sub
            End If
            er = 0
            If Not read_file(inputfile) Then Exit Sub
            If Not weldriftdata Is Nothing Then
                ' Scrolls to and selects the grid row after oldwellnumber, but only while that
                ' index is still below the last well index in weldriftdata.
                If oldwellnumber < weldriftdata.GetUpperBound(1) Then
                    dgv_well.FirstDisplayedScrollingRowIndex = oldwellnumber + 1
                    dgv_well.FirstDisplayedScrollingColumnIndex = 1
                    dgv_well.Rows(oldwellnumber + 1).Selected = True
                End If
            End If

        ElseIf Not newdrift Then
            ' Puts each stored well back into its grid row, reversing the column mapping used by
            ' ok(): field 7 goes to column 4, field 8 to column 7, and the "R" or "N" letter
            ' becomes the check box.
            For i = 0 To weldriftdata.GetUpperBound(1)
                dgv_well.Rows.Add()
                dgv_well.Rows(i).Cells(0).Value = weldriftdata(0, i)
                dgv_well.Rows(i).Cells(1).Value = weldriftdata(1, i)
                dgv_well.Rows(i).Cells(2).Value = weldriftdata(2, i)
                dgv_well.Rows(i).Cells(3).Value = weldriftdata(3, i)
                dgv_well.Rows(i).Cells(4).Value = weldriftdata(7, i)
                dgv_well.Rows(i).Cells(5).Value = weldriftdata(5, i)
                ' "r" or "true" in any letter case sets the check box; every other value,
                ' including "N", clears it.
                If LCase(weldriftdata(6, i).ToString) = "r" Or LCase(weldriftdata(6, i).ToString) = "true" Then
                    dgv_well.Rows(i).Cells(6).Value = True
                Else
                    dgv_well.Rows(i).Cells(6).Value = False
                End If
                dgv_well.Rows(i).Cells(7).Value = weldriftdata(8, i)
                'rows height
                If Not SmallFonts() Then dgv_well.Rows(i).Height = 25
            Next
            'saving  copy of existing welldriftdata
            If Not weldriftdata Is Nothing Then
                ' Takes the snapshot that Cancel_Button_Click restores, so edits made while the
                ' dialog is open can be undone.
                ReDim tempwelldriftdata(weldriftdata.GetUpperBound(0), weldriftdata.GetUpperBound(1))
                Array.Copy(weldriftdata, tempwelldriftdata, (weldriftdata.GetUpperBound(0) + 1) * (weldriftdata.GetUpperBound(1) + 1))
            End If

        End If
        ' In edit mode no file is picked, so this shows whatever inputfile already held.
        datafl_box.Text = inputfile
    End Sub

    ''' <summary>
    ''' Reads the file chosen by extension into warray, lcol and lrow, shows it in the preview, and
    ''' adds one grid row per data row. A failing reader ends the function through Exit Function,
    ''' which returns the default False.
    ''' </summary>
    Public Function read_file(ByVal fnam As String) As Boolean
        Dim fext As String
        fext = Path.GetExtension(fnam)
        ' The extension is lowercased before comparing, so ".XLSX" and ".xlsx" both take the Excel
        ' path. Any extension not listed is read as text.
        If LCase(Path.GetExtension(fnam)) = ".xls" Or LCase(Path.GetExtension(fnam)) = ".xlsx" _
            Or LCase(Path.GetExtension(fnam)) = ".xlsm" Or LCase(Path.GetExtension(fnam)) = ".xlsb" Then

            header_exists = True
            GroupBox7.Enabled = True
            If Not read_excel2007file(fnam, warray, lcol, lrow) Then
                Exit Function
            End If
            DGV_excel.ColumnCount = lcol + 1
            popul_dgv_w_header(warray, lcol, lrow)

        ElseIf LCase(Path.GetExtension(fnam)) = ".mdb" Or LCase(Path.GetExtension(fnam)) = ".accdb" Then
            header_exists = True
            If Not read_access(fnam, warray, lcol, lrow) Then
                Exit Function
            End If
            popul_dgv_w_header(warray, lcol, lrow)
        ElseIf LCase(Path.GetExtension(fnam)) = ".shp" Then
            header_exists = True
            If Not read_point_shp(fnam, warray, lcol, lrow) Then
                Exit Function
            End If
            popul_dgv_w_header(warray, lcol, lrow)

        Else
            GroupBox7.Enabled = True
            header_exists = True
            ' The text reader's result is not checked, so the preview and grid are built from
            ' whatever warray, lcol and lrow hold afterwards.
            read_txtfile(fnam, lcol, lrow, warray)
            popul_dgv_w_header(warray, lcol, lrow)
        End If
        ' Creates lrow grid rows, one per data row, with X and Y taken from file columns 1 and 2
        ' by default. The check box starts set and the drift term starts at 1; set_combos then
        ' overwrites columns through the combo defaults.
        For i = 0 To lrow - 1
            dgv_well.Rows.Add()
            dgv_well.Rows(i).Cells(0).Value = True
            dgv_well.Rows(i).Cells(1).Value = warray(1, i + 1)
            dgv_well.Rows(i).Cells(2).Value = warray(2, i + 1)
            dgv_well.Rows(i).Cells(6).Value = True
            dgv_well.Rows(i).Cells(5).Value = 1
            'set rows heights
            If Not SmallFonts() Then dgv_well.Rows(i).Height = 25
        Next
        set_combos()

        Return True

    End Function
    ''' <summary>
    ''' Refills all seven column-choice combos with the same list: item 0 is colnames(0), followed
    ''' by one item per file column. Item k therefore maps to warray column k in populate_dgw_well.
    ''' </summary>
    Public Sub set_combos()
        cb_x.Items.Clear()
        cb_y.Items.Clear()
        cb_q.Items.Clear()
        cb_welname.Items.Clear()
        cb_drift.Items.Clear()
        cb_type.Items.Clear()
        cb_event.Items.Clear()
        cb_x.Items.Add(colnames(0))
        cb_y.Items.Add(colnames(0))
        cb_q.Items.Add(colnames(0))
        cb_welname.Items.Add(colnames(0))
        cb_drift.Items.Add(colnames(0))
        cb_type.Items.Add(colnames(0))
        cb_event.Items.Add(colnames(0))

        For i = 1 To lcol
            If Not header_exists Then
                cb_x.Items.Add(colnames(i))
                cb_y.Items.Add(colnames(i))
                cb_q.Items.Add(colnames(i))
                cb_welname.Items.Add(colnames(i))
                cb_drift.Items.Add(colnames(i))
                cb_type.Items.Add(colnames(i))
                cb_event.Items.Add(colnames(i))
            Else
                ' With a header, each item also shows the file's own column title from row 0 in
                ' parentheses.
                cb_x.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_y.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_q.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_welname.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_drift.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_type.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_event.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
            End If
        Next

        ' Setting each SelectedIndex fires its change handler, which fills the matching grid
        ' column from file columns 1 to 7 in turn. With only 4 file columns, the combos hold 5
        ' items, cb_drift = 5 throws, and the catch skips cb_drift, cb_type and cb_event, which
        ' stay unselected.
        Try
            cb_x.SelectedIndex = 1
            cb_y.SelectedIndex = 2
            cb_q.SelectedIndex = 3
            cb_welname.SelectedIndex = 4
            cb_drift.SelectedIndex = 5
            cb_type.SelectedIndex = 6
            cb_event.SelectedIndex = 7
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills the row just above the new-row placeholder with fixed starting values; any failure,
    ''' such as too few rows, is ignored.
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
        Dim row As DataGridViewRow, i As Integer = 1
        For Each row In dgv_well.Rows
            If DirectCast(row, DataGridViewRow).IsNewRow Then
            Else
                i += 1
            End If
        Next
    End Sub

    Dim welr As Integer
    ''' <summary>
    ''' SelectedIndex 0 is the colnames(0) entry and leaves grid column 1 as it is. Any other index
    ''' k copies file column k, since populate_dgw_well adds 1 back.
    ''' </summary>
    Private Sub cb_x_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_x.SelectedIndexChanged
        Try
            If cb_x.SelectedIndex > 0 Then populate_dgw_well(cb_x.SelectedIndex - 1, lrow, warray, 1)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub cb_y_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_y.SelectedIndexChanged
        Try
            If cb_y.SelectedIndex > 0 Then populate_dgw_well(cb_y.SelectedIndex - 1, lrow, warray, 2)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub cb_q_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_q.SelectedIndexChanged
        Try
            If cb_q.SelectedIndex > 0 Then populate_dgw_well(cb_q.SelectedIndex - 1, lrow, warray, 3)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Unlike the other combos, index 0 here resets grid column 5 rather than leaving it unchanged.
    ''' </summary>
    Private Sub cb_drift_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_drift.SelectedIndexChanged
        Try
            If cb_drift.SelectedIndex > 0 Then
                populate_dgw_well(cb_drift.SelectedIndex - 1, lrow, warray, 5)
            Else
                ' When no column is chosen, col becomes -1 and populate_dgw_well reads column col
                ' + 1 = 0. That column holds 1 for rows 0 to lrow, so every well gets drift term
                ' 1.
                Dim drift_array(1, lrow) As Integer
                For i = 0 To lrow
                    drift_array(0, i) = 1
                Next
                populate_dgw_well(cb_drift.SelectedIndex - 1, lrow, drift_array, 5)
                Erase drift_array
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Failures while filling the type column are swallowed here without a message, unlike the
    ''' other combo handlers.
    ''' </summary>
    Private Sub cb_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_type.SelectedIndexChanged
        Try
            If cb_type.SelectedIndex > 0 Then populate_dgw_well(cb_type.SelectedIndex - 1, lrow, warray, 6)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub cb_name_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_event.SelectedIndexChanged
        Try
            If cb_event.SelectedIndex > 0 Then populate_dgw_well(cb_event.SelectedIndex - 1, lrow, warray, 7)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Switching the header option rebuilds the preview and combos with row 0 either as titles or
    ''' as data. The combo reset then fires the handlers again, so the grid is refilled for the new
    ''' row offset.
    ''' </summary>
    Private Sub rb_noheader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_noheader.CheckedChanged
        If rb_noheader.Checked Then
            header_exists = False
            popul_dgv_n_header()
        Else
            header_exists = True
            ' With a header there should be lrow data rows plus the placeholder. If the no-header
            ' mode added its extra row, the count exceeds lrow + 1. For lrow = 10, the count 12 is
            ' greater than 11, so the last data row is removed.
            If dgv_well.Rows.Count > lrow + 1 Then
                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            End If
            popul_dgv_w_header(warray, lcol, lrow)
        End If
        set_combos()
    End Sub
    Private Sub cb_welr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_welname.SelectedIndexChanged
        Try
            If cb_welname.SelectedIndex > 0 Then populate_dgw_well(cb_welname.SelectedIndex - 1, lrow, warray, 4)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the loaded file: clears every grid data row, then reads the newly chosen one.
    ''' Cancelling the picker keeps the current file and grid.
    ''' </summary>
    Private Sub datafl_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datafl_But.Click
        Dim errstr As String, Filter As String, defaultFileName As String
        errstr = "Select Data File."
        Filter = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        Filter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        defaultFileName = ""
        Dim file_open As New OpenFileDialog
        file_open.Title = errstr
        file_open.Filter = Filter
        file_open.FileName = defaultFileName

        If file_open.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        defaultFileName = file_open.FileName

        ' Removes the row just above the placeholder until only the placeholder remains, since the
        ' placeholder itself cannot be removed.
        Do While dgv_well.Rows.Count > 1
            dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
        Loop
        If Not read_file(defaultFileName) Then Exit Sub

        datafl_box.Text = defaultFileName
        ' Returns the dialog to header mode after a reload. If the header option was not already
        ' checked, this fires rb_noheader_CheckedChanged, which rebuilds the preview and combos
        ' once more.
        rb_header.Checked = True

    End Sub

    'rows index
    Private Sub dgv_well_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgv_well.RowPostPaint
        Dim strPoint As System.Drawing.StringFormat
        strPoint = New System.Drawing.StringFormat
        strPoint.Alignment = StringAlignment.Far
        Using b As SolidBrush = New SolidBrush(dgv_well.RowHeadersDefaultCellStyle.ForeColor)
            ' Draws the 1-based row number right-aligned in the row header. VB's + with a numeric
            ' operand converts the index text to a number, so row 0 shows "1".
            e.Graphics.DrawString(e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture) + 1, _
            dgv_well.DefaultCellStyle.Font, b, _
            e.RowBounds.Location.X + 42, _
            e.RowBounds.Location.Y + 4, strPoint)
        End Using
        strPoint.Dispose()
    End Sub

    Dim _MouseDown As Boolean
    Dim _MouseX As Integer
    Dim _MouseY As Integer
    ''' <summary>
    ''' Lets the user drag the form by Panel2. The press point is recorded in panel coordinates, and
    ''' the move handler shifts the form by the pointer's offset from it.
    ''' </summary>
    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub
    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown Then
            ' The panel moves with the form, so the pointer's position relative to the press point
            ' stays a true delta. The form follows the pointer while the button is held.
            Me.Left += e.X - _MouseX
            Me.Top += e.Y - _MouseY
        End If
    End Sub
    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult or restoring the edit snapshot, unlike
    ''' Cancel_Button_Click.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub Label7_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.MouseHover
        ' Hover and leave switch Label7 between two fixed background colours as a visual cue that
        ' it is clickable.
        Label7.BackColor = Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseLeave
        Label7.BackColor = Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
    End Sub

    Private Sub dgv_well_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_well.CellContentClick

    End Sub

    Private Sub dgv_well_RowsAdded1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgv_well.RowsAdded

    End Sub
End Class
