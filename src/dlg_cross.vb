' Dialog that reads a column-headed text table into cross_array and shows it in DGV_excel. On OK
' it can write the table out as a point shapefile and copy grid columns 5 to 7 back into marray as
' Estimate, Est.Variance and Error: Est-True fields. Loading runs from the form's Load event:
' read_file calls read_cross_infile, which fills cross_array, lcol and lrow, and then
' popul_dgv_w_header builds one grid row per record with the record number in column 0.
' update_array later uses that record number to match grid rows to flagged records, so the user
' can re-sort the grid in between. The class-level i and j are loop counters shared by several
' methods, so a method looping on them must not call another that does.
Option Explicit On

Imports System.Drawing
Imports System.Windows
Imports System.Windows.Forms
Imports MapWinGIS
Imports System.IO.StringReader

Public Class dlg_cross

    Event DataError As DataGridViewDataErrorEventHandler
    ''' <summary>
    ''' Set True by read_cross_infile when reading fails and reset by read_file before each read,
    ''' which turns it into er = 1.
    ''' </summary>
    Public error_populate As Boolean = False

    ''' <summary>
    ''' Shows the error context, plus a second message when the context is exactly Commit,
    ''' CurrentCellChange, Parsing or LeaveControl. Because the contexts are flags, a combined value
    ''' such as Parsing with Commit matches none of these tests. Only a ConstraintException is
    ''' marked on the row and cell and kept from being rethrown; other exceptions leave
    ''' ThrowException as the grid set it.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs)

        MessageBox.Show("Error happened " & e.Context.ToString())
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
            Dim view As DataGridView = sender
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If
    End Sub

    Private Filter As String

    ''' <summary>
    ''' Number of fields per record, taken from the second line of the input file.
    ''' </summary>
    Private lcol As Integer

    ''' <summary>
    ''' Number of data records read, not counting the header at record index 0.
    ''' </summary>
    Private lrow As Integer
    ''' <summary>
    ''' Class-level loop counters shared by the reading, grid-filling and copying methods.
    ''' </summary>
    Private i As Integer
    Private j As Integer

    Private header_exists As Boolean = True
    ''' <summary>
    ''' Table read from the file. The first index is the field (1 to lcol, with its header text at
    ''' record index 0), and the second is the record (1 to lrow).
    ''' </summary>
    Dim cross_array As Object(,)
    ''' <summary>
    ''' One grid row buffer: slot 0 holds the record number and slots 1 to lcol hold the field
    ''' values.
    ''' </summary>
    Dim mrow() As Object

    ''' <summary>
    ''' Expected layout is an ignored first line, the field count, one header line per field, then
    ''' one line per record until end of file or the first blank line. A record line starting with #
    ''' is skipped and the next line is used instead, without using up a record number. On any
    ''' failure the file is closed, datafl is cleared and error_populate is set instead of throwing.
    ''' </summary>
    Public Sub read_cross_infile(ByRef fnam As Object, ByRef array As Object, ByRef col As Object, ByRef row As Object)
        Dim file_number As Integer = FreeFile()
        Dim ss, onerow As String
        row = 0
        Try
            FileOpen(file_number, fnam, OpenMode.Input)
            ss = LineInput(file_number)
            col = LineInput(file_number)
            ' Leaves room for 65536 records; a larger file fails on indexing and ends in the
            ' Catch. The ReDim Preserve below trims the array to the records actually read, so 12
            ' record lines give array(col, 12).
            ReDim array(col, 65536)
            For i = 1 To col
                ss = LineInput(file_number)
                array(i, 0) = ss
            Next i
            Do While Not EOF(file_number)
                ss = LineInput(file_number)
                If ss = "" Then Exit Do
                row += 1
                Do While Strings.Left(ss, 1) = "#"
                    ss = LineInput(file_number)
                Loop
                For i = 1 To col
                    ' Each field gets the result of its own wordparse call on the same line.
                    array(i, row) = wordparse(ss, 0, 0)
                Next i
                ' Field 4, shown as the Well column, is replaced with the matching entry of
                ' Data_array when that array's first dimension reaches index 4.
                If Data_array.GetUpperBound(0) >= 4 Then array(4, row) = Data_array(4, row)
            Loop
            FileClose(file_number)
            ReDim Preserve array(col, row)
        Catch Ex As Exception
            FileClose(file_number)
            MsgBox("Program is failed to read " & fnam & vbNewLine & Ex.Message,
                    MsgBoxStyle.Critical, "ERROR")
            datafl = ""
            error_populate = True
        End Try
    End Sub
    ''' <summary>
    ''' The shapefile is written before marray is updated, and the form closes only after both.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK

        If cb_addshape.Checked Then
            import_datafl("", 0)
        End If

        If cb_load.Checked Then update_array(marray)

        Me.Close()
    End Sub
    ''' <summary>
    ''' Makes sure marray has Estimate, Est.Variance and Error: Est-True fields, found by the header
    ''' text at record index 0, and then fills them per record from grid columns 5, 6 and 7. Here
    ''' the first index is the field, and array_m(0, record) is that record's flag.
    ''' </summary>
    Private Sub update_array(ByRef array_m As Object(,))
        Dim jj As Integer
        System.Windows.Forms.Application.DoEvents()

        Dim trow, tcol, irow, nrow, ncol As Integer

        nrow = array_m.GetUpperBound(0)
        ncol = array_m.GetUpperBound(1)
        Dim array_old(nrow, ncol) As Object
        ' This shares the reference rather than copying, so array_old stays the only handle on the
        ' old contents once array_m is reallocated.
        array_old = array_m

        For i = 1 To nrow
            If array_m(i, 0) = "Estimate" Then
                tcol = i
            End If
            If array_m(i, 0) = "Est.Variance" Then
                trow = i
            End If
            If array_m(i, 0) = "Error: Est-True" Then
                irow = i
            End If
        Next

        ' Each of the three fields that is missing is appended after the existing ones. The ReDim
        ' leaves array_m empty, so the copy below restores the old contents.
        Dim nnew As Integer = nrow
        If tcol = 0 Then
            nnew = nnew + 1
            tcol = nnew
        End If
        If trow = 0 Then
            nnew = nnew + 1
            trow = nnew
        End If
        If irow = 0 Then
            nnew = nnew + 1
            irow = nnew
        End If
        If nnew > nrow Then
            ReDim array_m(nnew, ncol)
        End If

        ' The copy is linear and only the first dimension grew, so every old element (i, j) keeps
        ' the same offset i * (ncol + 1) + j. For example, with ncol = 3 the element (2,1) sits at
        ' offset 9 in both arrays. When no field was added, array_m is still array_old and this
        ' copies onto itself.
        System.Array.Copy(array_old, array_m, (nrow + 1) * (ncol + 1))

        array_m(tcol, 0) = "Estimate"
        array_m(trow, 0) = "Est.Variance"
        array_m(irow, 0) = "Error: Est-True"

        Dim kold As Integer = DGV_excel.RowCount - 1

        ' The k-th record flagged True takes the grid row whose column 0 holds k, so a sorted grid
        ' still lines up. A different number of flagged records changes which values land on
        ' which record.
        Dim rowOf(DGV_excel.RowCount) As DataGridViewRow
        For Each r As DataGridViewRow In DGV_excel.Rows
            ' Column 0 holds the record number set by popul_dgv_w_header, so it must stay a whole
            ' number from 0 to RowCount. The new-row placeholder is skipped because its cells are
            ' empty.
            If Not r.IsNewRow Then rowOf(CInt(r.Cells(0).Value)) = r
        Next
        jj = 0
        For i = 1 To ncol
            ' Unflagged records get zeros and don't advance jj. For example, flags True, False,
            ' True take grid records 1 and 2 for records 1 and 3.
            If array_m(0, i) = True Then
                jj = jj + 1
                array_m(tcol, i) = CDbl(rowOf(jj).Cells(5).Value)
                array_m(trow, i) = CDbl(rowOf(jj).Cells(6).Value)
                array_m(irow, i) = CDbl(rowOf(jj).Cells(7).Value)

            Else
                array_m(tcol, i) = 0.0
                array_m(trow, i) = 0.0
                array_m(irow, i) = 0.0

            End If
        Next



    End Sub

    ''' <summary>
    ''' copy datagrid cotntents to an array
    ''' </summary>
    ''' <param name="array"></param>
    ''' <remarks></remarks>
    Private Sub update_arrayold(ByRef array As Object)
        ' Rebuilds the array from the grid in display order. Column headers go to record index 0
        ' and each grid row j goes to record j + 1, flagged True. The loop stops at RowCount - 2,
        ' leaving out the last grid row.
        System.Windows.Forms.Application.DoEvents()
        Dim k As Integer
        k = DGV_excel.RowCount - 1
        ReDim array(DGV_excel.ColumnCount - 1, DGV_excel.RowCount - 1)
        For i = 1 To DGV_excel.ColumnCount - 1
            array(i, 0) = DGV_excel.Columns(i).HeaderText
        Next
        For j = 0 To DGV_excel.RowCount - 2
            array(0, j + 1) = True
            For i = 1 To DGV_excel.ColumnCount - 1
                array(i, j + 1) = DGV_excel.Rows(j).Cells(i).Value
            Next
        Next
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Populate the datagrid view
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub popul_dgv_w_header(ByVal warray As Object, ByVal lcol As Object, ByVal lrow As Object)
        ' The lcol and lrow parameters hide the class fields of the same name, so this method
        ' works only from its arguments.
        Dim wwidth As Integer
        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)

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
        Next
        ' Field 4 is shown under the name Well whatever its header line said, so lcol must be at
        ' least 4.
        DGV_excel.Columns(4).Name = "Well"


        Try
            For j = 1 To lrow
                ' Column 0 takes the record number j, which update_array later uses to find each
                ' record's row after sorting.
                mrow(0) = j
                For i = 1 To lcol
                    mrow(i) = warray(i, j)

                Next
                DGV_excel.Rows.Add(mrow)
            Next
            DGV_excel.AutoResizeColumns()
            wwidth = 0
            For i = 0 To lcol
                wwidth = wwidth + DGV_excel.Columns(i).Width
            Next i
            wwidth = wwidth + 20
            ' The grid widens to fit its columns plus 20 pixels but stops at 640.
            If wwidth < 640 Then
                DGV_excel.Width = wwidth
            Else
                DGV_excel.Width = 640
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Populate the datagrid view without using any automatic sorting.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub popul_dgv_n_header()
        ' Unlike popul_dgv_w_header, this reads the class fields lcol and lrow together with
        ' warray and colnames, and it fills column 0 with j + 1. Sorting is turned off, only one
        ' row can be selected, and the width is capped at 260.
        Dim wwidth As Integer
        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1
        ReDim mrow(lcol + 1)
        With DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = _
                   New Font(DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)
            .GridColor = Color.Black
            .RowHeadersVisible = False
            DGV_excel.Columns(0).Name = ""
            For i = 1 To lcol
                DGV_excel.Columns(i).Name = colnames(i)
                DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With


        ' When header_exists is set, header row 0 of warray is skipped; otherwise it becomes the
        ' first grid row.
        For j = If(header_exists, 1, 0) To lrow
            mrow(0) = j + 1
            For i = 1 To lcol
                mrow(i) = warray(i, j)
            Next
            DGV_excel.Rows.Add(mrow)
        Next

        DGV_excel.AutoResizeColumns()
        wwidth = 0
        For i = 0 To lcol
            wwidth = wwidth + DGV_excel.Columns(i).Width
        Next i
        wwidth = wwidth + 20
        If wwidth < 260 Then
            DGV_excel.Width = wwidth
        Else
            DGV_excel.Width = 260
        End If

    End Sub

    Private Sub dlg_2DWellDrift_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loading happens here, so inputfile must be set before the form is shown.
        er = 0

        read_file(inputfile, er)

        If er <> 0 Then Exit Sub

    End Sub
    Public newdrift As Boolean
    Public inputfile As String
    Dim er As Integer
    Dim welr As Integer
    Public Sub read_file(ByVal fnam As String, ByRef er As Integer)
        header_exists = True
        error_populate = False
        ' cross_array, lcol and lrow are filled through read_cross_infile's ByRef parameters.
        read_cross_infile(fnam, cross_array, lcol, lrow)
        If error_populate Then er = 1 : Exit Sub

        popul_dgv_w_header(cross_array, lcol, lrow)

    End Sub
    Dim _MouseDown As Boolean
    Dim _MouseX As Integer
    Dim _MouseY As Integer

    ''' <summary>
    ''' Dragging on Panel2 moves the whole form; the press point is kept until MouseUp.
    ''' </summary>
    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub
    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown Then
            ' The panel moves with the form, so e.X stays measured from the same origin, and its
            ' offset from the press point is exactly how far the form must move.
            Me.Left = Me.Left + (e.X - _MouseX)
            Me.Top = Me.Top + (e.Y - _MouseY)
        End If
    End Sub
    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub
    ''' <summary>
    ''' Closes without setting DialogResult.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Writes every record of cross_array as a point into a new shapefile, with seven attribute
    ''' fields filled from fields 1 to 7, and then adds it as a map layer. Any failed step jumps to
    ''' did_error, which reports each object's last error, abandons the edits and sets er to 1.
    ''' </summary>
    Public Sub import_datafl(ByRef datafl_shapefile As Object, ByRef er As Object)
        Dim newField As New MapWinGIS.Field
        Dim i, j As Integer
        Dim newPoint As New MapWinGIS.Point
        Dim result As Boolean
        Dim newShape As New MapWinGIS.Shape
        j = 0

        ' GetFileNameWithoutExtension drops datafl's folder, so input.txt in any folder becomes
        ' input.shp relative to the current directory.
        datafl_shapefile = System.IO.Path.GetFileNameWithoutExtension(datafl) & ".shp"
        ' When filehandle_shp returns False, nothing is created and er is 1.
        If Not filehandle_shp(datafl_shapefile, False) Then
            er = 1
            Exit Sub
        End If
        sf = New Shapefile
        result = sf.CreateNew(datafl_shapefile, ShpfileType.SHP_POINT)

        ' If CreateNew fails, control falls through to did_error.
        If result Then
            result = sf.StartEditingShapes(True, Nothing)
            If Not result Then GoTo did_error
            'Add the field definition to the shapefile
            newField = New MapWinGIS.Field
            newField.Type = FieldType.DOUBLE_FIELD
            newField.Name = "X"
            result = sf.EditInsertField(newField, 0)
            If Not result Then GoTo did_error

            'Add the field definition to the shapefile
            newField = New MapWinGIS.Field
            newField.Type = FieldType.DOUBLE_FIELD
            newField.Name = "Y"
            result = sf.EditInsertField(newField, 1, Nothing)
            If Not result Then GoTo did_error

            'Add the field definition to the shapefile
            newField = New MapWinGIS.Field
            newField.Type = FieldType.DOUBLE_FIELD
            newField.Name = "Value"
            newField.Precision = 8
            result = sf.EditInsertField(newField, 2)
            If Not result Then GoTo did_error

            newField = New MapWinGIS.Field
            newField.Type = FieldType.STRING_FIELD
            newField.Name = "Well_Name"
            newField.Width = 20
            result = sf.EditInsertField(newField, 3)
            If Not result Then GoTo did_error

            'Add the field definition to the shapefile
            newField = New MapWinGIS.Field
            newField.Type = FieldType.DOUBLE_FIELD
            newField.Name = "Estimate"
            newField.Precision = 8
            result = sf.EditInsertField(newField, 4)
            If Not result Then GoTo did_error

            'Add the field definition to the shapefile
            newField = New MapWinGIS.Field
            newField.Type = FieldType.DOUBLE_FIELD
            newField.Name = "Est.Varinace"
            newField.Precision = 8
            result = sf.EditInsertField(newField, 5)
            If Not result Then GoTo did_error

            'Add the field definition to the shapefile
            newField = New MapWinGIS.Field
            newField.Type = FieldType.DOUBLE_FIELD
            newField.Name = "Error"
            newField.Precision = 8
            result = sf.EditInsertField(newField, 6)
            If Not result Then GoTo did_error

            ' Shape index i holds record i + 1, so records 1 to lrow become shapes 0 to lrow - 1.
            For i = 0 To cross_array.GetUpperBound(1) - 1
                newShape = New MapWinGIS.Shape
                newShape.ShapeType = ShpfileType.SHP_POINT

                newPoint = New MapWinGIS.Point
                newPoint.x = cross_array(1, i + 1)
                newPoint.y = cross_array(2, i + 1)
                result = newShape.InsertPoint(newPoint, 1)
                If Not result Then GoTo did_error
                result = sf.EditInsertShape(newShape, i)

                If Not result Then GoTo did_error
                ' Attribute field k takes cross_array field k + 1, so cross_array must have at
                ' least seven fields.
                result = sf.EditCellValue(0, i, cross_array(1, i + 1))
                If Not result Then GoTo did_error
                result = sf.EditCellValue(1, i, cross_array(2, i + 1))
                If Not result Then GoTo did_error
                result = sf.EditCellValue(2, i, cross_array(3, i + 1))
                If Not result Then GoTo did_error
                result = sf.EditCellValue(3, i, cross_array(4, i + 1))
                If Not result Then GoTo did_error
                result = sf.EditCellValue(4, i, cross_array(5, i + 1))
                If Not result Then GoTo did_error
                result = sf.EditCellValue(5, i, cross_array(6, i + 1))
                If Not result Then GoTo did_error
                result = sf.EditCellValue(6, i, cross_array(7, i + 1))
                If Not result Then GoTo did_error


            Next
            ' Changes are saved only here, after every record has succeeded.
            result = sf.StopEditingShapes(True, True, Nothing)
            sf.Close()
            'Add the completed shapefile as a new layer
            AddMap(CStr(datafl_shapefile))
            Exit Sub
        End If

did_error:
        MsgBox("Shapefile Error: " & sf.get_ErrorMsg(sf.LastErrorCode) & vbCrLf & _
               "Shape Error: " & newShape.get_ErrorMsg(newShape.LastErrorCode) & vbCrLf & _
               "Point Error: " & newPoint.get_ErrorMsg(newPoint.LastErrorCode) & vbCrLf & _
               "Field Error: " & newField.get_ErrorMsg(newField.LastErrorCode))

        ' Editing stops with ApplyChanges set to False, so the inserted shapes and values are not
        ' saved.
        sf.StopEditingShapes(False, True, Nothing)
        sf.Close()
        er = 1

    End Sub

End Class
