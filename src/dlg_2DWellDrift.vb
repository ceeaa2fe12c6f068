' Builds and edits a table of well points with drift terms. It reads an Excel, Access, point
' shapefile or text table into warray and shows it raw in DGV_excel, then copies source columns
' picked in six combo boxes into dgv_well. On load, newdrift chooses between opening a new data
' file through read_file and refilling dgv_well from the existing weldriftdata. read_file sets
' warray, lcol and lrow, then set_combos picks default columns, and every selection change calls
' populate_dgw_well to overwrite one grid column. OK validates every row, packs the grid into
' weldriftdata and hands it with q2dfile to write_welldrift.
Imports System.IO

Public Class dlg_2DWellDrift
    Public Event DataError As System.Windows.Forms.DataGridViewDataErrorEventHandler
    Public error_populate As Boolean = False
    Dim Filter As String
    ''' <summary>
    ''' i and j are fields, so every method that loops on them shares the same counters; a loop over
    ''' i must not call code that loops on i itself.
    ''' </summary>
    Dim lcol, lrow, i, j As Integer
    ''' <summary>
    ''' True when row 0 of warray holds column titles and data starts at row 1; False when row 0 is
    ''' already data.
    ''' </summary>
    Dim header_exists As Boolean = True
    ''' <summary>
    ''' warray is indexed (column, row), with columns 1 to lcol and rows 0 to lrow; mrow is the
    ''' reusable buffer for one DGV_excel row.
    ''' </summary>
    Dim warray(,) As Object, mrow() As Object
    ''' <summary>
    ''' True: Load asks for a data file and OK derives the output name from xparfile; False: Load
    ''' refills the grid from the current weldriftdata.
    ''' </summary>
    Public newdrift As Boolean
    Public inputfile As String
    ''' <summary>
    ''' Error flag passed ByRef to read_file; 0 means the file was read, 1 means a reader returned
    ''' False.
    ''' </summary>
    Dim er As Integer
    ''' <summary>
    ''' Stored in weldriftdata row 4 for every well, because the grid has no column for it.
    ''' </summary>
    Dim welr As Integer
    ''' <summary>
    ''' e.Context is a flag set, so one error can show several of these boxes; only a
    ''' ConstraintException is marked on the row and cell and kept from being rethrown.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) _
    Handles dgv_well.DataError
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
    ''' Returns False and scrolls to and selects the offending cell when the value is not numeric;
    ''' the message shows the row 1-based, so j = 0 reads as row 1.
    ''' </summary>
    Function check_numeric(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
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
    ''' Accepts only values whose text survives a round trip through CInt: "3" passes, while "2.0"
    ''' and "2.4" both become "2" and fail. CInt throws on non-numeric text, so check_numeric must
    ''' run first, as OK does with OrElse.
    ''' </summary>
    Function check_Integer(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        Dim vc As String = CInt(dgv_well.Rows(j).Cells(xcol_num).Value).ToString
        Dim vx As String = dgv_well.Rows(j).Cells(xcol_num).Value.ToString
        If vc <> vx Then
            MsgBox("Drift Term value in row " & j + 1 & " must be an integer", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            Return False
        Else
            Return True
        End If
    End Function
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If OK() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only after every row passes validation, no two rows share the same x and y, and
    ''' write_welldrift succeeds.
    ''' </summary>
    Function OK() As Boolean
        ' Rows 0 to Count-2 are covered, so the final grid row (the blank entry row) is excluded;
        ' x, y, q and drift must be numeric and drift must also be an integer.
        For i = 0 To dgv_well.Rows.Count - 2
            If check_numeric(1, i) = False OrElse check_numeric(2, i) = False OrElse check_numeric(3, i) = False Then Return False
            If check_numeric(5, i) = False OrElse check_Integer(5, i) = False Then Return False
        Next
        ' With 4 data rows plus the entry row, Count is 5, nwell is 3 and weldriftdata gets
        ' columns 0 to 3, one per data row, and rows 0 to 7.
        nwell = dgv_well.Rows.Count - 2
        ReDim weldriftdata(7, nwell)
        For i = 0 To dgv_well.Rows.Count - 2
            weldriftdata(0, i) = dgv_well.Rows(i).Cells(0).Value
            If check_numeric(1, i) = False Then Return False
            weldriftdata(1, i) = dgv_well.Rows(i).Cells(1).Value
            If check_numeric(2, i) = False Then Return False
            weldriftdata(2, i) = dgv_well.Rows(i).Cells(2).Value
            If check_numeric(3, i) = False Then Return False
            weldriftdata(3, i) = dgv_well.Rows(i).Cells(3).Value
            ' Row 4 always gets welr, and the name from grid column 4 goes to row 7 below; Load
            ' reads the rows back in the same layout.
            weldriftdata(4, i) = welr
            If check_numeric(5, i) = False Then Return False
            If check_Integer(5, i) = False Then Return False
            weldriftdata(5, i) = dgv_well.Rows(i).Cells(5).Value
            ' The checkbox in grid column 6 is stored as "R" when checked and "N" otherwise.
            If dgv_well.Rows(i).Cells(6).Value = True Then
                weldriftdata(6, i) = "R"
            Else
                weldriftdata(6, i) = "N"
            End If
            weldriftdata(7, i) = dgv_well.Rows(i).Cells(4).Value
        Next
        ' Each pair i < j is compared on x and y only; the first match stops the check and scrolls
        ' to the later row j.
        For i = 0 To weldriftdata.GetUpperBound(1)
            For j = i + 1 To weldriftdata.GetUpperBound(1)
                If weldriftdata(1, i) = weldriftdata(1, j) And weldriftdata(2, i) = weldriftdata(2, j) Then
                    MsgBox("There are duplicates in data in row " & i + 1 & " and row " & j + 1, MsgBoxStyle.Critical)
                    dgv_well.FirstDisplayedScrollingRowIndex = j
                    dgv_well.FirstDisplayedScrollingColumnIndex = 1
                    dgv_well.Rows(j).Cells(1).Selected = True

                    Return False
                End If
            Next
        Next
        ' Only a new table gets a fresh name: with xparfile "model.par" q2dfile becomes
        ' defaultpath & "model_WD.txt". defaultpath is joined without a separator, so it has to
        ' end with one.
        If newdrift Then
            If xparfile <> "" Then
                Directory.SetCurrentDirectory(defaultpath)
                q2dfile = defaultpath & Path.GetFileNameWithoutExtension(xparfile) & "_WD.txt"
            End If
        End If
        If write_welldrift(q2dfile, weldriftdata) = False Then Return False
        Return True
    End Function
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' col is one less than the source column, so combo index k gives col = k - 1 and reads
    ''' warray(k, i). Only grid column gridcol is written; the other columns keep their values.
    ''' </summary>
    Public Sub populate_dgw_well(ByVal col As Object, ByVal lrow As Object, ByVal warray As Object, ByVal gridcol As Object)
        Dim xcheck As Boolean
        Try
            If header_exists = False Then 'starts with 0
                For i = 0 To lrow
                    If gridcol = 6 Then
                        ' The type column takes only True, False, n, N, r or R (case-sensitive for
                        ' True and False); any other value skips the row and leaves its checkbox
                        ' as it was.
                        If Convert.ToString(warray(col + 1, i)) <> "True" And Convert.ToString(warray(col + 1, i)) <> "False" And Convert.ToString(warray(col + 1, i)) <> "n" And Convert.ToString(warray(col + 1, i)) <> "N" And Convert.ToString(warray(col + 1, i)) <> "r" And Convert.ToString(warray(col + 1, i)) <> "R" Then
                            Continue For
                        Else
                            If warray(col + 1, i) = "n" Or warray(col + 1, i) = "N" Or warray(col + 1, i) = "False" Then
                                xcheck = False
                            ElseIf warray(col + 1, i) = "r" Or warray(col + 1, i) = "R" Or warray(col + 1, i) = "True" Then
                                xcheck = True
                            End If
                        End If
                        ' Each cell has its own Try, so a failing row shows its message and the
                        ' loop goes on with the next row.
                        Try
                            dgv_well.Rows(i).Cells(gridcol).Value = xcheck
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    Else
                        Try
                            dgv_well.Rows(i).Cells(gridcol).Value = warray(col + 1, i)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                Next
            Else
                ' Row 0 is the header, so source row i goes to grid row i - 1: source rows 1 to
                ' lrow fill grid rows 0 to lrow-1.
                For i = 1 To lrow
                    If gridcol = 6 Then
                        If Convert.ToString(warray(col + 1, i)) <> "True" And Convert.ToString(warray(col + 1, i)) <> "False" And Convert.ToString(warray(col + 1, i)) <> "n" And Convert.ToString(warray(col + 1, i)) <> "N" And Convert.ToString(warray(col + 1, i)) <> "r" And Convert.ToString(warray(col + 1, i)) <> "R" Then
                            Continue For
                        Else
                            If warray(col + 1, i) = "n" Or warray(col + 1, i) = "N" Or warray(col + 1, i) = "False" Then
                                xcheck = False
                            ElseIf warray(col + 1, i) = "r" Or warray(col + 1, i) = "R" Or warray(col + 1, i) = "True" Then
                                xcheck = True
                            End If
                        End If

                        Try
                            dgv_well.Rows(i - 1).Cells(gridcol).Value = xcheck
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    Else
                        Try
                            dgv_well.Rows(i - 1).Cells(gridcol).Value = warray(col + 1, i)
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If

                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads warray(col, i) rather than col + 1 and stops at the first rejected value instead of
    ''' skipping it, so the rows after it stay unchanged.
    ''' </summary>
    Public Sub populate_dgw_well_old(ByVal col As Object, ByVal lrow As Object, ByVal warray As Object, ByVal gridcol As Object)
        Try
            If header_exists = False Then 'starts with 0
                For i = 0 To lrow
                    If gridcol = 0 Or gridcol = 1 Or gridcol = 2 Then
                        If Not IsNumeric(warray(col, i)) Then Return
                        dgv_well.Rows(i).Cells(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 3 Then
                        ' Column 3 takes numbers from 0 to 10 only and stores them truncated by
                        ' CInt.
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then Return
                        dgv_well.Rows(i).Cells(gridcol).Value = CInt(warray(col, i))
                    ElseIf gridcol = 4 Then
                        ' Column 4 rejects numeric values, so a numeric entry ends the fill.
                        If IsNumeric(warray(col, i)) Then Return
                        dgv_well.Rows(i).Cells(gridcol).Value = warray(col, i)
                    Else
                        dgv_well.Rows(i).Cells(gridcol).Value = warray(col, i)
                    End If
                Next
            Else
                For i = 1 To lrow
                    If gridcol = 0 Or gridcol = 1 Or gridcol = 2 Then
                        If Not IsNumeric(warray(col, i)) Then Return
                        dgv_well.Rows(i - 1).Cells(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 3 Then
                        If Not IsNumeric(warray(col, i)) Or warray(col, i) < 0 Or warray(col, i) > 10 Then Return
                        dgv_well.Rows(i - 1).Cells(gridcol).Value = CInt(warray(col, i))
                    ElseIf gridcol = 4 Then
                        If IsNumeric(warray(col, i)) Then Return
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
    ''' Shows warray in DGV_excel with row 0 as the column titles; column 0 holds the source row
    ''' number and columns 1 to lcol hold the data.
    ''' </summary>
    Public Sub popul_dgv_w_header(ByVal warray As Object, ByVal lcol As Object, ByVal lrow As Object)
        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1
        ' mrow has lcol + 2 slots for lcol + 1 grid columns and is reused for every row.
        ReDim mrow(lcol + 1)
        With Me.DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
        End With
        With DGV_excel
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
                ' The number in column 0 is the warray row index, so the first data row shows 1.
                mrow(0) = j
                For i = 1 To lcol
                    mrow(i) = warray(i, j)
                Next
                DGV_excel.Rows.Add(mrow)
            Next
            DGV_excel.AutoResizeColumns()
            ' The width is the sum of the column widths plus 20, capped at 347: columns of 30, 80
            ' and 80 give 210, while a sum of 400 gives 347.
            Dim totalWidth As Integer = 0
            For i = 0 To lcol
                totalWidth += DGV_excel.Columns(i).Width
            Next
            totalWidth += 20
            If totalWidth < 347 Then
                DGV_excel.Width = totalWidth
            Else
                DGV_excel.Width = 347
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Uses the fields warray, lcol and lrow filled by read_file, and titles columns from colnames
    ''' because row 0 is treated as data.
    ''' </summary>
    Public Sub popul_dgv_n_header()
        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)
        With Me.DGV_excel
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
        ' CInt(False) is 0 and CInt(True) is -1; from rb_noheader_CheckedChanged header_exists has
        ' just been set False, so rows start at 0 and the old header row shows as data labelled 1.
        For j = CInt(header_exists) To lrow
            mrow(0) = j + 1
            For i = 1 To lcol
                mrow(i) = warray(i, j)
            Next
            DGV_excel.Rows.Add(mrow)
        Next
        DGV_excel.AutoResizeColumns()
        Dim totalWidth As Integer = 0
        For i = 0 To lcol
            totalWidth += DGV_excel.Columns(i).Width
        Next
        totalWidth += 20
        If totalWidth < 347 Then
            DGV_excel.Width = totalWidth
        Else
            DGV_excel.Width = 347
        End If

        ' Treating row 0 as data adds one well, so dgv_well gets one more row;
        ' rb_noheader_CheckedChanged removes it again when the header is switched back on.
        dgv_well.Rows.Add()

    End Sub
    ''' <summary>
    ''' Toggles between the collapsed width set in Load and a wider one showing the data panel; any
    ''' other width, such as after a manual resize, collapses. The Return keeps the small-font sizes
    ''' from falling through to the other pair.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        If SmallFonts() Then
            If Me.Width = 564 Then
                Me.Width = 840
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 564
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
            Return
        End If
        If Me.Width = 568 Then
            Me.Width = 929
            Label7.Text = "<<"
            Label1.Text = "Hide Data"
        Else
            Me.Width = 568
            Label7.Text = ">>"
            Label1.Text = "Show Data"
        End If
    End Sub
    ''' <summary>
    ''' Sizes the form, sets welr, then either asks for a data file (newdrift True) or loads
    ''' weldriftdata into dgv_well. Choosing Cancel in the file dialog closes this form with
    ''' DialogResult.Cancel.
    ''' </summary>
    Private Sub dlg_2DWellDrift_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tstring As String = "Select Data File."
        Dim filt As String = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        filt = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        Dim fstring As String = ""
        If SmallFonts() Then
            Me.Width = 564
        Else
            ' The panel widths repeat the grid column widths in pairs: panel column 1 with grid
            ' column 0, and panel columns 3 to 8 with grid columns 1 to 6.
            TableLayoutPanel1.ColumnStyles(0).Width = 45
            TableLayoutPanel1.ColumnStyles(1).Width = 20
            TableLayoutPanel1.ColumnStyles(3).Width = 95
            TableLayoutPanel1.ColumnStyles(4).Width = 95
            TableLayoutPanel1.ColumnStyles(5).Width = 70
            TableLayoutPanel1.ColumnStyles(6).Width = 100
            TableLayoutPanel1.ColumnStyles(7).Width = 60
            TableLayoutPanel1.ColumnStyles(8).Width = 60

            dgv_well.Columns(0).Width = 20
            dgv_well.Columns(1).Width = 95
            dgv_well.Columns(2).Width = 95
            dgv_well.Columns(3).Width = 70
            dgv_well.Columns(4).Width = 100
            dgv_well.Columns(5).Width = 60
            dgv_well.Columns(6).Width = 60
            SplitContainer3.SplitterDistance = 566
            Me.Width = 568
            Me.Height = 328
            Label1.Left = 440
            Label7.Left = 513
            OK_Button.Left = 45
            Cancel_Button.Left = 150
        End If
        ' A quarter of the mean of xsiz and ysiz: with 100 and 200 that is 37.5, which CInt rounds
        ' to the even integer 38.
        welr = CInt((xsiz + ysiz) / 2.0 * 0.25)
        If newdrift = True Then
            Dim fd As OpenFileDialog = New OpenFileDialog()
            fd.Title = tstring
            fd.Filter = filt
            fd.FileName = fstring
            If fd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
                Return
            Else
                inputfile = fd.FileName
            End If
            If er <> 0 Then Return
        End If
        datafl_box.Text = inputfile
        If newdrift = False Then
            ' Maps the stored rows back onto the grid exactly as OK wrote them: row 7 goes to the
            ' name column 4, and "R" or "r" in row 6 checks the type box.
            For i = 0 To weldriftdata.GetUpperBound(1)
                dgv_well.Rows.Add()
                dgv_well.Rows(i).Cells(0).Value = weldriftdata(0, i)
                dgv_well.Rows(i).Cells(1).Value = weldriftdata(1, i)
                dgv_well.Rows(i).Cells(2).Value = weldriftdata(2, i)
                dgv_well.Rows(i).Cells(3).Value = weldriftdata(3, i)
                dgv_well.Rows(i).Cells(4).Value = weldriftdata(7, i)
                dgv_well.Rows(i).Cells(5).Value = weldriftdata(5, i)
                If weldriftdata(6, i) = "R" Or weldriftdata(6, i) = "r" Then
                    dgv_well.Rows(i).Cells(6).Value = True
                Else
                    dgv_well.Rows(i).Cells(6).Value = False
                End If
                ' Each Rows.Add raises dgv_well_RowsAdded, which sets defaults on the new row; the
                ' assignments above then overwrite them.
                If SmallFonts() = False Then dgv_well.Rows(i).Height = 25
            Next
        Else
            er = 0
            read_file(inputfile, er)
            If er <> 0 Then Return
        End If
    End Sub
    ''' <summary>
    ''' Picks a reader by extension and sets er to 1 and returns if it fails; then adds one grid row
    ''' per data row with x and y from warray columns 1 and 2, and set_combos applies the default
    ''' column choices.
    ''' </summary>
    Public Sub read_file(ByVal fnam As String, ByRef er As Integer)
        Dim ext As String = Path.GetExtension(fnam)
        ' LCase makes the extension test case-insensitive, so ".XLSX" and ".xlsx" both go to the
        ' Excel reader.
        If LCase(Path.GetExtension(fnam)) = ".xls" Or LCase(Path.GetExtension(fnam)) = ".xlsx" Or LCase(Path.GetExtension(fnam)) = ".xlsm" Or LCase(Path.GetExtension(fnam)) = ".xlsb" Then
            header_exists = True
            GroupBox7.Enabled = True
            If read_excel2007file(fnam, warray, lcol, lrow) = False Then er = 1 : Return
            DGV_excel.ColumnCount = lcol + 1
            popul_dgv_w_header(warray, lcol, lrow)
        ElseIf LCase(Path.GetExtension(fnam)) = ".mdb" Or LCase(Path.GetExtension(fnam)) = ".accdb" Then
            header_exists = True
            GroupBox7.Enabled = True
            If read_access(fnam, warray, lcol, lrow) = False Then er = 1 : Return
            popul_dgv_w_header(warray, lcol, lrow)
        ElseIf LCase(Path.GetExtension(fnam)) = ".shp" Then
            ' A shapefile also sets header_exists but leaves GroupBox7 in its current enabled
            ' state.
            header_exists = True
            If read_point_shp(fnam, warray, lcol, lrow) = False Then er = 1 : Return
            popul_dgv_w_header(warray, lcol, lrow)
        Else
            GroupBox7.Enabled = True
            header_exists = True
            read_txtfile(fnam, lcol, lrow, warray)
            popul_dgv_w_header(warray, lcol, lrow)
        End If
        ' Data sits in warray rows 1 to lrow, so grid row i takes source row i + 1; lrow = 5 gives
        ' 5 grid rows, each with its type checked.
        For i = 0 To lrow - 1
            dgv_well.Rows.Add()
            dgv_well.Rows(i).Cells(1).Value = warray(1, i + 1)
            dgv_well.Rows(i).Cells(2).Value = warray(2, i + 1)
            dgv_well.Rows(i).Cells(6).Value = True
            If SmallFonts() = False Then dgv_well.Rows(i).Height = 25
        Next
        ' set_combos fills and selects the combo boxes, and each selection change rewrites one
        ' grid column.
        set_combos()
    End Sub
    ''' <summary>
    ''' Item 0 of each combo is colnames(0) and means no column; item k stands for warray column k,
    ''' with its header text added in brackets when a header exists.
    ''' </summary>
    Public Sub set_combos()
        cb_x.Items.Clear()
        cb_y.Items.Clear()
        cb_q.Items.Clear()
        cb_drift.Items.Clear()
        cb_type.Items.Clear()
        cb_name.Items.Clear()
        cb_x.Items.Add(colnames(0))
        cb_y.Items.Add(colnames(0))
        cb_q.Items.Add(colnames(0))
        cb_drift.Items.Add(colnames(0))
        cb_type.Items.Add(colnames(0))
        cb_name.Items.Add(colnames(0))
        For i = 1 To lcol
            If header_exists = False Then
                cb_x.Items.Add(colnames(i))
                cb_y.Items.Add(colnames(i))
                cb_q.Items.Add(colnames(i))
                cb_drift.Items.Add(colnames(i))
                cb_type.Items.Add(colnames(i))
                cb_name.Items.Add(colnames(i))
            Else
                cb_x.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_y.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_q.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_drift.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_type.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_name.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
            End If
        Next
        ' Default choices assume the order x, y, q, name, drift, type in columns 1 to 6. With lcol
        ' = 4, cb_drift.SelectedIndex = 5 throws, the empty Catch ends the block, and drift and
        ' type stay unselected.
        Try
            cb_x.SelectedIndex = 1
            cb_y.SelectedIndex = 2
            cb_q.SelectedIndex = 3
            cb_name.SelectedIndex = 4
            cb_drift.SelectedIndex = 5
            cb_type.SelectedIndex = 6

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills defaults into row Count - 2, the row just above the entry row, rather than e.RowIndex,
    ''' so it relies on rows being added one at a time in that position. With no data row the index
    ''' is -1 and the empty Catch ignores it.
    ''' </summary>
    Private Sub dgv_well_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgv_well.RowsAdded
        Try
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(0).Value = True
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(1).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(2).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(3).Value = 0
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(5).Value = "1"
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(6).Value = False
            dgv_well.Rows(dgv_well.Rows.Count - 2).Cells(4).Value = "-"
        Catch ex As Exception
        End Try
    End Sub
    Private Sub dgv_well_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgv_well.RowsRemoved
        Dim iRowCount As Integer = 1
        For Each r As DataGridViewRow In dgv_well.Rows
            If r.IsNewRow Then Continue For
            iRowCount += 1
        Next
    End Sub
    ''' <summary>
    ''' The six combo handlers map onto grid columns: x to 1, y to 2, q to 3, name to 4, drift to 5
    ''' and type to 6. Choosing item 0 leaves the column unchanged, except for drift.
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
    Private Sub cb_drift_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_drift.SelectedIndexChanged
        Try
            If cb_drift.SelectedIndex > 0 Then
                populate_dgw_well(cb_drift.SelectedIndex - 1, lrow, warray, 5)
            Else
                ' With no drift column chosen every data row gets drift 1: col is -1 here, so
                ' populate_dgw_well reads tm(0, i), which is 1 for rows 0 to lrow.
                Dim tm(1, lrow) As Integer
                For i = 0 To lrow
                    tm(0, i) = 1
                Next
                populate_dgw_well(cb_drift.SelectedIndex - 1, lrow, tm, 5)
                tm = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub cb_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_type.SelectedIndexChanged
        Try
            If cb_type.SelectedIndex > 0 Then populate_dgw_well(cb_type.SelectedIndex - 1, lrow, warray, 6)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub cb_name_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_name.SelectedIndexChanged
        Try
            If cb_name.SelectedIndex > 0 Then populate_dgw_well(cb_name.SelectedIndex - 1, lrow, warray, 4)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fires both when rb_noheader is checked and when it is cleared, so one handler covers both
    ''' header states and then rebuilds the combos.
    ''' </summary>
    Private Sub rb_noheader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_noheader.CheckedChanged
        If rb_noheader.Checked Then
            header_exists = False
            popul_dgv_n_header()
        Else
            header_exists = True
            ' Drops the extra row added by popul_dgv_n_header: with lrow = 5 there are 5 data rows
            ' plus the entry row, so a count of 7 means one row too many.
            If dgv_well.Rows.Count > lrow + 1 Then
                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            End If
            popul_dgv_w_header(warray, lcol, lrow)
        End If
        set_combos()
    End Sub
    ''' <summary>
    ''' Replaces the whole table: all data rows are removed, leaving only the entry row, before the
    ''' new file is read.
    ''' </summary>
    Private Sub datafl_But_Click(sender As System.Object, e As System.EventArgs) Handles datafl_But.Click
        Dim tstring As String = "Select Data File."
        Dim filt As String = "ASCII (*.txt, *.dat)|*.txt; *.dat|Microsoft Excel (*.xls)|*.xls|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        filt = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        Dim fstring As String = ""
        Dim fd As OpenFileDialog = New OpenFileDialog()
        fd.Title = tstring
        fd.Filter = filt
        fd.FileName = fstring
        If fd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Return
        Else
            fstring = fd.FileName
        End If
        Do Until dgv_well.Rows.Count <= 1
            dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
        Loop
        er = 0
        read_file(fstring, er)
        If er <> 0 Then Return
        datafl_box.Text = fstring
        ' Checking rb_header clears rb_noheader, and that runs its handler with header_exists set
        ' to True.
        rb_header.Checked = True
    End Sub
    Private Sub dgv_well_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_well.CellContentClick
    End Sub
    ''' <summary>
    ''' Draws the 1-based row number right-aligned so it ends 42 pixels from the left edge of the
    ''' row.
    ''' </summary>
    Private Sub dgv_well_RowPostPaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgv_well.RowPostPaint
        Using sf As New StringFormat()
        sf.Alignment = StringAlignment.Far
        Using b As New SolidBrush(dgv_well.RowHeadersDefaultCellStyle.ForeColor)
            ' ToString gives text, and "+ 1" in VB adds numerically, so row index 4 is drawn as 5.
            e.Graphics.DrawString(e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture) + 1, dgv_well.DefaultCellStyle.Font, b, e.RowBounds.Location.X + 42, e.RowBounds.Location.Y + 4, sf)
        End Using
        End Using
    End Sub
    ''' <summary>
    ''' Drag state for moving the form by Panel2 of SplitContainer2 while the mouse button is held.
    ''' </summary>
    Private _MouseDown As Boolean
    Private _MouseX As Integer
    Private _MouseY As Integer
    Private Sub SplitContainer2_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub
    ''' <summary>
    ''' e.X and e.Y are panel coordinates and the panel moves with the form, so the offset is taken
    ''' from the press point: pressed at (10, 10) and moved to (15, 12), the form moves 5 right and
    ''' 2 down.
    ''' </summary>
    Private Sub SplitContainer2_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown Then
            Left += e.X - _MouseX
            Top += e.Y - _MouseY
        End If
    End Sub
    Private Sub SplitContainer2_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub
    ''' <summary>
    ''' Closes without calling OK, so nothing is validated or written.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub Label7_MouseHover(sender As Object, e As System.EventArgs) Handles Label7.MouseHover
        ' Hovering lightens Label7; Label4_MouseLeave, which handles Label7.MouseLeave, restores
        ' the darker colour.
        Label7.BackColor = Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(242, Byte), Integer))
    End Sub
    Private Sub Label4_MouseLeave(sender As Object, e As System.EventArgs) Handles Label7.MouseLeave
        Label7.BackColor = Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(163, Byte), Integer))
    End Sub
    Private Sub SplitContainer2_Panel2_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer2.Panel2.Paint
    End Sub
End Class
