' Writes point shapefiles with MapWinGIS from two kinds of data: well observations paired with
' gridded values, and the nodes of kriged grids. import_res_shp makes one point per well holding
' the measured level, the gridded level and their difference. plot_gridpoints picks which grids to
' export: the single grid already in catin, layers of ikdata chosen in the mEvOpt grid list, or
' ASCII grid files read for each selected event. It mirrors the row order of the last two and
' hands each grid to import_gridpoints. import_gridpoints writes a point per node, adds the layer
' to the map and groups it. Both writers share the form-level sf, Result and er, and set er to 1
' when a shapefile call fails.
#Region "Imports"

Imports System.Drawing.Drawing2D
Imports System.IO
Imports MapWinGIS
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Image

#End Region

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

#Region "Private Data"

#End Region

#Region "GridPoints"

    ''' <summary>
    ''' array is read with its second index starting at 1: rows 1 and 2 are X and Y, row 3 the
    ''' measured level and row 4 the well name. resarray(0, n) holds the gridded level for the same
    ''' column n. er is set only on a MapWinGIS failure, not when the file check below declines.
    ''' </summary>
    Public Sub import_res_shp(ByRef datafl_shapefile, ByRef er, ByVal array, ByVal resarray)
        Dim field As New Field
        Dim i, j As Integer
        Dim point As New Point
        Dim shp As New Shape
        j = 0

        'Creates a new shapefile
        If cb_overwrite.Checked = True Then
            If fileoverwrite(datafl_shapefile) = False Then
                TSPBar1.Visible = False
                ReportProgress("", 0, "")
                busy = False
                Application.DoEvents()
                Exit Sub
            End If
        Else
            If filehandle_shp(datafl_shapefile) = False Then
                TSPBar1.Visible = False
                ReportProgress("", 0, "")
                busy = False
                Application.DoEvents()
                Exit Sub
            End If

        End If

        ' sf is a form-level field, so it is replaced here, and both exits after this point close
        ' it.
        sf = New Shapefile

        Result = sf.CreateNew(datafl_shapefile, ShpfileType.SHP_POINT)
        If (Result = False) Then
            GoTo ErrHandler
        End If

        ' Editing must be started before fields or shapes can be inserted; StopEditingShapes(True)
        ' at the end is what saves them.
        Result = sf.StartEditingShapes(True)
        If (Result = False) Then
            GoTo ErrHandler
        End If

        'Measured WL,Gridded WL,Residual

        field = New Field
        field.Type = FieldType.DOUBLE_FIELD
        field.Name = "X"
        Result = sf.EditInsertField(field, 0)
        If (Result = False) Then
            GoTo ErrHandler
        End If

        field = New Field
        field.Type = FieldType.DOUBLE_FIELD
        field.Name = "Y"
        Result = sf.EditInsertField(field, 1)
        If (Result = False) Then
            GoTo ErrHandler
        End If

        field = New Field
        field.Type = FieldType.STRING_FIELD
        field.Name = "Well_Name"
        field.Width = 20
        Result = sf.EditInsertField(field, 2)
        If (Result = False) Then
            GoTo ErrHandler
        End If

        field = New Field
        field.Type = FieldType.DOUBLE_FIELD
        field.Name = "MeasuredWL"
        field.Precision = 8
        Result = sf.EditInsertField(field, 3)
        If (Result = False) Then
            GoTo ErrHandler
        End If

        field = New Field
        field.Type = FieldType.DOUBLE_FIELD
        field.Name = "GridedWL"
        field.Precision = 8
        Result = sf.EditInsertField(field, 4)
        If (Result = False) Then
            GoTo ErrHandler
        End If

        field = New Field
        field.Type = FieldType.DOUBLE_FIELD
        field.Name = "Residual"
        field.Precision = 8
        Result = sf.EditInsertField(field, 5)
        If (Result = False) Then
            GoTo ErrHandler
        End If
        ' Column 0 of array is not read, so shape index i maps to column i + 1. For example, an
        ' upper bound of 3 gives shapes 0, 1 and 2 from columns 1, 2 and 3.
        For i = 0 To array.GetUpperBound(1) - 1 'needed to add -1 due to it starting at one not zero
            shp = New Shape
            shp.ShapeType = ShpfileType.SHP_POINT
            point = New Point
            point.x = array(1, i + 1)
            point.y = array(2, i + 1)
            point.z = array(3, i + 1)

            Result = shp.InsertPoint(point, 0)
            If (Result = False) Then
                GoTo ErrHandler
            End If

            ' Shapes are inserted at consecutive indexes, so shape i and table row i used by
            ' EditCellValue below are the same record.
            Result = sf.EditInsertShape(shp, i)
            If (Result = False) Then
                GoTo ErrHandler
            End If

            'Measured WL,Gridded WL,Residual

            Result = sf.EditCellValue(0, i, array(1, i + 1))
            If (Result = False) Then
                GoTo ErrHandler
            End If
            Result = sf.EditCellValue(1, i, array(2, i + 1))
            If (Result = False) Then
                GoTo ErrHandler
            End If
            ' Field 2 (Well_Name) comes from row 4 while field 3 takes row 3, so the column order
            ' of the table differs from the row order of array.
            Result = sf.EditCellValue(2, i, array(4, i + 1))
            If (Result = False) Then
                GoTo ErrHandler
            End If
            Result = sf.EditCellValue(3, i, array(3, i + 1))
            If (Result = False) Then
                GoTo ErrHandler
            End If
            Result = sf.EditCellValue(4, i, resarray(0, i + 1))
            If (Result = False) Then
                GoTo ErrHandler
            End If
            ' Residual is measured minus gridded. For example, 12.5 measured and 12.1 gridded give
            ' 0.4, so a positive value means the grid lies below the observation.
            Result = sf.EditCellValue(5, i, array(3, i + 1) - resarray(0, i + 1))
            If (Result = False) Then
                GoTo ErrHandler
            End If
        Next

        Result = sf.StopEditingShapes(True)
        sf.Close()

        Exit Sub

ErrHandler:
        ' shp, point and field are all created when declared, so each error query has an object to
        ' ask whichever step jumped here.
        MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode) & vbCrLf & _
               "Shape Error: " & shp.ErrorMsg(shp.LastErrorCode) & vbCrLf & _
               "Point Error: " & point.ErrorMsg(point.LastErrorCode) & vbCrLf & _
               "Field Error: " & field.ErrorMsg(field.LastErrorCode))
        ' Editing is stopped without applying changes, so partial output is not saved, and then er
        ' = 1 tells the caller the export failed.
        sf.StopEditingShapes(False)
        sf.Close()
        er = 1
        Exit Sub
    End Sub

    ''' <summary>
    ''' Nothing is exported unless xparfile is set. stochastic chooses between per-event grids and
    ''' the single grid already held in catin with nx, ny, xmn, ymn, xsiz and ysiz.
    ''' </summary>
    Public Sub plot_gridpoints()
        Dim basename As String = IO.Path.GetFileNameWithoutExtension(parfile)
        Dim k As Integer
        Dim selectedtime As Date
        Dim UNDN As Double

        If xparfile <> "" Then
            Dim z As Integer
            Dim lyr As Integer

            If stochastic = True Then
                ' Find_events fills tot_num_event and m_events. gridfiles is then sized so that
                ' indexes 1 to tot_num_event hold basename_event.asc, and index 0 stays unused.
                Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)

                ReDim gridfiles(tot_num_event)
                For i As Integer = 1 To tot_num_event
                    gridfiles(i) = basename & "_" & m_events(i - 1) & ".asc"
                Next i
                'Grid file.asc
                m_event_type = event_type.Colorflood

                ' m_event_type is set to Colorflood just before the selector, so the Importkbf
                ' branch below is taken only if it is changed while the selector runs. A cancelled
                ' selection resets the UI and returns without closing mEvOpt.
                If Not event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) Then
                    do_stsbrtxt("Ploting Canceled")
                    busy = False
                    TSPBar1.Visible = False
                    Application.DoEvents()
                    Exit Sub
                End If
                ' From here on, relative names such as gridfiles(z) and the shapefile names built
                ' in import_gridpoints resolve against defaultpath.
                System.IO.Directory.SetCurrentDirectory(defaultpath)

                If (m_event_type = event_type.Importkbf) Then
                    For k = 0 To mEvOpt.DGV_grdfiles.Rows.Count - 1
                        If (mEvOpt.DGV_grdfiles.Rows(k).Selected = True) Then
                            do_stsbrtxt("Writing ShapeFiles")
                            Application.DoEvents()
                            ' The date in column 1 of the row names the output in dd-MMM-yyyy
                            ' form, which becomes the base of the shapefile name.
                            selectedtime = mEvOpt.DGV_grdfiles.Rows(k).Cells(1).Value
                            gridfile = selectedtime.ToString("dd-MMM-yyyy") & ".asc"

                            'reverses data from kirby to golden c_surfer
                            ReDim catin(ix - 1, iy - 1, 0)
                            ' Row index k of the grid list doubles as the ikdata layer, so list
                            ' rows and layers must be in the same order. Rows are mirrored: with
                            ' iy = 3, source row 0 goes to 2 and row 2 goes to 0.
                            For i = 0 To ix - 1
                                For j = 0 To iy - 1
                                    catin(i, iy - j - 1, 0) = ikdata(i, j, k)
                                Next
                            Next
                            import_gridpoints(ix, iy, ixmin, iymin, idx(0), idy(0), catin, 0, IO.Path.GetFileNameWithoutExtension(gridfile))
                        End If
                    Next
                Else
                    For z = 1 To num_selected_events
                        ReDim catin(nx - 1, ny - 1, 0)
                        ' msg works as a fixed-length buffer passed along with its length. Any
                        ' change to the padded text is treated as an error message, so this
                        ' literal and the one in the comparison must match exactly.
                        msg = "OK                                                                "
                        ' catin is resized just before each read, so the buffer that starts at
                        ' catin(0, 0, 0) matches nx and ny at that moment.
                        Call UTL_READASCIIGRD(UNDN, nx, ny, catin(0, 0, 0), xmn, ymn, xsiz, ysiz, msg, gridfiles(z), Len(msg), Len(gridfiles(z)))
                        If msg <> "OK                                                                " Then
                            MsgBox(msg)
                            busy = False
                            ' A read error stops the whole loop, so later events are not exported.
                            Exit Sub
                        End If

                        'reverses data from kirby to golden c_surfer
                        Dim tmparray(nx - 1, ny - 1, 0) As Double
                        ' These locals shadow the form's ix and iy that the Importkbf branch uses;
                        ' here they are only loop counters.
                        Dim ix, iy As Integer
                        For ix = 0 To nx - 1
                            For iy = 0 To ny - 1
                                ' The same mirroring as above: with ny = 4, source row 0 lands in
                                ' row 3.
                                tmparray(ix, ny - iy - 1, 0) = catin(ix, iy, 0)
                            Next
                        Next
                        lyr = 0
                        import_gridpoints(nx, ny, xmn, ymn, xsiz, ysiz, tmparray, lyr, IO.Path.GetFileNameWithoutExtension(gridfiles(z)))
                        tmparray = Nothing

                    Next
                End If
            Else
                lyr = 0
                ' Without stochastic events, the grid already in catin is written once and named
                ' after parfile.
                import_gridpoints(nx, ny, xmn, ymn, xsiz, ysiz, catin, lyr, IO.Path.GetFileNameWithoutExtension(parfile))
            End If

        End If
        If mEvOpt IsNot Nothing Then mEvOpt.Close()

    End Sub
    ''' <summary>
    ''' Writes one point per node of an nx by ny grid, starting at (xmn, ymn) and stepping by xsiz
    ''' and ysiz, taking values from layer lyr of array. On success the file is added to the map and
    ''' grouped with parfile.
    ''' </summary>
    Public Sub import_gridpoints(ByVal nx, ByVal ny, ByVal xmn, ByVal ymn, _
                                 ByVal xsiz, ByVal ysiz, ByVal array, ByVal lyr, _
                                 ByVal basename)

        'Field properties
        Dim field As New Field
        Dim i, j As Integer
        Dim Xi, Yi As Double
        Dim point As New Point
        Dim shp As New Shape

        ' datafl_shapefile is form-level, and the name set here is also what AddMap and do_groups
        ' receive.
        datafl_shapefile = basename & "-kriged_points.shp"

        'Create new shapefile
        If (filehandle_shp(datafl_shapefile) = False) Then
            er = 1
            Exit Sub
        End If

        sf = New Shapefile

        Result = sf.CreateNew(datafl_shapefile, ShpfileType.SHP_POINT)
        If (Result = False) Then
            GoTo ErrHandler
        End If

        Result = sf.StartEditingShapes(True)
        If (Result = False) Then
            GoTo ErrHandler
        End If

        field = New Field
        field.Type = FieldType.DOUBLE_FIELD
        field.Name = "X"
        field.Width = 20
        Result = sf.EditInsertField(field, 0)
        If (Result = False) Then
            GoTo ErrHandler
        End If

        field = New Field
        field.Type = FieldType.DOUBLE_FIELD
        field.Name = "Y"
        field.Width = 20
        Result = sf.EditInsertField(field, 1)
        If (Result = False) Then
            GoTo ErrHandler
        End If

        field = New Field
        field.Type = FieldType.INTEGER_FIELD
        field.Name = "Col"
        field.Width = 10
        Result = sf.EditInsertField(field, 2)
        If (Result = False) Then
            GoTo ErrHandler
        End If
        field = New Field
        field.Type = FieldType.INTEGER_FIELD
        field.Name = "Row"
        field.Width = 10
        Result = sf.EditInsertField(field, 3)
        If (Result = False) Then
            GoTo ErrHandler
        End If

        field = New Field
        field.Type = FieldType.DOUBLE_FIELD
        field.Name = "KrigVal"
        field.Width = 20
        Result = sf.EditInsertField(field, 4)
        If (Result = False) Then
            GoTo ErrHandler
        End If

        ' k1 counts records across both loops, so node (i, j) becomes record j * nx + i. For
        ' example, nx = 4 puts (1, 2) at record 9.
        Dim k1 As Integer = 0

        For j = 0 To ny - 1
            For i = 0 To nx - 1
                ' For example, xmn = 100, xsiz = 10 and i = 2 give Xi = 120.
                Xi = xmn + i * xsiz
                Yi = ymn + j * ysiz

                shp = New Shape
                shp.ShapeType = ShpfileType.SHP_POINT

                point = New Point
                point.x = Xi
                point.y = Yi


                Result = shp.InsertPoint(point, 0)
                If (Result = False) Then
                    GoTo ErrHandler
                End If

                Result = sf.EditInsertShape(shp, k1)
                If (Result = False) Then
                    GoTo ErrHandler
                End If

                Result = sf.EditCellValue(0, k1, point.x)
                If (Result = False) Then
                    GoTo ErrHandler
                End If

                Result = sf.EditCellValue(1, k1, point.y)
                If (Result = False) Then
                    GoTo ErrHandler
                End If

                ' Col and Row are stored 1-based, one more than the array indexes.
                Result = sf.EditCellValue(2, k1, i + 1)
                If (Result = False) Then
                    GoTo ErrHandler
                End If

                Result = sf.EditCellValue(3, k1, j + 1)
                If (Result = False) Then
                    GoTo ErrHandler
                End If
                Result = sf.EditCellValue(4, k1, array(i, j, lyr))
                If (Result = False) Then
                    GoTo ErrHandler
                End If
                k1 = k1 + 1
            Next
        Next
        ' The file is added to the map and grouped only after its changes are saved and it is
        ' closed.
        Result = sf.StopEditingShapes(True)
        sf.Close()

        AddMap(datafl_shapefile)

        do_groups(datafl_shapefile, parfile)

        Exit Sub

ErrHandler:
        MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode) & vbCrLf & _
               "Shape Error: " & shp.ErrorMsg(shp.LastErrorCode) & vbCrLf & _
               "Point Error: " & point.ErrorMsg(point.LastErrorCode) & vbCrLf & _
               "Field Error: " & field.ErrorMsg(field.LastErrorCode))
        ' Partial output is discarded, and er = 1 reports the failure; AddMap and do_groups are
        ' not reached on this path.
        sf.StopEditingShapes(False)
        sf.Close()
        er = 1

    End Sub
#End Region

End Class
