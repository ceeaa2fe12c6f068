' Turns worksheet data into a MapWinGIS point shapefile, with a point for each row, two chosen
' columns as X and Y, and other columns optionally copied as text attributes. Data is loaded
' either through Excel automation in read_excelfile or through read_excel2007file from the file
' button, and both fill the shared marray, lcol and lrow. The grid builders then display that
' data, and fill_field_sel offers its columns in the X and Y combo boxes. The header_exists flag,
' set by the radio buttons, decides which grid layout, which combo labels and which conversion
' routine are used. btnConvert_Click then writes the shapefile through createSHP_header or
' createSHP_No_header and closes the form.
Imports MapWinGIS
Imports MapWinUtility
Imports System.IO
Public Class frmExcel2SHP

    ''' <summary>
    ''' Class-level loop counters shared by every method here; a method that called another inside
    ''' one of its i or j loops would have its counter overwritten.
    ''' </summary>
    Dim i As Integer
    Dim j As Integer

    ''' <summary>
    ''' Maps each source column label to the index of the shapefile field created for it. It is
    ''' rebuilt at the start of each conversion and decides which cells receive attribute values.
    ''' </summary>
    Dim FieldIndices As New Hashtable
    Dim oBooks As Microsoft.Office.Interop.Excel.Workbooks
    Dim oBook As Microsoft.Office.Interop.Excel.Workbook
    Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet
    ''' <summary>
    ''' Cell data shared by the grid, combo and conversion code. read_excelfile stores the worksheet
    ''' range value here, indexed (row, column) from 1. The header paths fed by datafl_But index it
    ''' (column, row), with row 0 holding the header labels.
    ''' </summary>
    Dim marray(,) As Object
    ''' <summary>
    ''' Column labels. In read_excelfile, indexes 0 to lcol-1 hold the first-row cells of columns 1
    ''' to lcol. createSHP_header rewrites it from marray row 0 at indexes 1 to lcol.
    ''' </summary>
    Dim Fields() As String
    ''' <summary>
    ''' lcol counts the data columns, and lrow counts the data rows below the header row.
    ''' </summary>
    Dim lcol As Integer
    Dim lrow As Integer
    Dim objRng As Microsoft.Office.Interop.Excel.Range
    ''' <summary>
    ''' Chooses between the header and no-header layouts for the grid, the combo labels and the
    ''' conversion.
    ''' </summary>
    Dim header_exists As Boolean
    ''' <summary>
    ''' Index k holds the label of worksheet column k, with "None" at 0. For example, colnames(3) is
    ''' "Column C" and colnames(256) is "Column IV", which matches the IV1 search limit in
    ''' read_excelfile.
    ''' </summary>
    Dim colnames() As String = {"None", "Column A", "Column B", "Column C", "Column D", "Column E", "Column F", "Column G", "Column H", _
                "Column I", "Column J", "Column K", "Column L", "Column M", "Column N", "Column O", "Column P", "Column Q", _
                "Column R", "Column S", "Column T", "Column U", "Column V", "Column W", "Column X", "Column Y", "Column Z", _
                "Column AA", "Column AB", "Column AC", "Column AD", "Column AE", "Column AF", "Column AG", "Column AH", "Column AI", "Column AJ", "Column AK", "Column AL", "Column AM", "Column AN", "Column AO", "Column AP", "Column AQ", _
                "Column AR", "Column AS", "Column AT", "Column AU", "Column AV", "Column AW", "Column AX", "Column AY", "Column AZ", _
                "Column BA", "Column BB", "Column BC", "Column BD", "Column BE", "Column BF", "Column BG", "Column BH", "Column BI", "Column BJ", "Column BK", "Column BL", "Column BM", "Column BN", "Column BO", "Column BP", "Column BQ", _
                "Column BR", "Column BS", "Column BT", "Column BU", "Column BV", "Column BW", "Column BX", "Column BY", "Column BZ", _
                "Column CA", "Column CB", "Column CC", "Column CD", "Column CE", "Column CF", "Column CG", "Column CH", "Column CI", "Column CJ", "Column CK", "Column CL", "Column CM", "Column CN", "Column CO", "Column CP", "Column CQ", _
                "Column CR", "Column CS", "Column CT", "Column CU", "Column CV", "Column CW", "Column CX", "Column CY", "Column CZ", _
                "Column DA", "Column DB", "Column DC", "Column DD", "Column DE", "Column DF", "Column DG", "Column DH", "Column DI", "Column DJ", "Column DK", "Column DL", "Column DM", "Column DN", "Column DO", "Column DP", "Column DQ", _
                "Column DR", "Column DS", "Column DT", "Column DU", "Column DV", "Column DW", "Column DX", "Column DY", "Column DZ", _
                "Column EA", "Column EB", "Column EC", "Column ED", "Column EE", "Column EF", "Column EG", "Column EH", "Column EI", "Column EJ", "Column EK", "Column EL", "Column EM", "Column EN", "Column EO", "Column EP", "Column EQ", _
                "Column ER", "Column ES", "Column ET", "Column EU", "Column EV", "Column EW", "Column EX", "Column EY", "Column EZ", _
                "Column FA", "Column FB", "Column FC", "Column FD", "Column FE", "Column FF", "Column FG", "Column FH", "Column FI", "Column FJ", "Column FK", "Column FL", "Column FM", "Column FN", "Column FO", "Column FP", "Column FQ", _
                "Column FR", "Column FS", "Column FT", "Column FU", "Column FV", "Column FW", "Column FX", "Column FY", "Column FZ", _
                "Column GA", "Column GB", "Column GC", "Column GD", "Column GE", "Column GF", "Column GG", "Column GH", "Column GI", "Column GJ", "Column GK", "Column GL", "Column GM", "Column GN", "Column GO", "Column GP", "Column GQ", _
                "Column GR", "Column GS", "Column GT", "Column GU", "Column GV", "Column GW", "Column GX", "Column GY", "Column GZ", _
                "Column HA", "Column HB", "Column HC", "Column HD", "Column HE", "Column HF", "Column HG", "Column HH", "Column HI", "Column HJ", "Column HK", "Column HL", "Column HM", "Column HN", "Column HO", "Column HP", "Column HQ", _
                "Column HR", "Column HS", "Column HT", "Column HU", "Column HV", "Column HW", "Column HX", "Column HY", "Column HZ", _
                "Column IA", "Column IB", "Column IC", "Column ID", "Column IE", "Column IF", "Column IG", "Column IH", "Column II", "Column IJ", "Column IK", "Column IL", "Column IM", "Column IN", "Column IO", "Column IP", "Column IQ", _
                "Column IR", "Column IS", "Column IT", "Column IU", "Column IV"}

    ''' <summary>
    ''' Opens the workbook in a hidden Excel instance and lets the user pick a worksheet. It copies
    ''' that sheet's used cells into Fields and marray, then releases the Excel objects it opened.
    ''' </summary>
    Public Sub read_excelfile(ByRef excelfile)

        Dim ExcelApp As New Microsoft.Office.Interop.Excel.Application()
        ExcelApp.Visible = False
        oBooks = ExcelApp.Workbooks
        oBook = oBooks.Open(excelfile)
        ' The sheet names go into listsheets before dlgWorksheet opens, so the dialog can list
        ' them. After it closes, selected_sheet is read as a 1-based worksheet index.
        numsht = oBook.Worksheets.Count
        ReDim listsheets(numsht - 1)
        For i = 1 To numsht
            listsheets(i - 1) = oBook.Worksheets.Item(i).name
        Next

        Dim trial As New dlgWorksheet
        ' A cancelled dialog or a selected_sheet below 1 leads to the Else branch, which closes
        ' the workbook without reading anything.
        If trial.ShowDialog = Windows.Forms.DialogResult.OK AndAlso selected_sheet >= 1 Then

            oSheet = oBook.Worksheets.Item(selected_sheet)
            ' Unprotect is called without a password before any cells are read.
            oSheet.Unprotect()
            ExcelApp.Visible = False

            '* Calculate the finite limits (dimension) of the worksheet->
            '* Start the iteration from the first top left cell to the last
            '* non-empty cell.
            objRng = oSheet.Range("IV1")
            ' lcol is the column number reached by End from IV1 in the header row, and lrow is the
            ' row reached from A65536 in column A. Subtracting one drops the header row, so a last
            ' filled row of 11 gives lrow = 10 data rows.
            lcol = objRng.End(-4159).Column
            objRng = oSheet.Range("A65536")
            lrow = objRng.End(-4162).Row
            lrow = lrow - 1
            ' The grid gets one column more than the data, because column 0 shows the row number.
            DGV_excel.ColumnCount = lcol + 1
            ReDim marray(lcol - 1, lrow - 1)
            ReDim Fields(lcol)
            objRng = oSheet.Cells.Item(1, 1)
            header_exists = True
            ' Empty header cells take a generated label from colnames, so every column has a
            ' non-empty name in Fields.
            For i = 0 To lcol - 1
                objRng = oSheet.Cells.Item(1, i + 1)
                If objRng.Value() = Nothing Then
                    Fields(i) = colnames(i)
                Else
                    Fields(i) = objRng.Value()
                End If
            Next

            ' Copies rows 2 through lrow + 1 and columns 1 through lcol in a single Range.Value
            ' call. With lrow = 10 and lcol = 3 that is A2:C11, returned as a 1-based (row,
            ' column) array. A one-cell range returns a single value rather than an array.
            objRng = oSheet.Range(oSheet.Cells.Item(2, 1), oSheet.Cells.Item(lrow + 1, lcol))
            marray = objRng.Value()
            ' Child objects are released before the workbook closes and Excel quits, so the hidden
            ' Excel process can end. Passing False to Close means nothing is saved.
            NAR(oSheet)
            oBook.Close(False)
            NAR(oBook)
            NAR(oBooks)
            ExcelApp.Quit()
            NAR(ExcelApp)
            ' The grid is filled only after Excel has been shut down, using the copied marray.
            popul_dgv_w_header()
            GroupBox1.Enabled = True
        Else
            ' Nothing is read, so the workbook is closed and Excel quits here too.
            oBook.Close(False)
            NAR(oBook)
            NAR(oBooks)
            ExcelApp.Quit()
            NAR(ExcelApp)
        End If

    End Sub

    ''' <summary>
    ''' Fills the grid from an array indexed (column, row), taking header text from row 0 and adding
    ''' rows 1 through the upper bound. Grid column 0 gets no header text and stays empty.
    ''' </summary>
    Sub popul_dgv_w_headern(ByVal array(,) As Object)
        header_exists = True

        Try
            With DGV_excel
                Dim t As Integer
                Dim s As Integer
                s = array.GetUpperBound(0)
                t = array.GetUpperBound(1)
                .Rows.Clear()

                .ColumnCount = s + 1
                ' One values buffer is reused for every row, since Rows.Add copies its entries
                ' into new cells. values(0) is never assigned, so column 0 stays empty.
                Dim values(s) As Object
                Try

                    For i = 1 To s
                        .Columns(i).HeaderText = array(i, 0)
                        .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
                    Next

                    ' Lets the form repaint the new headers before the row loop, which can run
                    ' long on large sheets.
                    Application.DoEvents()

                    For j = 1 To t 'skip header
                        For i = 1 To s
                            values(i) = array(i, j)
                        Next
                        .Rows.Add(values)
                    Next

                    ' ndmin and ndmax both receive the number of data rows, t.
                    ndmin = t
                    ndmax = t
                    ' The row header width grows with the digit count of RowCount. For example,
                    ' 250 rows has 3 digits, giving 3 * 7 + 22 = 43 pixels.
                    Dim sint As Integer = Len(CStr(.RowCount))
                    .RowHeadersWidth = sint * 7 + 22

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Releases a COM object and ignores any error, such as an argument that is not a COM object.
    ''' Setting o to Nothing clears only this ByVal copy, not the caller's variable.
    ''' </summary>
    Private Sub NAR(ByVal o As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(o)
        Catch
        Finally
            o = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds the header layout from marray using lcol and lrow, with the row number from 1 upward
    ''' in column 0. It then resizes the grid and refreshes the X and Y choices.
    ''' </summary>
    Sub popul_dgv_w_header()

        Dim totalwidth As Integer

        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1


        With DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .ColumnHeadersDefaultCellStyle.Font = New Font(DGV_excel.DefaultCellStyle.Font, FontStyle.Bold)
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False

        End With

        ' Column 0 has no name, and each column i takes its name from marray(0, i).
        DGV_excel.Columns(0).Name = ""

        For i = 1 To lcol
            DGV_excel.Columns(i).Name = marray(0, i)
            DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Next

        Dim values(lcol + 1) As Object
        For j = 1 To lrow
            values(0) = j
            For i = 1 To lcol
                values(i) = marray(j, i)
            Next

            DGV_excel.Rows.Add(values)
        Next

        ' The grid width is the sum of all column widths plus 20, capped at 330. Columns totalling
        ' 250 pixels give 270, while columns totalling 400 pixels give 330.
        totalwidth = 0
        For i = 0 To lcol
            totalwidth = totalwidth + DGV_excel.Columns(i).Width
        Next
        totalwidth = totalwidth + 20
        If totalwidth < 330 Then
            DGV_excel.Width = totalwidth
        Else
            DGV_excel.Width = 330
        End If

        ' Called last so the combo boxes match the grid just built.
        fill_field_sel()

    End Sub

    ''' <summary>
    ''' Shows the no-header layout, labelling columns "Column A", "Column B" and so on. The first
    ''' worksheet row, kept in Fields, appears as ordinary data row 1 ahead of the marray rows.
    ''' </summary>
    Sub popul_dgv_n_header()
        Dim totalwidth As Integer

        DGV_excel.Rows.Clear()
        DGV_excel.ColumnCount = lcol + 1

        With DGV_excel
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            ' AllCells sizing is set before the rows are added, so the widths summed below already
            ' fit the content.
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            .ColumnHeadersDefaultCellStyle.BackColor = Color.AliceBlue
            DGV_excel.Columns(0).Name = ""
            For i = 1 To lcol
                DGV_excel.Columns(i).Name = colnames(i)
                DGV_excel.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                ' With sorting off, rows stay in the order they were added, which is the worksheet
                ' order.
                DGV_excel.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False

        End With

        Dim values(lcol + 1) As Object

        values(0) = 1
        For i = 1 To lcol
            values(i) = Fields(i - 1)
        Next
        DGV_excel.Rows.Add(values)

        ' Data rows are numbered from 2 because grid row 1 holds the first worksheet row.
        For j = 1 To lrow
            values(0) = j + 1
            For i = 1 To lcol
                values(i) = marray(j, i)
            Next

            DGV_excel.Rows.Add(values)
        Next

        totalwidth = 0
        For i = 0 To lcol
            totalwidth = totalwidth + DGV_excel.Columns(i).Width
        Next
        totalwidth = totalwidth + 20
        If totalwidth < 330 Then
            DGV_excel.Width = totalwidth
        Else
            DGV_excel.Width = 330
        End If

        fill_field_sel()

    End Sub

    ''' <summary>
    ''' Refills the X and Y combo boxes with the column labels, then preselects a column named x or
    ''' y, ignoring case, or falls back to a default position. The Z and M boxes are only cleared
    ''' here.
    ''' </summary>
    Sub fill_field_sel()
        cmbX.Items.Clear()
        cmbY.Items.Clear()
        cmbZ.Items.Clear()
        cmbM.Items.Clear()

        Dim k As Integer
        Dim m As Integer
        ' With a header, the labels come from marray row 0 for columns 1 to its upper bound, so
        ' combo item k stands for array column k + 1, which createSHP_header relies on. Without a
        ' header, the labels are colnames(1) to colnames(lcol).
        If header_exists Then
            For i = 1 To marray.GetUpperBound(0)
                cmbX.Items.Add(marray(i, 0))
                cmbY.Items.Add(marray(i, 0))

            Next
        Else
            For i = 0 To lcol - 1
                cmbX.Items.Add(colnames(i + 1))
                cmbY.Items.Add(colnames(i + 1))
            Next
        End If

        ' A match for "x" always wins, and until one is found index 0 is selected. For items id,
        ' x, y, k = 0 selects 0, then k = 1 selects 1.
        For k = 0 To cmbX.Items.Count - 1
            If cmbX.Items(k).ToString.ToLower = "x" Then
                cmbX.SelectedIndex = k
            ElseIf cmbX.SelectedIndex = -1 Then
                cmbX.SelectedIndex = 0
            End If
        Next
        ' Same search for "y", but the fallback is index 1. For items id, x, y, m = 0 selects 1
        ' (x), and m = 2 then selects 2 (y).
        For m = 0 To cmbY.Items.Count - 1
            If cmbY.Items(m).ToString.ToLower = "y" Then
                cmbY.SelectedIndex = m
            ElseIf cmbY.SelectedIndex = -1 Then
                cmbY.SelectedIndex = 1
            End If
        Next

        If cmbX.SelectedIndex = -1 And cmbX.Items.Count > 0 Then
            cmbX.SelectedIndex = 0
        End If
        If cmbY.SelectedIndex = -1 And cmbY.Items.Count > 0 Then
            cmbY.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Runs the conversion that matches header_exists, then closes the form. The form also closes
    ''' when a routine returns early on a missing X or Y or a cancelled save dialog. Any exception,
    ''' including a repeated column label reaching Hashtable.Add, is shown in a message box and
    ''' leaves the form open.
    ''' </summary>
    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click
        Try
            If header_exists Then
                createSHP_header()
            Else
                createSHP_No_header()
            End If
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the no-header layout, matching every field and the X and Y columns by their colnames
    ''' label. The first point comes from the values in Fields, and the rest come from marray,
    ''' indexed (row, column) from 1.
    ''' </summary>
    Sub createSHP_No_header()
        Dim sf As MapWinGIS.Shapefile
        Dim nField As Long
        Dim pnt As MapWinGIS.Point
        Dim pSHP As MapWinGIS.Shape
        Dim shpType As ShpfileType

        ' Exit Sub here still lets btnConvert_Click close the form.
        If cmbX.Text = "" Or cmbY.Text = "" Then
            MsgBox("Please select at least an X and Y column.", MsgBoxStyle.Exclamation, "Please Select X and Y Column")
            Exit Sub
        End If

        Dim fld As MapWinGIS.Field

        'Create the index file
        FieldIndices = New Hashtable

        'build the SHP
        Dim ofd As New SaveFileDialog
        ofd.Filter = "Shapefiles (*.shp)|*.shp"
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            'Create the new shapefile
            If IO.File.Exists(ofd.FileName) Then
                ' Deleting the .shp and its .shx, .dbf and .lbl companions lets CreateNew start
                ' from an empty file set. File.Delete does not fail for a companion that does not
                ' exist.
                IO.File.Delete(ofd.FileName)
                IO.File.Delete(IO.Path.ChangeExtension(ofd.FileName, ".shx"))
                IO.File.Delete(IO.Path.ChangeExtension(ofd.FileName, ".dbf"))
                IO.File.Delete(IO.Path.ChangeExtension(ofd.FileName, ".lbl"))
            End If

            shpType = ShpfileType.SHP_POINT
            sf = New MapWinGIS.Shapefile
            sf.CreateNew(ofd.FileName, shpType)
            ' Shapes must be in edit mode before EditInsertField, EditInsertShape and
            ' EditCellValue are used. The True argument also opens the attribute table for
            ' editing.
            sf.StartEditingShapes(True, Nothing)
            'Add field to SHP
            fld = New Field()
            fld.Key = "MWShapeID"
            fld.Name = "MWShapeID"
            fld.Precision = 10
            fld.Type = FieldType.INTEGER_FIELD

            'insert copy of field in output shapefile
            Dim fieldidx As Long = sf.NumFields
            sf.EditInsertField(fld, fieldidx)

            'update the field name in index hashtable
            FieldIndices.Add("MWShapeID", fieldidx)

            Dim k As Integer

            For k = 0 To lcol - 1
                ' chkAttribs copies every non-coordinate column, and chkCoordsIntoAttribs copies
                ' the X and Y columns. Both become 50-character text fields named after the column
                ' label.
                If chkAttribs.Checked And Not colnames(k + 1) = cmbX.Text And Not colnames(k + 1) = cmbY.Text Then


                    'Set up the field, taking into account the field type
                    Dim sourceField As MapWinGIS.Field
                    sourceField = New Field()

                    sourceField.Key = (colnames(k + 1))
                    sourceField.Name = (colnames(k + 1))
                    sourceField.Width = 50
                    sourceField.Type = FieldType.STRING_FIELD

                    ' insert copy of field in output shapefile
                    fieldidx = sf.NumFields
                    sf.EditInsertField(sourceField, fieldidx)

                    ' update the field name in index hashtable
                    FieldIndices.Add(colnames(k + 1), fieldidx)
                ElseIf chkCoordsIntoAttribs.Checked And _
                        (colnames(k + 1) = cmbX.Text Or _
                         colnames(k + 1) = cmbY.Text) Then
                    'Set up the field, taking into account the field type
                    Dim sourceField As MapWinGIS.Field
                    sourceField = New Field()

                    sourceField.Key = colnames(k + 1)
                    sourceField.Name = colnames(k + 1)
                    sourceField.Width = 50
                    sourceField.Type = FieldType.STRING_FIELD

                    ' insert copy of field in output shapefile
                    fieldidx = sf.NumFields
                    sf.EditInsertField(sourceField, fieldidx)

                    ' update the field name in index hashtable
                    FieldIndices.Add(colnames(k + 1), fieldidx)
                End If
            Next
            '''''''''''''''''''Insertion du premier point'''''''''''''
            Dim w As Integer
            pSHP = New MapWinGIS.Shape
            pSHP.Create(shpType)
            pnt = New MapWinGIS.Point
            ' The first worksheet row, held in Fields, becomes the first point. Its coordinates
            ' are converted implicitly from the cell value to Double, so a non-numeric cell raises
            ' an exception.
            For w = 0 To lcol - 1
                If colnames(w + 1) = cmbX.Text Then
                    pnt.x = Fields(w)
                ElseIf colnames(w + 1) = cmbY.Text Then
                    pnt.y = Fields(w)
                End If
            Next


            pSHP.InsertPoint(pnt, 0)
            ' The new shape is inserted at index NumShapes, which is also the row that
            ' EditCellValue writes.
            nField = sf.NumShapes
            sf.EditInsertShape(pSHP, nField)

            For w = 0 To lcol - 1
                If Not colnames(w + 1) = "" Then
                    'Need to index this field
                    If FieldIndices.Contains(colnames(w + 1)) Then
                        ' Only columns with an entry in FieldIndices get a value, so columns left
                        ' out by the two check boxes get none.
                        sf.EditCellValue(FieldIndices(colnames(w + 1)), nField, Fields(w))
                    End If
                End If
            Next
            '''''''''''''''''''''''''''Insertion des points suivants''''''''''''''''''''''''
            For j = 0 To lrow - 1
                ' Rows 1 through lrow of marray follow, one point each, with attribute values
                ' converted to text by CStr.
                pSHP = New MapWinGIS.Shape
                pSHP.Create(shpType)
                pnt = New MapWinGIS.Point
                For w = 0 To lcol - 1
                    If colnames(w + 1) = cmbX.Text Then
                        pnt.x = marray(j + 1, w + 1)
                    ElseIf colnames(w + 1) = cmbY.Text Then
                        pnt.y = marray(j + 1, w + 1)
                    End If
                Next


                pSHP.InsertPoint(pnt, 0)
                nField = sf.NumShapes
                sf.EditInsertShape(pSHP, nField)

                For w = 0 To lcol - 1
                    If Not colnames(w + 1) = "" Then
                        'Need to index this field
                        If FieldIndices.Contains(colnames(w + 1)) Then
                            sf.EditCellValue(FieldIndices(colnames(w + 1)), nField, CStr(marray(j + 1, w + 1)))
                        End If
                    End If
                Next
            Next


            ' Commits the shape and table edits and closes the file before it is optionally added
            ' to the map.
            sf.StopEditingShapes(True, True, Nothing)
            sf.Close()

            If Me.chkAddToMap.Checked = True Then
                AddMap(ofd.FileName)
                MsgBox("The file has been converted and added to the map.", MsgBoxStyle.Information, "Complete")
            Else
                MsgBox("The file has been converted.", MsgBoxStyle.Information, "Complete")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the header layout, taking field labels from marray row 0 and reading coordinates at
    ''' the columns picked in the combo boxes. Rows whose X or Y cell is blank are skipped.
    ''' </summary>
    Sub createSHP_header()
        Dim sf As MapWinGIS.Shapefile
        Dim nField As Long
        Dim pnt As MapWinGIS.Point
        Dim pSHP As MapWinGIS.Shape
        Dim shpType As ShpfileType

        If cmbX.Text = "" Or cmbY.Text = "" Then
            MsgBox("Please select at least an X and Y column.", MsgBoxStyle.Exclamation, "Please Select X and Y Column")
            Exit Sub
        End If
        Dim w As Integer

        ' lcol and Fields are reset from marray, so Fields(1) to Fields(lcol) hold the header
        ' labels and Fields(0) stays Nothing.
        lcol = marray.GetUpperBound(0)
        ReDim Fields(lcol)
        For i = 1 To lcol
            Fields(i) = marray(i, 0)
        Next

        Dim fld As MapWinGIS.Field

        'Create the index file
        FieldIndices = New Hashtable

        'build the SHP
        Dim ofd As New SaveFileDialog
        ofd.Filter = "Shapefiles (*.shp)|*.shp"
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            'Create the new shapefile
            If IO.File.Exists(ofd.FileName) Then
                IO.File.Delete(ofd.FileName)
                IO.File.Delete(IO.Path.ChangeExtension(ofd.FileName, ".shx"))
                IO.File.Delete(IO.Path.ChangeExtension(ofd.FileName, ".dbf"))
                IO.File.Delete(IO.Path.ChangeExtension(ofd.FileName, ".lbl"))
            End If

            shpType = ShpfileType.SHP_POINT
            sf = New MapWinGIS.Shapefile
            sf.CreateNew(ofd.FileName, shpType)
            sf.StartEditingShapes(True, Nothing)
            'Add field to SHP
            fld = New Field()
            fld.Key = "MWShapeID"
            fld.Name = "MWShapeID"
            fld.Precision = 10
            fld.Type = FieldType.INTEGER_FIELD

            'insert copy of field in output shapefile
            Dim fieldidx As Long = sf.NumFields
            sf.EditInsertField(fld, fieldidx)

            'update the field name in index hashtable
            FieldIndices.Add("MWShapeID", fieldidx)

            Dim k As Integer

            ' Fields(0) is Nothing, which compares equal to "", so it is skipped along with blank
            ' headers.
            For k = 0 To Fields.Length - 1
                'Skip any fields that are blank
                If Not Fields(k) = "" Then
                    ' Columns selected for Z or M are treated like coordinates here as well.
                    If chkAttribs.Checked And Not Fields(k) = cmbX.Text And Not Fields(k) = cmbY.Text _
                        And Not Fields(k) = cmbM.Text And Not Fields(k) = cmbZ.Text Then


                        'Set up the field, taking into account the field type
                        Dim sourceField As MapWinGIS.Field
                        sourceField = New Field()

                        ' The stored field name drops spaces and double quotes, so "Site Name"
                        ' becomes SiteName. FieldIndices keeps the original label because the
                        ' later lookups use Fields(w).
                        sourceField.Key = (Fields(k)).Replace(" ", "").Replace("""", "")
                        sourceField.Name = (Fields(k)).Replace(" ", "").Replace("""", "")
                        sourceField.Width = 50
                        sourceField.Type = FieldType.STRING_FIELD

                        ' insert copy of field in output shapefile
                        fieldidx = sf.NumFields
                        sf.EditInsertField(sourceField, fieldidx)

                        ' update the field name in index hashtable
                        FieldIndices.Add(Fields(k), fieldidx)
                    ElseIf chkCoordsIntoAttribs.Checked And _
                            (Fields(k) = cmbX.Text Or _
                             Fields(k) = cmbY.Text Or _
                             Fields(k) = cmbM.Text Or _
                             Fields(k) = cmbZ.Text) Then
                        'Set up the field, taking into account the field type
                        Dim sourceField As MapWinGIS.Field
                        sourceField = New Field()

                        sourceField.Key = (Fields(k)).Replace(" ", "").Replace("""", "")
                        sourceField.Name = (Fields(k)).Replace(" ", "").Replace("""", "")
                        sourceField.Width = 50
                        sourceField.Type = FieldType.STRING_FIELD

                        ' insert copy of field in output shapefile
                        fieldidx = sf.NumFields
                        sf.EditInsertField(sourceField, fieldidx)

                        ' update the field name in index hashtable
                        FieldIndices.Add(Fields(k), fieldidx)
                    End If
                End If
            Next


            ' An exception in the row loop is shown and ends the loop, but the shapes added so far
            ' are still saved by StopEditingShapes below.
            Try
                For j = 1 To marray.GetUpperBound(1)
                    pSHP = New MapWinGIS.Shape
                    pSHP.Create(shpType)
                    pnt = New MapWinGIS.Point

                    ' Combo index k maps to array column k + 1, matching how fill_field_sel added
                    ' the labels. A row is skipped when either coordinate cell converts to an
                    ' empty string.
                    If CStr(marray(cmbX.SelectedIndex + 1, j)) <> "" AndAlso CStr(marray(cmbY.SelectedIndex + 1, j)) <> "" Then
                        pnt.x = marray(cmbX.SelectedIndex + 1, j)
                        pnt.y = marray(cmbY.SelectedIndex + 1, j)

                        pSHP.InsertPoint(pnt, 0)
                        nField = sf.NumShapes
                        sf.EditInsertShape(pSHP, nField)

                        For w = 0 To lcol
                            If Not Fields(w) = "" Then
                                'Need to index this field
                                If FieldIndices.Contains(Fields(w)) Then
                                    Try
                                        ' Values that convert to an Integer are written through
                                        ' the "##" pattern, so 12.7 is stored as 13. Anything CInt
                                        ' rejects, such as text, is written as plain CStr.
                                        sf.EditCellValue(FieldIndices(Fields(w)), nField, Format(CInt(marray(w, j)), "##"))
                                    Catch ex As Exception
                                        sf.EditCellValue(FieldIndices(Fields(w)), nField, CStr(marray(w, j)))
                                    End Try
                                End If
                            End If
                        Next
                    End If
                Next j
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try


            sf.StopEditingShapes(True, True, Nothing)
            sf.Close()

            If Me.chkAddToMap.Checked = True Then
                AddMap(ofd.FileName)
                MsgBox("The file has been converted and added to the map.", MsgBoxStyle.Information, "Complete")
            Else
                MsgBox("The file has been converted.", MsgBoxStyle.Information, "Complete")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the form without converting.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Switches the form between 645 and 303 pixels wide as the data option is ticked or cleared.
    ''' </summary>
    Private Sub chk_showdata_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_showdata.CheckedChanged
        If chk_showdata.Checked Then
            Me.Width = 645
        Else
            Me.Width = 303
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the grid whenever the header choice changes, so header_exists and the displayed
    ''' layout stay in step.
    ''' </summary>
    Private Sub rb_noheader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_noheader.CheckedChanged
        If rb_noheader.Checked Then
            header_exists = False
            popul_dgv_n_header()
        Else
            header_exists = True
            popul_dgv_w_header()
        End If

    End Sub

    ''' <summary>
    ''' Resets the header choice, asks for a file and loads it with read_excel2007file. Only when
    ''' that returns True are the grid and combo boxes rebuilt from marray.
    ''' </summary>
    Private Sub datafl_But_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles datafl_But.Click
        Try
            ' Checking rb_header can raise rb_noheader's CheckedChanged and rebuild the grid from
            ' the previous data. Any exception from that rebuild is discarded.
            rb_header.Checked = True
        Catch exx As Exception

        End Try

        Dim myDlg As New OpenFileDialog
        ' Both .xls and .csv files are offered here.
        myDlg.Filter = "Microsof Excel File (*.xls, *.csv)|*.xls;*.csv"
        If myDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim selectedFileName As String
            selectedFileName = myDlg.FileName
            txtInput.Text = selectedFileName
            If Not read_excel2007file(selectedFileName, marray, lcol, lrow) Then Exit Sub
            ' popul_dgv_w_headern does not call fill_field_sel itself, so the combo boxes are
            ' refreshed here.
            popul_dgv_w_headern(marray)
            fill_field_sel()
        End If
    End Sub
End Class
