' Shows, as a table, how much map area falls into each band of capture frequency across a set of
' selected events. On load, the form builds one capture-grid file name per event and lets the user
' pick events; recalculate then runs calc_freeqMap, calc_area and popul_dgv_w_header in that
' order. calc_freeqMap fills the shared percap grid and the grid size fields, and calc_area bins
' percap into the shared areas array that the table shows. Leaving the interval box repeats the
' whole pass, rereading every grid.
Imports System.IO

Public Class dlg_FreqMapArea
    Public Event DataError As System.Windows.Forms.DataGridViewDataErrorEventHandler
    Public error_populate As Boolean = False
    Dim Filter As String
    Dim lcol, lrow, i, j As Integer
    Dim header_exists As Boolean = True
    Dim mrow() As Object
    ''' <summary>
    ''' Row 0 holds each class's upper frequency bound (a fraction up to 1) and row 1 holds the area
    ''' summed into that class; column 0 is the lower bound 0.
    ''' </summary>
    Dim areas(1, 100) As Object
    ''' <summary>
    ''' Per cell (x, y, 0), the fraction of selected events in which the cell counted as captured.
    ''' </summary>
    Dim percap(1, 1, 1) As Double
    ''' <summary>
    ''' Cell counts in x and y and the cell sizes, filled by reference in calc_freeqMap and reused
    ''' by calc_area and the total area.
    ''' </summary>
    Dim icx As Integer
    Dim icy As Integer
    Dim drx As Double
    Dim dry As Double

    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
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
        ' A ConstraintException is marked on the row and cell and not rethrown; any other
        ' exception keeps the grid's default handling.
        If TypeOf (e.Exception) Is ConstraintException Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"
            e.ThrowException = False
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Sub popul_dgv_w_header(ByVal array)
        Dim l, k As Integer
        Dim csum, isum As Single

        ' The first dimension's upper bound is 1 for areas, so mrow(l + 1) is the percentage
        ' column; k is the number of classes.
        l = array.GetUpperBound(0)
        k = array.GetUpperBound(1)

        DGV_excel.Rows.Clear()
        ReDim mrow(l + 2)

        Try

            ' Column 0 is the lower bound 0 and has no row, so rows start at class 1.
            For j = 1 To k

                mrow(0) = FormatNumber(array(0, j) * 100, 1)
                mrow(1) = FormatNumber(array(1, j), 0)
                ' The class share of the total area, e.g. 500 out of 2000 gives 25.0.
                mrow(l + 1) = FormatNumber(array(l, j) / tb_totalArea.Text * 100, 1)
                isum += array(1, j)
                csum += array(l, j) / tb_totalArea.Text * 100
                DGV_excel.Rows.Add(mrow)
            Next j
            tb_tot_perc.Text = FormatNumber(csum, 1)
            tb_tot_capArea.Text = FormatNumber(isum, 0)

            ' The grid is widened when there are more than ten class rows.
            If k > 10 Then
                DGV_excel.Width = 219
            Else
                DGV_excel.Width = 203
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Dim _MouseDown As Boolean
    Dim _MouseX As Integer
    Dim _MouseY As Integer
    Public newdrift As Boolean
    Public inputfile As String
    Dim er As Integer
    Dim welr As Integer

    ''' <summary>
    ''' Dragging Panel2 moves the whole form: the press point is stored and each move shifts the
    ''' form by the offset from it.
    ''' </summary>
    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub

    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown Then Me.Left += e.X - _MouseX
        If _MouseDown Then Me.Top += e.Y - _MouseY
    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub dlg_FreqMapArea_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Load all capture zone grids
        Dim localpath As String
        Dim i As Integer

        localpath = System.IO.Path.GetFileNameWithoutExtension(parfile)

        ' Each capture grid is named after the parameter file plus one event, so gridfiles is
        ' filled from index 1 while m_events starts at 0.
        Call mTools.Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
        'Fill search string   
        ReDim gridfiles(tot_num_event)
        For i = 1 To tot_num_event
            gridfiles(i) = localpath & "_" & m_events(i - 1) & "_capture.asc"
        Next i
        m_event_type = event_type.Capturezones

        Dim nosupport As Boolean
        nosupport = mTools.event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True)

        ' recalculate runs only when event_selector returns True; otherwise the form stays empty.
        If Not nosupport Then
            Exit Sub
        Else
            recalculate()
        End If
    End Sub

    Public Sub recalculate()
        Call calc_freeqMap(icx, icy, drx, dry)
        Call calc_area(icx, icy, drx, dry)

        ' The whole grid extent is (columns × cell width) × (rows × cell height); the percentages
        ' in the table divide by this text.
        tb_totalArea.Text = FormatNumber(icx * drx * icy * dry, 0)
        popul_dgv_w_header(areas)
    End Sub

    Sub calc_area(ByVal icx, ByVal icy, ByVal drx, ByVal dry)
        'Create areas array
        Dim m, n As Integer
        Dim nclass As Integer

        ReDim areas(1, 100)

        areas(0, 0) = 0
        ' Bounds rise by the interval percentage until they reach 1, which is clamped and ends the
        ' loop. An interval of 10 gives 0.1, 0.2 … 1.0, and nclass becomes 10.
        For i = 1 To 100
            areas(0, i) = CSng(areas(0, i - 1) + CDbl(tb_interval.Text) / 100)

            If areas(0, i) >= 1 Then
                areas(0, i) = 1
                Exit For
            End If
        Next i
        nclass = i
        ' Preserve keeps the bounds just built and trims the unused columns.
        ReDim Preserve areas(1, nclass)

        For m = 0 To icy - 1
            For n = 0 To icx - 1
                For i = 1 To nclass
                    ' Each class is the half-open range (lower, upper], so a cell with frequency 0
                    ' falls in no class, and 0.25 with a 10 interval lands in class 3.
                    If percap(n, m, 0) > areas(0, i - 1) And percap(n, m, 0) <= areas(0, i) Then
                        areas(1, i) += drx * dry
                        Exit For
                    End If
                Next i
            Next n
        Next m
    End Sub

    Sub calc_freeqMap(ByRef nrx As Integer, ByRef nry As Integer, ByRef dx As Double, ByRef dy As Double)

        If xparfile = "noparfile" Or xparfile = "" Then
            MsgBox("No active KT3D_H2O parameter file", MsgBoxStyle.Exclamation, "Warning")
            Exit Sub
        End If

        Call Directory.SetCurrentDirectory(defaultpath)

        'File|line and counters
        Dim fname As String
        Dim rmx As Double
        Dim rmy As Double
        Dim aline As String
        Dim word As String
        Dim gridpath As String

        Dim temp_grd(1, 1, 1) As Double
        Dim i, j, l As Integer
        Dim m, n As Integer
        Dim xmn, ymn As Double


        'Get grid dimensions
        gridpath = gridfiles(1)
        If Not File.Exists(gridpath) Then
            MsgBox("File '" & gridpath & "' doesn't exist", MsgBoxStyle.Critical)
            Exit Sub
        Else
            FileOpen(1, gridpath, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            Try
            ' Each of the six header lines is parsed twice: the first result is kept as the
            ' keyword and the second as the value.
            aline = LineInput(1)
            'Header
            word = wordparse(aline, 0, 0)
            nrx = wordparse(aline, 0, 0)
            aline = LineInput(1)
            word = wordparse(aline, 0, 0)
            nry = wordparse(aline, 0, 0)
            aline = LineInput(1)
            word = wordparse(aline, 0, 0)
            rxmn = wordparse(aline, 0, 0)
            aline = LineInput(1)
            word = wordparse(aline, 0, 0)
            rymn = wordparse(aline, 0, 0)
            aline = LineInput(1)
            word = wordparse(aline, 0, 0)
            rmx = wordparse(aline, 0, 0)
            aline = LineInput(1)
            word = wordparse(aline, 0, 0)
            rmy = wordparse(aline, 0, 0)
            Finally
                FileClose(1)
            End Try
        End If

        ' ReDim clears percap to zero before the counts are added up; the error paths below redim
        ' it again so that no partial counts are left.
        ReDim percap(nrx - 1, nry - 1, 0)

        ReDim temp_grd(nrx - 1, nry - 1, 0)

        For l = 1 To num_selected_events
            fname = gridfiles(l)
            If Not File.Exists(fname) Then
                MsgBox("File '" & fname & "' doesn't exist", MsgBoxStyle.Critical)
                ReDim percap(nrx - 1, nry - 1, 0)
                Exit Sub
            Else
                i = nrx
                j = nry
                ' The message buffer is padded to a fixed length and passed with its length to the
                ' grid reader; anything other than the padded "OK" means the read failed.
                msg = "OK                                                                                            "
                Call UTL_READASCIIGRD(0, i, j, temp_grd(0, 0, 0), xmn, ymn, dx, dy, msg, fname, Len(msg), Len(fname))
                If msg <> "OK                                                                                            " Then
                    MsgBox(Trim(msg))
                    ReDim percap(nrx - 1, nry - 1, 0)
                    Exit Sub
                End If

                ' Cell sizes that differ from the header would make the counts from different
                ' files line up on different cells, so the pass stops.
                If dx <> rmx Or dy <> rmy Then
                    MsgBox("Error reading grid, (grid size)")
                    ReDim percap(nrx - 1, nry - 1, 0)
                    Exit Sub
                End If

                Try
                    For m = 0 To nry - 1
                        For n = 0 To nrx - 1
                            ' A cell with a value above 10 counts as captured in this event; rows
                            ' are flipped (m to nry - m - 1) when stored in percap.
                            If temp_grd(n, m, 0) > 10 Then
                                percap(n, nry - m - 1, 0) += 1
                            End If
                        Next n
                    Next m
                    ' Lets the form repaint between files, since each event reads a whole grid.
                    Application.DoEvents()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        Next l

        For m = 0 To nry - 1
            For n = 0 To nrx - 1
                ' Turns counts into frequencies, e.g. a cell captured in 3 of 4 events gets 0.75.
                percap(n, m, 0) = percap(n, m, 0) / num_selected_events
            Next n
        Next m

    End Sub

    ''' <summary>
    ''' Any change to the interval rebuilds the classes, and also rereads all grids, because
    ''' recalculate repeats the full pass.
    ''' </summary>
    Private Sub tb_interval_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_interval.Leave
        Call recalculate()
    End Sub


End Class
