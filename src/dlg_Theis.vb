' Loads well locations from an Excel, Access, point shapefile or text table, or from the wells
' already stored, and lets the user edit them before they are written into the shared
' theiswelldata array. read_file fills warray with the raw table and shows it in DGV_excel, then
' fills dgv_well with X and Y, and set_combos picks default source columns. The combo handlers
' call populate_dgw_well to copy a chosen warray column into one grid column. On OK, ok()
' validates the grid and either replaces theiswelldata or appends to it. The caller must set
' newdrift and append before the form loads, because Load uses them to choose between opening a
' new file, appending from a file and editing the stored wells.
Imports ZedGraph
Imports System.Text
Imports System.IO
Imports System.Math
Public Class dlg_Theis

#Region " Variables "

    Public error_populate As Boolean = False
    Dim Filter As String
    ''' <summary>
    ''' Upper column and row indexes of warray as set by the readers; row 0 is the header row when
    ''' header_exists is True.
    ''' </summary>
    Dim lcol, lrow As Integer
    Dim i, j As Integer
    ''' <summary>
    ''' Every branch of read_file sets this to True; only rb_noheader clears it, which makes row 0
    ''' of warray count as data.
    ''' </summary>
    Dim header_exists As Boolean = True
    ''' <summary>
    ''' The first index is the column and the second is the row; the code reads columns from 1 to
    ''' lcol and puts headers in row 0.
    ''' </summary>
    Dim warray(,) As Object              ' Excel or file information
    ''' <summary>
    ''' Reusable row buffer for DGV_excel.Rows.Add; element 0 holds the displayed row number and
    ''' elements 1 to lcol hold the warray cells.
    ''' </summary>
    Dim mrow() As Object

    ''' <summary>
    ''' Drag state for moving the form by pressing and dragging on SplitContainer2.Panel2.
    ''' </summary>
    Dim _MouseDown As Boolean
    Dim _MouseX As Integer
    Dim _MouseY As Integer
    ''' <summary>
    ''' Set by the caller before the form loads; the Load handler and ok() branch on them.
    ''' </summary>
    Public newdrift, append As Boolean
    Public inputfile As String
    ''' <summary>
    ''' The append path in Load tests er before resetting it, so a nonzero value left from earlier
    ''' stops that load.
    ''' </summary>
    Dim er As Integer
    Dim welr As Integer


#End Region
    'Event args from the DataGridView class
    Public Event DataError As DataGridViewDataErrorEventHandler

#Region " Form Functions "

    ''' <summary>
    ''' Shows the error context in a message box; for a ConstraintException it marks the row and
    ''' cell with error text and sets ThrowException to False so the grid does not rethrow.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, _
        ByVal e As DataGridViewDataErrorEventArgs)

        MessageBox.Show("Error happened " + e.Context.ToString())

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


#End Region


    ''' <summary>
    ''' ok() already sets DialogResult and closes on success; when it returns False the dialog stays
    ''' open with the failing cell selected.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If ok() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
            mKT3D.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Uses IsNumeric on the cell value; on failure it scrolls to the cell and selects it so the
    ''' user sees which one failed, and the message shows a 1-based row number.
    ''' </summary>
    Function check_numeric(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        If Not IsNumeric(dgv_well.Rows(j).Cells(xcol_num).Value) Then
            MsgBox("Entered value in row " & j + 1 & " must be numeric", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            check_numeric = False
        Else
            check_numeric = True
        End If
    End Function

    ''' <summary>
    ''' Compares the CInt form of the value with its original text, so "3" passes but "2.5" becomes
    ''' "2" and fails. "03" also fails because CInt gives "3". Non-numeric text makes CInt throw,
    ''' and an empty cell throws on ToString.
    ''' </summary>
    Function check_Integer(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        Dim dum As String = CInt(dgv_well.Rows(j).Cells(xcol_num).Value).ToString
        Dim dum1 As String = dgv_well.Rows(j).Cells(xcol_num).Value.ToString
        If dum <> dum1 Then
            MsgBox("Drift Term value in row " & j + 1 & " must be an integer", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            check_Integer = False
        Else
            check_Integer = True
        End If
    End Function
    ''' <summary>
    ''' Returns True only after every data row of dgv_well has numeric X, Y and Q and the result is
    ''' stored in theiswelldata, which is indexed (field, well). When append is False the array is
    ''' rebuilt from the grid; otherwise the grid wells are added after the stored ones.
    ''' </summary>
    Function ok() As Boolean
        If newdrift Then
            ' Sets the process working directory back to defaultpath after the file dialog used by
            ' a new load.
            If xparfile <> "" Then
                System.IO.Directory.SetCurrentDirectory(defaultpath)
            End If
        End If
        If Not append Then
            ' The grid keeps an empty new-row placeholder at the end, so Count - 2 is the last
            ' data row index, not a count: three wells plus the placeholder give Count 4 and nwell
            ' 2. With only the placeholder, nwell is -1 and the array gets no wells.
            nwell = dgv_well.Rows.Count - 2
            ' Fields go on the first index and wells on the second. The order is 0 selected, 1 X,
            ' 2 Y, 3 Q, 4 name, 5 recovery flag, 6 direction. The ReDim discards any wells stored
            ' earlier, so every row is checked first and a failed check keeps the stored wells.
            For i = 0 To nwell
                If Not (check_numeric(1, i) AndAlso check_numeric(2, i) AndAlso check_numeric(3, i)) Then Return False
            Next
            ReDim theiswelldata(6, nwell)
            For i = 0 To dgv_well.Rows.Count - 2
                theiswelldata(0, i) = dgv_well.Rows(i).Cells(0).Value
                If Not check_numeric(1, i) Then Return False
                theiswelldata(1, i) = dgv_well.Rows(i).Cells(1).Value
                If Not check_numeric(2, i) Then Return False
                theiswelldata(2, i) = dgv_well.Rows(i).Cells(2).Value
                If Not check_numeric(3, i) Then Return False
                theiswelldata(3, i) = dgv_well.Rows(i).Cells(3).Value
                theiswelldata(4, i) = dgv_well.Rows(i).Cells(4).Value
                theiswelldata(5, i) = dgv_well.Rows(i).Cells(5).Value
                ' The sign of Q sets the direction, so Q = 0 is stored as Injection; the Object
                ' compare converts numeric text before comparing.
                If theiswelldata(3, i) < 0 Then
                    theiswelldata(6, i) = "Extraction"
                Else
                    theiswelldata(6, i) = "Injection"
                End If
            Next
            ' Compares each pair of wells once (j starts after i); a pair counts as a duplicate
            ' only when both X and Y match. theiswelldata has already been rebuilt when this
            ' returns False.
            For i = 0 To theiswelldata.GetUpperBound(1)
                For j = i + 1 To theiswelldata.GetUpperBound(1)
                    If theiswelldata(1, i) = theiswelldata(1, j) And theiswelldata(2, i) = theiswelldata(2, j) Then
                        MsgBox("There are duplicates in data in row " & i + 1 & " and row " & j + 1, MsgBoxStyle.Critical)
                        dgv_well.FirstDisplayedScrollingRowIndex = j
                        dgv_well.FirstDisplayedScrollingColumnIndex = 1
                        dgv_well.Rows(j).Cells(1).Selected = True
                        Return False
                    End If
                Next
            Next
        Else
            ' nwell is again the last grid row index; new wells go at m1 + 1 onward. For example,
            ' 5 stored wells (upper bound 4) and 3 grid rows (nwell 2) grow the array to upper
            ' bound 7, and the new wells fill indexes 5 to 7.
            nwell = dgv_well.Rows.Count - 2
            Dim n1 As Integer
            Dim m1 As Integer

            ' With nothing stored, m1 = -1 makes the first new well land at index 0, and n1 = 6
            ' gives the same seven fields as the replace branch.
            If theiswelldata Is Nothing Then
                m1 = -1
                n1 = 6
                ReDim theiswelldata(n1, m1 + 1 + nwell)
            Else
                m1 = theiswelldata.GetUpperBound(1)
                n1 = theiswelldata.GetUpperBound(0)
                ' Preserve can only change the last dimension, which is why wells are kept on the
                ' second index.
                ReDim Preserve theiswelldata(n1, m1 + 1 + nwell)
            End If
            ' This branch checks each row after the array has grown, so a failed check returns
            ' with the added slots partly filled, and no duplicate check runs.
            For i = 0 To dgv_well.Rows.Count - 2
                theiswelldata(0, m1 + 1 + i) = dgv_well.Rows(i).Cells(0).Value
                If Not check_numeric(1, i) Then Return False
                theiswelldata(1, m1 + 1 + i) = dgv_well.Rows(i).Cells(1).Value
                If Not check_numeric(2, i) Then Return False
                theiswelldata(2, m1 + 1 + i) = dgv_well.Rows(i).Cells(2).Value
                If Not check_numeric(3, i) Then Return False
                theiswelldata(3, m1 + 1 + i) = dgv_well.Rows(i).Cells(3).Value
                theiswelldata(4, m1 + 1 + i) = dgv_well.Rows(i).Cells(4).Value
                theiswelldata(5, m1 + 1 + i) = dgv_well.Rows(i).Cells(5).Value
                If theiswelldata(3, m1 + 1 + i) < 0 Then
                    theiswelldata(6, m1 + 1 + i) = "Extraction"
                Else
                    theiswelldata(6, m1 + 1 + i) = "Injection"
                End If
            Next
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Releases the loaded table; a later load reads a new one.
        warray = Nothing
        Me.Close()
        Return True
    End Function
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
        mKT3D.BringToFront()
    End Sub


    ''' <summary>
    ''' col is the combo SelectedIndex minus 1 and the code reads warray column col + 1, so combo
    ''' item k copies warray column k into grid column gridcol. With a header, warray row i goes to
    ''' grid row i - 1 because row 0 holds the header. No numeric check is done here; ok() does
    ''' that.
    ''' </summary>
    Public Sub populate_dgw_well(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)
        Dim ok As Boolean
        Try
            If Not header_exists Then
                For i = 0 To lrow
                    'in any case x,y and q are numbers
                    'drift terms in integers
                    If gridcol = 5 Then
                        ' Only the exact texts True, False, n, N, r and R are accepted for the
                        ' flag column; anything else, such as "true", skips the row and keeps its
                        ' cell.
                        If warray(col + 1, i) <> "True" And warray(col + 1, i) <> "False" And warray(col + 1, i) <> "n" And warray(col + 1, i) <> "N" And warray(col + 1, i) <> "r" And warray(col + 1, i) <> "R" Then Continue For
                        If warray(col + 1, i) = "n" Or warray(col + 1, i) = "N" Or warray(col + 1, i) = "False" Then
                            ok = False
                        ElseIf warray(col + 1, i) = "r" Or warray(col + 1, i) = "R" Or warray(col + 1, i) = "True" Then
                            ok = True

                        End If
                        Try
                            dgv_well.Rows(i).Cells(gridcol).Value = ok
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    Else
                        ' Write errors are swallowed, such as when warray has more rows than the
                        ' grid, so the rows that fit are still filled.
                        Try
                            dgv_well.Rows(i).Cells(gridcol).Value = warray(col + 1, i)

                        Catch ex As Exception
                        End Try

                    End If
                Next
            Else
                For i = 1 To lrow
                    'in any case x,y and q are numbers
                    'drift terms in integers
                    If gridcol = 5 Then
                        ' The ToString compare here is case-sensitive, so the LCase tests below
                        ' only ever see the exact "True" or "False".
                        If warray(col + 1, i).ToString <> "True" And warray(col + 1, i).ToString <> "False" And warray(col + 1, i).ToString <> "n" And warray(col + 1, i).ToString <> "N" And warray(col + 1, i).ToString <> "r" And warray(col + 1, i).ToString <> "R" Then Continue For
                        If warray(col + 1, i).ToString = "n" Or warray(col + 1, i).ToString = "N" Or LCase(warray(col + 1, i).ToString) = "false" Then
                            ok = False
                        ElseIf warray(col + 1, i).ToString = "r" Or warray(col + 1, i).ToString = "R" Or LCase(warray(col + 1, i).ToString) = "true" Then
                            ok = True
                        End If
                        Try
                            dgv_well.Rows(i - 1).Cells(gridcol).Value = ok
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
    ''' Reads warray column col directly, not col + 1, and checks each value against its target
    ''' column: X, Y and Q must be numeric, column 4 must be numeric from 0 to 10 and is stored as
    ''' Integer, and column 5 must be non-numeric. The first value that fails ends the whole fill
    ''' and keeps the rows written so far.
    ''' </summary>
    Public Sub populate_dgw_well_old(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)
        Try
            If Not header_exists Then

                For i = 0 To lrow
                    'in any case x,y and q are numbers
                    'drift terms in integers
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
                    'in any case x,y and q are numbers
                    'drift terms in integers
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
    ''' Rebuilds the DGV_excel preview with warray row 0 as column headers and rows 1 to lrow as
    ''' data, plus an unnamed column 0 that shows the row number.
    ''' </summary>
    Public Sub popul_dgv_w_header(ByVal warray, ByVal lcol, ByVal lrow)
        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)
        With DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)
            .CellBorderStyle = DataGridViewCellBorderStyle.[Single]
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

                ' The row number equals the warray row index, so the first data row under the
                ' header shows 1.
                mrow(0) = j
                For i = 1 To lcol

                    mrow(i) = warray(i, j)
                Next
                DGV_excel.Rows.Add(mrow)
            Next

            DGV_excel.AutoResizeColumns()
            ' The grid width is the sum of the column widths plus 20, capped at 260: columns of
            ' 40, 100 and 80 give 240, while a sum of 300 gives 260.
            Dim Width As Integer = 0
            For i = 0 To lcol
                Width = Width + DGV_excel.Columns(i).Width
            Next
            Width = Width + 20
            If Width < 260 Then
                DGV_excel.Width = Width
            Else
                DGV_excel.Width = 260
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Headerless form of the preview: the headers come from colnames, and the rows start at
    ''' CInt(header_exists). Its only caller here clears header_exists first, so the loop starts at
    ''' row 0, and the old header line shows as data row 1 because mrow(0) is j + 1.
    ''' </summary>
    Public Sub popul_dgv_n_header()
        Dim Width As Integer
        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)
        With DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.[Single]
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
        For j = CInt(header_exists) To lrow

            mrow(0) = j + 1
            For i = 1 To lcol
                mrow(i) = warray(i, j)
            Next
            DGV_excel.Rows.Add(mrow)
        Next

        DGV_excel.AutoResizeColumns()
        Width = 0
        For i = 0 To lcol
            Width = Width + DGV_excel.Columns(i).Width
        Next
        Width = Width + 20
        If Width < 260 Then
            DGV_excel.Width = Width
        Else
            DGV_excel.Width = 260
        End If
        ' Treating row 0 as data gives one more well, so one more grid row is added; rb_noheader
        ' removes it again when the header mode comes back.
        dgv_well.Rows.Add()

    End Sub

    ''' <summary>
    ''' Toggles the form between its collapsed width (494 or 498, depending on SmallFonts, matching
    ''' the widths Load sets) and 809, which shows the data panel, and updates both labels to match.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

        If SmallFonts() Then
            If Me.Width = 494 Then
                Me.Width = 809
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 494
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
        Else
            If Me.Width = 498 Then
                Me.Width = 809
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Me.Width = 498
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
        End If
    End Sub

    Private Sub dlg_2DWellDrift_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Title As String = "Select Data File."
        Dim Filter As String
        Dim InitialFileName As String = ""
        ' Only the second Filter assignment takes effect.
        Filter = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        Filter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"

        ' With larger fonts the layout columns, grid columns and form size are set explicitly; the
        ' collapsed width here must equal the one Label7_Click compares against.
        If SmallFonts() Then
            Me.Width = 494
        Else
            TableLayoutPanel1.ColumnStyles(0).Width = 45
            TableLayoutPanel1.ColumnStyles(1).Width = 45
            TableLayoutPanel1.ColumnStyles(3).Width = 95
            TableLayoutPanel1.ColumnStyles(4).Width = 95
            TableLayoutPanel1.ColumnStyles(5).Width = 70
            TableLayoutPanel1.ColumnStyles(6).Width = 90
            TableLayoutPanel1.ColumnStyles(7).Width = 60


            dgv_well.Columns(0).Width = 20
            dgv_well.Columns(1).Width = 95
            dgv_well.Columns(2).Width = 95
            dgv_well.Columns(3).Width = 70
            dgv_well.Columns(4).Width = 90
            dgv_well.Columns(5).Width = 60

            SplitContainer6.SplitterDistance = 636
            Me.Width = 498
            Me.Height = 328
        End If


        ' Removes data rows from the bottom up until only the placeholder new row is left, which a
        ' DataGridView does not let you remove.
        While dgv_well.Rows.Count > 1
            dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
        End While
        welr = 1
        If newdrift Then
            Dim MyOpenFileDialog As New OpenFileDialog()
            MyOpenFileDialog.Title = Title
            MyOpenFileDialog.Filter = Filter
            MyOpenFileDialog.FileName = InitialFileName

            ' Setting DialogResult to Cancel makes a modal form close without reading a file.
            If MyOpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Else
                inputfile = MyOpenFileDialog.FileName
                er = 0
                ' read_file fills both grids and the combos; on failure Load stops and the text
                ' box is not updated.
                If Not read_file(inputfile) Then Exit Sub
            End If
        ElseIf Not newdrift And append Then
            Dim MyOpenFileDialog As New OpenFileDialog()
            MyOpenFileDialog.Title = Title
            MyOpenFileDialog.Filter = Filter
            MyOpenFileDialog.FileName = InitialFileName

            If MyOpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Else
                inputfile = MyOpenFileDialog.FileName
                If er <> 0 Then
                    Exit Sub
                End If
                er = 0
                If Not read_file(inputfile) Then Exit Sub
            End If
            If Not theiswelldata Is Nothing Then
                ' Scrolls to the row after oldwellnumber, but only when that row is within the
                ' bound of theiswelldata.
                If oldwellnumber < theiswelldata.GetUpperBound(1) Then
                    dgv_well.FirstDisplayedScrollingRowIndex = oldwellnumber + 1
                    dgv_well.FirstDisplayedScrollingColumnIndex = 1
                    dgv_well.Rows(oldwellnumber + 1).Selected = True
                End If
            End If

        ElseIf Not newdrift Then
            ' Edit mode copies the stored wells into the grid and needs theiswelldata to exist.
            ' The flag field becomes True for "r" or "true" in any case and False for anything
            ' else.
            For i = 0 To theiswelldata.GetUpperBound(1)

                ' Rows.Add inserts before the placeholder, so the new row has index i.
                dgv_well.Rows.Add()
                dgv_well.Rows(i).Cells(0).Value = theiswelldata(0, i)
                dgv_well.Rows(i).Cells(1).Value = theiswelldata(1, i)

                dgv_well.Rows(i).Cells(2).Value = theiswelldata(2, i)

                dgv_well.Rows(i).Cells(3).Value = theiswelldata(3, i)
                dgv_well.Rows(i).Cells(4).Value = theiswelldata(4, i)
                If LCase(theiswelldata(5, i).ToString) = "r" Or LCase(theiswelldata(5, i).ToString) = "true" Then
                    dgv_well.Rows(i).Cells(5).Value = True
                Else
                    dgv_well.Rows(i).Cells(5).Value = False
                End If
                If Not SmallFonts() Then dgv_well.Rows(i).Height = 25
            Next
        End If
        ' In edit mode no file is chosen, so this shows whatever inputfile already holds.
        datafl_box.Text = inputfile
    End Sub
    ''' <summary>
    ''' Picks a reader by extension, in any case; any other extension goes to the text reader, whose
    ''' result is not checked. Each branch sets header_exists to True and rebuilds the preview. Grid
    ''' rows 0 to lrow - 1 then take X and Y from warray columns 1 and 2 of rows 1 to lrow: lrow = 3
    ''' gives three wells from warray rows 1, 2 and 3.
    ''' </summary>
    Function read_file(ByVal fnam As String) As Boolean
        Dim oin As String
        oin = System.IO.Path.GetExtension(fnam)
        If LCase(System.IO.Path.GetExtension(fnam)) = ".xls" Or LCase(System.IO.Path.GetExtension(fnam)) = ".xlsx" Or LCase(System.IO.Path.GetExtension(fnam)) = ".xlsm" Or LCase(System.IO.Path.GetExtension(fnam)) = ".xlsb" Then
            header_exists = True
            GroupBox7.Enabled = True
            If Not read_excel2007file(fnam, warray, lcol, lrow) Then Return False
            DGV_excel.ColumnCount = lcol + 1
            popul_dgv_w_header(warray, lcol, lrow)
        ElseIf LCase(System.IO.Path.GetExtension(fnam)) = ".mdb" Or LCase(System.IO.Path.GetExtension(fnam)) = ".accdb" Then
            header_exists = True
            If Not read_access(fnam, warray, lcol, lrow) Then Return False
            popul_dgv_w_header(warray, lcol, lrow)
        ElseIf LCase(System.IO.Path.GetExtension(fnam)) = ".shp" Then
            header_exists = True
            If Not read_point_shp(fnam, warray, lcol, lrow) Then Return False
            popul_dgv_w_header(warray, lcol, lrow)

        Else
            GroupBox7.Enabled = True
            header_exists = True
            read_txtfile(fnam, lcol, lrow, warray)
            popul_dgv_w_header(warray, lcol, lrow)
        End If
        For i = 0 To lrow - 1
            dgv_well.Rows.Add()
            dgv_well.Rows(i).Cells(0).Value = True
            dgv_well.Rows(i).Cells(1).Value = warray(1, i + 1)
            dgv_well.Rows(i).Cells(2).Value = warray(2, i + 1)
            dgv_well.Rows(i).Cells(5).Value = "R"
            If Not SmallFonts() Then dgv_well.Rows(i).Height = 25

        Next
        ' Setting the combo defaults fires their handlers, which overwrite the grid columns from
        ' the chosen warray columns.
        set_combos()
        Return True

    End Function
    ''' <summary>
    ''' Item 0 of each combo is colnames(0), which the handlers ignore; item k names warray column
    ''' k, followed by its header text in parentheses when a header exists.
    ''' </summary>
    Sub set_combos()

        cb_x.Items.Clear()
        cb_y.Items.Clear()
        cb_q.Items.Clear()
        cb_welname.Items.Clear()
        cb_type.Items.Clear()
        cb_x.Items.Add(colnames(0))
        cb_y.Items.Add(colnames(0))
        cb_q.Items.Add(colnames(0))
        cb_welname.Items.Add(colnames(0))
        cb_type.Items.Add(colnames(0))
        For i = 1 To lcol
            If Not header_exists Then
                cb_x.Items.Add(colnames(i))
                cb_y.Items.Add(colnames(i))
                cb_q.Items.Add(colnames(i))
                cb_welname.Items.Add(colnames(i))
                cb_type.Items.Add(colnames(i))
            Else
                cb_x.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_y.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_q.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_welname.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
                cb_type.Items.Add(colnames(i) & " (" & warray(i, 0) & ")")
            End If
        Next
        ' The defaults map X, Y, Q, name and type to columns 1 to 5. With fewer columns, for
        ' example lcol = 3, setting index 4 throws, the exception is swallowed, and cb_type keeps
        ' no selection.
        Try
            cb_x.SelectedIndex = 1
            cb_y.SelectedIndex = 2
            cb_q.SelectedIndex = 3
            cb_welname.SelectedIndex = 4
            cb_type.SelectedIndex = 5
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Puts default values into the last data row, just above the placeholder; errors are
    ''' swallowed, such as when only the placeholder exists.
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
    ''' <summary>
    ''' Counts the rows that are not the placeholder, starting from 1, so the result is the number
    ''' of data rows plus one.
    ''' </summary>
    Private Sub dgv_well_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs)
        Dim welr As Integer = 1
        For Each row As DataGridViewRow In dgv_well.Rows
            If row.IsNewRow Then
            Else
                welr = welr + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Item k (k &gt; 0) copies warray column k into grid column 1 (X); item 0 does nothing.
    ''' </summary>
    Private Sub cb_x_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_x.SelectedIndexChanged
        Try
            If cb_x.SelectedIndex > 0 Then
                populate_dgw_well(cb_x.SelectedIndex - 1, lrow, warray, 1)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub cb_y_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_y.SelectedIndexChanged
        Try
            If cb_y.SelectedIndex > 0 Then
                populate_dgw_well(cb_y.SelectedIndex - 1, lrow, warray, 2)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the chosen column into grid column 3 (Q); ok() later takes the direction from the
    ''' sign of this value.
    ''' </summary>
    Private Sub cb_q_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_q.SelectedIndexChanged
        Try
            If cb_q.SelectedIndex > 0 Then
                populate_dgw_well(cb_q.SelectedIndex - 1, lrow, warray, 3)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Target column 5 is the recovery flag; errors here are swallowed without a message.
    ''' </summary>
    Private Sub cb_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_type.SelectedIndexChanged
        Try
            If cb_type.SelectedIndex > 0 Then
                populate_dgw_well(cb_type.SelectedIndex - 1, lrow, warray, 5)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Switching header mode rebuilds the preview and the combos. When it goes back to header mode,
    ''' a grid with more than lrow data rows plus the placeholder loses its last data row, which is
    ''' the extra row that popul_dgv_n_header added.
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
    ''' Copies the chosen column into grid column 4, the well name.
    ''' </summary>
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
    ''' The grid is cleared before reading, so a failed read leaves it empty. On success the header
    ''' option is reset, because read_file always assumes a header row.
    ''' </summary>
    Private Sub datafl_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datafl_But.Click
        Dim ofl As String
        Dim Title As String = "Select Data File."
        Dim Filter As String
        Dim InitialFileName As String = ""
        Filter = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        Filter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"

        Dim MyOpenFileDialog As New OpenFileDialog()
        MyOpenFileDialog.Title = Title
        MyOpenFileDialog.Filter = Filter
        MyOpenFileDialog.FileName = InitialFileName

        If MyOpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            ofl = MyOpenFileDialog.FileName
            Do While dgv_well.Rows.Count > 1
                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            Loop

            If Not read_file(ofl) Then Exit Sub

            datafl_box.Text = ofl
            rb_header.Checked = True

        End If

    End Sub


    ''' <summary>
    ''' Draws the 1-based row number in each row: with Option Strict off, adding 1 to the index text
    ''' gives a numeric sum, so index 0 shows 1. Far alignment puts the text's right edge at X + 42.
    ''' </summary>
    Private Sub dgv_well_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgv_well.RowPostPaint
        Using format As StringFormat = New StringFormat()
        format.Alignment = StringAlignment.Far


        Using _oRowBrushBackColor As SolidBrush = New SolidBrush(dgv_well.RowHeadersDefaultCellStyle.ForeColor)
            e.Graphics.DrawString(e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture) + 1, _
            dgv_well.DefaultCellStyle.Font, _
            _oRowBrushBackColor, _
            e.RowBounds.Location.X + 42, _
            e.RowBounds.Location.Y + 4, format)

        End Using
        End Using

    End Sub
    ''' <summary>
    ''' Stores the press point in panel coordinates; MouseMove uses it as the anchor for moving the
    ''' form.
    ''' </summary>
    Private Sub SplitContainer2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub

    Private Sub SplitContainer2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown Then
            ' Moves the form by the mouse offset from the press point. Because the panel moves
            ' with the form, the anchor stays under the cursor: pressing at x = 100 and moving to
            ' x = 110 shifts the form 10 pixels.
            Me.Left += e.X - _MouseX
            Me.Top += e.Y - _MouseY
        End If
    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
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
    ''' Reuses the existing frmXY unless it has been disposed, hides this dialog while it is shown,
    ''' and records mTheis in activefrm.
    ''' </summary>
    Private Sub btn_getline1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_getline1.Click
        If mXY Is Nothing OrElse mXY.IsDisposed Then
            mXY = New frmXY
        End If
        Me.Hide()
        mXY.Show()
        activefrm = m_activeform.mTheis
    End Sub

    Private Sub dgv_well_RowsAdded1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgv_well.RowsAdded
    End Sub
End Class
