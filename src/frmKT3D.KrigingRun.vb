Imports MW = MapWinGIS

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

#Region "vb6"

#End Region


    'Private sub read_infile
    'Reads Kriging Input file (filename, col (number of columns), and array.  The data arrays contain
    'all of the columns of each line.  partial columns are handled correctly.
    'this routine was borrowed from Kriging3D.exe
    Public Sub read_infile(ByRef fnam As Object, ByRef array As Object, ByRef col As Object, ByRef row As Object)
        Dim f As Integer
        Dim te As Exception
        f = FreeFile()
        row = 0
        Try
            FileOpen(f, fnam, OpenMode.Input)
            ' The file layout is: one name line, one column-count line, one line per column name
            ' (stored in row 0), then data rows until an empty line or end of file.
            line = LineInput(f) ' first line holds the data name
            col = LineInput(f) ' next line holds the number of columns
            ReDim array(col, 10000) ' size array for ample room.
            For i = 1 To col
                line = LineInput(f) ' get the data of others from the file
                array(i, 0) = line
            Next
            array(0, 0) = True ' no of rows have not been counted yet.
            Do While Not EOF(f) ' go through the data file.
                line = LineInput(f) ' get some data
                If line = "" Then Exit Do
                ' The row is counted before comment lines are skipped, so a comment block just
                ' takes the next line as this row's data.
                row = row + 1 ' count the rows
                Do While Strings.Left(line, 1) = "#" ' skip any comments
                    line = LineInput(f)
                Loop
                For i = 1 To col
                    array(i, row) = wordparse(line, 0, 0)
                Next
                ' Column 0 of each row is a flag set to True for every row read.
                array(0, row) = True
            Loop
            FileClose(f)
            ' Trims the working size down to the rows actually read.
            ReDim Preserve array(col, row)
        Catch te
            ' On failure the data file name is cleared and the combos are left unchanged.
            FileClose(f)
            MsgBox("Program is failed to read " & fnam & vbCrLf & te.Message, MsgBoxStyle.Critical, "ERROR")
            datafl_box.Text = ""
            datafl = ""
            Exit Sub
        End Try

        'populate combo's
        cb_ixl.Items.Clear()
        cb_iyl.Items.Clear()
        cb_wname.Items.Clear()
        cb_ivrl.Items.Clear()
        cb_iextv.Items.Clear()

        ' Entry 0 is added first so that a combo's SelectedIndex equals the column number in the
        ' data array.
        cb_ixl.Items.Add(colnames(0))
        cb_iyl.Items.Add(colnames(0))
        cb_wname.Items.Add(colnames(0))
        cb_ivrl.Items.Add(colnames(0))
        cb_iextv.Items.Add(colnames(0))

        For i = 1 To col
            cb_ixl.Items.Add(colnames(i))
            cb_iyl.Items.Add(colnames(i))
            cb_wname.Items.Add(colnames(i))
            cb_ivrl.Items.Add(colnames(i))
            cb_iextv.Items.Add(colnames(i))
        Next



    End Sub 'read_infile

    Public Sub run_kt3d1() 'was sub kriging

        Dim nam As String
        Dim iextv As Long
        Dim te As Exception
        Dim dadd3D(,,) As Double 'ddadd with searchradius
        Dim i3 As Integer '
        Dim j3 As Integer '
        Dim withdriftuse As Integer
        Dim onislinedrift As Integer
        Dim onispondrift As Integer

        '/...change directory
        defaultpath = IO.Path.GetDirectoryName(xparfile) & "\"
        'change active directory to the proper location
        Try
            IO.Directory.SetCurrentDirectory(defaultpath)
            If xparfile = "noparfile" Then
                MsgBox("No active parfile", MsgBoxStyle.Exclamation, "Warning")
                Exit Sub
            End If
        Catch te

            Exit Sub
        End Try

        If Not update_array(marray) Then Exit Sub

        TSPBar1.Visible = True
        do_stsbrtxt("Creating Data file")
        ' Colocated data stops the run before any files are written.
        If Not check_duplicates(marray, True) Then m_summary = m_summary & "Kriging Canceled" & vbCrLf : Exit Sub
        m_summary = m_summary & "Checking for colocated data: <Passed>." & vbCrLf
        ReportProgress("", 10, "")
        'Update PAR file
        do_stsbrtxt("Updating PAR file")
        update_par() 'update parameters in xpar structure


        'Create the input data file (.in)
        datafile = IO.Path.GetFileNameWithoutExtension(parfile) & ".in"
        If Not create_infile(datafile) Then
            do_stsbrtxt("Error Creating Input file")
            ReportProgress("", 100, "")
            busy = False
            TSPBar1.Visible = False
            Exit Sub
        End If
        'create_infile lowers the search counts to the number of selected data
        ndmin = CLng(ndmin_box.Text) : ndmax = CLng(ndmax_box.Text)

        'store the true idrif1x values
        'these are used the write the grid file names
        temp_idrif10 = idrif10
        temp_idrif11 = idrif11
        temp_idrif12 = idrif12
        temp_idrif13 = idrif13

        nam = IO.Path.GetFileNameWithoutExtension(parfile)

        If parfile = "" Then Exit Sub 'check if parfile exists

        save_type = "save"

        'preprocess idrif1x if selected
        If idrif10 > 0 Then
            find_active_wells(weldriftdata, selected_wells, withdriftuse, False)
            If Not write_welldrift(q2dfile, selected_wells) Then Exit Sub
            If Not check_colocat(marray, selected_wells, header_exists) Then Exit Sub '2 irregular drift wells can not be on the same location
            ' From here idrif10 holds the highest polynomial degree found in the well drift data,
            ' not the indicator the user chose.
            idrif10 = find_maxdrift(weldriftdata, 5) 'find the max degree of polynomial in do_groups
        End If

        If idrif11 > 0 Then
            find_active_lines(Linedriftdata, selected_lines, onislinedrift)
            If Not write_LineDriftN(ls2dfile, selected_lines) Then Exit Sub
            idrif11 = onislinedrift
        End If

        If idrif12 > 0 Then
            find_active_ponds(Ponddriftdata, selected_Ponds, onispondrift)
            If Not write_ponddrift(p2dfile, selected_Ponds) Then Exit Sub
            idrif12 = onispondrift
        End If

        If idrif13 > 0 Then
            'check if there is at least one active pond, and write the pondiregular.dat file
            find_active_IRRPonds(IRRPonddriftdata, selected_IRRPonds)
            If Not write_IRRponddrift(IRRpfile, selected_IRRPonds) Then
                m_summary = m_summary & "Error during creating  PondDrift file < " & IRRpfile & " >" & vbCrLf
                Exit Sub
            End If
            m_summary = m_summary & "Irregular Pond Drift file created successfully." & vbCrLf
            idrif13 = find_maxdrift(selected_IRRPonds, 4)
        End If

        datafl = IO.Path.GetFileNameWithoutExtension(parfile) & ".in"
        outfl = IO.Path.GetFileNameWithoutExtension(parfile) & ".out"
        If cb_clip2.SelectedIndex > 0 Then Clipgrid(cb_clip2.SelectedIndex)

        write_parf(parfile, datafl, outfl)
        ReportProgress("", 15, "")


        postdefined_variance = 0
        If chkVar.Checked = True Then postdefined_variance = 1


        'Determine if 2D or 3D
        If nz > 1 Then
            idim = 3
        Else
            idim = 2
        End If

        ' Change to working directory
        IO.Directory.SetCurrentDirectory(defaultpath)
        er = 0

        'run Kriging
        do_stsbrtxt("Kriging...")
        Application.DoEvents()
        'do the kriging
        ReDim catin(nx - 1, ny - 1, 0)
        Dim xsizt(nx - 1) As Double
        Dim ysizt(ny - 1) As Double
        For i = 0 To nx - 1
            xsizt(i) = xsiz
        Next 'i
        For j = 0 To ny - 1
            ysizt(j) = ysiz
        Next 'j

        estperc = 0
        m_tread = New System.Threading.Thread(AddressOf Kriging)
        m_tread.Name = "Kriging"
        ' Not a background thread, so it keeps the process alive until it finishes or is aborted.
        m_tread.IsBackground = False
        m_tread.Start()
        do_cursor("s")
        'update estperc to show progress
        Do While test = 0 Or m_tread.IsAlive
            Threading.Thread.Sleep(1000)
            do_stsbrtxt("Kriging...(" & estperc & "/" & (nx * ny) & ")-(Press 'ESC' to cancel!!)")
            ' Percent of cells done. For example, nx = 100, ny = 50 and estperc = 2500 gives 2500
            ' / 5000 * 100 = 50.
            ReportProgress("", CInt(estperc / (nx * ny) * 100), "")
            Application.DoEvents()
        Loop
        If test = 1 Then 'User is cancelling
            If m_tread.IsAlive Then m_tread.Abort()
            m_tread = Nothing
            do_stsbrtxt("Kriging Canceled")
            do_cursor("e")
            busy = False
            TSPBar1.Visible = False
            Exit Sub
        ElseIf test = 2 Then 'error in Kriging.dll
            MsgBox(msg & vbCrLf & "Kriging Canceled", MsgBoxStyle.Critical, "ERROR")
            do_stsbrtxt("Kriging Canceled")
            do_cursor("e")
            busy = False
            TSPBar1.Visible = False
            Exit Sub
        End If

        If koption = 0 Then  'output an asc file
            For i = 1 To nz
                If cb_addWell.Checked = True Then ' add well array
                    ' The well array is recalculated and subtracted from layer i of catin on
                    ' every layer pass.
                    ReDim dadd3D(nx - 1, ny - 1, 0)
                    calc_dd(dadd3D, False)
                    For i3 = 0 To nx - 1
                        For j3 = 0 To ny - 1
                            catin(i3, j3, i - 1) = catin(i3, j3, i - 1) - dadd3D(i3, j3, 0)
                        Next
                    Next
                End If
                If nz = 1 Then
                    ' Single layer gives "<parname>.asc". Several layers give one file per layer,
                    ' e.g. nz = 3 gives "<parname>L-1.asc" to "<parname>L-3.asc".
                    gridfile = defaultpath & nam & ".asc"
                Else
                    gridfile = defaultpath & nam & "L-" & i & ".asc"
                End If

                Filter = "ASCII grid (*.asc)|*.asc"
                If (Not filehandle(gridfile, Filter, "Select the output File")) Then
                    busy = False
                    TSPBar1.Visible = False
                    do_stsbrtxt("Kriging Canceled")
                    do_cursor("e")
                    Exit Sub
                End If
                'write to file
                msg = "OK                                                                "
                do_stsbrtxt("Writing ASCII grid File")
                Application.DoEvents()
                UTL_writeASCIIASC(blank, nx, ny, nz, catin(0, 0, 0), xmn, ymn, xsiz, ysiz, i, msg, gridfile, Len(msg), Len(gridfile))
                ReportProgress("", 90, "")

                'Add info to XML file 
                XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, parfile, gridfile, gridfile, fltype.KT3D_ASCII_grid)

                'check if there was a problem while creating the asc file
                If msg <> "OK                                                                " Then
                    MsgBox(msg)
                    busy = False
                    do_cursor("e")
                    Exit Sub
                Else
                    'add grid to display
                    Call AddMap(gridfile)
                    do_groups(gridfile, parfile)
                End If
            Next
        ElseIf koption = 2 Then
            'do nothing
        Else
            Dim dlg As New dlg_cross ' display the results in the cross-validation form.
            dlg.inputfile = outfl
            If dlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            If header_exists Then
                popul_dgv_w_header(marray)
            Else
                popul_dgv_n_header(marray)
            End If
            'refill the combos and keep the selected index the same
            Dim tempxl As Integer = cb_ixl.SelectedIndex
            Dim tempyl As Integer = cb_iyl.SelectedIndex
            Dim tempwname As Integer = cb_wname.SelectedIndex
            Dim tempvr As Integer = cb_ivrl.SelectedIndex
            Dim tempwt As Integer = cb_iextv.SelectedIndex
            fill_combos()
            cb_ixl.SelectedIndex = tempxl
            cb_iyl.SelectedIndex = tempyl
            cb_wname.SelectedIndex = tempwname
            cb_ivrl.SelectedIndex = tempvr
            cb_iextv.SelectedIndex = tempwt
        End If

        'restore the true idrif1x values
        idrif10 = temp_idrif10
        idrif11 = temp_idrif11
        idrif12 = temp_idrif12
        idrif13 = temp_idrif13

        do_cursor("e")
        ReportProgress("", 100, "")
        do_stsbrtxt("Kriging finished")
        busy = False
        TSPBar1.Visible = False
        Application.DoEvents()
    End Sub

#Region "vb6"
    ''' <summary>
    ''' "s" saves the current map cursor state and shows a wait cursor. "e" restores the saved
    ''' state, so it must follow a matching "s". Case is ignored.
    ''' </summary>
    Public Sub do_cursor(ByVal start As String)
        If LCase(start) = "s" Then
            m_prevCursor = g_MW.View.MapCursor
            m_prevCursormode = g_MW.View.CursorMode
            m_prevCursor_handle = g_MW.View.UserCursorHandle
            g_MW.View.CursorMode = MW.tkCursorMode.cmNone
            g_MW.View.MapCursor = MW.tkCursor.crsrWait
            g_MW.View.UserCursorHandle = M_Cursor_Handle
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
        ElseIf LCase(start) = "e" Then
            g_MW.View.CursorMode = m_prevCursormode
            g_MW.View.MapCursor = m_prevCursor
            g_MW.View.UserCursorHandle = m_prevCursor_handle
            Me.Cursor = Windows.Forms.Cursors.Arrow
        End If
    End Sub

    Public Sub do_groups_m(ByVal filen As String) '(Added the group sub so that the grid is not on top of the shapefiles)
        'to pass the groupname change text.outputgroupname.Text with the new value at the moment the group is created)
        Dim layerCount As Integer
        Dim grpHandle As Integer
        'find group handle:
        Dim movetopmosthere As Integer = -1 'The topmost grannyframe for the groups Shp files and grid files results are shown
        Dim movedtopmost As Boolean = False
        Dim groupexists As Boolean = False
        Dim layerHandle As Integer
        Dim gridhandle As Integer
        Dim idx As Integer

        ' When the group is missing it is added, and the loop scans again to pick up its handle.
        While groupexists = False
            For idx = 0 To g_MW.Layers.Groups.Count - 1
                If g_MW.Layers.Groups.Item(idx).Text = IO.Path.GetFileNameWithoutExtension(parfile) Then
                    groupexists = True
                    grpHandle = g_MW.Layers.Groups.Item(idx).Handle  'Get the Groupnr to which the dragged Layer belongs
                    Exit For
                End If
            Next idx
            If groupexists = False Then
                g_MW.Layers.Groups.Add(IO.Path.GetFileNameWithoutExtension(parfile))
            End If
        End While

        ' Layers are matched on file name without extension. The last match wins, and gridhandle
        ' stays 0 when nothing matches.
        For idx = 0 To g_MW.Layers.NumLayers - 1
            layerHandle = g_MW.Layers.GetHandle(idx)
            'if the layer in the map window is a grid the layer filename is the one with 0:
            If g_MW.Layers.Item(layerHandle).LayerType = MapWindow.Interfaces.eLayerType.Grid Then
                If IO.Path.GetFileNameWithoutExtension(CType(g_MW.Layers.Item(layerHandle).GetGridObject, MW.Grid).Filename.ToString) = IO.Path.GetFileNameWithoutExtension(filen) Or IO.Path.GetFileNameWithoutExtension(CType(g_MW.Layers.Item(layerHandle).GetGridObject, MW.Grid).Filename.ToString) = IO.Path.GetFileNameWithoutExtension(filen) Then
                    gridhandle = g_MW.Layers.GetHandle(idx)
                End If
            Else
                If IO.Path.GetFileNameWithoutExtension(g_MW.Layers.Item(layerHandle).FileName.ToString) = IO.Path.GetFileNameWithoutExtension(filen) Then
                    gridhandle = g_MW.Layers.GetHandle(idx)
                End If
            End If


        Next

        'get handles to the topmost layers belonging to group and divide
        For layerCount = 0 To g_MW.Layers.NumLayers - 1
            layerHandle = g_MW.Layers.GetHandle(layerCount)
            If g_MW.Layers.Item(layerHandle).GroupHandle = grpHandle Then 'Find the layers that belong to the Shp files group
                movetopmosthere = Math.Max(movetopmosthere, g_MW.Layers.Item(layerHandle).GlobalPosition)
            End If
        Next

        ' Places the grid just above the highest layer already in the group. An empty group leaves
        ' movetopmosthere at -1, so the grid goes to position 0.
        g_MW.Layers.MoveLayer(gridhandle, movetopmosthere + 1, grpHandle)

    End Sub

#End Region

    ''' <summary>
    ''' Used when the data has a header row. j is a zero-based grid row, so the message shows j + 1.
    ''' </summary>
    Public Function check_numeric_w_header(ByVal xcol_num As Integer, ByVal j As Integer, ByVal marray As Object) As Boolean
        If Not IsNumeric(marray(xcol_num, j)) Then
            MsgBox("Error reading entered value in row " & j + 1, MsgBoxStyle.Critical)
            DGV_excel.FirstDisplayedScrollingRowIndex = j
            DGV_excel.FirstDisplayedScrollingColumnIndex = xcol_num
            DGV_excel.Rows(j).Cells(xcol_num).Selected = True
            showdata = False
            show_hide()
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Used without a header row. j is one-based here, so the grid row is j - 1.
    ''' </summary>
    Public Function check_numeric(ByVal xcol_num As Integer, ByVal j As Integer, ByVal marray As Object) As Boolean
        If Not IsNumeric(marray(xcol_num, j)) Then
            MsgBox("Error reading entered value in row " & j, MsgBoxStyle.Critical)
            DGV_excel.FirstDisplayedScrollingRowIndex = j - 1
            DGV_excel.FirstDisplayedScrollingColumnIndex = xcol_num
            DGV_excel.Rows(j - 1).Cells(xcol_num).Selected = True
            showdata = False
            show_hide()
            Return False
        Else
            Return True
        End If
    End Function

End Class
