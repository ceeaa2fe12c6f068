' Keeps the form's event-based inputs in step with the shared data array `marray`, in which rows
' are variables, columns are data points and row 0 holds each point's True/False selection flag.
' The routines write residuals back into that layout, read a cross input file, list the distinct
' event values, let the user pick grids in the `frmEvOpt` dialog, and pack the selected points of
' one event into `Data_array_st` for a SPLIT run. They read the combo-box column choices and
' `header_exists`, so those must be set before any routine runs.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each residual is the value in row `ivrl` minus the next unused entry of `res_array` row 0,
    ''' counted over selected columns only. For example, if columns 1 to 3 have flags True, False,
    ''' True, then `res_array(0,1)` pairs with column 1 and `res_array(0,2)` with column 3. When an
    ''' event is given, only that event's columns are touched, and its unselected columns get 0.0.
    ''' </summary>
    Private Sub update_array_res(ByRef array_m As Object(,), ByVal res_array(,) As Object, selected_event As Object)
        Dim index_res, res_count, tot_num_grid, tot_col, h As Integer

        System.Windows.Forms.Application.DoEvents()

        tot_num_grid = array_m.GetUpperBound(0)
        tot_col = array_m.GetUpperBound(1)
        Dim temp_obj(tot_num_grid, tot_col) As Object
        ' This assignment makes `temp_obj` point to the same array as `array_m`, so it keeps the
        ' old contents after the `ReDim` below replaces `array_m`.
        temp_obj = array_m
        For i = 1 To tot_num_grid
            If array_m(i, 0) = "Residuals" Then
                index_res = i
            End If
        Next i
        ' If no row is labelled "Residuals", one row is added at the end. Only the first dimension
        ' grows.
        If index_res = 0 Then
            index_res = tot_num_grid + 1
            ReDim array_m(tot_num_grid + 1, tot_col)
        End If
        ' `Array.Copy` treats both arrays as flat, row-major sequences. The column count is
        ' unchanged, so every old row lands at the same index in the new array. When nothing was
        ' added, this copies the array onto itself.
        System.Array.Copy(temp_obj, array_m, (tot_num_grid + 1) * (tot_col + 1))

        array_m(index_res, 0) = "Residuals"
        h = DGV_excel.RowCount - 1
        res_count = 0
        If selected_event = "" Then
            For i = 1 To tot_col
                If (array_m(0, i) = True) Then
                    res_count = res_count + 1
                    array_m(index_res, i) = (array_m(ivrl, i) - CDbl(res_array(0, res_count)))
                End If
            Next i
        Else
            For i = 1 To tot_col
                If Not (array_m(iextv, i) = selected_event) Then
                    Continue For
                Else
                    If array_m(0, i) = True Then
                        res_count = res_count + 1
                        array_m(index_res, i) = (array_m(ivrl, i) - CDbl(res_array(0, res_count)))
                    Else
                        array_m(index_res, i) = 0.0
                    End If
                End If
            Next i
        End If

    End Sub

    '-----------------------------------------------------------------------
    Public Sub read_infile_cross(ByRef fnam As Object, ByRef array As Object,
                                 ByRef col As Object, ByRef row As Object)

        ' The file has a first line that is skipped, then the column count, then one name per
        ' column (kept in row 0), then data lines. Reading stops at end of file or at the first
        ' blank line.
        Dim n As Integer = FreeFile()
        row = 0
        Try
            FileOpen(n, fnam, OpenMode.Input)
            line = LineInput(n)

            col = LineInput(n)

            ' Room is reserved for 65536 data rows. The array is trimmed to the real row count
            ' after reading.
            ReDim array(col, 65536)
            For i = 1 To col
                line = LineInput(n)

                array(i, 0) = line
            Next i
            Do Until EOF(n)

                'for each line in the input file
                line = LineInput(n)
                If line = "" Then Exit Do
                row = row + 1
                ' Lines starting with "#" are skipped before parsing. `row` has already been
                ' counted for the line being read.
                Do While Strings.Left(line, 1) = "#"
                    line = LineInput(n)

                Loop
                For i = 1 To col
                    ' `wordparse` is called once per column on the same `line`, and each result
                    ' goes into that column.
                    array(i, row) = wordparse(line, 0, 0)
                Next i
                ' Column 4 is replaced by `Data_array`'s column 4 at the same row number.
                array(4, row) = Data_array(4, CInt(row))
            Loop
            FileClose(n)
            ReDim Preserve array(col, row)
        Catch e As Exception
            FileClose(n)
            MsgBox("Program is failed to read " & fnam & vbNewLine & e.Message, MsgBoxStyle.Critical, "ERROR")
            ' After a failure the file is closed, an error is shown, and `datafl` is cleared.
            ' `array` keeps whatever was read before the error.
            datafl = ""
        End Try
    End Sub
    '-------------------------------------------------------------------------
    Public Sub Find_events_old(ByRef tot_num_event As Integer, ByRef events As Object)
        ' Gathers the distinct values in the event row of `marray`, keeping the order in which
        ' they first appear. For example, the values A, B, A, C give `events` = A, B, C and
        ' `tot_num_event` = 3. Each column is checked against the list built so far, so the time
        ' grows with columns × events.
        Dim predetermin_event_found As Boolean
        Dim tot_num_grid, i As Integer


        tot_num_grid = marray.GetUpperBound(1)
        predetermin_event_found = False
        ReDim events(tot_num_grid)
        tot_num_event = 1

        ' With a header, column 0 is not scanned and the first value comes from column 1. Without
        ' a header, scanning starts at column 0.
        If header_exists Then
            events(tot_num_event - 1) = marray(Me.cb_iextv.SelectedIndex, 1)
            For i = 2 To tot_num_grid
                For j = 1 To tot_num_event
                    If marray(Me.cb_iextv.SelectedIndex, i) = events(j - 1) Then
                        predetermin_event_found = True
                        Exit For
                    End If
                Next j
                If predetermin_event_found = False Then
                    tot_num_event = tot_num_event + 1
                    events(tot_num_event - 1) =
                        marray(Me.cb_iextv.SelectedIndex, i)
                End If
                ' The flag is cleared so that each column's search starts fresh.
                predetermin_event_found = False
            Next i
        Else
            events(tot_num_event - 1) = marray(Me.cb_iextv.SelectedIndex, 0)
            For i = 1 To tot_num_grid

                For j = 1 To tot_num_event
                    If marray(Me.cb_iextv.SelectedIndex, i) = events(j - 1) Then
                        predetermin_event_found = True
                        Exit For
                    End If
                Next j
                If predetermin_event_found = False Then
                    tot_num_event = tot_num_event + 1
                    events(tot_num_event - 1) = marray(Me.cb_iextv.SelectedIndex, i)
                End If
                predetermin_event_found = False
            Next i
        End If
        ' `events` was sized for one entry per column. Here it is cut down to the number of
        ' distinct values found.
        ReDim Preserve events(tot_num_event - 1)
    End Sub

    '-------------------------------------------
    Public Function grid_selector(ByRef selected_grids(,) As Object, ByRef num_selected_grids As Integer, Optional multy As Boolean = True) As Boolean

        ' Returns False only if the dialog is cancelled. For event types other than
        ' `CompositeTarget`, it returns True and leaves `selected_grids` unchanged.
        Dim selected_grid_index As Integer
        Dim k As Integer

        Dim F_EvOpt As New frmEvOpt

        If Not multy Then
            F_EvOpt.DGV_grdfiles.MultiSelect = False
        End If

        If F_EvOpt.ShowDialog() = Windows.Forms.DialogResult.OK Then

            k = 0

            If m_event_type = event_type.CompositeTarget Then

                ReDim selected_grids(F_EvOpt.DGV_grdfiles.Rows.Count - 1, 2)

                num_selected_grids = 0
                ' The last grid row is not examined. A row counts as checked when cell 0 equals
                ' "True".
                For selected_grid_index = 0 To F_EvOpt.DGV_grdfiles.Rows.Count - 2

                    If F_EvOpt.DGV_grdfiles.Rows(selected_grid_index).Cells(0).Value = "True" Then
                        num_selected_grids = num_selected_grids + 1
                        ' Entries are 1-based, with index 0 left empty. Slot 1 takes cell 1 and
                        ' slot 2 takes cell 3.
                        selected_grids(num_selected_grids, 1) = F_EvOpt.DGV_grdfiles.Rows(selected_grid_index).Cells(1).Value
                        selected_grids(num_selected_grids, 2) = F_EvOpt.DGV_grdfiles.Rows(selected_grid_index).Cells(3).Value
                    End If

                Next selected_grid_index

                ' The result is trimmed to `num_selected_grids` rows, which replaces the array
                ' sized to the full grid.
                Dim trimmed_grids(num_selected_grids, 2) As Object
                For k = 1 To num_selected_grids
                    trimmed_grids(k, 1) = selected_grids(k, 1)
                    trimmed_grids(k, 2) = selected_grids(k, 2)
                Next k
                selected_grids = trimmed_grids

            End If
        Else
            F_EvOpt.Dispose()
            Return False
        End If

        F_EvOpt.Dispose()
        Return True
    End Function

    'c******* Create input file for SPLIT ***********************************
    Public Function create_infile_st(ByVal selected_events As Object,
                                     ByVal i As Object, ByRef selected_points As Object) As Boolean
        ' `Data_array_st` rows hold: 0 the flag, 1 x, 2 y, 3 the value, 4 the well name and 5 the
        ' event. Only points that are selected and belong to `selected_events(i)` are packed in,
        ' from k = 1 upward. These local indices hide any form-level fields with the same names.
        Dim num_sp_var As Integer
        Dim ivrl, ixl, iyl, iextv, wname As Integer
        Dim k As Integer

        System.IO.Directory.SetCurrentDirectory(defaultpath)


        num_sp_var = 5
        ivrl = Me.cb_ivrl.SelectedIndex
        ixl = Me.cb_ixl.SelectedIndex
        iyl = Me.cb_iyl.SelectedIndex
        iextv = Me.cb_iextv.SelectedIndex
        wname = Me.cb_wname.SelectedIndex
        lrow = marray.GetUpperBound(1)
        k = 0

        If header_exists Then
            ReDim Data_array_st(num_sp_var, marray.GetUpperBound(1))
            k = 0
            For j = 1 To lrow
                If CBool(marray(0, j)) Then
                    If marray(iextv, j) = selected_events(i) Then
                        k = k + 1
                        Data_array_st(0, k) = True
                        ' The first non-numeric x, y or value returns False at once.
                        ' `Data_array_st` is then left untrimmed and only partly filled.
                        If (check_numeric(ixl, j, marray) = False) Then
                            Return False
                        End If
                        Data_array_st(1, k) = marray(ixl, j)
                        If (check_numeric(iyl, j, marray) = False) Then
                            Return False
                        End If
                        Data_array_st(2, k) = marray(iyl, j)
                        If (check_numeric(ivrl, j, marray) = False) Then
                            Return False
                        End If
                        Data_array_st(3, k) = marray(ivrl, j)
                        Data_array_st(4, k) = marray(wname, j)
                        Data_array_st(5, k) = marray(iextv, j)
                    End If
                End If
            Next j
            ' `selected_points` gets the packed count. The second dimension is trimmed to it,
            ' which `ReDim Preserve` allows.
            selected_points = k
            ReDim Preserve Data_array_st(num_sp_var, k)
        Else
            ReDim Data_array_st(num_sp_var, lrow + 1)
            k = 0
            ' Without a header, columns 0 to lrow are scanned.
            For j = 0 To lrow
                If marray(0, j) = True Then
                    If marray(iextv, j) = selected_events(i) Then
                        k = k + 1
                        Data_array_st(0, k) = True
                        If (check_numeric_w_header(ixl, j, marray) = False) Then
                            Return False
                        End If
                        Data_array_st(1, k) = marray(ixl, j)
                        If (check_numeric_w_header(iyl, j, marray) = False) Then
                            Return False
                        End If
                        Data_array_st(2, k) = marray(iyl, j)
                        If (check_numeric_w_header(ivrl, j, marray) = False) Then

                            Return False
                        End If
                        Data_array_st(3, k) = marray(ivrl, j)
                        Data_array_st(4, k) = marray(wname, j)
                        Data_array_st(5, k) = marray(iextv, j)
                    End If
                End If
            Next j
            selected_points = k
            ReDim Preserve Data_array_st(num_sp_var, k)
            ' Any two packed points with the same x and y stop the run. The message reports each
            ' point's packed position plus one. Reusing `i` here does not affect the caller,
            ' because it is passed `ByVal`.
            For i = 1 To Data_array_st.GetUpperBound(1)
                For j = i + 1 To Data_array_st.GetUpperBound(1)
                    If Data_array_st(2, i) = Data_array_st(2, j) And Data_array_st(1, i) = Data_array_st(1, j) Then
                        MsgBox("There are duplicates in data in row " & i + 1 & " and row " & j + 1, MsgBoxStyle.Critical)
                        Return False
                    End If
                Next j
            Next i
        End If

        Return True

    End Function

End Class
