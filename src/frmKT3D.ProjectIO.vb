Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports System.IO
Imports System.Runtime.InteropServices
Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    'START OF CONTOUR

    'end of contour

    Dim mrow As Object()

    Private b As Object
    Private a, c As Single

#Region "IO"
    Public Sub open_par()
        Dim parfl_loc As String

        title = "Select the PARAMETER File."
        Filter = "PAR Files (*.par)|*.par|All Files (*.*)|*.*"
        openfile(title, Filter, parfile)

        'mw4 style
        If parfile = "" Then Exit Sub
        ' Changing to the par folder lets the data file named inside the par file be found by its
        ' relative name.
        ChDir(Path.GetDirectoryName(parfile))
        parfl_loc = Path.GetFileName(parfile)

        'read the parameter file
        er = 0
        ' er is cleared first, and any nonzero value after read_par stops the load before the data
        ' is read.
        read_par(parfile, er)

        If er <> 0 Then
            MsgBox("Error reading Par file")
            Exit Sub
        End If

        Me.Text = "KT3D_H20-" & parfile & "-"

        'read in the input file
        read_infile(datafl, marray, lcol, lrow)

        ' .in data is flagged OK, the same as a .in file picked in open_datafile. All other
        ' formats are flagged not OK.
        filtypeisOK = True

        'update the dgv for the new data
        popul_dgv_n_header(marray)

        'set the grid to be calculated 
        setgrid()

        'Refresh
        refresh_form()


    End Sub

    Function Do_Save() As Boolean

        Dim xparfile_loc As String


        ' "noparfile" marks a form with no project yet, so there is nothing to save and the result
        ' is False.
        If xparfile = "noparfile" Then
            Exit Function
        End If

        If stochastic = True Then
            Filter = "KT3D_H20 multi event XPARS File (*.xpars)|*.xpars|KT3D_H20 single event XPAR File (*.xpar)|*.xpar"
            Filter = "KT3D_H20 multi event XPARS File (*.xpars)|*.xpars|KT3D_H20 single event XPAR File (*.xpar)|*.xpar|KT3D_H20 Kriging Binary File (*.kbf)|*.kbf|KT3D_H20 Capture Binary File (*.cbf)|*.cbf"
        Else
            Filter = "KT3D_H20 single event XPAR File (*.xpar)|*.xpar|KT3D_H20 multi event XPARS File (*.xpars)|*.xpars"
            Filter = "KT3D_H20 single event XPAR File (*.xpar)|*.xpar|KT3D_H20 multi event XPARS File (*.xpars)|*.xpars|KT3D_H20 Kriging Binary File (*.kbf)|*.kbf|KT3D_H20 Capture Binary File (*.cbf)|*.cbf"
        End If

        savedlg.Title = title
        savedlg.Filter = Filter
        savedlg.FileName = Path.GetFileNameWithoutExtension(xparfile)

        If savedlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Return False
        End If

        ' Location type 2 is stored as type 0 in any saved file.
        If cb_partloc_type.SelectedIndex = 2 Then
            cb_partloc_type.SelectedIndex = 0
        End If
        ' These extension tests lowercase first, the same as open_datafile.
        If LCase(Path.GetExtension(savedlg.FileName)) = ".xpars" Then
            'About to save as xpar file	'dont know if the same as the old xpar
            If xparfile = savedlg.FileName Then
                ' Overwriting the current project keeps a copy with "b" added, e.g. site.xpars
                ' becomes site.xparsb.
                File.Copy(xparfile, xparfile & "b", True)
            End If

            'this is all we need
            xparfile = savedlg.FileName

            ' Here update_par runs after the project name check but before xparfile takes the new
            ' name. In the .xpar branch it runs at the same point.
            update_par()

            'so does this
            parfile = Path.ChangeExtension(xparfile, ".par")

            'and this
            stochastic = True

            'the pt dropbox must be available
            cb_PTType.Enabled = True

            save_type = "save as"
            'update the array
            update_array(marray)
            ' do_save_PAR returns False only when an exception was caught inside it.
            If do_save_PAR(save_type) = False Then
                busy = False
                Return False
            End If
        ElseIf LCase(Path.GetExtension(savedlg.FileName)) = ".xpar" Then
            'About to save as xpar file	'dont know if the same as the old xpar
            If xparfile = savedlg.FileName Then
                File.Copy(xparfile, xparfile & "b", True)
            End If

            update_par()

            'this is all we need
            xparfile = savedlg.FileName

            'so does this
            parfile = Path.ChangeExtension(xparfile, ".par")

            'and this
            stochastic = False

            'the pt dropbox must be disabled
            cb_PTType.Enabled = False

            save_type = "save as"
            'update the array
            update_array(marray)
            If do_save_PAR(save_type) = False Then
                busy = False
                Return False
            End If
        ElseIf LCase(Path.GetExtension(savedlg.FileName)) = ".kbf" Then
            update_par()
            kbfile = savedlg.FileName
            DoSave_kbf(kbfile)
            ' Exit Function returns False, the same as a cancelled dialog. xparfile, parfile and
            ' stochastic are left unchanged by a binary save.
            Exit Function
        ElseIf LCase(Path.GetExtension(savedlg.FileName)) = ".cbf" Then
            update_par()
            cbfile = savedlg.FileName
            DoSave_cbf(cbfile)
            Exit Function

        End If

        Return True

    End Function
    Function do_save_PAR(ByRef save_type As Object) As Boolean

        Try
            'organize the pt btns
            set_PT_options()


            ' Relative names such as datafl and outfl carry no folder, so the current directory
            ' must be the project folder before they are written.
            defaultpath = Path.GetDirectoryName(xparfile) & "\"
            Directory.SetCurrentDirectory(defaultpath)

            'write the xparfile and xmlproj file 
            If xparfile <> "" Then
                If stochastic = False Then
                    ' The project type written follows stochastic: single event for .xpar, multi
                    ' event for .xpars.
                    XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, parfile, Path.GetFileNameWithoutExtension(parfile), gridfile, fltype.KT3D_parfile)

                Else
                    XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, parfile, Path.GetFileNameWithoutExtension(parfile), gridfile, fltype.KT3D_parfile_st)
                End If
            End If

            'update the infile disk file name just in case the form was initialized from scratch (doNew)
            datafl = Path.GetFileNameWithoutExtension(parfile) & ".in"

            'update the outfile disk file name just in case the form was initialized from scratch (doNew)
            outfl = Path.GetFileNameWithoutExtension(parfile) & ".out"

            refresh_form()

            do_save_PAR = True
        Catch ex As Exception
            do_save_PAR = False
        End Try

    End Function
    Function Do_New() As Boolean


        Dim parfl_loc As String = ""

        'Start up a new kt3d file
        title = "Enter name of KT3D Parameter File."
        Filter = "KT3D_H20 single event XPAR File (*.xpar)|*.xpar|KT3D_H20 multi event XPARS File (*.xpars)|*.xpars"
        savefile(title, Filter, parfl_loc)


        'get the new xparfile 'make one up
        If Len(parfl_loc) = 0 Then Return False

        'not stochastic
        If Path.GetExtension(parfl_loc) = ".xpar" Then
            stochastic = False
            cb_PTType.Enabled = False
        ElseIf Path.GetExtension(parfl_loc) = ".xpars" Then
            stochastic = True
            cb_PTType.Enabled = True
        Else
            MsgBox("Bad File extension", MsgBoxStyle.Critical)
            Return False
        End If
        xparfile = parfl_loc
        parfile = Path.ChangeExtension(xparfile, "par")

        'organize the pt btns
        set_PT_options()

        'not show data
        showdata = False

        'redraw grid frame
        show_hide()

        'create a new par file
        new_par()

        save_type = "save"
        ' On failure the project names set above stay in place.
        If do_save_PAR(save_type) = False Then
            busy = False
            Return False
        End If

        lbl_kt3d.Text = "KT3D_H2O -" & Path.GetFileNameWithoutExtension(xparfile)

        'get current path
        defaultpath = Path.GetDirectoryName(xparfile) & "\"

        'Show the grid option pnl
        click_tab("pnl_grid")

        'populate the DGV aray
        popul_dgv_w_header(marray)

        refresh_form()

        Return True

    End Function
    Sub open_datafile()

        title = "Select Data File."
        Filter = "Microsoft Excel (*.xls)|*.xls|dBase IV database (*.dbf)|*.dbf|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        Filter = "Microsoft Access 2007(*.accdb)|*.accdb|Microsoft Access 2003(*.mdb)|*.mdb|Microsoft Excel (*.xls)|*.xls|Microsoft Excel 2007(*.Xlsx,*.Xlsb,*.Xlsm)|*.Xlsx;*.Xlsb;*.Xlsm|dBase IV database (*.dbf)|*.dbf|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        Filter = "Microsoft Excel (*.xls, *.Xlsx,*.Xlsb,*.Xlsm)|*.xls;*.Xlsx;*.Xlsb;*.Xlsm|Microsoft Access (*.mdb, *.accdb)|*.mdb;*.accdb|ESRI Shape File(*.shp)|*.shp|ASCII (*.txt, *.dat)|*.txt; *.dat|All Files (*.*)|*.*"
        Call openfile(title, Filter, fnam)

        'no file selected
        If fnam = "" Then
            Exit Sub
        End If

        'make up a data file name
        datafl = Path.GetFileNameWithoutExtension(xparfile) & ".in"

        'initial data file
        datafl_box.Text = datafl

        'make up an output file name
        If outfl_box.Text = "" Then
            outfl = Path.GetFileNameWithoutExtension(xparfile) & ".out"
        End If

        'the file has a header
        header_exists = True

        ' Extensions are lowercased, so .XLS and .xls take the same branch.
        If LCase(Path.GetExtension(fnam)) = ".in" Then
            'The file is the discrete file, no columns
            GroupBox7.Enabled = False

            filtypeisOK = True

            'read the file
            read_infile(fnam, marray, lcol, lrow)
            'populate the dgv
            popul_dgv_w_header(marray)

        ElseIf LCase(Path.GetExtension(fnam)) = ".xls" Then
            GroupBox7.Enabled = True
            filtypeisOK = False

            'read the file
            If Not read_excel2007file(fnam, marray, lcol, lrow) Then Exit Sub
            'popul the dgv
            DGV_excel.ColumnCount = lcol + 1
            popul_dgv_w_header(marray)

        ElseIf LCase(Path.GetExtension(fnam)) = ".mdb" Or LCase(Path.GetExtension(fnam)) = ".accdb" Then
            GroupBox7.Enabled = True
            filtypeisOK = False
            If Not read_access(fnam, marray, lcol, lrow) Then Exit Sub
            'popul the dgv
            DGV_excel.ColumnCount = lcol + 1
            popul_dgv_w_header(marray)
        ElseIf LCase(Path.GetExtension(fnam)) = ".shp" Then
            GroupBox7.Enabled = True
            filtypeisOK = False
            'read the file
            If Not read_point_shp(fnam, marray, lcol, lrow) Then Exit Sub
            'popul the dgv
            DGV_excel.ColumnCount = lcol + 1
            popul_dgv_w_header(marray)

        ElseIf LCase(Path.GetExtension(fnam)) = ".xlsx" Or LCase(Path.GetExtension(fnam)) = ".xlsm" Or LCase(Path.GetExtension(fnam)) = ".xlsb" Then
            GroupBox7.Enabled = True
            filtypeisOK = False

            'read the file
            If Not read_excel2007file(fnam, marray, lcol, lrow) Then Exit Sub
            'popul the dgv
            DGV_excel.ColumnCount = lcol + 1
            popul_dgv_w_header(marray)

        Else
            GroupBox7.Enabled = True
            'file is a txt file
            read_txtfile(fnam, lcol, lrow, marray)

            'update the dgv for the new data
            popul_dgv_w_header(marray)

            filtypeisOK = False
        End If

        'initialize the input file box
        tb_infile.Text = fnam

        Try

            'set the grid to be calculated if there is a par file 
            If xparfile = "noparfile" Then
                'No Par File

                If Do_New() = False Then
                    ' Leaving here skips the switch to the data panel below.
                    Exit Sub
                End If

                'initialize the param file boxes
                If nx_box.Text < 2 Then
                    nx_box.Text = 50
                End If
                If ny_box.Text < 2 Then
                    ny_box.Text = 50
                End If
                If nz_box.Text < 1 Then
                    nz_box.Text = 1
                End If

                'populate the column combo boxes
                fill_combos()

                'only one choice for col 5
                cb_ixl.SelectedIndex = 1
                cb_iyl.SelectedIndex = 2
                cb_ivrl.SelectedIndex = 3
                cb_wname.SelectedIndex = 4

                'set the column numbers
                ixl = 1
                iyl = 2
                izl = 4
                ivrl = 3


                ' If the combo holds fewer than six items, the exception is dropped and iextv
                ' keeps the value just set.
                Try
                    If stochastic = True Then
                        'this must be in synch with change index
                        iextv = 5
                        cb_iextv.SelectedIndex = 5
                    Else
                        iextv = 0
                        cb_iextv.SelectedIndex = 0
                    End If
                Catch ex As Exception

                End Try


                'set the grid to be calculated here
                setgrid()

                'update the data and param file boxes
                refresh_form()

            Else
                'param file exists

                'populate the column combo boxes
                fill_combos()

                'set the column numbers
                ixl = 1
                iyl = 2
                izl = 4
                ivrl = 3

                If stochastic = True Then
                    'this must be in synch with change index
                    iextv = 5
                    cb_iextv.SelectedIndex = 5
                Else
                    iextv = 0
                    cb_iextv.SelectedIndex = 0
                End If
                cb_ixl.SelectedIndex = 1
                cb_iyl.SelectedIndex = 2
                cb_ivrl.SelectedIndex = 3
                cb_wname.SelectedIndex = 4
            End If
        Catch ex As Exception

        End Try

        ' This switch is reached even when a column setup step above threw.
        PM1.SelectedIndex = pnl_Index("pnl_kt3D_data", PM1)

    End Sub
    ''' <summary>
    ''' Releases every loaded data array and resets the row and column counts, so no data from a
    ''' previous project stays behind.
    ''' </summary>
    Sub clean_arrays()

        weldriftdata = Nothing
        Linedriftdata = Nothing
        IRRPonddriftdata = Nothing
        Ponddriftdata = Nothing
        theiswelldata = Nothing
        warray = Nothing
        marray = Nothing
        parray = Nothing
        temparray = Nothing
        catin = Nothing

        lrow = 0
        lcol = 0
        pcol = 0
        prow = 0

    End Sub
    ''' <summary>
    ''' Shows X and Y of the cursor, plus Z only when the current layer is a grid. Nothing is shown
    ''' while busy is set.
    ''' </summary>
    Sub show_Z(ByVal x As Object, ByVal y As Object)
        'display the x,y and z values of the grid at x and y

        If busy Then Exit Sub


        ' Errors are swallowed so a failed read while the cursor moves never shows a message.
        Try

            ' -1 means no layer is selected, and then the status bar is left as it was.
            m_LayerHandle = g_MW.Layers.CurrentLayer

            If m_LayerHandle <> -1 Then
                TSPBar1.Visible = False

                lay_type = g_MW.Layers(m_LayerHandle).LayerType

                'if the layer is a grid exit back to the caller with a z value
                If lay_type = MapWindow.Interfaces.eLayerType.Grid Then

                    'Get The current filename
                    gfname = g_MW.Layers(m_LayerHandle).FileName
                    ' The grid is opened and closed on each call, so the status bar always reads
                    ' the file behind whichever grid layer is current.
                    grid = New MapWinGIS.Grid

                    grid.Open(gfname, MapWinGIS.GridDataType.UnknownDataType, True, MapWinGIS.GridFileType.UseExtension)

                    'Get the cell # at these coordinates
                    grid.ProjToCell(x, y, col, row)

                    'Get the value of the grid object at this col and row
                    z = grid.Value(col, row)
                    ' The row count must be read before grid.Close, because the reversed R in the
                    ' status text needs it.
                    Dim rows As Integer = grid.Header.NumberRows
                    grid.Close()

                    stsbar.Items(0).Text = "X: " & System.Math.Round(x, 3).ToString
                    stsbar.Items(1).Text = "Y: " & System.Math.Round(y, 3).ToString

                    ' ProjToCell counts rows from the top, and R is counted from the bottom: with
                    ' 100 rows, cell row 0 shows as R=99 and row 99 as R=0. C is shown as
                    ' returned.
                    stsbar.Items(2).Text = "Z: " & System.Math.Round(z, 3) & " (R=" & CStr(rows - row - 1) & ",C=" & CStr(col) & ")"

                Else
                    stsbar.Items(0).Text = "X: " & System.Math.Round(x, 3).ToString
                    stsbar.Items(1).Text = "Y: " & System.Math.Round(y, 3).ToString

                    stsbar.Items(2).Text = ""
                End If
            End If


        Catch ex As Exception

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Fills the table on the active tab from array(column,row). Row 0 holds the headers and rows 1
    ''' to the upper bound hold the data.
    ''' </summary>
    Sub popul_dgv_w_header(ByVal array(,) As Object)
        Try
            Dim num_cols As Integer
            Dim dgv As DataGridView
            Dim num_rows As Integer
            ' Data goes to the particle tracking grid only while that tab is selected.
            If ((CType(PM_Tabs.SelectedPanel, System.Windows.Forms.Control)).Name = "pnl_partrack") Then
                dgv = DGV_excel_PT
            Else
                dgv = DGV_excel
            End If

            ' With no data, only the headers are relabelled and the rows are cleared. A grid left
            ' narrower by a smaller data set gets its six columns back first.
            If array Is Nothing Then
                If dgv.ColumnCount < 6 Then dgv.ColumnCount = 6
                dgv.Columns(1).HeaderText = "X"
                dgv.Columns(2).HeaderText = "Y"
                dgv.Columns(3).HeaderText = "Value"
                dgv.Columns(4).HeaderText = "Name"
                dgv.Columns(5).HeaderText = "Event"
                dgv.Rows.Clear()
            Else
                'max columns
                num_cols = array.GetUpperBound(0)
                'max number of data lines
                num_rows = array.GetUpperBound(1)

                'clear the dgv
                dgv.Rows.Clear()
                dgv.ColumnCount = num_cols + 1
                ReDim mrow(0 To num_cols + 1)
                'populate col and row headers
                Try
                    ' Column 0 gets no header text, but its values are still copied into every
                    ' row.
                    For i = 1 To num_cols
                        dgv.Columns(i).HeaderText = CStr(array(i, 0))

                        dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        dgv.Columns(i).SortMode = DataGridViewColumnSortMode.Automatic

                    Next i

                    TSPBar1.Visible = True
                    ' Lets the progress bar paint before the row loop blocks the form.
                    Application.DoEvents()
                    For j = 1 To num_rows
                        For i = 0 To num_cols
                            mrow(i) = array(i, j)
                        Next i
                        dgv.Rows.Add(mrow)
                        ' If there are no data rows, this loop never runs, so num_rows is never
                        ' zero here.
                        ReportProgress("", (j / num_rows) * 100, "")
                    Next j
                    ' ndmin and ndmax both become the number of data rows.
                    ndmin = num_rows
                    ndmax = num_rows
                    Dim rowwidth As Integer = Len(CStr(dgv.RowCount))
                    ' The header widens with the digit count of the row count, e.g. 1234 rows
                    ' gives 4*7+22 = 50 pixels.
                    dgv.RowHeadersWidth = rowwidth * 7 + 22

                Catch ex As Exception
                    MsgBox(ex.Message)
                    TSPBar1.Visible = False
                End Try
                TSPBar1.Visible = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
