' A dialog that loads pond drift point data from an Excel workbook, an Access database, a point
' shapefile or a text file, shows the raw table in DGV_excel, and lets the user map file columns
' onto the editable dgv_well grid through the combo boxes. The newdrift and append flags, set
' before the dialog is shown, decide what the Load handler does: read a new file, read a file to
' add to existing data, or refill the grid from IRRPonddriftdata for editing. The file table lives
' in warray, lcol, lrow and header_exists, which every reading and populating method shares. On
' OK, ok() checks every grid row and then writes the rows into the shared IRRPonddriftdata array,
' either replacing it or adding them after its last column.
Imports System.IO
Imports System.Data.OleDb
Imports MapWinUtility
Public Class dlg_IRRPondDrift
    Inherits System.Windows.Forms.Form
    Public Event DataError As DataGridViewDataErrorEventHandler
    Public error_populate As Boolean = False
    Private Filter As String
    Private lcol As Integer
    Private lrow As Integer
    ''' <summary>
    ''' i and j are class fields, not locals, so every method that loops with them shares one
    ''' counter; a call that reaches populate_dgw_well (for example by setting a combo's
    ''' SelectedIndex) inside an i loop would move that loop's counter.
    ''' </summary>
    Private i As Integer
    Private j As Integer
    ''' <summary>
    ''' When True, row 0 of warray holds column names and data starts at row 1; when False, row 0 is
    ''' data too. read_file sets it True for every format, and only the header radio buttons change
    ''' it.
    ''' </summary>
    Private header_exists As Boolean = True
    ''' <summary>
    ''' File table indexed (column, row), filled by the reader functions and read by every populate
    ''' method.
    ''' </summary>
    Private warray(,) As Object
    ''' <summary>
    ''' Row buffer reused by both DGV_excel fill methods; it is sized one past lcol, so its last
    ''' slot is never filled.
    ''' </summary>
    Private mrow() As Object
    ''' <summary>
    ''' Drag state for moving the borderless form by its SplitContainer2 panel: set on mouse down,
    ''' used on move, cleared on mouse up.
    ''' </summary>
    Private _MouseDown As Boolean
    Private _MouseX As Integer
    Private _MouseY As Integer

    ''' <summary>
    ''' Both flags must be set before the form loads, because the Load handler and ok() branch on
    ''' them.
    ''' </summary>
    Public newdrift As Boolean
    Public append As Boolean
    Public inputfile As String
    Private er As Integer

    Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Shows a message box naming the context of each data error, plus a second box for the four
    ''' contexts it tests. Only a ConstraintException is marked on the row and cell and kept from
    ''' being rethrown; every other error keeps the grid's default ThrowException behaviour.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
        'When an error happens, display information in the dialog
        MessageBox.Show("Error happened " & e.Context.ToString)
        'When commit error happened show dialog message with description
        If e.Context = DataGridViewDataErrorContexts.Commit Then
            MessageBox.Show("Commit error")
        End If
        If e.Context = DataGridViewDataErrorContexts.CurrentCellChange Then
            MessageBox.Show("Cell change")
        End If
        'When error formatting happened show dialog with description
        If e.Context = DataGridViewDataErrorContexts.Parsing Then
            MessageBox.Show("parsing error")
        End If
        'When error leaving control happened show dialog message
        If e.Context = DataGridViewDataErrorContexts.LeaveControl Then
            MessageBox.Show("leave control error")
        End If

        If (TypeOf e.Exception Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub


    ''' <summary>
    ''' ok() sets the OK result and closes the form itself once all rows are stored; this handler
    ''' closes only when ok() returns True.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If ok() Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns False, with a message giving the 1-based row number, when the cell is not numeric;
    ''' an empty cell fails too, since IsNumeric(Nothing) is False. Before returning it scrolls to
    ''' the cell and selects it so the user sees which value to fix.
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
    ''' Compares the value's text with the text of its CInt conversion, so "3" passes while "3.0"
    ''' and "2.5" fail ("3" and "2" differ from the originals). The value must already be numeric
    ''' and not Nothing, or CInt or ToString throws; ok() keeps that order by calling check_numeric
    ''' on the same cell first.
    ''' </summary>
    Public Function check_Integer(ByVal xcol_num As Integer, ByVal j As Integer) As Boolean
        Dim sInt As String = CInt(dgv_well.Rows(j).Cells(xcol_num).Value).ToString
        Dim shgh As String = dgv_well.Rows(j).Cells(xcol_num).Value.ToString
        If sInt <> shgh Then
            MsgBox("Drift Term value in row " & j + 1 & " must be an integer", MsgBoxStyle.Critical)
            dgv_well.FirstDisplayedScrollingRowIndex = j
            dgv_well.FirstDisplayedScrollingColumnIndex = xcol_num
            dgv_well.Rows(j).Cells(xcol_num).Selected = True
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Validates every grid row, then copies the six cells of each row into IRRPonddriftdata,
    ''' indexed (cell, row), either as a new array or added after the existing columns when append
    ''' is set. The last grid row is always left out of both the checks and the copy. Any failed
    ''' check stops at once and returns False with the offending cell selected.
    ''' </summary>
    Public Function ok() As Boolean

        If newdrift Then
            'set the default file name for the well data
            If xparfile <> "" Then
                IO.Directory.SetCurrentDirectory(defaultpath)
                IRRpfile = defaultpath + IO.Path.GetFileNameWithoutExtension(xparfile) + "_IRRP.txt"
            End If
        End If

        For i = 0 To dgv_well.Rows.Count - 2
            ' OrElse stops at the first failing check, so check_Integer runs only on a cell
            ' check_numeric has already accepted.
            If Not check_numeric(1, i) OrElse Not check_numeric(2, i) OrElse Not check_numeric(4, i) OrElse Not check_Integer(4, i) Then Return False
        Next

        If Not append Then
            ' nwell is the upper bound, not the count: a grid with 4 data rows plus the last row
            ' has Count 5, so nwell is 3 and the array gets columns 0 to 3. With no data rows
            ' nwell is -1 and the array has no columns.
            nwell = dgv_well.Rows.Count - 2
            IRRPonddriftdata = New Object(5, nwell) {}
            ' Every row has already passed the checks above, so the checks inside the copy loop
            ' do not fail here.
            For i = 0 To dgv_well.Rows.Count - 2
                IRRPonddriftdata(0, i) = dgv_well.Rows(i).Cells(0).Value ' data
                If Not check_numeric(1, i) Then Return False
                IRRPonddriftdata(1, i) = dgv_well.Rows(i).Cells(1).Value 'col_x
                If Not check_numeric(2, i) Then Return False
                IRRPonddriftdata(2, i) = dgv_well.Rows(i).Cells(2).Value 'col_y
                IRRPonddriftdata(3, i) = dgv_well.Rows(i).Cells(3).Value ' pondID
                If Not check_numeric(4, i) Then Return False
                If Not check_Integer(4, i) Then Return False
                IRRPonddriftdata(4, i) = dgv_well.Rows(i).Cells(4).Value 'Drift Term
                IRRPonddriftdata(5, i) = dgv_well.Rows(i).Cells(5).Value 'strenght
            Next
        Else ' APPEND
            nwell = dgv_well.Rows.Count - 2
            Dim oldwell As Integer
            Dim oldcol As Integer
            ' With no earlier data, oldwell -1 makes the write offset oldwell + 1 + i start at
            ' column 0, exactly as in the replace branch.
            If IRRPonddriftdata Is Nothing Then

                oldwell = -1
                oldcol = 5
                ReDim IRRPonddriftdata(oldcol, oldwell + 1 + nwell)
            Else
                ' ReDim Preserve may only change the last dimension, so the cell count stays
                ' oldcol and only the row dimension grows. Example: upper bound 9 with 3 new rows
                ' gives nwell 2, a new upper bound of 12, and writes at columns 10 to 12.
                oldwell = IRRPonddriftdata.GetUpperBound(1)
                oldcol = IRRPonddriftdata.GetUpperBound(0)
                ReDim Preserve IRRPonddriftdata(oldcol, oldwell + 1 + nwell)
            End If

            ' Every row has already passed the checks above, so the added columns are filled
            ' completely.
            For i = 0 To dgv_well.Rows.Count - 2
                IRRPonddriftdata(0, oldwell + 1 + i) = dgv_well.Rows(i).Cells(0).Value ' data
                If Not check_numeric(1, i) Then Return False
                IRRPonddriftdata(1, oldwell + 1 + i) = dgv_well.Rows(i).Cells(1).Value 'col_x
                If Not check_numeric(2, i) Then Return False
                IRRPonddriftdata(2, oldwell + 1 + i) = dgv_well.Rows(i).Cells(2).Value 'col_y
                IRRPonddriftdata(3, oldwell + i + 1) = dgv_well.Rows(i).Cells(3).Value ' pondID
                If Not check_numeric(4, i) Then Return False
                If Not check_Integer(4, i) Then Return False
                IRRPonddriftdata(4, oldwell + 1 + i) = dgv_well.Rows(i).Cells(4).Value 'Drift Term
                IRRPonddriftdata(5, oldwell + i + 1) = dgv_well.Rows(i).Cells(5).Value 'strenght
            Next
        End If
        ' The form closes here after storing the rows.
        Me.DialogResult = DialogResult.OK
        warray = Nothing
        Me.Close()
    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies one file column into one grid column for each data row. Combo item k arrives as col k
    ''' - 1 and is read back as warray column col + 1 = k; gridcol g writes grid cell g + 1, because
    ''' cell 0 is left alone. With a header, file row i goes to grid row i - 1; without one, row i
    ''' goes to row i.
    ''' </summary>
    Public Sub populate_dgw_well(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)
        Try
            If Not header_exists Then
                For i = 0 To lrow
                    Try
                        dgv_well.Rows(i).Cells(gridcol + 1).Value = warray(col + 1, i)
                    Catch ex As Exception
                        ' An exception on one row, such as a grid row or array index that does not
                        ' exist, only skips that row; the rest are still copied.
                        Continue For
                    End Try
                Next

            Else ' ###### (if the vrcat has header
                For i = 1 To lrow
                    Try
                        dgv_well.Rows(i - 1).Cells(gridcol + 1).Value = warray(col + 1, i)
                    Catch ex As Exception
                        Continue For
                    End Try
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Variant that reads warray column col into grid cell gridcol directly, without the +1 shifts,
    ''' and checks values by target column. The first value that fails its check returns at once,
    ''' leaving later rows unchanged.
    ''' </summary>
    Public Sub populate_dgw_well_old(ByVal col, ByVal lrow, ByVal warray, ByVal gridcol)

        Try
            If Not header_exists Then
                For i = 0 To lrow
                    'check if it is numeric first

                    If gridcol = 0 Or gridcol = 1 Or gridcol = 2 Then
                        If Not IsNumeric(warray(col, i)) Then
                            Return
                        End If
                        dgv_well.Rows(i).Cells(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 3 Then
                        ' Values for cell 3 must be numeric and between 0 and 10 inclusive; they
                        ' are stored as CInt.
                        If (Not IsNumeric(warray(col, i))) Or (warray(col, i) < 0) Or (warray(col, i) > 10) Then
                            Return
                        End If
                        dgv_well.Rows(i).Cells(gridcol).Value = CInt(warray(col, i))
                    ElseIf gridcol = 4 Then '####### Strenght
                        If IsNumeric(warray(col, i)) Then
                            Return
                        End If
                        dgv_well.Rows(i).Cells(gridcol).Value = warray(col, i)
                    Else
                        dgv_well.Rows(i).Cells(gridcol).Value = warray(col, i)
                    End If
                Next
            Else '(if the vrcat has header
                For i = 1 To lrow
                    '####(the next 2 lines eliminate the well id and y coordinte being anything but numeric
                    If gridcol = 0 Or gridcol = 1 Or gridcol = 2 Then
                        If Not IsNumeric(warray(col, i)) Then
                            Return
                        End If
                        dgv_well.Rows(i - 1).Cells(gridcol).Value = warray(col, i)
                    ElseIf gridcol = 3 Then
                        If (Not IsNumeric(warray(col, i))) Or (warray(col, i) < 0) Or (warray(col, i) > 10) Then
                            Return
                        End If
                        dgv_well.Rows(i - 1).Cells(gridcol).Value = CInt(warray(col, i))
                    ElseIf gridcol = 4 Then '####### Strenght
                        If IsNumeric(warray(col, i)) Then
                            Return
                        End If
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
    ''' Rebuilds DGV_excel from a table whose row 0 holds the column names: grid column i takes the
    ''' name warray(i, 0), and file rows 1 to lrow become grid rows with all columns 0 to lcol,
    ''' including column 0.
    ''' </summary>
    Public Sub popul_dgv_w_header(ByVal warray, ByVal lcol, ByVal lrow)
        'THIS MODULE POPULATE THE DGV_EXCEL WITH HEADER
        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)
        With Me.DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(Me.DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With

        DGV_excel.Columns(0).Name = ""

        ' Column 0 keeps an empty name; only columns 1 to lcol take a header text.
        For i = 1 To lcol
            DGV_excel.Columns(i).Name = warray(i, 0)
            DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Try
            For j = 1 To lrow
                ' fill the other fields
                For i = 0 To lcol
                    mrow(i) = warray(i, j)
                Next
                DGV_excel.Rows.Add(mrow)
            Next
            DGV_excel.AutoResizeColumns()
            Dim wi As Integer
            wi = 0
            For i = 0 To lcol
                wi = wi + DGV_excel.Columns(i).Width
            Next
            ' Total width is the sum of the column widths plus 20, capped at 260: three 60-pixel
            ' columns give 200, five give 320 and are cut to 260.
            wi = wi + 20 ' add extra for the row index column width
            If wi < 260 Then
                DGV_excel.Width = wi
            Else
                DGV_excel.Width = 260
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds DGV_excel treating every warray row as data: headers come from colnames, and column
    ''' 0 shows a 1-based row number instead of warray column 0.
    ''' </summary>
    Public Sub popul_dgv_n_header()
        '====================Change the dgv_excel only if the user wants to
        '                   change between (yes), there is header in the data file
        '                       and (no) there is no header
        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)


        With Me.DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(Me.DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)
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

        ' CInt(True) is -1 and CInt(False) is 0 in Visual Basic; the only shown caller sets
        ' header_exists False first, so j starts at 0 and the former header row is shown as data
        ' row 1.
        For j = CInt(header_exists) To lrow
            mrow(0) = j + 1
            ' fill the other fields
            For i = 1 To lcol
                mrow(i) = warray(i, j)
            Next
            DGV_excel.Rows.Add(mrow)
        Next
        DGV_excel.AutoResizeColumns()

        Dim wi As Integer
        wi = 0
        For i = 0 To lcol
            wi = wi + DGV_excel.Columns(i).Width
        Next
        wi = wi + 20 ' add extra for the row index column width
        If wi < 260 Then
            DGV_excel.Width = wi
        Else
            DGV_excel.Width = 260
        End If
        ' Showing the header row as data means one more data row, so dgv_well gets one more row;
        ' switching back to a header in rb_noheader_CheckedChanged removes it.
        dgv_well.Rows.Add()
    End Sub
    ''' <summary>
    ''' Toggles between the narrow 484-pixel form and the wide form that shows the data table (780
    ''' pixels with small fonts, 840 otherwise), updating the arrow and the label text to match.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.Click
        If SmallFonts() Then
            If (Width = 484) Then
                Width = 780
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Width = 484
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
        Else
            ' 486 is also treated as narrow because Load sets that width for large fonts.
            If (Width = 484 OrElse Width = 486) Then
                Width = 840
                Label7.Text = "<<"
                Label1.Text = "Hide Data"
            Else
                Width = 484
                Label7.Text = ">>"
                Label1.Text = "Show Data"
            End If
        End If

    End Sub
    ''' <summary>
    ''' With large fonts the table columns, grid columns, splitter and buttons get fixed sizes
    ''' before any data is loaded. Then the flags pick a mode: newdrift reads a chosen file; append
    ''' without newdrift reads a chosen file and scrolls to the first row after oldwellnumber;
    ''' neither refills the grid from IRRPonddriftdata.
    ''' </summary>
    Private Sub dlg_2DWellDrift_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim idxshp As Integer
        Dim sDlgTitle As String = "Select Data File."
        Dim sFilter As String = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        ' This filter replaces the one set on the line above, so the open dialog offers Excel,
        ' Access, shapefile, ASCII and all files.
        sFilter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        Dim sInitialFile As String = ""
        If SmallFonts() Then
            Me.Width = 484
        Else
            TableLayoutPanel1.ColumnStyles(0).Width = 45
            TableLayoutPanel1.ColumnStyles(1).Width = 20
            TableLayoutPanel1.ColumnStyles(2).Width = 95
            TableLayoutPanel1.ColumnStyles(3).Width = 95
            TableLayoutPanel1.ColumnStyles(4).Width = 70
            TableLayoutPanel1.ColumnStyles(5).Width = 60
            TableLayoutPanel1.ColumnStyles(6).Width = 80
            TableLayoutPanel1.ColumnStyles(7).Width = 80

            dgv_well.Columns(0).Width = 20
            dgv_well.Columns(1).Width = 95
            dgv_well.Columns(2).Width = 95
            dgv_well.Columns(3).Width = 70
            dgv_well.Columns(4).Width = 90
            dgv_well.Columns(5).Width = 60

            SplitContainer6.SplitterDistance = 484

            Me.Width = 486
            Me.Height = 328
            Label1.Left = 320
            Label7.Left = 396
            OK_Button.Left = 45
            Cancel_Button.Left = 150
        End If
        If newdrift Then

            Dim dlgOpen As New OpenFileDialog()
            With dlgOpen
                .Title = sDlgTitle
                .Filter = sFilter
                .FileName = sInitialFile
                ' Cancelling the file choice closes the whole dialog with a Cancel result.
                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Me.DialogResult = DialogResult.Cancel
                    Me.Close()
                    Return
                End If
            End With
            inputfile = dlgOpen.FileName
            er = 0
            ' If read_file returns False, the dialog stays open with an empty well grid and no
            ' file name in datafl_box.
            If Not read_file(inputfile) Then Return
        ElseIf Not newdrift AndAlso append Then

            Dim dlgOpen As New OpenFileDialog()
            With dlgOpen
                .Title = sDlgTitle
                .Filter = sFilter
                .FileName = sInitialFile
                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Me.DialogResult = DialogResult.Cancel
                    Me.Close()
                    Return
                End If
            End With
            inputfile = dlgOpen.FileName
            If er <> 0 Then Return
            er = 0
            If Not read_file(inputfile) Then Return
            If IRRPonddriftdata IsNot Nothing Then

                ' Only when the stored data reaches past oldwellnumber does the grid scroll to row
                ' oldwellnumber + 1 and select it.
                If oldwellnumber < IRRPonddriftdata.GetUpperBound(1) Then
                    dgv_well.FirstDisplayedScrollingRowIndex = oldwellnumber + 1
                    dgv_well.FirstDisplayedScrollingColumnIndex = 1
                    dgv_well.Rows(oldwellnumber + 1).Selected = True
                End If
            End If
        ElseIf Not newdrift Then
            ' In edit mode IRRPonddriftdata must already hold data; GetUpperBound on Nothing would
            ' throw here. Each stored column becomes one grid row, with its six values in cells 0
            ' to 5.
            For i = 0 To IRRPonddriftdata.GetUpperBound(1)
                dgv_well.Rows.Add()
                dgv_well.Rows(i).Cells(0).Value = IRRPonddriftdata(0, i)
                dgv_well.Rows(i).Cells(1).Value = IRRPonddriftdata(1, i)
                dgv_well.Rows(i).Cells(2).Value = IRRPonddriftdata(2, i)
                dgv_well.Rows(i).Cells(3).Value = IRRPonddriftdata(3, i)
                dgv_well.Rows(i).Cells(4).Value = IRRPonddriftdata(4, i)
                dgv_well.Rows(i).Cells(5).Value = IRRPonddriftdata(5, i)
                If Not SmallFonts() Then
                    dgv_well.Rows(i).Height = 25
                End If
            Next
        End If
        datafl_box.Text = inputfile
    End Sub
    ''' <summary>
    ''' Picks a reader by extension, fills warray, lcol and lrow, shows the table in DGV_excel, adds
    ''' one well grid row per data row, and sets the combo defaults, which triggers the column
    ''' mapping. A reader that reports failure makes it exit with the default result False.
    ''' </summary>
    Public Function read_file(ByVal fnam As String) As Boolean
        Dim ext As String
        ext = Path.GetExtension(fnam)
        '========================Read three data types since this is the first check for data formatting since
        '                       this is the data input day. Rest of the programs will accept .txt files.  

        'read one of three (ACCESS, EXCEL or ALLIUVUM) data types
        '=======================Microsoft Excel 2007 or later
        If LCase(Path.GetExtension(fnam)) = ".xls" Or LCase(Path.GetExtension(fnam)) = ".xlsx" Or LCase(Path.GetExtension(fnam)) = ".xlsm" Or LCase(Path.GetExtension(fnam)) = ".xlsb" Then
            header_exists = True
            GroupBox7.Enabled = True
            If Not read_excel2007file(fnam, warray, lcol, lrow) Then Exit Function
            DGV_excel.ColumnCount = lcol + 1
            popul_dgv_w_header(warray, lcol, lrow)

            '===================== Access data
        ElseIf LCase(Path.GetExtension(fnam)) = ".mdb" Or LCase(Path.GetExtension(fnam)) = ".accdb" Then

            header_exists = True
            If Not read_access(fnam, warray, lcol, lrow) Then Exit Function
            popul_dgv_w_header(warray, lcol, lrow)

            '========================== ESRI point shape file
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

        ' lrow data rows get grid rows 0 to lrow - 1, taking file row i + 1 because row 0 is the
        ' header. Cell 0 starts True, and file columns 1 and 2 go into cells 2 and 3 until
        ' set_combos remaps them.
        For i = 0 To lrow - 1
            dgv_well.Rows.Add()
            dgv_well.Rows(i).Cells(0).Value = True

            dgv_well.Rows(i).Cells(2).Value = warray(1, i + 1)
            dgv_well.Rows(i).Cells(3).Value = warray(2, i + 1)
            If Not SmallFonts() Then
                dgv_well.Rows(i).Height = 25
            End If
        Next
        ' Setting the combo defaults raises their SelectedIndexChanged handlers, which copy the
        ' chosen file columns into the grid.
        set_combos()
        Return True

    End Function
    ''' <summary>
    ''' Refills the five mapping combos: item 0 is colnames(0) and item k names file column k,
    ''' followed by its header text in parentheses when a header exists. Item k then maps to warray
    ''' column k in populate_dgw_well.
    ''' </summary>
    Public Sub set_combos()
        cb_x.Items.Clear()
        cb_y.Items.Clear()
        cb_pondID.Items.Clear()
        cb_strenght.Items.Clear()
        cb_drift.Items.Clear()

        'add items to combos
        cb_x.Items.Add(colnames(0))
        cb_y.Items.Add(colnames(0))
        cb_pondID.Items.Add(colnames(0))
        cb_strenght.Items.Add(colnames(0))
        cb_drift.Items.Add(colnames(0))

        For i = 1 To lcol
            If Not header_exists Then
                cb_x.Items.Add(colnames(i))
                cb_y.Items.Add(colnames(i))
                cb_pondID.Items.Add(colnames(i))
                cb_strenght.Items.Add(colnames(i))
                cb_drift.Items.Add(colnames(i))
            Else
                cb_x.Items.Add(colnames(i) + " (" & warray(i, 0) & ")")
                cb_y.Items.Add(colnames(i) + " (" & warray(i, 0) & ")")
                cb_pondID.Items.Add(colnames(i) + " (" & warray(i, 0) & ")")
                cb_strenght.Items.Add(colnames(i) + " (" & warray(i, 0) & ")")
                cb_drift.Items.Add(colnames(i) + " (" & warray(i, 0) & ")")
            End If
        Next

        'set default column choices
        Try
            cb_x.SelectedIndex = 1
            cb_y.SelectedIndex = 2
            cb_pondID.SelectedIndex = 3
            cb_drift.SelectedIndex = 4
            cb_strenght.SelectedIndex = 5
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills the last row before the final one (index Count - 2) with default values; any
    ''' exception, such as index -1 when only one row exists, is ignored.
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
    Private Sub dgv_well_RowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs)
        Dim i As Integer = 1
        For Each row As DataGridViewRow In Me.dgv_well.Rows
            If row.IsNewRow Then Continue For
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Each combo maps to one grid cell: x to cell 1, y to cell 2, pond ID to cell 3, drift to cell
    ''' 4, strength to cell 5. Item 0 leaves the grid unchanged, except for drift.
    ''' </summary>
    Private Sub cb_x_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_x.SelectedIndexChanged
        Try
            If cb_x.SelectedIndex > 0 Then
                populate_dgw_well(cb_x.SelectedIndex - 1, lrow, warray, 0)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub cb_y_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_y.SelectedIndexChanged
        Try
            If cb_y.SelectedIndex > 0 Then
                populate_dgw_well(cb_y.SelectedIndex - 1, lrow, warray, 1)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub cb_q_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_pondID.SelectedIndexChanged
        Try
            If cb_pondID.SelectedIndex > 0 Then
                populate_dgw_well(cb_pondID.SelectedIndex - 1, lrow, warray, 2)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub cb_drift_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_drift.SelectedIndexChanged
        Try
            If cb_drift.SelectedIndex > 0 Then
                populate_dgw_well(cb_drift.SelectedIndex - 1, lrow, warray, 3)
            Else
                ' aflow needs only row 0; its column count must reach lrow so that every row index
                ' populate_dgw_well reads exists.
                Dim aflow(,) As Integer
                ReDim aflow(1, lrow)
                For i = 0 To lrow
                    aflow(0, i) = 1
                Next
                ' Choosing item 0 fills every drift term with 1: col becomes -1, so
                ' populate_dgw_well reads aflow(0, i).
                populate_dgw_well(cb_drift.SelectedIndex - 1, lrow, aflow, 3)
                aflow = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Switching header mode rebuilds DGV_excel and the combos. Going back to a header removes the
    ''' extra well row that popul_dgv_n_header added.
    ''' </summary>
    Private Sub rb_noheader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_noheader.CheckedChanged
        If rb_noheader.Checked Then
            header_exists = False
            popul_dgv_n_header()
        Else
            Dim i As Integer
            Dim j As Integer
            header_exists = True
            ' Example: lrow 5 gives 5 data rows plus the last row, Count 6 = lrow + 1; after the
            ' no-header switch Count is 7, so one row is removed.
            If dgv_well.Rows.Count > lrow + 1 Then
                dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
            End If
            popul_dgv_w_header(warray, lcol, lrow)
        End If
        set_combos()
    End Sub

    Private Sub cb_welr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_strenght.SelectedIndexChanged
        Try
            If cb_strenght.SelectedIndex > 0 Then
                populate_dgw_well(cb_strenght.SelectedIndex - 1, lrow, warray, 4)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads a different file into the open dialog. This dialog offers a shorter filter list than
    ''' the Load handler.
    ''' </summary>
    Private Sub datafl_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datafl_But.Click

        Dim sDlgTitle As String = "Select Data File."
        Dim sFilter As String = "Microsoft Excel (*.xls)|*.xls|ASCII (*.txt, *.dat)|*.txt; *.dat|ESRI Point Shape file (*.shp)|*.shp|All Files (*.*)|*.*"
        Dim sInitialFile As String = ""
        Dim dlgOpen As New OpenFileDialog()
        With dlgOpen
            .Title = sDlgTitle
            .Filter = sFilter
            .FileName = sInitialFile
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Return
            End If
            sInitialFile = .FileName
        End With
        Dim ext As String
        Dim i As Integer

        ' Removes every row but the last one, so read_file starts adding rows at index 0.
        While Me.dgv_well.Rows.Count > 1
            dgv_well.Rows.Remove(dgv_well.Rows(dgv_well.Rows.Count - 2))
        End While
        If Not read_file(sInitialFile) Then Return
        datafl_box.Text = sInitialFile
        ' Puts the header option back on, because read_file always reads a new file as having a
        ' header.
        rb_header.Checked = True
    End Sub

    ''' <summary>
    ''' Draws a 1-based row number, right-aligned, at a fixed offset inside each row.
    ''' </summary>
    Private Sub dgv_well_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
        Dim strIndex As New System.Drawing.StringFormat
        strIndex.Alignment = System.Drawing.StringAlignment.Far
        Using b As New SolidBrush(dgv_well.RowHeadersDefaultCellStyle.ForeColor)
            ' Adding 1 to the index text makes Visual Basic convert the text to a number, so row
            ' index 0 is drawn as 1, not "01".
            e.Graphics.DrawString((e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture) + 1), dgv_well.DefaultCellStyle.Font, b, e.RowBounds.Location.X + 42, e.RowBounds.Location.Y + 4, strIndex)
        End Using
    End Sub

    ''' <summary>
    ''' Saves where inside the panel the button was pressed; moving then shifts the form by the
    ''' distance from that point, which makes the panel draggable.
    ''' </summary>
    Private Sub SplitContainer2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub

    Private Sub SplitContainer2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown Then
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
        ' Lighter colour while the pointer is over the toggle label; the leave handler below
        ' restores the darker one.
        Label7.BackColor = Color.FromArgb(216, 225, 242)
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseLeave
        Label7.BackColor = Color.FromArgb(102, 116, 163)
    End Sub

    ''' <summary>
    ''' After an edit of a drift or strength cell, the new value is copied to every row with the
    ''' same pond ID, so all rows of one pond keep a single drift term and a single strength.
    ''' </summary>
    Private Sub dgv_well_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_well.CellEndEdit

        'check change made in cell drift

        If e.ColumnIndex = Me.col_Drift.DisplayIndex Then
            Dim mdrift As Integer
            ' CType rounds to the nearest integer, so "2.6" is stored as 3 in this row and in
            ' every row of the same pond. Text that is not a number is left for the OK checks.
            If Not IsNumeric(dgv_well.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Exit Sub
            mdrift = CType(dgv_well.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, Integer)
            Dim mPondId As Object
            mPondId = dgv_well.Rows(e.RowIndex).Cells(col_PondID.DisplayIndex).Value
            ' The loop covers every row, including the last one, and compares pond IDs as plain
            ' values with =.
            For i = 0 To dgv_well.Rows.Count - 1
                If dgv_well.Rows(i).Cells(col_PondID.DisplayIndex).Value = mPondId Then
                    dgv_well.Rows(i).Cells(e.ColumnIndex).Value = mdrift
                End If
            Next
        End If

        'check change made in cell qpond
        If e.ColumnIndex = Me.col_strenght.DisplayIndex Then
            Dim mqpond As Double
            ' Text that is not a number is left as typed, and ok() reports it.
            If Not IsNumeric(dgv_well.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Exit Sub
            mqpond = CType(dgv_well.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, Double)
            Dim mPondId As Object
            mPondId = dgv_well.Rows(e.RowIndex).Cells(col_PondID.DisplayIndex).Value
            For i = 0 To dgv_well.Rows.Count - 1
                If dgv_well.Rows(i).Cells(col_PondID.DisplayIndex).Value = mPondId Then
                    dgv_well.Rows(i).Cells(e.ColumnIndex).Value = mqpond
                End If
            Next


        End If
    End Sub


    ''' <summary>
    ''' Copies the toggled select value to every row of the same pond. The Focused test limits this
    ''' to clicks made while the grid has focus.
    ''' </summary>
    Private Sub dgv_well_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_well.CellContentClick
        ' check boxes in drif groups on click
        If dgv_well.Focused Then
            If e.RowIndex >= 0 AndAlso e.ColumnIndex = col_Select.DisplayIndex Then
                Dim mpick As Boolean
                mpick = CBool(dgv_well.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
                Dim mPondId As Object
                mPondId = dgv_well.Rows(e.RowIndex).Cells(col_PondID.DisplayIndex).Value
                For i = 0 To dgv_well.Rows.Count - 1
                    If dgv_well.Rows(i).Cells(col_PondID.DisplayIndex).Value = mPondId Then
                        dgv_well.Rows(i).Cells(e.ColumnIndex).Value = mpick
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the pond-wide copy on every mouse click in the select column, whether or not
    ''' CellContentClick has also run.
    ''' </summary>
    Private Sub dgv_well_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv_well.CellMouseClick
        ' do a select all boxes in Pond group only if the select column od the dgv_well is selected
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = col_Select.DisplayIndex Then
            Dim mpick As Boolean
            mpick = CBool(dgv_well.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            Dim mPondId As Object
            mPondId = dgv_well.Rows(e.RowIndex).Cells(col_PondID.DisplayIndex).Value
            For i = 0 To dgv_well.Rows.Count - 1
                If dgv_well.Rows(i).Cells(col_PondID.DisplayIndex).Value = mPondId Then
                    dgv_well.Rows(i).Cells(e.ColumnIndex).Value = mpick
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Commits check box edits at once, so the click handlers read the toggled Value instead of the
    ''' value from before the click.
    ''' </summary>
    Private Sub dgv_well_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_well.CurrentCellDirtyStateChanged
        If dgv_well.IsCurrentCellDirty Then
            dgv_well.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

End Class
