' Loads a tabular well data file into a grid dialog. On OK it can write the file's rows to a point
' shapefile that is added to the map, and it can merge three grid columns into the shared array
' mPublics.marray. On load, read_file calls read_infile to fill cross_array (indexed column, row,
' with headers in row 0) plus lcol and lrow. popul_dgv_w_header then copies that array into
' DGV_excel, putting a row number in grid column 0. The OK handler runs import_datafl, which reads
' cross_array directly, before update_array, which reads grid columns 5 to 7 by position;
' inputfile must be set before the dialog is shown.
#Region "Imports"
Imports MapWinUtility
Imports MapWinGeoProc
Imports System.Windows.Forms
Imports MapWinGIS
Imports System
Imports System.Drawing
#End Region

Public Class dlg_cross_multy

    ''' <summary>
    ''' Set by read_infile when reading fails; read_file resets it before each read and turns it
    ''' into its er result.
    ''' </summary>
    Public error_populate As Boolean = False
    Dim Filter As String

    Dim lcol As Integer
    Dim lrow As Integer
    Dim i As Integer
    Dim j As Integer

    ''' <summary>
    ''' Read only by popul_dgv_n_header: True makes its rows start at index 1, skipping the header
    ''' row 0.
    ''' </summary>
    Dim header_exists As Boolean = True
    ''' <summary>
    ''' Filled by read_infile as (column, row): row 0 holds header names, rows 1 to lrow the data,
    ''' columns 1 to lcol; first-dimension index 0 stays empty.
    ''' </summary>
    Dim cross_array(,) As Object

    ''' <summary>
    ''' Reusable buffer for one grid row: element 0 is the row number, elements 1 to lcol the cell
    ''' values.
    ''' </summary>
    Dim mrow() As Object

    ''' <summary>
    ''' Drag state for moving the form by its lower panel; set on mouse down, cleared on mouse up.
    ''' </summary>
    Dim _MouseDown As Boolean
    Dim _MouseX As Integer
    Dim _MouseY As Integer

    Public newdrift As Boolean
    Public inputfile As String

    Dim er As Integer
    Dim welr As Integer

    Public Event DataError As System.Windows.Forms.DataGridViewDataErrorEventHandler


    ''' <summary>
    ''' Shows the error context. For a ConstraintException it marks the row and cell with error text
    ''' and sets ThrowException to False so the grid does not raise the exception.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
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
    ''' cb_addshape runs before cb_load, and both can run in one click; the literal arguments mean
    ''' the error code and shapefile name from import_datafl are not read here.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        If cb_addshape.Checked = True Then
            Call import_datafl("", 0)
        End If


        If cb_load.Checked = True Then
            update_array(mPublics.marray)
        End If


        Me.Close()
    End Sub

    ''' <summary>
    ''' array_m is (column, row), with header names in row 0 and a Boolean include flag in column 0.
    ''' The Estimate, Est.Variance and Error: Est-True values come from grid columns 5, 6 and 7.
    ''' ByRef lets a grown array replace the caller's, here mPublics.marray.
    ''' </summary>
    Private Sub update_array(ByRef array_m(,) As Object)

        Application.DoEvents()

        Dim Estcol, EstVarcol, Errorcol As Integer
        Dim rows As Integer
        Dim n1 As Integer
        Dim n2 As Integer
        Dim temp_array(,) As Object

        n1 = array_m.GetUpperBound(0)
        n2 = array_m.GetUpperBound(1)
        ReDim temp_array(n1, n2)

        ' temp_array now refers to the incoming array itself, so it still holds the old data after
        ' array_m is re-dimensioned below.
        temp_array = array_m
        ' A later column with the same header overrides an earlier one; 0 means not found, since
        ' column 0 holds the flags.
        For i = 1 To n1 Step 1

            If array_m(i, 0) = "Estimate" Then
                Estcol = i
            End If

            If array_m(i, 0) = "Est.Variance" Then
                EstVarcol = i
            End If

            If array_m(i, 0) = "Error: Est-True" Then
                Errorcol = i
            End If
        Next

        ' Each of the three headers that is missing gets a new column appended after the
        ' existing ones.
        Dim ncol As Integer = n1
        If Estcol = 0 Then
            ncol = ncol + 1
            Estcol = ncol
        End If
        If EstVarcol = 0 Then
            ncol = ncol + 1
            EstVarcol = ncol
        End If
        If Errorcol = 0 Then
            ncol = ncol + 1
            Errorcol = ncol
        End If
        ' ReDim Preserve can change only the last dimension, so the first dimension is grown with
        ' a plain ReDim and the data copied back.
        If ncol > n1 Then

            ReDim array_m(ncol, n2)

        End If

        ' Rectangular arrays are stored row-major and only the first dimension grew, so a linear
        ' copy puts each old (column, row) pair at the same indexes. Example: n1 = 4, n2 = 10 with
        ' none of the headers gives columns 5, 6, 7, a (7, 10) array and 55 copied elements.
        Array.Copy(temp_array, array_m, (n1 + 1) * (n2 + 1))

        ' Headers are written even when found, which also labels any new columns.
        array_m(Estcol, 0) = "Estimate"
        array_m(EstVarcol, 0) = "Est.Variance"
        array_m(Errorcol, 0) = "Error: Est-True"

        rows = DGV_excel.RowCount - 1

        Dim count As Integer = 0
        ' Only rows flagged True in column 0 take grid values, and the k-th flagged row reads grid
        ' row k - 1. Unflagged rows get 0.0, so the flags and the grid order must stay aligned.
        For i = 1 To n2 Step 1
            If array_m(0, i) = True Then
                count = count + 1
                ' CType throws on cell text that is not numeric, which aborts the OK handler
                ' before Close.
                array_m(Estcol, i) = CType(DGV_excel.Rows(count - 1).Cells(5).Value, Double)
                array_m(EstVarcol, i) = CType(DGV_excel.Rows(count - 1).Cells(6).Value, Double)
                array_m(Errorcol, i) = CType(DGV_excel.Rows(count - 1).Cells(7).Value, Double)
            Else
                array_m(Estcol, i) = 0.0
                array_m(EstVarcol, i) = 0.0
                array_m(Errorcol, i) = 0.0
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds a whole (column, row) array from the grid: header text goes into row 0, and each
    ''' grid row j goes into row j + 1 with its flag set True. The last grid row is excluded, and
    ''' grid column 0 values are not copied.
    ''' </summary>
    Private Sub update_arrayold(ByRef array As Object)
        Application.DoEvents()
        Dim rows As Integer

        rows = DGV_excel.RowCount - 1
        ReDim array(DGV_excel.ColumnCount - 1, DGV_excel.RowCount - 1)

        For i = 1 To DGV_excel.ColumnCount - 1
            array(i, 0) = DGV_excel.Columns(i).HeaderText
        Next i

        For j = 0 To DGV_excel.RowCount - 2 Step 1
            array(0, j + 1) = True
            For i = 1 To DGV_excel.ColumnCount - 1 Step 1
                array(i, j + 1) = DGV_excel.Rows(j).Cells(i).Value
            Next i

        Next j

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Grid column i takes the header warray(i, 0), grid column 0 gets the 1-based row number, and
    ''' array rows 1 to lrow become grid rows.
    ''' </summary>
    Sub popul_dgv_w_header(ByVal warray As Object, ByVal lcol As Object, ByVal lrow As Object)
        DGV_excel.Rows.Clear()

        DGV_excel.ColumnCount = lcol + 1

        ReDim mrow(lcol + 1)

        Dim er As Integer

        With DGV_excel

            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(DGV_excel.DefaultCellStyle.Font, FontStyle.Regular)
            .CellBorderStyle = DataGridViewCellBorderStyle.Single

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersVisible = False


            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        End With

        For i = 1 To lcol
            DGV_excel.Columns(i).Name = warray(i, 0)
            DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
        Next i
        ' Needs lcol of at least 4, otherwise Columns(4) throws here, outside the Try; the column
        ' is named Well whatever its header.
        DGV_excel.Columns(4).Name = "Well"
        Try
            For j = 1 To lrow

                mrow(0) = j
                For i = 1 To lcol

                    mrow(i) = warray(i, j)
                Next i
                DGV_excel.Rows.Add(mrow)
            Next j

            Call DGV_excel.AutoResizeColumns()

            ' Width is the sum of all column widths plus 20, capped at 640; for example, widths
            ' totalling 500 give 520.
            er = 0

            For i = 0 To lcol
                er = er + DGV_excel.Columns(i).Width
            Next i
            er = er + 20

            If er < 640 Then
                DGV_excel.Width = er
            Else : DGV_excel.Width = 640
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Takes names from colnames and data from warray instead of parameters, with bold headers, no
    ''' sorting, single selection and a 260 width cap.
    ''' </summary>
    Sub popul_dgv_n_header()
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
            DGV_excel.Columns(0).Name = ""
            For i = 1 To lcol
                DGV_excel.Columns(i).Name = colnames(i)
                DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next i

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        End With

        ' CInt(True) is -1 in VB, so the loop starts at row 1 when header_exists is True and at
        ' row 0, the header row shown as data, when False; mrow(0) then numbers from 2 or 1.
        For j = -CInt(header_exists) To lrow
            mrow(0) = j + 1

            For i = 1 To lcol
                mrow(i) = warray(i, j)
            Next i

            DGV_excel.Rows.Add(mrow)
        Next j

        DGV_excel.AutoResizeColumns()

        Dim er As Integer = 0

        For i = 0 To lcol
            er = er + DGV_excel.Columns(i).Width
        Next i

        er = er + 20

        If er < 260 Then
            DGV_excel.Width = er
        Else : DGV_excel.Width = 260
        End If

    End Sub

    Private Sub dlg_2DWellDrift_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        er = 0

        ' A nonzero er means the read failed and the grid is left unfilled.
        Call read_file(inputfile, er)
        If Not er = 0 Then
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Resets both flags, reads fnam into cross_array, lcol and lrow, and fills the grid only on
    ''' success; er becomes 1 on failure and is otherwise left unchanged.
    ''' </summary>
    Public Sub read_file(ByVal fnam As String, ByRef er As Integer)
        header_exists = True
        error_populate = False
        Call read_infile(fnam, cross_array, lcol, lrow)
        If error_populate Then
            er = 1
            Exit Sub
        End If
        popul_dgv_w_header(cross_array, lcol, lrow)
    End Sub
    ''' <summary>
    ''' Expected layout: an ignored first line, a column-count line, one header line per column,
    ''' then one data line per row until a blank line or end of file. The array starts with 65536
    ''' row slots, so more rows throw and are reported as a read failure.
    ''' </summary>
    Public Sub read_infile(ByRef fnam As Object, ByRef array As Object, ByRef col As Object, ByRef row As Object)

        Dim fn As Integer = FreeFile()

        row = 0

        Try
            FileOpen(fn, fnam, OpenMode.Input)

            line = LineInput(fn)        'returns first line of file
            col = LineInput(fn)
            ReDim array(col, 65536)

            For i = 1 To col
                line = LineInput(fn)
                array(i, 0) = line
            Next


            Do While EOF(fn) = False
                line = LineInput(fn)
                If line = "" Then Exit Do

                ' row is counted before comment lines are skipped, and the line read after the
                ' skipped comments fills this row.
                row = row + 1

                Do While Microsoft.VisualBasic.Left(line, 1) = "#"      ' Omit comment lines, if any
                    line = LineInput(fn)
                Loop

                For i = 1 To col
                    array(i, row) = wordparse(line, 0, 0)
                Next i

                ' Column 4 is replaced by Data_array at the same row index, so that array must
                ' have at least as many rows as this file.
                array(4, row) = Data_array(4, row)
            Loop
            FileClose(fn)

            ' Trims unused row slots; Preserve is allowed because only the last dimension changes.
            ReDim Preserve array(col, row)

        Catch ex As Exception
            FileClose(fn)
            MsgBox("Program is failed to read " & fnam & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ERROR")
            datafl = ""
            error_populate = True
            Exit Sub
        End Try
    End Sub
    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub
    ''' <summary>
    ''' e.X and e.Y are relative to the panel, which moves with the form, so the offset from the
    ''' press point moves the form by the pointer's travel.
    ''' </summary>
    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown Then
            Me.Left += (e.X - _MouseX)
            Me.Top += (e.Y - _MouseY)
        End If
    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes cross_array as a point shapefile named after datafl with no folder part, then adds it
    ''' to the map. Each data row becomes a point from columns 1 and 2, with columns 1 to 7 stored
    ''' in fields 0 to 6. er becomes 1 when filehandle_shp refuses the name or any MapWinGIS step
    ''' fails.
    ''' </summary>
    Sub import_datafl(ByRef datafl_shapefile As Object, ByRef er As Object)
        Dim fld As New MapWinGIS.Field
        Dim ntot As Integer
        Dim p As New MapWinGIS.Point
        Dim result As Boolean
        Dim shap As New MapWinGIS.Shape

        Dim i As Integer
        ntot = 0

        datafl_shapefile = IO.Path.GetFileNameWithoutExtension(datafl) & ".shp"
        If filehandle_shp(datafl_shapefile, False) = False Then
            er = 1
            Exit Sub
        End If

        sf = New MapWinGIS.Shapefile

        result = sf.CreateNew(datafl_shapefile, ShpfileType.SHP_POINT)

        ' A failed CreateNew falls through to the error report at out.
        If result = False Then

        Else
            result = sf.StartEditingShapes(True)

            If result = False Then GoTo out

            fld = New MapWinGIS.Field
            fld.Type = FieldType.DOUBLE_FIELD
            fld.Name = "X"
            result = sf.EditInsertField(fld, 0)
            If result = False Then GoTo out

            fld = New MapWinGIS.Field
            fld.Type = FieldType.DOUBLE_FIELD
            fld.Name = "Y"
            result = sf.EditInsertField(fld, 1)
            If result = False Then GoTo out

            fld = New MapWinGIS.Field
            fld.Type = FieldType.DOUBLE_FIELD
            fld.Name = "Value"
            fld.Precision = 8
            result = sf.EditInsertField(fld, 2)
            If result = False Then GoTo out

            fld = New MapWinGIS.Field
            fld.Type = FieldType.STRING_FIELD
            fld.Name = "Well_Name"
            fld.Width = 20
            result = sf.EditInsertField(fld, 3)
            If result = False Then GoTo out

            fld = New MapWinGIS.Field
            fld.Type = FieldType.DOUBLE_FIELD
            fld.Name = "Estimate"
            fld.Precision = 8
            result = sf.EditInsertField(fld, 4)
            If result = False Then GoTo out


            fld = New MapWinGIS.Field
            fld.Type = FieldType.DOUBLE_FIELD
            fld.Name = "Est.Varinace"
            fld.Precision = 8
            result = sf.EditInsertField(fld, 5)
            If result = False Then GoTo out


            fld = New MapWinGIS.Field
            fld.Type = FieldType.DOUBLE_FIELD
            fld.Name = "Error"
            fld.Precision = 8
            result = sf.EditInsertField(fld, 6)
            If result = False Then GoTo out

            ' Row 0 of cross_array holds headers, so shape i takes data row i + 1; after trimming,
            ' the upper bound is lrow, giving lrow shapes.
            For i = 0 To cross_array.GetUpperBound(1) - 1
                shap = New MapWinGIS.Shape

                shap.ShapeType = ShpfileType.SHP_POINT
                p = New MapWinGIS.Point()
                p.x = CType(cross_array(1, i + 1), Double)
                p.y = CType(cross_array(2, i + 1), Double)

                result = shap.InsertPoint(p, 1)
                If result = False Then GoTo out
                result = sf.EditInsertShape(shap, i)
                If result = False Then GoTo out

                result = sf.EditCellValue(0, i, cross_array(1, i + 1))
                If result = False Then GoTo out

                result = sf.EditCellValue(1, i, cross_array(2, i + 1))
                If result = False Then GoTo out


                result = sf.EditCellValue(2, i, cross_array(3, i + 1))
                If result = False Then GoTo out

                result = sf.EditCellValue(3, i, cross_array(4, i + 1))
                If result = False Then GoTo out

                result = sf.EditCellValue(4, i, cross_array(5, i + 1))
                If result = False Then GoTo out

                result = sf.EditCellValue(5, i, cross_array(6, i + 1))
                If result = False Then GoTo out

                result = sf.EditCellValue(6, i, cross_array(7, i + 1))
                If result = False Then GoTo out
            Next

            result = sf.StopEditingShapes(True, True)

            sf.Close()
            Call AddMap(datafl_shapefile)

            Exit Sub
        End If
out:
        ' Reports the last error of each MapWinGIS object, then stops editing without applying the
        ' changes and closes the shapefile.
        MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode) & vbCrLf & "Shape Error: " & shap.ErrorMsg(shap.LastErrorCode) & vbCrLf & "Point Error: " & p.ErrorMsg(p.LastErrorCode) & vbCrLf & "Field Error: " & fld.ErrorMsg(fld.LastErrorCode))
        sf.StopEditingShapes(False, True)
        sf.Close()
        er = 1
    End Sub
End Class
