' Loads a table of point rows from a spreadsheet, Access database, point shapefile or text file,
' or from the rows already in Ponddriftdata, and writes the checked rows back into Ponddriftdata.
' read_file puts the raw table into warray, lcol and lrow, shows it in DGV_excel, and calls
' set_combos. Each column picker then copies the chosen warray column into a fixed column of
' dgv_well through populate_dgw_well. warray, lcol, lrow, header_exists and the loop counters i
' and j are fields shared by all these steps, so a file must be read before the pickers or header
' buttons act on it. ok validates, checks for duplicates, then replaces or extends Ponddriftdata.
Option Explicit On
Imports System
Imports System.Windows.Forms
Imports System.Data
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.ControlChars
Imports System.IO
Imports MapWinGIS
Public Class dlg_2DPond_st
    Public Event DataError As System.Windows.Forms.DataGridViewDataErrorEventHandler
    Public error_populate As Boolean = False
    Dim Filter As String
    ''' <summary>
    ''' lcol and lrow are the last column and row indexes of warray, where row 0 is the header row
    ''' when header_exists is True. i and j are loop counters shared by every method here, so a loop
    ''' over i must not call another method that also loops over i.
    ''' </summary>
    Dim lcol, lrow, i, j As Integer
    ''' <summary>
    ''' Tells the fill and display code whether warray row 0 holds column names (skipped as data) or
    ''' is the first data row.
    ''' </summary>
    Dim header_exists As Boolean = True
    ''' <summary>
    ''' Holds the imported table indexed (column, row). read_file replaces it, and ok sets it to
    ''' Nothing when the dialog closes.
    ''' </summary>
    Dim warray(,) As Object = New Object(1, 1) {}
    ''' <summary>
    ''' Row buffer of lcol + 2 cells passed to DGV_excel.Rows.Add. Cell 0 holds the row number and
    ''' cells 1 to lcol hold warray values.
    ''' </summary>
    Dim mrow() As Object = New Object(1) {}
    ''' <summary>
    ''' Drag state for moving the form: whether the button is down and where, relative to the panel,
    ''' it went down.
    ''' </summary>
    Private _MouseDown As Boolean
    Private _MouseX As Integer
    Private _MouseY As Integer
    ''' <summary>
    ''' When True, the Load event asks for a file and imports it. When False, Load fills the grid
    ''' from the existing Ponddriftdata.
    ''' </summary>
    Public newdrift As Boolean
    ''' <summary>
    ''' Path shown in datafl_box. Read on load when newdrift is set, otherwise set by the caller
    ''' before showing the form.
    ''' </summary>
    Public inputfile As String
    ''' <summary>
    ''' When True, ok adds the grid rows after the existing Ponddriftdata columns instead of
    ''' replacing the array.
    ''' </summary>
    Public append As Boolean
    ''' <summary>
    ''' Error flag passed ByRef to read_file. It is set to 1 when a file reader reports failure,
    ''' which stops the Load and browse handlers.
    ''' </summary>
    Dim er As Integer
    Dim welr As Integer

    ''' <summary>
    ''' Reports grid data errors by context. e.Context is a flags value, so each equality test below
    ''' matches only that single context and not a combination of flags.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, _
        ByVal e As DataGridViewDataErrorEventArgs) _
        Handles dgv_well.DataError

        MessageBox.Show("Error happened " & e.Context.ToString)

        If (e.Context = DataGridViewDataErrorContexts.Commit) _
        Then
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

        ' Only a ConstraintException marks the row and cell with error text and stops the
        ' exception from being rethrown.
        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = _
                "an error"


            e.ThrowException = False
        End If
    End Sub
    ''' <summary>
    ''' Tests a cell with IsNumeric. On failure it shows the 1-based row number, scrolls to the cell
    ''' and selects it, so the user lands on the bad value.
    ''' </summary>
    Function check_numeric(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        If Not (IsNumeric(dgv_well.Rows(j).Cells(xcol_num).Value)) Then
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
    ''' Accepts a value only if converting it with CInt and back to text gives the same text. For
    ''' example "7" passes, while "2.5" becomes "2" and "7.0" becomes "7", so both fail. CInt throws
    ''' on non-numeric input, so check_numeric must run first, as ok does.
    ''' </summary>
    Function check_Integer(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        Dim jinteger As String = CInt(dgv_well.Rows(j).Cells(xcol_num).Value).ToString
        Dim string1 As String = dgv_well.Rows(j).Cells(xcol_num).Value.ToString
        If jinteger <> string1 Then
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
    ''' ok closes the form itself on success, so the dialog result is what reports the outcome.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If ok() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Validates dgv_well, then copies its rows into Ponddriftdata laid out (field, row) with eight
    ''' fields: grid columns 0 to 7. It either replaces the array or appends to it, depending on
    ''' append. On any failed check it shows a message, selects the cell and returns False before
    ''' setting a dialog result.
    ''' </summary>
    Function ok() As Boolean
        Dim iiw As Integer
        Dim NB As Integer
        Dim MAXSB As Integer
        Dim pointer As Integer
        ' For a new import, the output path is built from the base name of xparfile. The VB
        ' comparison with Nothing treats an empty string the same as Nothing, so this runs only
        ' when xparfile is non-empty.
        If newdrift Then
            If xparfile <> Nothing Then
                System.IO.Directory.SetCurrentDirectory(defaultpath)
                p2dfile = defaultpath & System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_PD.txt"
            End If
        End If

        ' Every row is checked before Ponddriftdata is replaced or appended to, so a failed check
        ' keeps it.
        For i = 0 To dgv_well.Rows.Count - 2
            ' Columns 1, 2, 5 and 6 must be numeric and column 4 must be an integer. Columns 0, 3
            ' and 7 are not checked. AndAlso stops at the first failure, so check_Integer never
            ' sees a non-numeric value. Rows.Count - 2 skips the grid's trailing new row.
            If Not (check_numeric(1, i) AndAlso check_numeric(2, i) AndAlso check_numeric(4, i) AndAlso check_Integer(4, i) AndAlso check_numeric(5, i) AndAlso check_numeric(6, i)) Then Return False
        Next
        If Not append Then
            Dim nwell As Integer
            ' nwell is the last data row index. For example, a grid with 5 data rows plus the new
            ' row gives nwell = 4 and an array of columns 0 to 4.
            nwell = dgv_well.Rows.Count - 2
            ReDim Ponddriftdata(7, nwell)
            For i = 0 To dgv_well.Rows.Count - 2
                Ponddriftdata(0, i) = dgv_well.Rows(i).Cells(0).Value
                If Not check_numeric(1, i) Then
                    Return False
                End If
                Ponddriftdata(1, i) = dgv_well.Rows(i).Cells(1).Value
                If Not check_numeric(2, i) Then
                    Return False
                End If
                Ponddriftdata(2, i) = dgv_well.Rows(i).Cells(2).Value
                Ponddriftdata(3, i) = dgv_well.Rows(i).Cells(3).Value
                If Not check_numeric(4, i) Then
                    Return False
                End If
                If Not check_Integer(4, i) Then
                    Return False
                End If
                Ponddriftdata(4, i) = dgv_well.Rows(i).Cells(4).Value
                If Not check_numeric(5, i) Then
                    Return False
                End If

                Ponddriftdata(5, i) = dgv_well.Rows(i).Cells(5).Value

                If Not check_numeric(6, i) Then
                    Return False
                End If

                Ponddriftdata(6, i) = dgv_well.Rows(i).Cells(6).Value

                Ponddriftdata(7, i) = dgv_well.Rows(i).Cells(7).Value
            Next
            'check for duplicates
            For i = 0 To Ponddriftdata.GetUpperBound(1)
                For j = i + 1 To Ponddriftdata.GetUpperBound(1)
                    ' Two rows count as duplicates when columns 1, 2 and 7 (the two coordinates
                    ' and the event value) all match. Every pair is compared, and the later row of
                    ' the first pair found is selected.
                    If Ponddriftdata(1, i) = Ponddriftdata(1, j) And Ponddriftdata(2, i) = Ponddriftdata(2, j) _
                    And Ponddriftdata(7, i) = Ponddriftdata(7, j) Then
                        MsgBox("There are duplicates in data in row " & i + 1 & " and row " & j + 1, MsgBoxStyle.Critical)
                        dgv_well.FirstDisplayedScrollingRowIndex = j
                        dgv_well.FirstDisplayedScrollingColumnIndex = 1
                        dgv_well.Rows(j).Cells(1).Selected = True
                        Return False
                    End If

                Next
            Next
            ' With the all-events box checked, the block of rows is repeated once per event listed
            ' in m_events after Find_events runs. The event column is overwritten in each copy.
            If cb_AllEvents.Checked Then
                Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
                ' For example, 3 rows (nwell = 2) and 4 events give columns 0 to 11. Rows 0 to 2
                ' get m_events(0), rows 3 to 5 get m_events(1), and so on. ReDim Preserve may only
                ' change the last dimension, which is the one grown here.
                ReDim Preserve Ponddriftdata(7, (nwell + 1) * tot_num_event - 1)
                For i = 0 To nwell
                    Ponddriftdata(7, i) = m_events(0)
                Next
                ' pointer starts at the last original row and is incremented before each write, so
                ' the first copy lands at column nwell + 1.
                pointer = nwell
                For iiw = 1 To tot_num_event - 1
                    For i = 0 To nwell
                        pointer += 1
                        Ponddriftdata(0, pointer) = Ponddriftdata(0, i)
                        Ponddriftdata(1, pointer) = Ponddriftdata(1, i)
                        Ponddriftdata(2, pointer) = Ponddriftdata(2, i)
                        Ponddriftdata(3, pointer) = Ponddriftdata(3, i)
                        Ponddriftdata(4, pointer) = Ponddriftdata(4, i)
                        Ponddriftdata(5, pointer) = Ponddriftdata(5, i)
                        Ponddriftdata(6, pointer) = Ponddriftdata(6, i)
                        Ponddriftdata(7, pointer) = m_events(iiw)
                    Next i
                Next iiw

            End If
        Else
            Dim nwell As Integer
            nwell = dgv_well.Rows.Count - 2
            ' A duplicate puts the stored rows back, so a failed OK leaves Ponddriftdata as it was.
            Dim stored = Ponddriftdata
            ' ReDim Preserve builds a new array, so stored still refers to the old rows and can be
            ' restored after a duplicate is found.
            If Ponddriftdata Is Nothing Then
                NB = -1
                MAXSB = 7
                ReDim Ponddriftdata(MAXSB, NB + 1 + nwell)
            Else
                ' NB is the last existing column, and new rows start at NB + 1. For example, 5
                ' stored rows (NB = 4) and 3 grid rows (nwell = 2) give columns 0 to 7, with the
                ' grid rows at 5, 6 and 7. The field count is kept from the stored array.
                NB = Ponddriftdata.GetUpperBound(1)
                MAXSB = Ponddriftdata.GetUpperBound(0)
                ReDim Preserve Ponddriftdata(MAXSB, NB + 1 + nwell)
            End If

            For i = 0 To dgv_well.Rows.Count - 2
                Ponddriftdata(0, (NB + 1 + i)) = dgv_well.Rows(i).Cells(0).Value
                If Not check_numeric(1, i) Then
                    Return False
                End If
                Ponddriftdata(1, (NB + 1 + i)) = dgv_well.Rows(i).Cells(1).Value
                If Not check_numeric(2, i) Then
                    Return False
                End If
                Ponddriftdata(2, (NB + 1 + i)) = dgv_well.Rows(i).Cells(2).Value
                Ponddriftdata(3, (NB + 1 + i)) = dgv_well.Rows(i).Cells(3).Value
                If Not check_numeric(4, i) Then
                    Return False
                End If
                If Not check_Integer(4, i) Then
                    Return False
                End If
                Ponddriftdata(4, (NB + 1 + i)) = dgv_well.Rows(i).Cells(4).Value
                If Not check_numeric(5, i) Then
                    Return False
                End If
                Ponddriftdata(5, (NB + 1 + i)) = dgv_well.Rows(i).Cells(5).Value
                If Not check_numeric(6, i) Then
                    Return False
                End If
                Ponddriftdata(6, (NB + 1 + i)) = dgv_well.Rows(i).Cells(6).Value
                Ponddriftdata(7, (NB + 1 + i)) = dgv_well.Rows(i).Cells(7).Value
            Next

            ' The check covers stored and appended rows together, so the row numbers reported
            ' count from the start of the combined array. The later row is grid row j - NB - 1.
            For i = 0 To Ponddriftdata.GetUpperBound(1)
                For j = i + 1 To Ponddriftdata.GetUpperBound(1)
                    If Ponddriftdata(1, i) = Ponddriftdata(1, j) And Ponddriftdata(2, i) = Ponddriftdata(2, j) _
                    And Ponddriftdata(7, i) = Ponddriftdata(7, j) Then
                        MsgBox("There are duplicates in data in row " & i + 1 & " and row " & j + 1, MsgBoxStyle.Critical)
                        ' Restores the array from before this call, so a rejected append leaves
                        ' Ponddriftdata as it was.
                        Ponddriftdata = stored
                        dgv_well.FirstDisplayedScrollingRowIndex = j - NB - 1
                        dgv_well.FirstDisplayedScrollingColumnIndex = 1
                        dgv_well.Rows(j - NB - 1).Cells(1).Selected = True
                        Return False
                    End If

                Next
            Next
        End If
        ' Success is signalled here, by setting DialogResult and closing the form. Clearing warray
        ' drops the imported table.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        warray = Nothing
        Me.Close()
    End Function

    ''' <summary>
    ''' Fills Ponddriftdata with seven fields (grid columns 0 to 6) instead of eight. Column 3 is
    ''' the one checked as an integer here. Duplicates are rows matching in columns 0 and 1. On
    ''' success it sets p2dfile to the bare base name of xparfile plus "_PD.txt" and returns True,
    ''' without closing the form.
    ''' </summary>
    Public Function OK1() As Boolean
        Dim nwell As Integer
        nwell = dgv_well.Rows.Count - 2
        ReDim Ponddriftdata(6, nwell)
        For i = 0 To nwell
            Ponddriftdata(0, i) = dgv_well.Rows(i).Cells(0).Value
            If Not check_numeric(1, i) Then
                Return False
            End If
            Ponddriftdata(1, i) = dgv_well.Rows(i).Cells(1).Value
            If Not check_numeric(2, i) Then
                Return False
            End If
            Ponddriftdata(2, i) = dgv_well.Rows(i).Cells(2).Value
            If Not check_numeric(3, i) Then
                Return False
            End If
            If Not check_Integer(3, i) Then
                Return False
            End If

            Ponddriftdata(3, i) = dgv_well.Rows(i).Cells(3).Value

            If Not check_numeric(4, i) Then
                Return False
            End If

            Ponddriftdata(4, i) = dgv_well.Rows(i).Cells(4).Value
            If Not check_numeric(5, i) Then
                Return False
            End If

            Ponddriftdata(5, i) = dgv_well.Rows(i).Cells(5).Value

            If Not check_numeric(6, i) Then
                Return False
            End If
            Ponddriftdata(6, i) = dgv_well.Rows(i).Cells(6).Value

        Next
        'check for duplicates
        For i = 0 To Ponddriftdata.GetUpperBound(1)
            For j = i + 1 To Ponddriftdata.GetUpperBound(1)
                If Ponddriftdata(0, i) = Ponddriftdata(0, j) And Ponddriftdata(1, i) = Ponddriftdata(1, j) Then
                    MsgBox("There are duplicates in data in row " & i + 1 & " and row " & j + 1, MsgBoxStyle.Critical)
                    dgv_well.FirstDisplayedScrollingRowIndex = j
                    dgv_well.FirstDisplayedScrollingColumnIndex = 1
                    dgv_well.Rows(j).Cells(1).Selected = True
                    Return False
                End If

            Next
        Next
        System.IO.Directory.SetCurrentDirectory(defaultpath)
        p2dfile = System.IO.Path.GetFileNameWithoutExtension(xparfile) & "_PD.txt"
        Return True

    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies warray column col into grid column gridcol, row by row. With a header, warray rows 1
    ''' to lrow go to grid rows 0 to lrow - 1. Without one, rows 0 to lrow go to grid rows 0 to
    ''' lrow, which needs the extra grid row that popul_dgv_n_header adds. A failing cell shows its
    ''' message and the loop goes on to the next row.
    ''' </summary>
    Public Sub populate_dgw_well(ByVal col As Object, ByVal lrow As Object, ByVal warray As Object, ByVal gridcol As Object)
        Try
            If Not header_exists Then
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
    'populates dgv_well depending on tipe of the column
    Public Sub populate_dgw_well_old(ByVal col As Object, ByVal lrow As Object, ByVal warray As Object, ByVal gridcol As Object)
        ' Stops at the first value a column rejects, leaving the rows already copied in place.
        ' Columns 0 to 2 need numbers. Column 3 needs a number from 0 to 10, stored as an integer.
        ' Column 4 stops on a numeric value. Other columns take any value.
        Try
            If Not header_exists Then
                For i = 0 To lrow
                    If gridcol = 0 Or gridcol = 1 Or gridcol = 2 Then
                        If Not IsNumeric(warray(col, i)) Then
                            Exit Sub
                        End If
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 3 Then
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then
                            Exit Sub
                        End If
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = CInt(warray(col, i))
                    ElseIf gridcol = 4 Then
                        If IsNumeric(warray(col, i)) Then
                            Exit Sub
                        End If
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    Else
                        dgv_well.Rows(i).Cells.Item(gridcol).Value = warray(col, i)
                    End If

                Next
            Else
                For i = 1 To lrow
                    If gridcol = 0 Or gridcol = 1 Or gridcol = 2 Then

                        If Not IsNumeric(warray(col, i)) Then
                            Exit Sub
                        End If
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 3 Then
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then
                            Exit Sub
                        End If
                        dgv_well.Rows(i - 1).Cells.Item(gridcol).Value = CInt(warray(col, i))
                    ElseIf gridcol = 4 Then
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
    ''' Rebuilds DGV_excel from a table whose row 0 holds column names. Grid column 0 is the 1-based
    ''' data row number, and columns 1 to lcol take warray columns 1 to lcol for rows 1 to lrow.
    ''' Column 0 of warray is not shown.
    ''' </summary>
    Public Sub popul_dgv_w_header(ByVal warray As Object, ByVal lcol As Object, ByVal lrow As Object)
        Dim total_width As Integer
        DGV_excel.Rows.Clear()
        ' One more column than lcol, because column 0 holds the row number.
        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)
        With DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            'Adjust the border style of the column headers.
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = _
            New Font(DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)

            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False

            'Do not allow the user to change the selected cell, row, or column.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            'Automatically resize the columns to make them as wide as the content requires.
            .AutoSizeColumnsMode = _
                DataGridViewAutoSizeColumnsMode.AllCells
        End With
        DGV_excel.Columns(0).Name = ""
        For i = 1 To lcol
            DGV_excel.Columns(i).Name = warray(i, 0)
            DGV_excel.Columns(i).DefaultCellStyle.Alignment = _
        DataGridViewContentAlignment.MiddleLeft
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
            Me.DGV_excel.AutoResizeColumns()
            ' The grid is sized to the summed column widths plus 20, capped at 347. For example,
            ' three columns of 100 give 320, while four give 420 and are capped at 347.
            total_width = 0
            For i = 0 To lcol
                total_width += DGV_excel.Columns(i).Width
            Next
            total_width += 20
            If total_width < 347 Then
                DGV_excel.Width = total_width
            Else
                DGV_excel.Width = 347
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Headerless version of the DGV_excel rebuild, working from the lcol, lrow and warray fields.
    ''' Names come from colnames, and warray row 0 is shown as data row 1.
    ''' </summary>
    Public Sub popul_dgv_n_header()
        Dim total_width As Integer

        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)
        With DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            'Adjust the border style of the column headers.
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single

            'Adjust the cell border style.
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = _
            New Font(DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)

            .GridColor = Color.Black
            .RowHeadersVisible = False
            DGV_excel.Columns(0).Name = ""
            For i = 1 To lcol
                DGV_excel.Columns(i).Name = colnames(i)
                DGV_excel.Columns(i).DefaultCellStyle.Alignment = _
            DataGridViewContentAlignment.MiddleLeft
                DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            'Do not allow the user to change the selected cell, row, or column.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            'Automatically resize the columns to make them as wide as the content requires.
            .AutoSizeColumnsMode = _
                DataGridViewAutoSizeColumnsMode.AllCells
        End With
        ' CInt(True) is -1 and CInt(False) is 0. header_exists is set to False before this method
        ' is called, so the loop starts at warray row 0.
        For j = CInt(header_exists) To lrow
            mrow(0) = j + 1
            For i = 1 To lcol
                mrow(i) = warray(i, j)
            Next
            DGV_excel.Rows.Add(mrow)
        Next
        DGV_excel.AutoResizeColumns()

        total_width = 0
        For i = 0 To lcol
            total_width += DGV_excel.Columns(i).Width
        Next
        total_width += 20
        If total_width < 347 Then
            DGV_excel.Width = total_width
        Else
            DGV_excel.Width = 347
        End If

        ' Without a header there is one more data row (lrow + 1 in total), so dgv_well gets an
        ' extra row for populate_dgw_well to fill. Switching back to a header removes it.
        dgv_well.Rows.Add()

    End Sub
    ''' <summary>
    ''' Toggles the form between its narrow width of 677 and a wider width that shows the raw data
    ''' panel. The wider width is 900 with small fonts and 929 otherwise. The label text follows the
    ''' state.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        If SmallFonts() Then
            If Me.Width = 677 Then
                Me.Width = 900
                Me.Label7.Text = "<<"
                Me.Label1.Text = "Hide Data"
            Else
                Me.Width = 677
                Me.Label7.Text = ">>"
                Me.Label1.Text = "Show Data"
            End If
        Else
            If Me.Width = 677 Then
                Me.Width = 929
                Me.Label7.Text = "<<"
                Me.Label1.Text = "Hide Data"
            Else
                Me.Width = 677
                Me.Label7.Text = ">>"
                Me.Label1.Text = "Show Data"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the layout for the font size, then either asks for and reads a file (newdrift) or loads
    ''' every Ponddriftdata column into a grid row. Cancelling the file dialog leaves the form open
    ''' with an empty grid.
    ''' </summary>
    Private Sub dlg_2DWellDrift_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'import excel file
        Dim select_drift_files As String = "Select Data File."
        Dim excel_file_filter As String
        Dim dataFileName As String = ""
        excel_file_filter = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        ' Only this second filter string takes effect, because it replaces the one assigned above.
        excel_file_filter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        If SmallFonts() Then
            Me.Width = 677
        Else
            TableLayoutPanel1.ColumnStyles(0).Width = 45

            TableLayoutPanel1.ColumnStyles(1).Width = 20
            TableLayoutPanel1.ColumnStyles(2).Width = 95
            TableLayoutPanel1.ColumnStyles(3).Width = 95

            TableLayoutPanel1.ColumnStyles(4).Width = 80
            TableLayoutPanel1.ColumnStyles(5).Width = 80
            TableLayoutPanel1.ColumnStyles(6).Width = 80
            TableLayoutPanel1.ColumnStyles(7).Width = 80
            TableLayoutPanel1.ColumnStyles(8).Width = 80
            dgv_well.Columns(0).Width = 20
            dgv_well.Columns(1).Width = 95
            dgv_well.Columns(2).Width = 95
            dgv_well.Columns(3).Width = 80
            dgv_well.Columns(4).Width = 80
            dgv_well.Columns(5).Width = 80
            dgv_well.Columns(6).Width = 80
            dgv_well.Columns(7).Width = 80


            SplitContainer3.SplitterDistance = 675

            Me.Width = 677
            Me.Height = 328

            Label1.Left = 520
            Label7.Left = 593
            OK_Button.Left = 135
            Cancel_Button.Left = 230
        End If
        If newdrift Then

            Dim excel_file As New OpenFileDialog
            excel_file.Title = select_drift_files
            excel_file.Filter = excel_file_filter
            excel_file.FileName = dataFileName
            If excel_file.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            inputfile = excel_file.FileName
        End If
        datafl_box.Text = inputfile
        ' Each Rows.Add fires dgv_well_RowsAdded, which fills defaults that the eight assignments
        ' below then overwrite. Ponddriftdata must already exist and have field indexes 0 to 7.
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
                dgv_well.Rows(i).Cells(7).Value = Ponddriftdata(7, i)
                If Not SmallFonts() Then dgv_well.Rows(i).Height = 25
            Next
        Else
            er = 0
            read_file(inputfile, er)
            If Not er = 0 Then
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Picks a reader by extension, compared in lower case: Excel, Access, point shapefile, or
    ''' anything else as text. Each reader fills warray, lcol and lrow with a header row. A reader
    ''' that returns False sets er to 1 and stops before any grid rows are added.
    ''' </summary>
    Sub read_file(ByVal fnam As String, ByRef er As Integer)
        Dim file_extension As String
        file_extension = System.IO.Path.GetExtension(fnam)

        If LCase(System.IO.Path.GetExtension(fnam)) = ".xls" Or
                LCase(System.IO.Path.GetExtension(fnam)) = ".xlsx" Or
                LCase(System.IO.Path.GetExtension(fnam)) = ".xlsm" Or
                LCase(System.IO.Path.GetExtension(fnam)) = ".xlsb" Then
            ' Every branch sets header_exists to True, because each reader leaves column names in
            ' warray row 0. GroupBox7 is enabled for every branch except the shapefile one.
            header_exists = True
            GroupBox7.Enabled = True
            If Not read_excel2007file(fnam, warray, lcol, lrow) Then
                er = 1
                Exit Sub
            End If
            DGV_excel.ColumnCount = lcol + 1
            popul_dgv_w_header(warray, lcol, lrow)
        ElseIf LCase(System.IO.Path.GetExtension(fnam)) = ".mdb" Or LCase(System.IO.Path.GetExtension(fnam)) = ".accdb" Then
            header_exists = True
            GroupBox7.Enabled = True
            If Not read_access(fnam, warray, lcol, lrow) Then
                er = 1
                Exit Sub
            End If
            popul_dgv_w_header(warray, lcol, lrow)
        ElseIf LCase(System.IO.Path.GetExtension(fnam)) = ".shp" Then
            header_exists = True
            If Not read_point_shp(fnam, warray, lcol, lrow) Then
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
        ' Adds one grid row per data row. Column 0 is set to True and columns 1 to 3 take warray
        ' columns 1 to 3 from rows 1 to lrow. RowsAdded has already set columns 1 to 6 to 0, so
        ' columns 4 to 6 stay 0 until a picker fills them.
        For i = 0 To lrow - 1
            dgv_well.Rows.Add()
            dgv_well.Rows(i).Cells(0).Value = True
            dgv_well.Rows(i).Cells(1).Value = warray(1, i + 1)
            dgv_well.Rows(i).Cells(2).Value = warray(2, i + 1)
            dgv_well.Rows(i).Cells(3).Value = warray(3, i + 1)
            If Not SmallFonts() Then
                dgv_well.Rows(i).Height = 25
            End If

        Next
        ' set_combos preselects warray columns 1 to 7, and each selection's handler refills its
        ' grid column.
        set_combos()
    End Sub
    ''' <summary>
    ''' Reads a point shapefile into array as (column, row). Row 0 holds True, "X", "Y", "ID" and
    ''' then the attribute field names from column 4 on. Row k holds True in column 0 and the
    ''' attribute values of shape k - 1 from column 4 on. Any exception shows its message and
    ''' returns False.
    ''' </summary>
    Function read_point_shpm(ByRef shapefilename As Object, ByRef array As Object, ByRef col As Object, ByRef row As Object) As Boolean
        Dim FieldCount As Integer
        Dim i, iiw, iic As Integer
        Dim pnt As MapWinGIS.Point
        Dim subsh As MapWinGIS.Shape
        Dim fld As MapWinGIS.Field
        Dim pt As MapWinGIS.Point
        Dim ptarray As Double()
        Dim fileexists As Boolean
        Dim fileopen As Boolean
        Dim [shape] As MapWinGIS.Shapefile
        Dim shapeCommon As MapWinGIS.Shape
        Dim shapetype As MapWinGIS.ShpfileType
        Dim npart, npoints As Integer
        shapetype = Nothing
        subsh = New MapWinGIS.Shape()
        pnt = New MapWinGIS.Point()
        [shape] = New MapWinGIS.Shapefile()
        pt = New MapWinGIS.Point()
        Try
            Dim sf As New MapWinGIS.Shapefile
            sf.Open(shapefilename, Nothing)
            shapetype = sf.ShapefileType
            If shapetype = ShpfileType.SHP_POINT Then
                ' row is ByRef and is increased by the part count each shape reports, starting
                ' from whatever value the caller passed.
                npoints = sf.NumShapes
                For iiw = 0 To npoints - 1
                    ptarray = sf.QuickPoints(iiw, npart)
                    row += npart
                Next
                iiw -= 1
                npart = sf.NumFields
                ' Column count is the three fixed columns plus one per attribute field. For
                ' example, 2 fields give col = 5, with the fields at columns 4 and 5.
                col = npart + 3
                ReDim array(col + 1, npoints)
                array(0, 0) = 0
                array(0, 0) = True
                array(1, 0) = "X"
                array(2, 0) = "Y"
                array(3, 0) = "ID"
                For iic = 0 To npart - 1
                    array(iic + 4, 0) = sf.Field(iic).Name
                Next
                For i = 0 To npoints - 1
                    pnt = sf.Shape(i).Center
                    For iic = 0 To npart - 1
                        array(iic + 4, i + 1) = (sf.CellValue(iic, i))
                    Next
                    array(0, i + 1) = True
                Next


                Return True
            Else
                ' Shapefiles of any other type are closed and refused with a message.
                sf.Close()
                MsgBox("To import Pond drift please select point shape file, your shape file is " & ShpfileType.SHP_POINT.ToString, MsgBoxStyle.OkOnly)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Rebuilds the seven column pickers. Item 0 is colnames(0) and means "no column", because the
    ''' handlers ignore index 0. Item i maps to warray column i. With a header, each item also shows
    ''' the name from warray row 0.
    ''' </summary>
    Public Sub set_combos()

        cb_x.Items.Clear()
        cb_y.Items.Clear()
        cb_pond.Items.Clear()
        cb_drift.Items.Clear()
        cb_radius.Items.Clear()
        cb_strenght.Items.Clear()
        cb_event.Items.Clear()
        cb_x.Items.Add(colnames(0))
        cb_y.Items.Add(colnames(0))
        cb_pond.Items.Add(colnames(0))
        cb_drift.Items.Add(colnames(0))
        cb_radius.Items.Add(colnames(0))
        cb_strenght.Items.Add(colnames(0))
        cb_event.Items.Add(colnames(0))

        For i = 1 To lcol
            If Not header_exists Then
                cb_x.Items.Add(colnames(i))
                cb_y.Items.Add(colnames(i))
                cb_pond.Items.Add(colnames(i))
                cb_drift.Items.Add(colnames(i))
                cb_radius.Items.Add(colnames(i))
                cb_strenght.Items.Add(colnames(i))
                cb_event.Items.Add(colnames(i))
            Else
                cb_x.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_y.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_pond.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_drift.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_radius.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_strenght.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_event.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
            End If

        Next
        ' Presets the pickers to columns 1 to 7 in order. Each assignment fires its handler and
        ' fills a grid column. If the table has fewer columns, the first out-of-range index throws
        ' and the rest are skipped silently. For example, lcol = 5 leaves the radius and event
        ' pickers unset.
        Try

            cb_x.SelectedIndex = 1
            cb_y.SelectedIndex = 2
            cb_pond.SelectedIndex = 3
            cb_drift.SelectedIndex = 4
            cb_strenght.SelectedIndex = 5
            cb_radius.SelectedIndex = 6
            cb_event.SelectedIndex = 7
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Rows.Count - 2 is the last real row, just above the trailing new row. Each added row starts
    ''' with column 0 True and columns 1 to 6 at 0, while column 7 stays empty. When only the new
    ''' row exists, the index is -1 and the error is swallowed.
    ''' </summary>
    Private Sub dgv_well_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgv_well.RowsAdded
        Try
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(0).Value = True
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(1).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(2).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(3).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(4).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(5).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(6).Value = 0
        Catch ex As Exception

        End Try


    End Sub

    Private Sub dgv_well_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgv_well.RowsRemoved
        Dim active_row As Integer = 1
        For Each dgr As DataGridViewRow In Me.dgv_well.Rows
            If Not dgr.IsNewRow Then
                active_row += 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' The picker index equals the warray column number, and the target is grid column 1.
    ''' </summary>
    Private Sub cb_x_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_x.SelectedIndexChanged
        Try
            If cb_x.SelectedIndex > 0 Then populate_dgw_well(cb_x.SelectedIndex, lrow, warray, 1)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub cb_y_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_y.SelectedIndexChanged
        Try
            If cb_y.SelectedIndex > 0 Then populate_dgw_well(cb_y.SelectedIndex, lrow, warray, 2)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fills grid column 4 from the picked warray column. Index 0 fills every row with 1 instead.
    ''' </summary>
    Private Sub cb_drift_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_drift.SelectedIndexChanged
        Try
            If cb_drift.SelectedIndex > 0 Then
                populate_dgw_well(cb_drift.SelectedIndex, lrow, warray, 4)
            Else
                ' lay(0, 0..lrow) holds 1 and is read as column 0, the selected index. With a
                ' header, grid rows 0 to lrow - 1 read it.
                Dim lay(1, lrow) As Integer
                For i = 0 To lrow
                    lay(0, i) = 1
                Next
                populate_dgw_well(cb_drift.SelectedIndex, lrow, lay, 4)
                lay = Nothing
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fills grid column 6 the same way. Index 0 writes 1 into every row through a one-column
    ''' table.
    ''' </summary>
    Private Sub cb_radius_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_radius.SelectedIndexChanged
        Try
            If cb_radius.SelectedIndex > 0 Then
                populate_dgw_well(cb_radius.SelectedIndex, lrow, warray, 6)
            Else
                Dim lay(1, lrow) As Integer
                For i = 0 To lrow
                    lay(0, i) = 1
                Next
                populate_dgw_well(cb_radius.SelectedIndex, lrow, lay, 6)
                lay = Nothing
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills grid column 5 from the picked column. Index 0 leaves the column as it is.
    ''' </summary>
    Private Sub cb_name_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_strenght.SelectedIndexChanged
        Try
            If cb_strenght.SelectedIndex > 0 Then
                populate_dgw_well(cb_strenght.SelectedIndex, lrow, warray, 5)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This fires both when the button is checked and when it is cleared. Switching to a header
    ''' removes the extra grid row added for the headerless layout, but only while the grid has more
    ''' than lrow data rows plus the new row. set_combos then reselects columns, which refills the
    ''' grid.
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
    ''' Browses for a new file and clears every data row, keeping only the trailing new row. It then
    ''' reads the file and checks the header button, since read_file always assumes a header. A
    ''' failed read leaves the grid empty and the old path in the text box.
    ''' </summary>
    Private Sub datafl_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datafl_But.Click
        Dim select_drift_files As String = "Select Data File."
        Dim excel_file_filter As String
        Dim dataFileName As String = ""
        excel_file_filter = "ASCII (*.txt, *.dat)|*.txt; *.dat|Microsoft Excel (*.xls)|*.xls|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        ' Only this second filter string is used.
        excel_file_filter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        Dim excel_file As New OpenFileDialog
        excel_file.Title = select_drift_files
        excel_file.Filter = excel_file_filter
        excel_file.FileName = dataFileName
        If excel_file.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            dataFileName = excel_file.FileName
            Do While dgv_well.Rows.Count > 1
                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            Loop
            er = 0
            read_file(dataFileName, er)
            If Not er = 0 Then
                Exit Sub
            End If
            datafl_box.Text = dataFileName
            rb_header.Checked = True

        End If
    End Sub

    Private Sub dgv_well_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_well.CellContentClick

    End Sub

    ''' <summary>
    ''' Draws each row's 1-based number right-aligned near the left edge of the row, so row index 0
    ''' shows as 1.
    ''' </summary>
    Private Sub dgv_well_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgv_well.RowPostPaint
        ' numbers the rows of the data grid 
        Dim stringFormat As New StringFormat()
        stringFormat.Alignment = StringAlignment.Far

        Using brush As New SolidBrush(dgv_well.RowHeadersDefaultCellStyle.ForeColor)
            ' The row index is turned to text, back to a number, and increased by one before
            ' drawing.
            e.Graphics.DrawString(CDbl(e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture)) + 1, dgv_well.DefaultCellStyle.Font, brush, e.RowBounds.Location.X + 42, e.RowBounds.Location.Y + 4, stringFormat)

        End Using
        stringFormat.Dispose()
    End Sub
    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown

        ' When the mouse is down, Set _MouseDown to True
        ' and record the current mouse position.
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y

    End Sub

    ''' <summary>
    ''' Moves the form by the distance the pointer has moved since the button went down. For
    ''' example, pressing at X = 10 and moving to X = 15 shifts the form 5 pixels right. The panel
    ''' moves with the form, so the next move is measured from about X = 10 again.
    ''' </summary>
    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove

        ' If _MouseDown is True, move the form.
        If _MouseDown Then

            Me.Left += e.X - _MouseX
            Me.Top += e.Y - _MouseY

        End If

    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp

        ' When the mouse is up, set _MouseDown to False.
        _MouseDown = False

    End Sub

    ''' <summary>
    ''' Closes without setting a dialog result.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Highlights the expand label while the pointer is over it. MouseLeave restores the darker
    ''' color.
    ''' </summary>
    Private Sub Label7_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseHover
        Me.Label7.BackColor = Color.FromArgb(216, 225, 242)
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseLeave
        Me.Label7.BackColor = Color.FromArgb(102, 116, 163)
    End Sub

    Private Sub SplitContainer2_Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer2.Panel2.Paint

    End Sub

    ''' <summary>
    ''' Fills grid column 7 from the picked column. Index 0 leaves it unchanged.
    ''' </summary>
    Private Sub cb_event_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_event.SelectedIndexChanged
        Try
            If cb_event.SelectedIndex > 0 Then
                populate_dgw_well(cb_event.SelectedIndex, lrow, warray, 7)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills grid column 3 from the picked column. Index 0 leaves it unchanged.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_pond.SelectedIndexChanged
        Try
            If cb_pond.SelectedIndex > 0 Then populate_dgw_well(cb_pond.SelectedIndex, lrow, warray, 3)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
