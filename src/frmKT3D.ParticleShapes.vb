' Moves particle locations between MapWinGIS shapefiles and plain ASCII files, and handles the
' form's controls for kriging and particle tracking. create_startloc_from_shape reads a point,
' polyline or polygon shapefile and writes a count line followed by one x, y row per vertex.
' create_shp goes the other way, turning per-particle coordinate arrays into a polyline or point
' shapefile, with cb_shapetype choosing the geometry. Both report failure by setting er to 1. The
' event handlers keep form-level fields such as xmn, xsiz, radius, iback and ivrl in step with
' their text boxes and combos, and pick the stochastic or plain run path from the stochastic flag.
Imports System.IO.Path
Imports System.Text
Imports System.Math

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

#Region " ***** frmKT3D Properties ***** "
#End Region

#Region " ***** frmKT3D Methods ***** "

#Region "Simulation Methods"
    ''' <summary>
    ''' Inserts Ext before the last period of fname, or appends it when there is none. Example:
    ''' "run.out" with ".b" finds the period at c = 4 and gives "run" &amp; ".b" &amp; ".out" =
    ''' "run.b.out". With no period, or an empty name, the loop ends with c = 0, so "run" gives
    ''' "run.b".
    ''' </summary>
    Public Function AppendExt(ByVal fname As String, ByVal Ext As String) As String
        Dim c As Integer
        'Find last period.
        For c = Len(fname) To 1 Step -1
            If Mid(fname, c, 1) = "." Then
                Exit For
            End If
        Next
        'Unless we found a period before first character of fname
        If c <> 0 Then
            AppendExt = Strings.Left(fname, c - 1) & Ext & Mid(fname, c)
        Else
            AppendExt = fname & Ext
        End If
    End Function

    ''' <summary>
    ''' Writes a first line with the point count, then one x, y line per point. Points come from
    ''' every shape, in shape order and vertex order. For an unsupported shapefile type, er is set
    ''' and the file is still written, with a count of 0.
    ''' </summary>
    Public Sub create_startloc_from_shape(ByRef shapefilename As String, ByRef asciifilename As String)
        Dim i As Integer, iPoint As Integer, jPoint As Integer, np As Integer, cnt As Integer
        Dim t2 As MapWinGIS.Shape = New MapWinGIS.Shape
        Dim shpfile As MapWinGIS.ShpfileType = New MapWinGIS.ShpfileType
        Dim pt As MapWinGIS.Point = New MapWinGIS.Point
        Dim sf As MapWinGIS.Shapefile = New MapWinGIS.Shapefile
        Dim tmp As MapWinGIS.Point = New MapWinGIS.Point
        ' Row 0 and column 0 are never filled. x goes in row 1 and y in row 2, in columns 1
        ' through jPoint, to match the 1-based write loop below.
        Dim tpts(,) As Double = New Double(2, 1) {}
        Dim tpt() As Double
        Dim shape_file As MapWinGIS.Shapefile
        Try
            shape_file = New MapWinGIS.Shapefile()
            shape_file.Open(shapefilename, Nothing)
            'check the type of shapefile
            shpfile = shape_file.ShapefileType
            If shpfile = MapWinGIS.ShpfileType.SHP_POLYGON Then 'Polygons
                'Read shapefile and convert it to ascii file

                ' determine the total number of the coordinates in the shapefile
                np = shape_file.NumShapes
                For i = 0 To np - 1
                    ' This first pass only counts vertices so the array can be sized once.
                    ' QuickPoints returns a flat x0, y0, x1, y1 array and sets cnt to the number
                    ' of points through its ByRef argument.
                    tpt = shape_file.QuickPoints(i, cnt)
                    jPoint = jPoint + cnt
                Next i

                ' ReDim Preserve may only change the last dimension, which is why points run along
                ' the second index while the first stays at 2.
                ReDim Preserve tpts(2, jPoint)

                'Fill x and y matrix with point coordinates
                jPoint = 0
                For i = 0 To np - 1
                    tpt = shape_file.QuickPoints(i, cnt)
                    For iPoint = 0 To cnt - 1
                        ' jPoint is incremented before use so the first vertex lands in column 1.
                        ' Example: shapes with 3 and 4 vertices fill columns 1 to 7 and leave
                        ' jPoint = 7.
                        jPoint = jPoint + 1
                        tpts(1, jPoint) = tpt(iPoint * 2)
                        tpts(2, jPoint) = tpt((iPoint * 2) + 1)
                    Next
                Next
            ElseIf shpfile = MapWinGIS.ShpfileType.SHP_POINT Then    'Points
                np = shape_file.NumShapes
                ' A point shapefile has one point per shape, so the count is simply NumShapes and
                ' needs no counting pass.
                jPoint = np   'total data (not counted in loop)

                ReDim Preserve tpts(2, np)

                For i = 0 To np - 1
                    ' get the shape feature
                    Dim temp = shape_file.Shape(i)
                    pt = temp.Point(0)
                    ' Column i + 1 keeps the 1-based layout that the writer expects.
                    tpts(1, i + 1) = pt.x
                    tpts(2, i + 1) = pt.y
                Next

            ElseIf shpfile = MapWinGIS.ShpfileType.SHP_POLYLINE Then   'Polylines
                ' Polylines are read exactly like polygons: a sizing pass followed by a fill pass
                ' over the flat coordinate arrays.
                np = shape_file.NumShapes
                For i = 0 To np - 1
                    tpt = shape_file.QuickPoints(i, cnt)
                    jPoint = jPoint + cnt
                Next i

                ReDim Preserve tpts(2, jPoint)

                'Fill x and y matrix with point coordinates
                jPoint = 0
                For i = 0 To np - 1
                    tpt = shape_file.QuickPoints(i, cnt)
                    For iPoint = 0 To cnt - 1
                        jPoint = jPoint + 1
                        tpts(1, jPoint) = tpt(iPoint * 2)
                        tpts(2, jPoint) = tpt((iPoint * 2) + 1)
                    Next
                Next
            Else
                MsgBox("Program reads only point, polyline and polygon shape file, your shape file is " & shpfile)
                ' er is raised, but execution still falls through to close the shapefile and write
                ' the file with jPoint still 0.
                er = 1
            End If
            shape_file.Close()
            'write particle starting location file
            FileOpen(2, asciifilename, OpenMode.Output)
            ' PrintLine right after Print ends the count line, so each coordinate pair starts on
            ' its own line.
            Print(2, jPoint) : PrintLine(2)
            For i = 1 To jPoint
                Print(2, tpts(1, i))
                Print(2, tpts(2, i))
                PrintLine(2)
            Next i

            'Close the asciifile
            FileClose(2)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            er = 1
            Exit Sub
        End Try

    End Sub




    ''' <summary>
    ''' Builds a shapefile from particle paths. xp(j, i), yp(j, i) and tp(j, i) hold step i of
    ''' particle j, ip(j) is that particle's step count, and np is the number of particles. Any
    ''' failed MapWinGIS call jumps to Err, which sets er to 1.
    ''' </summary>
    Public Sub create_shp(ByRef pt_shapefile As String, ByRef er As Integer, ByRef xp(,) As Double, ByRef yp(,) As Double, ByVal tp(,) As Double, ByRef ip() As Integer, ByRef np As Integer)
        Dim fld As MapWinGIS.Field = New MapWinGIS.Field
        Dim j As Integer, i As Integer
        Dim pt As MapWinGIS.Point = New MapWinGIS.Point
        Dim shape As MapWinGIS.Shape = New MapWinGIS.Shape
        ' Lets pending UI messages run before the shapefile work begins.
        Application.DoEvents()
        'Creates an MapWinGIS.shapefile Object
        sf = New MapWinGIS.Shapefile

        'Create new shapefile. Polyline or Points for particle tracks.

        If cb_shapetype.SelectedIndex = 0 Then
            ' Index 0 of cb_shapetype means one polyline per particle; any other index means one
            ' point per step.
            Result = sf.CreateNew(pt_shapefile, MapWinGIS.ShpfileType.SHP_POLYLINE)
        Else
            Result = sf.CreateNew(pt_shapefile, MapWinGIS.ShpfileType.SHP_POINT)
        End If

        If Result = True Then
            'Starts editing process
            Result = sf.StartEditingShapes(True, Nothing)
            If Result = True Then

                'Create a field to hold particle id
                fld = New MapWinGIS.Field()
                fld.Type = MapWinGIS.FieldType.INTEGER_FIELD
                fld.Name = "Particle"
                fld.Width = 20
                ' Fields go in at positions 0 to 3 (Particle, X, Y, Time), and the EditCellValue
                ' calls below address them by those indexes, so the order must not change.
                Result = sf.EditInsertField(fld, 0, Nothing)
                If Result = False Then GoTo Err

                'Second column to hold the x coordinate
                fld = New MapWinGIS.Field()
                fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
                fld.Name = "X"
                fld.Precision = 20
                Result = sf.EditInsertField(fld, 1, Nothing)
                If Result = False Then GoTo Err

                'Third column to hold the y coordinate
                fld = New MapWinGIS.Field()
                fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
                fld.Name = "Y"
                fld.Precision = 20
                Result = sf.EditInsertField(fld, 2, Nothing)
                If Result = False Then GoTo Err

                'Fourth column to hold the time
                fld = New MapWinGIS.Field()
                fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
                fld.Name = "Time"
                fld.Precision = 20
                Result = sf.EditInsertField(fld, 3, Nothing)
                If Result = False Then GoTo Err

                If cb_shapetype.SelectedIndex = 0 Then
                    'Polylines
                    For j = 0 To np - 1
                        shape = New MapWinGIS.Shape()
                        shape.ShapeType = MapWinGIS.ShpfileType.SHP_POLYLINE
                        ' A particle with zero recorded steps gets no polyline at all.
                        If ip(j) > 0 Then
                            For i = 0 To ip(j) - 1
                                pt = New MapWinGIS.Point
                                pt.x = xp(j, i)
                                pt.y = yp(j, i)
                                ' Vertices are inserted at index i in step order, so the line
                                ' follows the particle's path.
                                Result = shape.InsertPoint(pt, i)
                                If Result = False Then GoTo Err
                            Next i

                            'PROGRESS BAR CODE: 
                            ReportProgress("", CInt((j + 1) / (np + 1) * 100), "")

                            ' The progress value is (j + 1) / (np + 1) * 100, so with np = 4 it
                            ' reports 20, 40, 60 and 80 and never quite reaches 100.
                            Application.DoEvents()


                            ' Particles with no steps get no shape, so the next shape goes after the
                            ' last one written.
                            Result = sf.EditInsertShape(shape, sf.NumShapes)
                            If Result = False Then GoTo Err

                            'Fill in the Particle column
                            Result = sf.EditCellValue(0, sf.NumShapes - 1, (j + 1))
                            ' The row just inserted is NumShapes - 1. Only the 1-based particle id
                            ' is stored for polylines; X, Y and Time stay empty.
                            If Result = False Then GoTo Err
                        End If
                    Next
                Else
                    'Points
                    i = 0
                    ' i counts point shapes written so far across all particles, and serves as
                    ' both the shape index and the attribute row.
                    For j = 0 To np - 1
                        For k = 0 To ip(j) - 1
                            If ip(j) > 0 Then
                                shape = New MapWinGIS.Shape()
                                shape.ShapeType = MapWinGIS.ShpfileType.SHP_POINT
                                pt = New MapWinGIS.Point
                                pt.x = xp(j, k)
                                pt.y = yp(j, k)
                                Result = shape.InsertPoint(pt, 1)
                                If Result = False Then GoTo Err

                                Result = sf.EditInsertShape(shape, i)
                                If Result = False Then GoTo Err
                                'Particle id, coordinates and time
                                Result = sf.EditCellValue(0, i, (j + 1))
                                If Result = False Then GoTo Err
                                Result = sf.EditCellValue(1, i, pt.x)
                                If Result = False Then GoTo Err
                                Result = sf.EditCellValue(2, i, pt.y)
                                If Result = False Then GoTo Err
                                Result = sf.EditCellValue(3, i, tp(j, k))
                                If Result = False Then GoTo Err

                                i = i + 1
                            End If
                        Next k

                        'PROGRESS BAR CODE: 
                        ReportProgress("", CInt((j + 1) / (np + 1) * 100), "")

                        ' In point mode, progress is reported once per particle, not once per
                        ' point.
                        Application.DoEvents()

                    Next j
                End If

                ' The two True arguments save both the shapes and the attribute table.
                Result = sf.StopEditingShapes(True, True, Nothing)
                sf.Close()

            Else
                GoTo Err
            End If
        Else
' Err is reached only by GoTo once the file exists, or by the Else when CreateNew fails. The
' message shows the last error of the shapefile, shape, point and field objects, since any of them
' may hold the cause. Editing then stops without saving.
Err:
            MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode) & vbCrLf & "Shape Error: " & shape.ErrorMsg(shape.LastErrorCode) & vbCrLf & "Point Error: " & pt.ErrorMsg(pt.LastErrorCode) & vbCrLf & "Field Error: " & fld.ErrorMsg(fld.LastErrorCode))
            sf.StopEditingShapes(False)
            sf.Close()
            er = 1
        End If
    End Sub

    Public Sub Cleanup()
        ' With Resume Next, each reset still runs even when a global is already Nothing and Clear
        ' throws, for example on a second call.
        On Error Resume Next
        g_MapWindowForm.BringToFront()
        g_MapWindowForm.Focus()

        g_Grids.Clear()
        g_Grids = Nothing

        g_Images.Clear()
        g_Images = Nothing

        ' Puts the output settings back to their defaults: no cell size, no scheme, unknown data
        ' type, no format or extension, and output added to the map.
        g_NewCellSize = -1.0
        g_Scheme = Nothing
        g_newDataType = MapWinGIS.GridDataType.UnknownDataType
        g_newFormat = -1
        g_newExt = ""
        g_AddOutputToMW = True
    End Sub

#End Region

#Region "General Methods"
    ''' <summary>
    ''' Clears status strip items 1 and 2 and puts txt in item 0.
    ''' </summary>
    Public Sub do_stsbrtxt(ByVal txt As String)
        stsbar.Items.Item(1).Text = ""
        stsbar.Items.Item(2).Text = ""
        stsbar.Items.Item(0).Text = txt
    End Sub
#End Region


#Region " ***** Control Events ***** "

#Region "Enter / Leave"
    Private Sub startlocfl_box_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles startlocfl_box.GotFocus
        ' The drop-down width comes from the longest item text. Example: 50 characters gives 50 *
        ' 6 = 300, which is within 600, so the width becomes 50 * 7 = 350 pixels. Any error is
        ' swallowed.
        Dim maxwid As Integer = 0

        Try
            For i = 0 To startlocfl_box.Items.Count - 1
                maxwid = Math.Max(maxwid, Len(startlocfl_box.Items.Item(i).ToString))
            Next i
            If maxwid * 6 > 600 Then
                startlocfl_box.DropDownWidth = 600
            Else
                startlocfl_box.DropDownWidth = maxwid * 7
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "SelectedIndexChanged"

    Private Sub startlocfl_box_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles startlocfl_box.SelectedIndexChanged

        ' Loads the particle start-location file named in the combo as soon as it is picked.
        open_partlocfile(startlocfl_box.Text)
        If fnam <> "" Then
        End If

    End Sub

    Private Sub btn_runkriging_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_krig.Click

        ' test is set to 2 before either run path starts.
        test = 2
        If Not stochastic Then
            run_kt3d1()
        Else
            run_runkt3d1_st()
        End If

        'put back IDRIF10, IDRIF11, IDRIF12 and IDRIF13
        idrif10 = temp_idrif10
        ' After either run path, idrif10 to idrif13 are copied back from temp_idrif10 to
        ' temp_idrif13.
        idrif11 = temp_idrif11
        idrif12 = temp_idrif12
        idrif13 = temp_idrif13

        'Turn Off the Progress bar
        TSPBar1.Visible = False
    End Sub

    Private Sub btn_runPT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_track.Click

        ' When cond is not positive, the user must pick a conductivity grid first. Only the file
        ' name is kept, and cancelling leaves it empty and skips the run.
        If cond <= 0 Then
            Dim title As String = "Select Coductivity ASCI File."
            Dim Filter As String = "ESRI ASCII grid file (*.asc)|*.asc"
            openfile(title, Filter, condfile)
            condfile = System.IO.Path.GetFileName(condfile)
            If condfile = "" Then Exit Sub
        End If

        If Not stochastic Then
            run_pt()
        Else
            run_pt_st()
        End If

    End Sub


    Private Sub mnu_import_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' update Import Well Data only if it was enabled.
        If idrif10 = 1 Or idrif10 = -1 Then
            TSM_WellDrif.Enabled = True
        Else
            TSM_WellDrif.Enabled = False
        End If
        If idrif11 = 1 Or idrif11 = -1 Then
            TSM_LineDriftData.Enabled = True
        Else
            TSM_LineDriftData.Enabled = False
        End If

    End Sub

    Private Sub xmn_box_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_xmn.TextChanged
        ' Focused limits the recalculation to user typing, so setting the box from code does not
        ' trigger it.
        If tb_xmn.Focused = True Then
            Try
                ' Cell size is (xmx - xmn) / (nx - 1). Example: xmn 0, xmx 100 and nx 51 give xsiz
                ' 2.
                If IsNumeric((tb_xmn.Text)) Then tb_xsiz.Text = (CDbl(tb_xmx.Text) - CDbl(tb_xmn.Text)) / (CDbl(nx_box.Text) - 1)
                ' The search radius is 1.1 times the grid diagonal. Example: a 100 by 100 extent
                ' gives about 155.6. Parse errors leave the fields unchanged.
                radius = 1.1 * Sqrt((CDbl(tb_xmx.Text) - CDbl(tb_xmn.Text)) ^ 2 + (CDbl(tb_ymx.Text) - CDbl(tb_ymn.Text)) ^ 2)
                xmn = CDbl(tb_xmn.Text)
                xsiz = CDbl(tb_xsiz.Text)
            Catch ex As Exception

            End Try
        End If
        ' The mirrored tb_rxmn box is updated even when the change did not come from the user.
        tb_rxmn.Text = tb_xmn.Text
    End Sub

    Private Sub ymn_box_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_ymn.TextChanged
        If tb_ymn.Focused = True Then
            Try
                ' Same rule as x: ysiz = (ymx - ymn) / (ny - 1), and radius is 1.1 times the
                ' diagonal.
                If IsNumeric((tb_ymn.Text)) Then tb_ysiz.Text = (CDbl(tb_ymx.Text) - CDbl(tb_ymn.Text)) / (CDbl(ny_box.Text) - 1)

                radius = 1.1 * Sqrt((CDbl(tb_xmx.Text) - CDbl(tb_xmn.Text)) ^ 2 + (CDbl(tb_ymx.Text) - CDbl(tb_ymn.Text)) ^ 2)
                ymn = CDbl(tb_ymn.Text)
                ysiz = CDbl(tb_ysiz.Text)
            Catch ex As Exception

            End Try
        End If
        ' The mirrored tb_rymn box is always kept in step with tb_ymn.
        tb_rymn.Text = tb_ymn.Text
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.MouseDown
        ' Together with MouseMove and MouseUp, this lets the window be dragged by the split
        ' container. The form moves by the cursor's offset from the press point.
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub

    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.MouseMove
        If _MouseDown Then
            Me.Left = Me.Left + (e.X - _MouseX)
            Me.Top = Me.Top + (e.Y - _MouseY)
        End If
    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.MouseUp
        _MouseDown = False
    End Sub

    Private Sub SplitContainer1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer1.MouseDown
        ' Uses the same shared _MouseDown, _MouseX and _MouseY state as SplitContainer2, so either
        ' panel can drag the window.
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub

    Private Sub SplitContainer1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer1.MouseMove
        If _MouseDown Then
            Me.Left = Me.Left + (e.X - _MouseX)
            Me.Top = Me.Top + (e.Y - _MouseY)
        End If
    End Sub

    Private Sub SplitContainer1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer1.MouseUp
        _MouseDown = False
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub rb_noheader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_noheader.Click
        headertest_changed()
    End Sub

    Private Sub rb_header_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_header.Click
        headertest_changed()
    End Sub
    ''' <summary>
    ''' On tab 4 the parray grid is rebuilt and pheader_exists set, then the method returns early.
    ''' On tab 5 no grid is rebuilt, but the defaults below still run. On any other tab marray and
    ''' header_exists are used.
    ''' </summary>
    Public Sub headertest_changed()
        Try
            If rb_noheader.Checked = True Then
                If PM_Tabs.SelectedIndex = 4 Then
                    popul_dgv_n_header(parray)
                    pheader_exists = False
                    Exit Sub
                ElseIf PM_Tabs.SelectedIndex = 5 Then
                Else
                    popul_dgv_n_header(marray)
                    header_exists = False
                End If
            Else
                If PM_Tabs.SelectedIndex = 4 Then
                    popul_dgv_w_header(parray)
                    pheader_exists = True
                    Exit Sub
                ElseIf PM_Tabs.SelectedIndex = 5 Then
                Else
                    popul_dgv_w_header(marray)
                    header_exists = True
                End If
            End If
            ' Unset column combos default to 1, 2 and 3. nx and ny are raised to 50 when below 2,
            ' because cell size divides by n - 1.
            If cb_ixl.SelectedIndex < 0 Then cb_ixl.SelectedIndex = 1
            If cb_iyl.SelectedIndex < 0 Then cb_iyl.SelectedIndex = 2
            If cb_ivrl.SelectedIndex < 0 Then cb_ivrl.SelectedIndex = 3
            If CDbl(nx_box.Text) < 2 Then nx_box.Text = 50
            If CDbl(ny_box.Text) < 2 Then ny_box.Text = 50
            If CDbl(nz_box.Text) < 1 Then nz_box.Text = 1

            setgrid()
            refresh_form()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Also runs when cb_shapetype changes. "Forward" sets iback to -1; any other choice sets it to
    ''' 1.
    ''' </summary>
    Private Sub track_type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_shapetype.SelectedIndexChanged, track_type.SelectedIndexChanged

        If track_type.Text = "Forward" Then
            iback_box.Text = -1
            iback = -1
        Else
            iback_box.Text = 1
            iback = 1
        End If

    End Sub
    Private Sub outfl_but_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles outfl_but.Click
        title = "Select Output File."
        Filter = "ASCII (*.out)|*.out|All Files (*.*)|*.*"
        ' savefile returns the chosen path in fnam. Only the file name is shown in the box.
        savefile(title, Filter, fnam)
        If fnam = "" Then Exit Sub
        outfl_box.Text = System.IO.Path.GetFileName(fnam)
    End Sub
    Private Sub Select_folder_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim fbd As New System.Windows.Forms.FolderBrowserDialog()

        fbd.ShowNewFolderButton = True

        fbd.ShowDialog()

        Dim fold As String = fbd.SelectedPath
    End Sub
    Private Sub dbgfl_but_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dbgfl_but.Click
        title = "Select Debuging File."
        Filter = "ASCII (*.dbg)|*.dbg|All Files (*.*)|*.*"
        ' The chosen debug file goes into fnam; an empty result leaves dbgfl_box as it was.
        openfile(title, Filter, fnam)
        If fnam = "" Then Exit Sub
        dbgfl_box.Text = System.IO.Path.GetFileName(fnam)
    End Sub

    Private Sub dbg_lvl_comb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dbg_lvl_comb.SelectedIndexChanged
        ' The debug level box shows the combo's index, so the first entry means level 0.
        idbg_box.Text = dbg_lvl_comb.SelectedIndex
    End Sub

    Private Sub jackfl_but_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles jackfl_but.Click
        title = "Select JackKnife Data File."
        Filter = "ASCII (*.txt)|*.txt|All Files (*.*)|*.*"
        ' Cancelling leaves fnam empty, and jackfl_box keeps its previous text.
        openfile(title, Filter, fnam)
        If fnam = "" Then Exit Sub
        jackfl_box.Text = System.IO.Path.GetFileName(fnam)
    End Sub

    Private Sub ivrl_box_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_ivrl.SelectedIndexChanged
        If cb_ivrl.Focused = True Then
            ivrl = cb_ivrl.SelectedIndex
            ' The sentinels ±1.0E+33 are replaced by the first parsable value. Cells that fail
            ' CDbl are skipped, and if none parse, the sentinels are shown as they stand.
            minv = 1.0E+33
            maxv = -1.0E+33
            ' Index 0 skips the scan, so the min and max boxes keep their old values.
            If cb_ivrl.SelectedIndex > 0 Then
                For i = 0 To lrow - 1

                    Try
                        minv = Min(minv, CDbl(marray(cb_ivrl.SelectedIndex, i)))
                        maxv = Max(maxv, CDbl(marray(cb_ivrl.SelectedIndex, i)))
                    Catch ex As Exception

                    End Try
                Next i
                tb_maxv.Text = maxv
                tb_minv.Text = minv
            End If
        End If
    End Sub

    Private Sub iextv_box_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_iextv.SelectedIndexChanged
        ' iextv changes only on a user selection that differs from the current value.
        If ((cb_iextv.Focused = True And iextv <> cb_iextv.SelectedIndex)) Then
            iextv = cb_iextv.SelectedIndex
        End If

    End Sub

#End Region

#End Region

#End Region

End Class
