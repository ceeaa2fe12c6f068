' Drives a dialog where the user picks events from a grid. Depending on the global m_event_type,
' each event is paired with a grid file, a Tran.Tracker end time, a cutoff value, or a time step
' read from a binary file. The Load handler builds the grid's columns and one row per event,
' restores earlier selections, and then calls set_TranTrack, set_MultiEvent or set_CompTarg. Each
' of these sets column visibility and widths and resizes the form to the total. Grid files are
' chosen through file dialogs restricted to defaultpath. OK checks the selected files against the
' first one before the form hides with an OK result, and the kbf/cbf controls load a binary file
' into module-level arrays and rebuild the grid with one dated row per stored time step.
Imports System.IO
Imports System.Globalization
Public Class frmEvOpt
    ''' <summary>
    ''' Form-level loop counter shared by Sellect_CheckedChanged and the selection loops in the Load
    ''' handler.
    ''' </summary>
    Dim j As Integer
    ''' <summary>
    ''' Set by a mouse press on SplitContainer2's second panel and cleared on release; while it is
    ''' set, mouse moves drag the whole form.
    ''' </summary>
    Private _MouseDown As Boolean
    ''' <summary>
    ''' Press point relative to the panel; it stays valid during a drag because the panel moves
    ''' together with the form.
    ''' </summary>
    Private _MouseX As Integer
    Private _MouseY As Integer

    Private Sub Sellect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sellect.CheckedChanged
        ' Checking selects every row, including a trailing end-time row if present; unchecking
        ' clears the selection on every row.
        If Sellect.Checked Then
            For j = 0 To DGV_grdfiles.Rows.Count - 1
                DGV_grdfiles.Rows(j).Selected = True
            Next
        Else
            For j = 0 To DGV_grdfiles.Rows.Count - 1
                DGV_grdfiles.Rows(j).Selected = False
            Next
        End If
    End Sub

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' On a failed check the dialog stays open with the offending cell selected. Hide keeps the
        ' form object and its sorted grid available to the caller after the dialog ends.
        If OK() = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        End If
    End Sub
    Function OK() As Boolean
        ' OK doubles as a first-file flag. It stays True until the first selected row's grid has
        ' been read as the reference, then turns False so later rows are compared against it.
        ' Every failure returns False directly, and success is returned explicitly at the end.
        OK = True
        Dim iyy As Integer
        Dim ixx, rowx, rowy As Integer
        Dim icy, icx As Integer
        Dim ixmin, iymin, dx, dy, irot As Double
        Dim ictime As Integer
        Dim ocy, ocx, ocxmin, ocymin, ordx, ordy As Double
        ' Only the two particle-track modes are validated; any other mode falls straight through
        ' to the sort and returns True.
        If m_event_type = event_type.ME_parttrack Then
            ' Scans every row, while the TT_parttrack loop below stops one row short.
            For rowx = 0 To DGV_grdfiles.Rows.Count - 1
                If DGV_grdfiles.Rows(rowx).Selected = True Then
                    ' A missing value and a nonexistent file are reported separately. File.Exists
                    ' resolves the bare file name that the dialogs store against the process's
                    ' current directory.
                    If DGV_grdfiles.Rows(rowx).Cells(2).Value Is Nothing Then
                        MsgBox("Please select grid file for selected events")
                        DGV_grdfiles.Rows(rowx).Cells(2).Selected = True
                        Return False
                    ElseIf Not File.Exists(DGV_grdfiles.Rows(rowx).Cells(2).Value) Then
                        MsgBox("File '" & DGV_grdfiles.Rows(rowx).Cells(2).Value & "' doesnt' exits" & vbNewLine & "Please select grid file for selected events")
                        DGV_grdfiles.Rows(rowx).Cells(2).Selected = True
                        Return False
                    End If
                    If OK Then
                        read_grid(icx, icy, ixmin, iymin, dx, dy, DGV_grdfiles.Rows(rowx).Cells(2).Value)
                        OK = False
                    Else
                        ' Later rows are read into a second set of variables. The checks compare
                        ' column count, row count, X origin, Y origin, dx and dy in that order and
                        ' stop at the first mismatch. Origins and cell sizes are compared as exact
                        ' Double values, so 0.5 and 0.50000001 count as different.
                        read_grid(ictime, ixx, ocxmin, ocymin, ordx, ordy, DGV_grdfiles.Rows(rowx).Cells(2).Value)
                        If ictime <> icx Then
                            MsgBox("Incorrect number of columns in file '" & DGV_grdfiles.Rows(rowx).Cells(2).Value & "'", MsgBoxStyle.Information)
                            DGV_grdfiles.Rows(rowx).Cells(2).Selected = True
                            Return False
                        ElseIf ixx <> icy Then
                            MsgBox("Incorrect number of row in file '" & DGV_grdfiles.Rows(rowx).Cells(2).Value & "'", MsgBoxStyle.Information)
                            DGV_grdfiles.Rows(rowx).Cells(2).Selected = True
                            Return False
                        ElseIf ocxmin <> ixmin Then
                            MsgBox("Incorrect X origin in file '" & DGV_grdfiles.Rows(rowx).Cells(2).Value & "'", MsgBoxStyle.Information)
                            DGV_grdfiles.Rows(rowx).Cells(2).Selected = True
                            Return False
                        ElseIf ocymin <> iymin Then
                            MsgBox("Incorrect Y origin in file '" & DGV_grdfiles.Rows(rowx).Cells(2).Value & "'", MsgBoxStyle.Information)
                            DGV_grdfiles.Rows(rowx).Cells(2).Selected = True
                            Return False
                        ElseIf ordx <> dx Then
                            MsgBox("Incorrect cells size (dx) in file '" & DGV_grdfiles.Rows(rowx).Cells(2).Value & "'", MsgBoxStyle.Information)
                            DGV_grdfiles.Rows(rowx).Cells(2).Selected = True
                            Return False
                        ElseIf ordy <> dy Then
                            MsgBox("Incorrect cells size (dy) in file '" & DGV_grdfiles.Rows(rowx).Cells(2).Value & "'", MsgBoxStyle.Information)
                            DGV_grdfiles.Rows(rowx).Cells(2).Selected = True
                            Return False
                        End If
                    End If
                End If
            Next
        ElseIf m_event_type = event_type.TT_parttrack Then
            ' Upper bound Count - 2: with 8 event rows plus the end-time row (9 rows), indexes 0
            ' to 7 are scanned and index 8 is left out.
            For rowy = 0 To DGV_grdfiles.Rows.Count - 2
                If DGV_grdfiles.Rows(rowy).Selected = True Then
                    If DGV_grdfiles.Rows(rowy).Cells(2).Value Is Nothing Then
                        MsgBox("Please select grid file for selected events")
                        DGV_grdfiles.Rows(rowy).Cells(2).Selected = True
                        Return False
                    ElseIf Not File.Exists(DGV_grdfiles.Rows(rowy).Cells(2).Value) Then
                        MsgBox("File '" & DGV_grdfiles.Rows(rowy).Cells(2).Value & "' doesnt' exits" & vbNewLine & "Please select grid file for selected events")
                        DGV_grdfiles.Rows(rowy).Cells(2).Selected = True
                        Return False
                    End If
                    ' Same reference-then-compare scheme as the ME_parttrack branch, with the same
                    ' order of checks.
                    If OK Then
                        read_grid(icx, icy, ixmin, iymin, dx, dy, DGV_grdfiles.Rows(rowy).Cells(2).Value)
                        OK = False
                    Else
                        read_grid(ictime, ixx, ocxmin, ocymin, ordx, ordy, DGV_grdfiles.Rows(rowy).Cells(2).Value)
                        If ictime <> icx Then
                            MsgBox("Incorrect number of columns in file '" & DGV_grdfiles.Rows(rowy).Cells(2).Value & "'", MsgBoxStyle.Information)
                            DGV_grdfiles.Rows(rowy).Cells(2).Selected = True
                            Return False
                        ElseIf ixx <> icy Then
                            MsgBox("Incorrect number of row in file '" & DGV_grdfiles.Rows(rowy).Cells(2).Value & "'", MsgBoxStyle.Information)
                            DGV_grdfiles.Rows(rowy).Cells(2).Selected = True
                            Return False
                        ElseIf ocxmin <> ixmin Then
                            MsgBox("Incorrect X origin in file '" & DGV_grdfiles.Rows(rowy).Cells(2).Value & "'", MsgBoxStyle.Information)
                            DGV_grdfiles.Rows(rowy).Cells(2).Selected = True
                            Return False
                        ElseIf ocymin <> iymin Then
                            MsgBox("Incorrect Y origin in file '" & DGV_grdfiles.Rows(rowy).Cells(2).Value & "'", MsgBoxStyle.Information)
                            DGV_grdfiles.Rows(rowy).Cells(2).Selected = True
                            Return False
                        ElseIf ordx <> dx Then
                            MsgBox("Incorrect cells size (dx) in file '" & DGV_grdfiles.Rows(rowy).Cells(2).Value & "'", MsgBoxStyle.Information)
                            DGV_grdfiles.Rows(rowy).Cells(2).Selected = True
                            Return False
                        ElseIf ordy <> dy Then
                            MsgBox("Incorrect cells size (dy) in file '" & DGV_grdfiles.Rows(rowy).Cells(2).Value & "'", MsgBoxStyle.Information)
                            DGV_grdfiles.Rows(rowy).Cells(2).Selected = True
                            Return False
                        End If
                    End If
                End If
            Next
        End If
        ' Rows are sorted ascending by column 1 before returning, so the caller reads them in that
        ' order. This sort runs in every mode, including the ones that skip validation.
        DGV_grdfiles.Sort(DGV_grdfiles.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
        Return True
    End Function
    Private Sub frmEvOpt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim nr, k As Integer
        Dim i, w As Integer
        Dim evtime As DateTime
        ' Column 0 must already exist. The calendar column added here becomes index 1 and the
        ' GridFile text column index 2, and the rest of the form addresses these columns by
        ' position.
        Dim myCalendarColumn As New CalendarColumn()
        Dim myGridCol As New DataGridViewColumn()
        myGridCol.Name = "colGrid"
        DGV_grdfiles.Columns.Add(myCalendarColumn)

        DGV_grdfiles.Columns(1).HeaderText = "Date"
        DGV_grdfiles.Columns.Add("colGrid", "GridFile")
        DGV_grdfiles.Columns(2).HeaderText = "GridFile"
        ' Starts from a single row, which the loop below stamps with the end-time label and value
        ' before the event rows are appended.
        DGV_grdfiles.RowCount = 1
        DGV_grdfiles.Columns(1).Visible = False
        DGV_grdfiles.Columns(2).Visible = False
        DGV_grdfiles.Columns(0).ReadOnly = True
        DGV_grdfiles.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        With DGV_grdfiles
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(DGV_grdfiles.DefaultCellStyle.Font, FontStyle.Bold)
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.FromArgb(69, 75, 116)
            .RowHeadersVisible = True
            ' Whole-row, multi-row selection is what OK, Sellect and the selection restore below
            ' rely on.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = True
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(2).SortMode = DataGridViewColumnSortMode.Automatic
        End With
        For k = 0 To DGV_grdfiles.Columns.Count - 1
            DGV_grdfiles.Columns(k).SortMode = DataGridViewColumnSortMode.Automatic
        Next
        For Each row As DataGridViewRow In DGV_grdfiles.Rows
            row.Cells(1).Value = "End Time For Tran.Tracker"
            row.Cells(2).Value = endtime
        Next
        For i = 0 To tot_num_event - 1
            DGV_grdfiles.Rows.Add()
        Next
        ' Tiers: fewer than 11 events gives 30, fewer than 100 gives 37, fewer than 1000 gives 44;
        ' 1000 or more keeps the current width. The layout routines and RowsAdded repeat these
        ' tiers.
        If tot_num_event < 11 Then
            DGV_grdfiles.RowHeadersWidth = 30
        ElseIf tot_num_event < 100 Then
            DGV_grdfiles.RowHeadersWidth = 37
        ElseIf tot_num_event < 1000 Then
            DGV_grdfiles.RowHeadersWidth = 44
        End If
        For k = 1 To tot_num_event
            ' w starts at 0, so event k is written into row k - 1, the same index used for
            ' m_events.
            DGV_grdfiles.Rows(w).Cells(0).Value = m_events(k - 1)
            ' If the event value cannot be converted to a date, the current time is shown instead,
            ' so the date cell always gets a value.
            Try
                evtime = m_events(k - 1)
            Catch ex As Exception
                evtime = Date.Now
            End Try
            DGV_grdfiles.Rows(w).Cells(1).Value = evtime
            ' gridfiles is indexed from 1. A name is shown only if that file exists in the folder
            ' of xparfile. Any exception, such as an index past the end of gridfiles, is ignored
            ' and leaves the cell empty.
            If Not gridfiles Is Nothing Then
                Try
                    If File.Exists(Path.GetDirectoryName(xparfile) & "\" & gridfiles(k)) Then
                        DGV_grdfiles.Rows(w).Cells(2).Value = gridfiles(k)
                    End If
                Catch ex As Exception
                End Try
            End If
            w += 1
            ' Processes pending window messages after each row, so the form stays responsive while
            ' long event lists are filled.
            Windows.Forms.Application.DoEvents()
        Next

        ' set_CompTarg turns user-added rows back on for its own mode.
        DGV_grdfiles.AllowUserToAddRows = False
        DGV_grdfiles.Columns(1).Visible = False
        DGV_grdfiles.Columns(2).Visible = False
        DGV_grdfiles.Columns(2).Width = 5
        DGV_grdfiles.Columns(1).Width = 5
        DGV_grdfiles.Columns(0).Width = 160
        ' Example with 5 events: 160 + 5 + 30 + 3 = 198 pixels wide. The per-type setup below sets
        ' the width again.
        For i = 0 To 1
            nr += DGV_grdfiles.Columns(i).Width
        Next
        ' From 11 events on, the padding rises from 3 to 20.
        If tot_num_event < 11 Then
            nr += DGV_grdfiles.RowHeadersWidth + 3
        Else
            nr += DGV_grdfiles.RowHeadersWidth + 20
        End If
        Me.Width = nr
        ' Each mode reapplies column visibility and widths and recomputes the form width,
        ' replacing the values set above. Colorflood and Capturezones also show GroupBox1 and, if
        ' their binary data is already loaded, show its file name before taking the multi-event
        ' layout.
        If m_event_type = event_type.TT_parttrack Then
            set_TranTrack()
        ElseIf m_event_type = event_type.ME_parttrack Then
            set_MultiEvent()
        ElseIf m_event_type = event_type.Colorflood Then
            GroupBox1.Visible = True
            If Not ikdata Is Nothing Then
                tb_kbffile.Text = kbfile
            End If
            set_MultiEvent()
        ElseIf m_event_type = event_type.Capturezones Then
            GroupBox1.Visible = True
            If Not icapdata Is Nothing Then
                tb_kbffile.Text = cbfile
            End If
            set_MultiEvent()
        ElseIf m_event_type = event_type.CompositeTarget Then
            set_CompTarg()
        End If
        ' Clears the selection on every row except the last before the saved picks are reapplied.
        For j = 0 To DGV_grdfiles.Rows.Count - 2
            DGV_grdfiles.Rows(j).Selected = False
        Next
        ' A single-event run counts one event without a selection list.
        If num_selected_events > 0 And Not selected_events Is Nothing Then
            For i = 1 To num_selected_events
                For j = 0 To DGV_grdfiles.Rows.Count - 1
                    ' selected_events is 1-based. Each value selects the first row whose column 0
                    ' equals it, and a value with no match selects nothing. Exit For leaves only
                    ' the inner row loop.
                    If selected_events(i) = DGV_grdfiles.Rows(j).Cells(0).Value Then
                        DGV_grdfiles.Rows(j).Selected = True
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Lays out the grid for per-event grid files: the date column is hidden, GridFile is shown at
    ''' 200 pixels, and the form is sized to the sum of all column widths.
    ''' </summary>
    Sub set_MultiEvent()
        Dim kr, icol, nr, m As Integer
        DGV_grdfiles.Columns(1).Visible = False
        DGV_grdfiles.Columns(2).Visible = True
        If m_event_type = event_type.Capturezones Then
            DGV_grdfiles.Columns(0).HeaderText = "Capture Event"
        ElseIf m_event_type = event_type.Colorflood Then
            DGV_grdfiles.Columns(0).HeaderText = "Kriging Event"
        End If
        ' Removes the row at index tot_num_event, past the event rows; when no such row exists,
        ' the exception is ignored and the rows stay as they are.
        Try
            DGV_grdfiles.Rows.RemoveAt(tot_num_event)
        Catch ex As Exception
        End Try
        DGV_grdfiles.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        DGV_grdfiles.Columns(2).Width = 200
        DGV_grdfiles.Columns(1).Width = 5
        DGV_grdfiles.Columns(0).Width = 160
        ' kr is the extra width used from 11 events up; icol is the extra width below 11.
        kr = 15
        icol = -2
        If tot_num_event < 11 Then
            DGV_grdfiles.RowHeadersWidth = 30
        ElseIf tot_num_event < 100 Then
            DGV_grdfiles.RowHeadersWidth = 37
        ElseIf tot_num_event < 1000 Then
            DGV_grdfiles.RowHeadersWidth = 44
        End If
        ' Hidden columns count too. Example with 8 events: 160 + 5 + 200 + 30 - 2 = 393.
        For m = 0 To DGV_grdfiles.Columns.Count - 1
            nr += DGV_grdfiles.Columns(m).Width
        Next
        If tot_num_event < 11 Then
            nr += DGV_grdfiles.RowHeadersWidth + icol
        Else
            nr += DGV_grdfiles.RowHeadersWidth + kr
        End If
        Me.Width = nr
    End Sub
    Private Sub rb_TranTrack_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        set_TranTrack()
    End Sub
    ''' <summary>
    ''' For TT_parttrack, shows both the date and GridFile columns, puts the end-time label and
    ''' value in the row after the events, and sizes the form. In any other mode, only the header
    ''' width and form width are recomputed, with kr and icol left at 0.
    ''' </summary>
    Sub set_TranTrack()
        Dim kr, icol, nr, m As Integer
        If m_event_type = event_type.TT_parttrack Then
            DGV_grdfiles.Columns(1).Visible = True
            DGV_grdfiles.Columns(2).Visible = True
            ' The end-time row goes at index tot_num_event, after all event rows. OK() and Load
            ' both skip this last row. Load may already have left a blank row there.
            If DGV_grdfiles.Rows.Count = tot_num_event Then DGV_grdfiles.Rows.Add()

            DGV_grdfiles.Rows(tot_num_event).Cells(0).Value = "End Time For Tran.Tracker"
            DGV_grdfiles.Rows(tot_num_event).Cells(1).Value = endtime
            DGV_grdfiles.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            DGV_grdfiles.Columns(0).Width = 160
            DGV_grdfiles.Columns(1).Width = 80
            DGV_grdfiles.Columns(2).Width = 200
            kr = 20
            icol = 3
        End If
        If tot_num_event < 11 Then
            DGV_grdfiles.RowHeadersWidth = 30
        ElseIf tot_num_event < 100 Then
            DGV_grdfiles.RowHeadersWidth = 37
        ElseIf tot_num_event < 1000 Then
            DGV_grdfiles.RowHeadersWidth = 44
        End If
        ' Example with 8 events: 160 + 80 + 200 + 30 + 3 = 473 pixels.
        For m = 0 To DGV_grdfiles.Columns.Count - 1
            nr += DGV_grdfiles.Columns(m).Width
        Next
        If tot_num_event < 11 Then
            nr += DGV_grdfiles.RowHeadersWidth + icol
        Else
            nr += DGV_grdfiles.RowHeadersWidth + kr
        End If
        Me.Width = nr
    End Sub
    Sub set_CompTarg()
        Dim i, kr, icol, nr, m As Integer
        ' Cutoffs are numbers typed in column 1, so the date column Load adds there is replaced by a
        ' text column; column 3 holds each cutoff's grid file.
        DGV_grdfiles.Columns.RemoveAt(1)
        DGV_grdfiles.Columns.Insert(1, New DataGridViewTextBoxColumn)
        DGV_grdfiles.Columns.Add("colCompGrid", "GridFile")
        DGV_grdfiles.Columns(2).Visible = False
        DGV_grdfiles.Columns(3).Visible = True
        ' Users may add cutoff rows in this mode; the RowsAdded handler sets column 0 of each new
        ' last row to True.
        DGV_grdfiles.AllowUserToAddRows = True
        DGV_grdfiles.MultiSelect = True
        DGV_grdfiles.Columns(1).HeaderText = "CutOff Value"
        DGV_grdfiles.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        DGV_grdfiles.Columns(3).Width = 260
        DGV_grdfiles.Columns(2).Width = 5
        DGV_grdfiles.Columns(1).Width = 100

        kr = 15
        icol = -2
        If tot_num_event < 11 Then
            DGV_grdfiles.RowHeadersWidth = 30
        ElseIf tot_num_event < 100 Then
            DGV_grdfiles.RowHeadersWidth = 37
        ElseIf tot_num_event < 1000 Then
            DGV_grdfiles.RowHeadersWidth = 44
        End If
        ' selected_grids is 1-based, with the cutoff in slot 1 and the grid file in slot 2. Grid i
        ' is written into row i - 1, whose column 0 is set to True.
        If num_selected_grids > 0 Then
            For i = 1 To num_selected_grids
                DGV_grdfiles.Rows.Add()
                DGV_grdfiles.Rows(i - 1).Cells(0).Value = True
                DGV_grdfiles.Rows(i - 1).Cells(3).Value = selected_grids(i, 2)
                DGV_grdfiles.Rows(i - 1).Cells(1).Value = selected_grids(i, 1)
            Next
        End If
        ' All four columns count, including the hidden 5-pixel one. Example with fewer than 11
        ' events: 160 + 100 + 5 + 260 + 30 - 2 = 553.
        For m = 0 To DGV_grdfiles.Columns.Count - 1
            nr += DGV_grdfiles.Columns(m).Width
        Next
        If tot_num_event < 11 Then
            nr += DGV_grdfiles.RowHeadersWidth + icol
        Else
            nr += DGV_grdfiles.RowHeadersWidth + kr
        End If
        Me.Width = nr
    End Sub
    ''' <summary>
    ''' Double-clicking a GridFile cell opens a file dialog that repeats until the user cancels or
    ''' picks a file inside defaultpath. Only the bare file name is stored in the cell, and
    ''' cancelling keeps the old value.
    ''' </summary>
    Private Sub DGV_grdfiles_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_grdfiles.CellContentDoubleClick
        If e.ColumnIndex = 2 Then
            Do
                Dim fdial As New OpenFileDialog
                Dim myList As New ArrayList()
                With fdial
                    .InitialDirectory = defaultpath
                    .Filter = "ASCII grdi Files(*.asc)|*.asc|All files (*.*)|*.*"
                    .FilterIndex = 1
                    ' Pre-fills the dialog with the cell's current name, so picking again starts
                    ' from the existing choice.
                    .FileName = DGV_grdfiles.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    .RestoreDirectory = True
                    .Multiselect = False
                    If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Do
                    ' Accepts the file only when defaultpath equals its folder, with or without a
                    ' trailing separator.
                    If defaultpath.TrimEnd("\"c) = Path.GetDirectoryName(.FileName).TrimEnd("\"c) Then
                        DGV_grdfiles.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Path.GetFileName(.FileName)
                        Exit Do
                    End If
                    MsgBox("Please select file from working directory!!!" & vbNewLine &
                           "Curently '" & defaultpath & "'", MsgBoxStyle.Information)
                End With
            Loop
        End If
        ' Processes pending messages before returning, whether or not a file was picked.
        Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Draws a 1-based number in each row header. ToString gives text, and adding 1 under VB's
    ''' loose conversion adds numerically, so row index 9 draws 10, not 91.
    ''' </summary>
    Private Sub dgv_well_RowPostPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DGV_grdfiles.RowPostPaint
        Dim RowHeaderWidth, centeringFactor As Integer
        ' The right edge of the drawn number sits 5 pixels inside the header width set for the
        ' same count. From 100 rows on it is 39.
        If DGV_grdfiles.Rows.Count < 11 Then
            centeringFactor = 25
        ElseIf DGV_grdfiles.Rows.Count < 100 Then
            centeringFactor = 32
        Else
            centeringFactor = 39
        End If
        Using sf As New StringFormat()
        ' Far alignment right-aligns the number at X + centeringFactor, drawn 4 pixels below the
        ' row's top.
        sf.Alignment = StringAlignment.Far
        Using b As New SolidBrush(DGV_grdfiles.RowHeadersDefaultCellStyle.ForeColor)
            e.Graphics.DrawString((e.RowIndex.ToString(CultureInfo.CurrentUICulture) + 1), DGV_grdfiles.DefaultCellStyle.Font, b, e.RowBounds.Location.X + centeringFactor, e.RowBounds.Location.Y + 4, sf)
        End Using
        End Using
    End Sub

    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        ' Records the press point; MouseMove compares against it until MouseUp clears the flag.
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub

    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown Then
            ' e is relative to the panel, which moves with the form. Pressing at (10,5) and moving
            ' to (14,5) shifts the form 4 pixels right, after which the pointer is back at (10,5)
            ' relative to the panel.
            Me.Left = Me.Left + (e.X - _MouseX)
            Me.Top = Me.Top + (e.Y - _MouseY)
        End If
    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Closes without setting DialogResult, as btn_cancel does; only btn_OK sets it to OK.
        Me.Close()
    End Sub

    Private Sub DGV_grdfiles_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DGV_grdfiles.RowsAdded
        ' The width follows the grid's total row count after the add.
        If DGV_grdfiles.RowCount < 11 Then
            DGV_grdfiles.RowHeadersWidth = 30
        ElseIf DGV_grdfiles.RowCount < 100 Then
            DGV_grdfiles.RowHeadersWidth = 37
        ElseIf DGV_grdfiles.RowCount < 1000 Then
            DGV_grdfiles.RowHeadersWidth = 44
        End If
        ' In CompositeTarget mode, each add sets True in column 0 of the row at RowCount - 1. This
        ' covers the rows set_CompTarg adds and any the user adds.
        If m_event_type = event_type.CompositeTarget Then
            DGV_grdfiles.Rows(DGV_grdfiles.RowCount - 1).Cells(0).Value = True
        End If
    End Sub

    Private Sub DGV_grdfiles_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV_grdfiles.CellMouseClick
        ' Right-clicking a GridFile data cell opens the same defaultpath-restricted dialog as a
        ' double-click. Header clicks (row -1) and other buttons are ignored.
        If e.ColumnIndex = 2 And e.RowIndex >= 0 And e.Button = MouseButtons.Right Then
            Do
                Dim fdial As New OpenFileDialog
                Dim myList As New ArrayList()
                With fdial
                    .InitialDirectory = defaultpath
                    .Filter = "ASCII grdi Files(*.asc)|*.asc|All files (*.*)|*.*"
                    .FileName = DGV_grdfiles.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    .FilterIndex = 1
                    .RestoreDirectory = True
                    .Multiselect = False
                    If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Do
                    ' Accepts the file only when defaultpath equals its folder, with or without a
                    ' trailing separator.
                    If defaultpath.TrimEnd("\"c) = Path.GetDirectoryName(.FileName).TrimEnd("\"c) Then
                        DGV_grdfiles.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Path.GetFileName(.FileName)
                        Exit Do
                    End If
                    MsgBox("Please select file from working directory!!!" & vbNewLine &
                           "Curently '" & defaultpath & "'", MsgBoxStyle.Information)
                End With
            Loop
        End If
        Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub DGV_grdfiles_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV_grdfiles.CurrentCellDirtyStateChanged
        ' Commits each edit as soon as the cell becomes dirty, so a checkbox or calendar change
        ' updates the cell value at once instead of when the cell loses focus.
        If DGV_grdfiles.IsCurrentCellDirty Then
            DGV_grdfiles.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub
    Private Sub btn_kbffile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_kbffile.Click
        ' The same button loads a kriging file in the kriging modes and a capture file in the
        ' capture modes; in any other mode it does nothing.
        If m_event_type = event_type.Importkbf Or m_event_type = event_type.Colorflood Then
            import_kbf()
        ElseIf m_event_type = event_type.Importcbf Or m_event_type = event_type.Capturezones Then
            import_cbf()
        End If
    End Sub
    Sub import_kbf()
        Dim kr, nr As Double
        Dim title, filter As String
        title = "Select Kriging Binary File."
        filter = "KT3D_H20 Kriging Binary File (*.kbf)|*.kbf"
        ' openfile leaves the chosen path in fnam. An empty result ends the import without
        ' changing kbfile, the arrays or the grid.
        openfile(title, filter, fnam)
        If fnam = "" Then Exit Sub
        kbfile = fnam
        tb_kbffile.Text = kbfile
        ' msg is filled with OK padded by spaces and passed with its length. The read counts as
        ' successful only when msg comes back equal to that exact padded text. Otherwise the
        ' trimmed text is shown and the import stops before any array is resized.
        msg = "OK                                                                                            "
        UTL_readPBFSize(msg, ixmin, iymin, irot, kr, nr, ix, iy, iz, itm, kbfile, Len(msg), Len(kbfile))
        If Not msg = "OK                                                                                            " Then
            MsgBox(Trim(msg))
            Exit Sub
        End If
        ' Arrays are sized from the header values: idx holds ix - 1 entries, idy iy - 1, ikdata
        ' one value per ix by iy node per time step, and itime one entry per step. Example: ix =
        ' 50, iy = 40, itm = 3 gives 49, 39, 50x40x3 and 3 entries.
        ReDim idx(ix - 2)
        ReDim idy(iy - 2)
        ReDim ikdata(ix - 1, iy - 1, itm - 1)
        ReDim itime(itm - 1)
        msg = "OK                                                                                            "
        ' Each array is passed by its first element, with msg reset to the padded OK beforehand
        ' for the same check. On success the grid switches to one row per time step.
        UTL_readPBF(blank, ix, iy, iz, idx(0), idy(0), ixmin, iymin, irot, itm, itime(0), ikdata(0, 0, 0), msg, kbfile, Len(msg), Len(kbfile))
        If Not msg = "OK                                                                                            " Then
            MsgBox(Trim(msg))
            Exit Sub
        End If
        set_importkbf()
    End Sub
    ''' <summary>
    ''' Mirrors import_kbf for capture files, filling cbfile, icapdata and the icx/icy/ictm group of
    ''' shared variables. OK declares its own locals with some of these names, so its checks do not
    ''' touch these values.
    ''' </summary>
    Sub import_cbf()
        Dim kr, nr As Double
        Dim title, filter As String
        title = "Select Capture Binary File."
        filter = "KT3D_H20 Capture Binary File (*.cbf)|*.cbf"
        openfile(title, filter, fnam)
        If fnam = "" Then Exit Sub
        cbfile = fnam
        tb_kbffile.Text = cbfile
        msg = "OK                                                                                            "
        UTL_readPBFSize(msg, icxmin, icymin, icrot, kr, nr, icx, icy, icz, ictm, cbfile, Len(msg), Len(cbfile))
        If Not msg = "OK                                                                                            " Then
            MsgBox(Trim(msg))
            Exit Sub
        End If
        ReDim icdx(icx - 2)
        ReDim icdy(icy - 2)
        ReDim icapdata(icx - 1, icy - 1, ictm - 1)
        ReDim ictime(ictm - 1)
        msg = "OK                                                                                            "
        UTL_readPBF(blank, icx, icy, icz, icdx(0), icdy(0), icxmin, icymin, icrot, ictm, ictime(0), icapdata(0, 0, 0), msg, cbfile, Len(msg), Len(cbfile))
        If Not msg = "OK                                                                                            " Then
            MsgBox(Trim(msg))
            Exit Sub
        End If
        set_importcbf()
    End Sub
    ''' <summary>
    ''' Switches the form into Importkbf mode and rebuilds the grid from itime. All rows are cleared
    ''' and one row per time step is added, with column 0 set to the fixed base date in evtime plus
    ''' itime(m) days; itime(m) = 30 shows the base date plus 30 days.
    ''' </summary>
    Sub set_importkbf()
        Dim m As Integer
        Dim kr, icol, nr As Integer
        Dim evtime As Date
        ' Once the mode is changed here, OK skips validation, and the checkbox and kbf button keep
        ' routing to the kriging paths.
        m_event_type = event_type.Importkbf
        DGV_grdfiles.Columns(2).Visible = False
        DGV_grdfiles.AllowUserToAddRows = False
        DGV_grdfiles.MultiSelect = True
        DGV_grdfiles.Columns(1).HeaderText = "Kriging Event"
        DGV_grdfiles.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        DGV_grdfiles.Columns(2).Width = 5
        DGV_grdfiles.Columns(1).Width = 170
        kr = 15
        icol = -2
        DGV_grdfiles.Height = 400
        evtime = #1/1/1990#
        DGV_grdfiles.Rows.Clear()
        For m = 0 To itm - 1
            DGV_grdfiles.Rows.Add()
            DGV_grdfiles.Rows(m).Cells(0).Value = DateAdd(DateInterval.Day, itime(m), evtime)
        Next
        If itm < 11 Then
            DGV_grdfiles.RowHeadersWidth = 30
        ElseIf itm < 100 Then
            DGV_grdfiles.RowHeadersWidth = 37
        ElseIf itm < 1000 Then
            DGV_grdfiles.RowHeadersWidth = 44
        End If
        ' Header and form widths follow itm, not tot_num_event. Example with column 0 at 160 and
        ' fewer than 11 steps: 160 + 170 + 5 + 30 - 2 = 363.
        For m = 0 To DGV_grdfiles.Columns.Count - 1
            nr += DGV_grdfiles.Columns(m).Width
        Next
        If itm < 11 Then
            nr += DGV_grdfiles.RowHeadersWidth + icol
        Else
            nr += DGV_grdfiles.RowHeadersWidth + kr
        End If
        Me.Width = nr
        TableLayoutPanel1.Top = 8
    End Sub
    ''' <summary>
    ''' Capture-file counterpart of set_importkbf, driven by ictm and ictime and switching to
    ''' Importcbf mode. It also processes pending messages before changing the layout.
    ''' </summary>
    Sub set_importcbf()
        Dim m As Integer
        Dim kr, icol, nr As Integer
        Dim evtime As Date
        m_event_type = event_type.Importcbf
        Windows.Forms.Application.DoEvents()
        DGV_grdfiles.Columns(2).Visible = False
        DGV_grdfiles.AllowUserToAddRows = False
        DGV_grdfiles.MultiSelect = True
        DGV_grdfiles.Columns(1).HeaderText = "Capture Event"
        DGV_grdfiles.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        DGV_grdfiles.Columns(2).Width = 5
        DGV_grdfiles.Columns(1).Width = 170
        kr = 15
        icol = -2
        DGV_grdfiles.Height = 400
        evtime = #1/1/1990#
        DGV_grdfiles.Rows.Clear()
        For m = 0 To ictm - 1
            DGV_grdfiles.Rows.Add()
            DGV_grdfiles.Rows(m).Cells(0).Value = DateAdd(DateInterval.Day, ictime(m), evtime)
        Next
        If ictm < 11 Then
            DGV_grdfiles.RowHeadersWidth = 30
        ElseIf ictm < 100 Then
            DGV_grdfiles.RowHeadersWidth = 37
        ElseIf ictm < 1000 Then
            DGV_grdfiles.RowHeadersWidth = 44
        End If
        For m = 0 To DGV_grdfiles.Columns.Count - 1
            nr += DGV_grdfiles.Columns(m).Width
        Next
        If ictm < 11 Then
            nr += DGV_grdfiles.RowHeadersWidth + icol
        Else
            nr += DGV_grdfiles.RowHeadersWidth + kr
        End If
        Me.Width = nr
        TableLayoutPanel1.Top = 8
    End Sub

    Private Sub cb_kbf_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_kbf.CheckedChanged
        ' Runs on both check and uncheck. If ikdata or icapdata is already loaded, the data is
        ' reused and only the grid is rebuilt. With no data yet, the import runs, and it rebuilds
        ' the grid only if both reads succeed.
        If m_event_type = event_type.Colorflood Or m_event_type = event_type.Importkbf Then
            If ikdata Is Nothing Then
                import_kbf()
            Else
                set_importkbf()
            End If
        ElseIf m_event_type = event_type.Capturezones Or m_event_type = event_type.Importcbf Then
            If icapdata Is Nothing Then
                import_cbf()
            Else
                set_importcbf()
            End If
        End If
    End Sub

    Private Sub DGV_grdfiles_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_grdfiles.CellContentClick

    End Sub
End Class
