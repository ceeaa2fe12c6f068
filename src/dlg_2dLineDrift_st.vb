' Loads line-sink drift points from a spreadsheet, Access database, shape file or text file, or
' from the existing mPublics.Linedriftdata table, into the editable grid dgv_2dline, and on OK
' writes the checked rows back into Linedriftdata. Load picks the mode from newdrift and append,
' so the caller must set them before showing the form. read_file fills the shared larray, lcol and
' lrow, shows the raw table in DGV_excel and copies its columns into the grid; set_combos then
' preselects column mappings whose change handlers recopy one larray column each through
' populate_dgw_well. OK() rejects non-numeric cells and non-integer drift terms, requires at least
' two points per line within each event and can copy every row to every event. The header toggle,
' the readers and the combos all share larray, lcol, lrow and header_exists, and many methods
' share the class-level counters i and j.
Imports System.Data.OleDb
Imports System.Windows.Forms.DataGridView
Imports System.IO
Imports System.Data.Common
Imports MapWinGIS
Public Class dlg_2dLineDrift_st

    Public Event DataError As DataGridViewDataErrorEventHandler
    ''' <summary>
    ''' Public flag that no code in this class reads or sets.
    ''' </summary>
    Public error_populate As Boolean = False
    Private Filter As String
    ''' <summary>
    ''' Highest used column index of larray; columns 1..lcol hold data.
    ''' </summary>
    Private lcol As Integer
    ''' <summary>
    ''' Number of data rows in larray; row 0 holds header text when header_exists is True, so data
    ''' rows run 1..lrow.
    ''' </summary>
    Private lrow As Integer
    ''' <summary>
    ''' Class-level loop counter shared by most methods; a method called from inside an i loop must
    ''' not loop on i itself, or the outer loop is thrown off.
    ''' </summary>
    Private i As Integer
    Private j As Integer
    ''' <summary>
    ''' True when row 0 of larray is a header row; this decides where populate_dgw_well starts
    ''' reading and whether the combos show header text.
    ''' </summary>
    Private header_exists As Boolean = True
    ''' <summary>
    ''' Source table as [column, row]; every reader fills it and the combos, the header toggle and
    ''' populate_dgw_well read it.
    ''' </summary>
    Private larray(,) As Object
    ''' <summary>
    ''' Row buffer handed to DGV_excel.Rows.Add, with slot 0 holding the row number shown in the
    ''' first column.
    ''' </summary>
    Private mrow() As Object
    Private _MouseDown As Boolean 'Boolean to detemine if we are draggin our control  
    Private _MouseX As Integer 'Integer to hold the X value of our control  
    Private _MouseY As Integer 'Integer to hold the Y value of our control
    ''' <summary>
    ''' Set by the caller: True imports a new file and replaces Linedriftdata on OK; Cancel then
    ''' clears the table.
    ''' </summary>
    Public newdrift As Boolean
    ''' <summary>
    ''' Set by the caller: True imports a file whose rows OK() adds to the end of the existing
    ''' Linedriftdata.
    ''' </summary>
    Public append As Boolean
    Public inputfile As String
    Private segments As Integer
    Private er As Integer

    Private Sub dgv_2dline_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_2dline.CellEndEdit
        ' Cells are indexed by DisplayIndex, which matches the column index only while the columns
        ' keep their designer order.
        Dim Event_name As Object = dgv_2dline.Rows(e.RowIndex).Cells(col_Event.DisplayIndex).Value

        ' if edited cell is the drift term cell copy its value to all rows of the same line and event
        If e.ColumnIndex = col_drift.DisplayIndex Then

            ' Stored as Integer, so a fractional entry is rounded before it is copied to the other
            ' rows; non-numeric text is left for ok()'s checks.
            If Not IsNumeric(dgv_2dline.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Exit Sub
            Dim drift_val As Integer = dgv_2dline.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Dim LineID As Object = dgv_2dline.Rows(e.RowIndex).Cells(col_lineID.DisplayIndex).Value

            ' The drift term is one value per line and event, so every row whose line ID and event
            ' match the edited row receives it.
            For i = 0 To dgv_2dline.Rows.Count - 1
                If dgv_2dline.Rows(i).Cells(col_lineID.DisplayIndex).Value = LineID And dgv_2dline.Rows(i).Cells(col_Event.DisplayIndex).Value = Event_name Then
                    dgv_2dline.Rows(i).Cells(e.ColumnIndex).Value = drift_val
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Shows the grid's error context; only a ConstraintException also marks the row and cell and
    ''' stops the exception.
    ''' </summary>
    Private Sub DataGridView1_DataError _
        (ByVal sender As System.Object, _
         ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) _
         Handles dgv_2dline.DataError
        ' ------------------------------------------------------------
        Dim dataGridViewToProcess As DataGridView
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
        If (TypeOf (e.Exception) Is ConstraintException) Then
            dataGridViewToProcess = DirectCast(sender, DataGridView)
            dataGridViewToProcess.Rows(e.RowIndex).ErrorText = "an error"
            dataGridViewToProcess.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            ' Stop the application from displaying its default error dialog.
            e.ThrowException = False
        End If
    End Sub

    ''' <summary>
    ''' The dialog closes with OK only when OK() accepts every row; otherwise it stays open with the
    ''' bad cell selected.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If OK() = True Then
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds Linedriftdata as a 7 x N array, field index first and record index second (0
    ''' selected, 1 and 2 coordinates, 3 line ID, 4 integer drift term, 5 value, 6 event). It
    ''' returns False at the first failed check, after check_numeric or check_Integer has shown the
    ''' message and selected the cell.
    ''' </summary>
    Public Function OK() As Boolean

        If newdrift = True Then
            ' For a new import with a parameter file, the output name is the parameter file's base
            ' name plus "_LD.txt", placed in the default path.
            If mPublics.parfile <> "" Then
                Directory.SetCurrentDirectory(mPublics.defaultpath)
                ls2dfile = mPublics.defaultpath & Path.GetFileNameWithoutExtension(mPublics.parfile) & "_LD.txt"
            End If
        End If

        If Not append Then
            ' Upper record index: the last grid row is the new-row placeholder. With five data
            ' rows, Rows.Count is 6, tot_num_line is 4 and the array holds records 0..4.
            Dim tot_num_line As Integer = dgv_2dline.Rows.Count - 2
            ReDim mPublics.Linedriftdata(6, tot_num_line)

            For i = 0 To tot_num_line
                mPublics.Linedriftdata(0, i) = dgv_2dline.Rows(i).Cells(0).Value
                If Not Me.check_numeric(1, i) Then Return False
                mPublics.Linedriftdata(1, i) = dgv_2dline.Rows(i).Cells(1).Value
                If Not Me.check_numeric(2, i) Then Return False
                mPublics.Linedriftdata(2, i) = dgv_2dline.Rows(i).Cells(2).Value
                mPublics.Linedriftdata(3, i) = dgv_2dline.Rows(i).Cells(3).Value
                If Not Me.check_numeric(4, i) Then Return False
                If Not Me.check_Integer(4, i) Then Return False
                mPublics.Linedriftdata(4, i) = dgv_2dline.Rows(i).Cells(4).Value

                If Not Me.check_numeric(5, i) Then Return False
                mPublics.Linedriftdata(5, i) = dgv_2dline.Rows(i).Cells(5).Value
                mPublics.Linedriftdata(6, i) = dgv_2dline.Rows(i).Cells(6).Value

            Next

            ' Check that each line of each event has at least 2 points
            Dim tot_sur_lines As Integer = -1
            Dim tot_sur_events As Integer = -1
            Dim dim_num As Integer = 6
            Dim sur_lines() As Object
            Dim temp_line() As Object
            Dim pos_col() As Integer
            Dim n As Integer
            ' Field 6 (event) is passed in; the loop below uses tot_sur_events as a count and
            ' sur_lines as the list of events to check.
            Find_unique(tot_sur_events, sur_lines, pos_col, Linedriftdata, dim_num, False)

            For j = 0 To tot_sur_events - 1
                Dim k As Integer
                Dim temp_event As Object = sur_lines(j)
                ' For the current event this fills the shared selected_lines, which the count loop
                ' below scans by its field 3 (line ID).
                find_event_line(temp_event, Linedriftdata, selected_lines, n)
                dim_num = 3
                Find_unique(tot_sur_lines, temp_line, pos_col, selected_lines, dim_num, False)
                Dim dum As Integer = 0
                ' For each line ID, matching rows are counted until two are found; a line with
                ' fewer than two points cannot form a segment.
                For k = 0 To tot_sur_lines - 1
                    For i = 0 To selected_lines.GetUpperBound(1)
                        If selected_lines(dim_num, i) = temp_line(k) Then
                            dum = dum + 1
                        End If
                        If dum = 2 Then Exit For
                    Next i
                    If dum < 2 Then
                        MsgBox("LineSink require minimum 2 points per for each Line" & vbCrLf & " Please check event <" & sur_lines(j) & "> Drift Term (" & temp_line(k) & ")", MsgBoxStyle.Critical, "EERROR")
                        ' On failure the whole table is dropped, so it never holds rows from a
                        ' failed check.
                        Linedriftdata = Nothing
                        Return False
                    End If
                    dum = 0
                Next k

            Next j

            ' "All events" copies the whole grid block once per event returned by Find_events for
            ' the selected event option.
            If cb_AllEvents.Checked = True Then
                Call Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
                ' With 5 grid rows and 3 events the upper bound becomes 5*3-1 = 14: records 0..4
                ' get event 0, 5..9 copies with event 1, 10..14 copies with event 2.
                ReDim Preserve Linedriftdata(6, ((tot_num_line + 1) * tot_num_event) - 1)
                Dim y As Integer
                Dim k As Integer
                ' The original block is relabelled with the first event, whatever event its rows
                ' held in the grid.
                For i = 0 To tot_num_line
                    Linedriftdata(6, i) = m_events(0)
                Next i

                y = tot_num_line
                For k = 1 To tot_num_event - 1
                    For i = 0 To tot_num_line
                        y = y + 1
                        Linedriftdata(0, y) = Linedriftdata(0, i)
                        Linedriftdata(1, y) = Linedriftdata(1, i)
                        Linedriftdata(2, y) = Linedriftdata(2, i)
                        Linedriftdata(3, y) = Linedriftdata(3, i)
                        Linedriftdata(4, y) = Linedriftdata(4, i)
                        Linedriftdata(5, y) = Linedriftdata(5, i)
                        Linedriftdata(6, y) = m_events(k)

                    Next i
                Next k
            End If

        ElseIf append = True Then

            ' Number fo rows
            Dim last_line_num As Integer = dgv_2dline.Rows.Count - 2
            Dim last As Integer
            Dim dim2 As Integer
            ' Every row is checked before the array is resized, so a bad cell returns before
            ' Linedriftdata changes.
            For i = 0 To dgv_2dline.Rows.Count - 2
                If Not (Me.check_numeric(1, i) AndAlso Me.check_numeric(2, i) AndAlso Me.check_numeric(4, i) AndAlso Me.check_Integer(4, i) AndAlso Me.check_numeric(5, i)) Then Return False
            Next
            ' last is the upper index of the existing records, or -1 when there are none, so new
            ' records start at last+1. Example: 10 existing and 4 new rows give an upper bound of
            ' 9+1+3 = 13.
            If Linedriftdata Is Nothing Then
                last = -1
                dim2 = 6
                ReDim Linedriftdata(0 To dim2, 0 To last + 1 + last_line_num)
            Else
                last = Linedriftdata.GetUpperBound(1)
                dim2 = Linedriftdata.GetUpperBound(0)
                ReDim Preserve Linedriftdata(0 To dim2, 0 To last + 1 + last_line_num)
            End If

            For i = 0 To dgv_2dline.Rows.Count - 2
                ' Appended rows are always stored as selected, whatever their checkbox shows.
                Linedriftdata(0, last + 1 + i) = True
                If Not Me.check_numeric(1, i) Then Return False
                Linedriftdata(1, last + 1 + i) = dgv_2dline.Rows(i).Cells(1).Value
                If Not Me.check_numeric(2, i) Then Return False
                Linedriftdata(2, last + 1 + i) = dgv_2dline.Rows(i).Cells(2).Value
                Linedriftdata(3, last + 1 + i) = dgv_2dline.Rows(i).Cells(3).Value
                If Not Me.check_numeric(4, i) Then Return False
                If Not Me.check_Integer(4, i) Then Return False
                Linedriftdata(4, last + 1 + i) = dgv_2dline.Rows(i).Cells(4).Value

                If Not Me.check_numeric(5, i) Then Return False
                Linedriftdata(5, last + 1 + i) = dgv_2dline.Rows(i).Cells(5).Value
                Linedriftdata(6, last + 1 + i) = dgv_2dline.Rows(i).Cells(6).Value

            Next

            Dim xcount_new As Integer = -1
            Dim suspending As Integer = -1
            Dim suspending_event() As Object
            Dim temp_line() As Object
            Dim pos_col() As Integer
            Dim n As Integer
            ' Same two-point check as the non-append path, run over the old and new records
            ' together so lines split across files still count.
            Find_unique(suspending, suspending_event, pos_col, Linedriftdata, 6, False)

            For j = 0 To suspending - 1
                Dim k As Integer
                Dim temp_event As Object = suspending_event(j)
                find_event_line(temp_event, Linedriftdata, selected_lines, n)

                Find_unique(xcount_new, temp_line, pos_col, selected_lines, 3, False)

                Dim dum As Integer = 0
                For k = 0 To xcount_new - 1
                    For i = 0 To selected_lines.GetUpperBound(1)
                        If selected_lines(3, i) = temp_line(k) Then
                            dum = dum + 1
                        End If
                        If dum = 2 Then Exit For
                    Next i
                    If dum < 2 Then

                        MsgBox("LineSink require minimum 2 points per for each Line Sink Drift Term" & vbCrLf & " Please check event <" & suspending_event(j) & "> Drift Term (" & temp_line(k) & ")", MsgBoxStyle.Critical, "EERROR")
                        ' Shrinking back to the old upper bound removes the appended records and
                        ' keeps the earlier table.
                        ReDim Preserve Linedriftdata(0 To dim2, 0 To last)
                        Return False
                    End If
                    dum = 0
                Next k

            Next j


        End If
        Return True

    End Function

    ''' <summary>
    ''' Accepts a value only if converting it to Integer and back gives the same text. "4" passes;
    ''' "3.7" becomes "4" and "3.0" becomes "3", so both fail. Callers run check_numeric first so
    ''' that CInt gets a number.
    ''' </summary>
    Public Function check_Integer(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        Dim text_val As String = CInt(dgv_2dline.Rows(j).Cells(xcol_num).Value).ToString
        Dim nu_v As String = dgv_2dline.Rows(j).Cells(xcol_num).Value.ToString
        If text_val <> nu_v Then
            MsgBox("Drift Term value in row " & j + 1 & " must be an integer", MsgBoxStyle.Critical, Nothing)
            ' Scrolls to the bad cell and selects it so the user can fix it before pressing OK
            ' again.
            dgv_2dline.FirstDisplayedScrollingRowIndex = j
            dgv_2dline.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_2dline.Rows(j).Cells(xcol_num).Selected = True
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rejects values that IsNumeric refuses, including empty cells, then scrolls to the cell and
    ''' selects it like check_Integer.
    ''' </summary>
    Public Function check_numeric(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        If Not IsNumeric(dgv_2dline.Rows(j).Cells(xcol_num).Value) Then
            MsgBox("Entered value in row " & j + 1 & " must be numeric", MsgBoxStyle.Critical, Nothing)
            dgv_2dline.FirstDisplayedScrollingRowIndex = j
            dgv_2dline.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_2dline.Rows(j).Cells(xcol_num).Selected = True
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes ls2dfile from column 2 groups: the first pass counts rows per group, the second
    ''' stores each row's first four columns as tab-separated text within its group. Each group is
    ''' then written as consecutive point pairs, so a group of n points gives n-1 segments.
    ''' </summary>
    Public Sub create_file_old()

        Dim ll As String
        ' yy is sized by the grid's row count, so a column 2 value must be an integer from 0 to
        ' Rows.Count-1; any other value lands in the Catch, shows its message, and the method
        ' carries on.
        Dim yy(dgv_2dline.Rows.Count - 1) As Integer
        Dim xx(,) As Object
        Dim xcount As Integer
        Dim xcount_new As Integer
        Dim seg As Integer
        Dim node As Integer

        seg = 0
        xcount = 0

        Try
            ' Loop through all the table rows
            For i = 0 To dgv_2dline.Rows.Count - 2

                '
                'Find the line segment type
                '

                yy(dgv_2dline.Rows(i).Cells(2).Value) = yy(dgv_2dline.Rows(i).Cells(2).Value) + 1

                seg = Math.Max(seg, CInt(dgv_2dline.Rows(i).Cells(2).Value))


                xcount = Math.Max(xcount, yy(dgv_2dline.Rows(i).Cells(2).Value))

            Next i
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' ReDim without Preserve resets every count to zero, so yy can count again in the second
        ' pass.
        ReDim yy(seg)
        ReDim xx(seg, xcount)
        ReDim Linedriftdata(3, dgv_2dline.Rows.Count - 2)

        ' Loop through all the table rows
        For i = 0 To dgv_2dline.Rows.Count - 2

            ll = ""

            ' loop through the first four columns of the row
            For j = 0 To 3
                ' Check for numeric values
                If Not ValidateNumeric(dgv_2dline.Rows(i).Cells(j).Value) Then
                    ' A non-numeric cell ends the method before the file is opened, with
                    ' Linedriftdata already resized and partly filled.
                    Exit Sub
                End If

                ' Add new field to output string
                ll = ll & dgv_2dline.Rows(i).Cells(j).Value & vbTab

                'Add values to line drift data table
                Linedriftdata(j, i) = dgv_2dline.Rows(i).Cells(j).Value

            Next j

            'find the segment of the row
            node = dgv_2dline.Rows(i).Cells(2).Value
            yy(node) = yy(node) + 1
            ' Within a group, points are stored from index 1 in row order, since yy(node) is
            ' raised before the store.
            xx(node, yy(node)) = ll
        Next i

        xcount_new = 0

        ' Group 0 is skipped; groups 1..seg each add count-1 segments. Groups with 3 and 2 points
        ' give 2+1 = 3.
        For i = 1 To seg
            xcount_new = xcount_new + yy(i) - 1
        Next i

        FileOpen(2, ls2dfile, OpenMode.Output)
        PrintLine(2, xcount_new)

        ' Each segment is written as its start and end lines, so a group of 3 points writes p1,p2
        ' then p2,p3, and the inner point appears twice.
        For i = 1 To seg
            For j = 2 To yy(i)
                PrintLine(2, xx(i, j - 1))
                PrintLine(2, xx(i, j))
            Next j
        Next i

        FileClose(2)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Shows a generic file-creation error for a non-numeric value; create_file_old uses it to stop
    ''' writing.
    ''' </summary>
    Public Function ValidateNumeric(ByVal value As Object) As Boolean
        If Not IsNumeric(value) Then
            MsgBox("Error Creating creating Line Drift File")
            Return False
        End If
        Return True
    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        ' A cancelled new import clears the shared table; in edit or append mode Linedriftdata is
        ' kept as it was.
        If newdrift Then Linedriftdata = Nothing
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picks a reader by the lower-cased extension. Each reader fills larray, lcol and lrow,
    ''' DGV_excel then shows the raw table, and rows are added to the grid starting at index 0, so
    ''' the grid must hold no data rows when this runs.
    ''' </summary>
    Public Function read_file(ByVal fnam As Object) As Boolean

        'read excel workbook
        Dim jxx As Integer
        Dim ext As String = Path.GetExtension(fnam)
        If LCase(Path.GetExtension(fnam)) = ".xls" Or LCase(Path.GetExtension(fnam)) = ".xlsx" Or LCase(Path.GetExtension(fnam)) = ".xlsm" Or LCase(Path.GetExtension(fnam)) = ".xlsb" Then

            header_exists = True
            Me.GroupBox7.Enabled = True
            ' When the reader reports failure the method exits before the grid or DGV_excel is
            ' touched.
            If Not read_excel2007file(fnam, Me.larray, Me.lcol, Me.lrow) Then Exit Function
            Me.DGV_excel.ColumnCount = Me.lcol + 1
            Me.popul_dgv_w_header(larray, lcol, lrow)

        ElseIf LCase(Path.GetExtension(fnam)) = ".mdb" Or LCase(Path.GetExtension(fnam)) = ".accdb" Then

            header_exists = True
            Me.GroupBox7.Enabled = True
            If Not read_access(fnam, Me.larray, Me.lcol, Me.lrow) Then Exit Function
            Me.DGV_excel.ColumnCount = Me.lcol + 1
            Me.popul_dgv_w_header(larray, lcol, lrow)

        ElseIf LCase(Path.GetExtension(fnam)) = ".shp" Then

            'read shape file
            header_exists = True
            If Not mPublics.read_point_shp(fnam, larray, lcol, lrow) Then
                Exit Function
            End If

            Me.popul_dgv_w_header(larray, lcol, lrow)
            For i = 0 To lrow - 1
                dgv_2dline.Rows.Add()
                dgv_2dline.Rows(i).Cells(0).Value = True
                dgv_2dline.Rows(i).Cells(1).Value = larray(1, i + 1)
                dgv_2dline.Rows(i).Cells(2).Value = larray(2, i + 1)
                dgv_2dline.Rows(i).Cells(3).Value = larray(3, i + 1)
                Try
                    dgv_2dline.Rows(i).Cells(4).Value = larray(4, i + 1)
                    dgv_2dline.Rows(i).Cells(5).Value = larray(5, i + 1)
                    dgv_2dline.Rows(i).Cells(6).Value = larray(6, i + 1)
                Catch ex As Exception

                End Try

            Next i
            set_combos()
            ' Exits here so the shared copy loop below does not add the shape rows a second time.
            Exit Function

        Else
            Me.GroupBox7.Enabled = True
            Me.header_exists = True
            ' Files with any other extension go to the text reader; its result is not checked.
            read_txtfile(fnam, Me.lcol, Me.lrow, Me.larray)
            Me.popul_dgv_w_header(larray, lcol, lrow)
        End If

        Try
            ' Grid cells 1..6 are filled from the same-numbered larray columns; with 4 source
            ' columns jxx is 4 and cells 5 and 6 stay empty. Any exception leaves the rows added
            ' so far.
            If Me.larray.GetUpperBound(0) > 6 Then
                jxx = 6
            Else
                jxx = Me.larray.GetUpperBound(0)

            End If

            For i = 0 To Me.lrow - 1
                dgv_2dline.Rows.Add()
                ' Every imported row starts checked.
                dgv_2dline.Rows(i).Cells(0).Value = True
                For j = 1 To jxx
                    dgv_2dline.Rows(i).Cells(j).Value = larray(j, i + 1)
                Next j
            Next i
        Catch ex As Exception

        End Try
        set_combos()
    End Function

    ''' <summary>
    ''' Copies larray column col into grid column gridcol. With a header, larray rows 1..lrow go to
    ''' grid rows 0..lrow-1; without one, rows 0..lrow go to grid rows 0..lrow, which needs the
    ''' extra grid row that popul_dgv_n_header adds.
    ''' </summary>
    Public Sub populate_dgw_well(ByVal col As Object, ByVal lrow As Object, ByVal larray As Object, ByVal gridcol As Object)

        Try
            If Not Me.header_exists Then
                For i = 0 To lrow
                    dgv_2dline.Rows(i).Cells(gridcol).Value = larray(col, i)
                Next i
            Else
                For i = 1 To lrow
                    dgv_2dline.Rows(i - 1).Cells(gridcol).Value = larray(col, i)
                Next i
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Like populate_dgw_well but checks values: grid columns 0, 1 and 3 need numbers, and for
    ''' column 2 the codes 1 and 2 are replaced by labels, while other codes leave the cell
    ''' unchanged. The first non-numeric value ends the copy, and rows copied before it stay filled.
    ''' </summary>
    Public Sub populate_dgw_well_old(ByVal col As Object, ByVal lrow As Object, ByVal larray As Object, ByVal gridcol As Object)

        Try
            If Not Me.header_exists Then
                For i = 0 To lrow
                    If gridcol = 0 Or gridcol = 1 Then
                        If Not IsNumeric(larray(col, i)) Then
                            Exit Sub
                        End If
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
                Next i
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
                Next i
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds DGV_excel from larray using row 0 as column names and rows 1..lrow as data. Column
    ''' 0 shows the row number; the control then widens to fit its columns, up to 260 pixels.
    ''' </summary>
    Public Sub popul_dgv_w_header(ByVal larray As Object, ByVal lcol As Object, ByVal lrow As Object)

        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1
        'populate mrow array
        ReDim Me.mrow(lcol + 1)

        Dim xtot As Integer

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
        'populate datagridview columns names from larray

        For i = 1 To lcol
            DGV_excel.Columns(i).Name = larray(i, 0)

            DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable

        Next i

        Try
            'populate datagridview with new values from larray
            For j = 1 To lrow
                mrow(0) = j

                For i = 1 To lcol
                    mrow(i) = larray(i, j)
                Next i

                DGV_excel.Rows.Add(mrow)
            Next j

            Me.DGV_excel.AutoResizeColumns()

            'size datagridview to fit size of text
            xtot = 0
            ' Width is the sum of all column widths plus 20, capped at 260: columns totalling 180
            ' give 200, and columns totalling 300 give 260.
            For i = 0 To lcol

                xtot = xtot + DGV_excel.Columns(i).Width

            Next i
            xtot = xtot + 20
            If xtot < 260 Then
                DGV_excel.Width = xtot
            Else
                DGV_excel.Width = 260
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Shows larray without a header: names come from colnames and row 0 becomes a data row. One
    ''' grid row is added at the end so the extra source row has a place in dgv_2dline.
    ''' </summary>
    Public Sub popul_dgv_n_header()
        Dim xtot As Integer
        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1
        ReDim Me.mrow(lcol + 1)
        With DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)
            .GridColor = Color.Black
            .RowHeadersVisible = False
        End With

        DGV_excel.Columns(0).Name = ""
        'populate datagridview columns names

        For i = 1 To lcol
            DGV_excel.Columns(i).Name = colnames(i)
            DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable

        Next i
        With DGV_excel
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With

        'populate datagridview with new values from larray

        For j = CInt(Me.header_exists) To lrow
            mrow(0) = j + 1
            For i = 1 To lcol

                mrow(i) = larray(i, j)
            Next i
            Me.DGV_excel.Rows.Add(mrow)
        Next j
        Me.DGV_excel.AutoResizeColumns()

        'size datagridview to fit size of text
        xtot = 0
        For i = 0 To lcol
            xtot = xtot + DGV_excel.Columns(i).Width
        Next i
        xtot = xtot + 20
        If xtot < 260 Then
            DGV_excel.Width = xtot
        Else
            DGV_excel.Width = 260

        End If

        ' populate_dgw_well in no-header mode writes lrow+1 grid rows, one more than read_file
        ' added.
        dgv_2dline.Rows.Add()
    End Sub

    ''' <summary>
    ''' Toggles the form width between 594 (data pane hidden) and 900 (shown); any width other than
    ''' 594 collapses to 594. Both font branches act the same way.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        'Sets size of form
        Dim xx As Boolean

        xx = mPublics.SmallFonts()
        If xx = True Then

            If Me.Width = 594 Then
                Me.Width = 900
                Label4.Text = "<<"
                Label1.Text = "Hide Data"

            Else
                Me.Width = 594
                Label4.Text = ">>"
                Label1.Text = "Show Data"


            End If

        Else

            If Me.Width = 594 Then
                Me.Width = 900
                Label4.Text = "<<"
                Label1.Text = "Hide Data"

            Else
                Me.Width = 594
                Label4.Text = ">>"
                Label1.Text = "Show Data"


            End If

        End If
    End Sub

    ''' <summary>
    ''' Lays out the form, then works in one of three modes: newdrift asks for a file and imports
    ''' it; append without newdrift does the same; otherwise the existing Linedriftdata is loaded
    ''' into the grid for editing. Cancelling the file dialog closes the form with Cancel.
    ''' </summary>
    Private Sub dlg_2DWellDrift_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strTitle As String = "Select Data File."
        Dim filter As String = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        filter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        Dim strFileName As String = ""
        Dim xx As Boolean

        xx = mPublics.SmallFonts()
        If xx = True Then
            Me.Width = 594
        Else

            ' Without small fonts, columns, splitter and buttons are resized and the form starts
            ' at 594 x 328 with the data pane collapsed.
            TableLayoutPanel1.ColumnStyles(0).Width = 45
            TableLayoutPanel1.ColumnStyles(1).Width = 20
            TableLayoutPanel1.ColumnStyles(2).Width = 90
            TableLayoutPanel1.ColumnStyles(3).Width = 90
            TableLayoutPanel1.ColumnStyles(4).Width = 80
            TableLayoutPanel1.ColumnStyles(5).Width = 60
            TableLayoutPanel1.ColumnStyles(6).Width = 90
            TableLayoutPanel1.ColumnStyles(6).Width = 120
            'set column width
            dgv_2dline.Columns(0).Width = 20
            dgv_2dline.Columns(1).Width = 90
            dgv_2dline.Columns(2).Width = 90
            dgv_2dline.Columns(3).Width = 80
            dgv_2dline.Columns(4).Width = 60
            dgv_2dline.Columns(5).Width = 90
            dgv_2dline.Columns(6).Width = 100

            SplitContainer6.SplitterDistance = 592
            Label4.Left = 400
            Label1.Left = 327
            OK_Button.Left = 45
            Cancel_Button.Left = 150
            Me.Width = 594
            Me.Height = 328
        End If

        If newdrift Then

            Dim OpenFileDialog1 As New OpenFileDialog
            OpenFileDialog1.Title = strTitle
            OpenFileDialog1.Filter = filter
            OpenFileDialog1.FileName = strFileName

            If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then
                DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If
            inputfile = OpenFileDialog1.FileName

            read_file(inputfile)
        ElseIf Not newdrift And append Then
            Dim OpenFileDialog1 As New OpenFileDialog
            OpenFileDialog1.Title = strTitle
            OpenFileDialog1.Filter = filter
            OpenFileDialog1.FileName = strFileName

            If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then
                DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If
            inputfile = OpenFileDialog1.FileName

            read_file(inputfile)
        ElseIf Not newdrift Then

            ' Edit mode needs Linedriftdata to exist, since its upper bound sets the number of
            ' rows; each record's seven fields go into the seven cells of a new row.
            For i = 0 To Linedriftdata.GetUpperBound(1)
                dgv_2dline.Rows.Add()
                dgv_2dline.Rows(i).Cells(0).Value = Linedriftdata(0, i)
                dgv_2dline.Rows(i).Cells(1).Value = Linedriftdata(1, i)
                dgv_2dline.Rows(i).Cells(2).Value = Linedriftdata(2, i)
                dgv_2dline.Rows(i).Cells(3).Value = Linedriftdata(3, i)
                dgv_2dline.Rows(i).Cells(4).Value = Linedriftdata(4, i)
                dgv_2dline.Rows(i).Cells(5).Value = Linedriftdata(5, i)
                dgv_2dline.Rows(i).Cells(6).Value = Linedriftdata(6, i)
            Next


        End If

        datafl_box.Text = inputfile

    End Sub

    ''' <summary>
    ''' Each mapping combo lists colnames(0) as item 0, then one item per source column, so a
    ''' SelectedIndex k is the larray column k. With a header, the header text is shown in
    ''' parentheses.
    ''' </summary>
    Public Sub set_combos()
        cb_x.Items.Clear()
        cb_y.Items.Clear()
        cb_q.Items.Clear()
        cb_type.Items.Clear()
        cb_event.Items.Clear()
        cb_lineID.Items.Clear()
        cb_x.Items.Add(colnames(0))
        cb_y.Items.Add(colnames(0))
        cb_q.Items.Add(colnames(0))
        cb_type.Items.Add(colnames(0))
        cb_event.Items.Add(colnames(0))
        cb_lineID.Items.Add(colnames(0))
        For i = 1 To lcol
            If Not header_exists Then
                cb_x.Items.Add(colnames(i))
                cb_y.Items.Add(colnames(i))
                cb_q.Items.Add(colnames(i))
                cb_type.Items.Add(colnames(i))
                cb_event.Items.Add(colnames(i))
                cb_lineID.Items.Add(colnames(i))

            Else
                cb_x.Items.Add(colnames(i) & " (" & larray(i, 0) & ")")
                cb_y.Items.Add(colnames(i) & " (" & larray(i, 0) & ")")
                cb_q.Items.Add(colnames(i) & " (" & larray(i, 0) & ")")
                cb_type.Items.Add(colnames(i) & " (" & larray(i, 0) & ")")
                cb_event.Items.Add(colnames(i) & " (" & larray(i, 0) & ")")
                cb_lineID.Items.Add(colnames(i) & " (" & larray(i, 0) & ")")
            End If
        Next i
        ' Setting SelectedIndex raises each combo's change handler, which copies that larray
        ' column into the grid. The defaults map source columns 1..6 to x, y, line ID, drift term,
        ' value and event; with only 4 columns, setting index 5 throws and the Try skips the value
        ' and event combos.
        Try
            cb_x.SelectedIndex = 1
            cb_y.SelectedIndex = 2
            cb_lineID.SelectedIndex = 3
            cb_type.SelectedIndex = 4
            cb_q.SelectedIndex = 5
            cb_event.SelectedIndex = 6
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgv_well_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgv_2dline.RowsAdded

        Try
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgv_well_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgv_2dline.RowsRemoved

        Dim j As Integer = 1
        For Each r As DataGridViewRow In dgv_2dline.Rows
            If r.IsNewRow Then
            Else
                j = j + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Index 0 copies nothing, so the grid keeps its current values; any other index copies that
    ''' source column into grid column 1 (x).
    ''' </summary>
    Private Sub cb_x_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_x.SelectedIndexChanged


        Try
            If cb_x.SelectedIndex > 0 Then
                populate_dgw_well(cb_x.SelectedIndex, lrow, larray, 1)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub

    Private Sub cb_y_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_y.SelectedIndexChanged
        ' Write Y Column information to row
        Try
            If cb_y.SelectedIndex > 0 Then
                populate_dgw_well(cb_y.SelectedIndex, lrow, larray, 2)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub

    Private Sub cb_q_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_q.SelectedIndexChanged
        ' write head Column information to row
        Try
            If cb_q.SelectedIndex > 0 Then
                populate_dgw_well(cb_q.SelectedIndex, lrow, larray, 5)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub

    Private Sub cb_event_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_event.SelectedIndexChanged


        Try
            If cb_event.SelectedIndex > 0 Then
                populate_dgw_well(cb_event.SelectedIndex, lrow, larray, 6)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 fills grid column 4 with the drift term 1 for every row through a one-column array;
    ''' indices above 0 copy the chosen source column instead.
    ''' </summary>
    Private Sub cb_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_type.SelectedIndexChanged
        ' write drift term into grid
        Dim qarr(,) As Integer
        Try
            If cb_type.SelectedIndex > 0 Then
                populate_dgw_well(cb_type.SelectedIndex, lrow, larray, 4)
            Else
                ' qarr has row indices 0..lrow, so it suits both header modes of
                ' populate_dgw_well.
                ReDim qarr(1, lrow)
                For i = 0 To lrow
                    qarr(0, i) = 1
                Next i
                populate_dgw_well(0, lrow, qarr, 4)
                qarr = Nothing

            End If


        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Switching header mode rebuilds DGV_excel and the combo lists; set_combos then resets the
    ''' default mappings, which recopy the columns with the new row offset.
    ''' </summary>
    Private Sub rb_noheader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_noheader.CheckedChanged
        If rb_noheader.Checked Then
            Me.header_exists = False
            Me.popul_dgv_n_header()
            ' popul_dgv_n_header has just added a row, which now sits at Rows.Count-2 in front of
            ' the new-row placeholder; its column 2 is set to 1.
            dgv_2dline.Rows(dgv_2dline.Rows.Count - 2).Cells(2).Value = 1
        Else
            Me.header_exists = True
            ' Going back to header mode removes the row added for the former header, but only if
            ' the grid holds more than lrow data rows plus the placeholder.
            If dgv_2dline.Rows.Count > lrow + 1 Then
                dgv_2dline.Rows.Remove(dgv_2dline.Rows(dgv_2dline.Rows.Count - 2))
            End If
            Me.popul_dgv_w_header(larray, lcol, lrow)
        End If
        Me.set_combos()
    End Sub

    Private Sub datafl_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datafl_But.Click
        Dim strTitle As String = "Select Data File."
        Dim filter As String = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        filter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        Dim strFileName As String = datafl_box.Text
        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.Title = strTitle
        OpenFileDialog1.Filter = filter
        OpenFileDialog1.FileName = strFileName

        If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then Exit Sub

        strFileName = OpenFileDialog1.FileName

        ' The new-row placeholder cannot be removed, so data rows are deleted from the end until
        ' only it is left; read_file then refills from index 0.
        Do While dgv_2dline.Rows.Count > 1
            dgv_2dline.Rows.Remove(dgv_2dline.Rows(dgv_2dline.Rows.Count - 2))

        Loop

        read_file(strFileName)

        datafl_box.Text = strFileName

    End Sub

    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown

        _MouseDown = True 'Begin dragging the control  
        _MouseX = e.X 'Grab the X position  
        _MouseY = e.Y 'Grab the Y position
    End Sub

    ''' <summary>
    ''' The panel moves with the form, so after each move the pointer is again near the pressed
    ''' offset, and each event adds only the movement since the last one.
    ''' </summary>
    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown = True Then 'We are dragging the control  
            Me.Left = Me.Left + (e.X - _MouseX) 'Set the new Left and Top co-ords of our control, the difference between  
            'the initial Left and Top value, and the newly calculated value  
            Me.Top = Me.Top + (e.Y - _MouseY)
        End If
    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False  'We have let go of the control  
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub dgv_well_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles dgv_2dline.RowPostPaint
        Using sf As New StringFormat()

        sf.Alignment = StringAlignment.Far

        Using b As New SolidBrush(dgv_2dline.RowHeadersDefaultCellStyle.ForeColor)
            ' Draws the 1-based row number (index 0 shows "1") right-aligned 42 pixels into the
            ' row, in the row header's text colour.
            e.Graphics.DrawString(CDbl(e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture)) + 1, dgv_2dline.DefaultCellStyle.Font, b, e.RowBounds.Location.X + 42, e.RowBounds.Location.Y + 4, sf)
        End Using
        End Using
    End Sub

    Private Sub Label4_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles Label4.MouseHover
        Label4.BackColor = Color.FromArgb(216, 225, 242)
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Label4.MouseLeave
        Label4.BackColor = Color.FromArgb(102, 116, 163)
    End Sub

    Private Sub cb_segment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Checks a cell edit: empty text is allowed; column 2 must parse as a 32-bit integer and other
    ''' columns must be numeric, otherwise the edit is cancelled with a message.
    ''' </summary>
    Private Sub ValidateNumeric(ByVal dgv As DataGridView, ByVal newValue As DataGridViewCellValidatingEventArgs)

        If String.IsNullOrEmpty(newValue.FormattedValue.ToString()) Then

        Else

            If Not IsNumeric(newValue.FormattedValue) Then
                If newValue.ColumnIndex = 2 Then  'check for integer_ type
                    Dim text_value As String = newValue.FormattedValue.ToString
                    Dim V As Integer
                    If Not Int32.TryParse(text_value, V) = True Then
                        NotifyUserAndForceRedo("Enter Numeric Integer value", newValue)

                    End If
                Else
                    NotifyUserAndForceRedo("Enter numeric value", newValue)

                End If
            Else
                If newValue.ColumnIndex = 2 Then
                    Dim text_value As String = newValue.FormattedValue.ToString
                    Dim V As Integer
                    If Not Int32.TryParse(text_value, V) = True Then
                        NotifyUserAndForceRedo("Enter Numeric Integer value", newValue)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Setting Cancel keeps the cell in edit mode, so the grid will not move on until a valid value
    ''' is entered.
    ''' </summary>
    Private Shared Sub NotifyUserAndForceRedo _
        (ByVal errorMessage As String, _
        ByVal newValue As DataGridViewCellValidatingEventArgs)
        MessageBox.Show(errorMessage)
        ' Cancel the user's change and force him to fix it.
        newValue.Cancel = True
    End Sub

    Private Sub dgv_2dline_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)


    End Sub

    ''' <summary>
    ''' Maps the chosen source column into grid column 3 (line ID); index 0 leaves the column as it
    ''' is.
    ''' </summary>
    Private Sub cb_lineID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_lineID.SelectedIndexChanged
        Try
            If cb_lineID.SelectedIndex > 0 Then
                populate_dgw_well(cb_lineID.SelectedIndex, lrow, larray, 3)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub

    Private Sub dgv_2dline_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_2dline.CellContentClick
        ' Header-row clicks (index -1) and clicks while the grid lacks focus are ignored.
        If dgv_2dline.Focused = False OrElse e.RowIndex < 0 Then
            Exit Sub
        End If

        Dim Event_name As Object = dgv_2dline.Rows(e.RowIndex).Cells(col_Event.DisplayIndex).Value
        ' A selection checkbox applies to a whole line, so its state is copied to every row with
        ' the same line ID and event.
        If e.ColumnIndex = col_selected.DisplayIndex Then

            Dim status As Boolean = dgv_2dline.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Dim LineID As Object = dgv_2dline.Rows(e.RowIndex).Cells(col_lineID.DisplayIndex).Value
            For i = 0 To dgv_2dline.Rows.Count - 1
                If dgv_2dline.Rows(i).Cells(col_lineID.DisplayIndex).Value = LineID And _
                dgv_2dline.Rows(i).Cells(col_Event.DisplayIndex).Value = Event_name Then
                    dgv_2dline.Rows(i).Cells(e.ColumnIndex).Value = status
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Committing as soon as the cell turns dirty stores a checkbox toggle at once, so the click
    ''' handlers that read the cell's Value see the new state.
    ''' </summary>
    Private Sub dgv_2dline_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_2dline.CurrentCellDirtyStateChanged
        If dgv_2dline.IsCurrentCellDirty Then
            dgv_2dline.CommitEdit(System.Windows.Forms.DataGridViewDataErrorContexts.Commit)

        End If


    End Sub

    ''' <summary>
    ''' Repeats the line-wide copy of the selection state on mouse clicks, so the state spreads
    ''' whether the checkbox or the rest of the cell is clicked.
    ''' </summary>
    Private Sub dgv_2dline_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv_2dline.CellMouseClick
        If e.RowIndex < 0 Then Exit Sub

        Dim Event_name As Object = dgv_2dline.Rows(e.RowIndex).Cells(col_Event.DisplayIndex).Value

        ' if clicked cell is the selection cell copy its state to all rows of the same line and event
        If e.ColumnIndex = col_selected.DisplayIndex Then

            Dim status As Boolean = dgv_2dline.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Dim LineID As Object = dgv_2dline.Rows(e.RowIndex).Cells(col_lineID.DisplayIndex).Value

            For i = 0 To dgv_2dline.Rows.Count - 1
                If dgv_2dline.Rows(i).Cells(col_lineID.DisplayIndex).Value = LineID And dgv_2dline.Rows(i).Cells(col_Event.DisplayIndex).Value = Event_name Then
                    dgv_2dline.Rows(i).Cells(e.ColumnIndex).Value = status
                End If
            Next

        End If
    End Sub
End Class
