' Turns the form's particle-track arrays into a MapWinGIS shapefile and writes a KT3D parameter
' file from the form's kriging settings. create_shp_screen_old reads np, ip, xp, yp and tp. It
' either appends to a map layer of the same name or builds a new point or polyline shapefile, then
' adds it to the map and records it in the project XML. write_parf works on its own: it prints one
' value group per line through file number 2 and sets er to 1 if anything throws.
Imports MapWinUtility
Imports System.IO

Imports MapWinGeoProc
Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#End Region 'Form Level Declarations

#Region "Main"

#Region "Create new shapefile: Create_shp_screen_old, write_parf"


    ''' <summary>
    ''' Every failed MapWinGIS call jumps to shp_err, which shows the last error of the shapefile,
    ''' shape, point and field objects. Exceptions are caught separately and only show their
    ''' message.
    ''' </summary>
    Sub create_shp_screen_old()
        Dim projst As Boolean
        Dim fld As New MapWinGIS.Field, i, k, j, test As Integer
        Dim fldname As String
        Dim pnt As New MapWinGIS.Point, ss3 As String
        Dim shape As New MapWinGIS.Shape
        ' The directory of xparfile is dropped, so the shapefile is read and written relative to
        ' the current working directory.
        ss3 = Path.GetFileNameWithoutExtension(xparfile) & "_screen_pt"

        'see if project already has a shapefile with these points
        For j = 0 To g_MW.Layers.NumLayers - 1
            ' projst becomes True if any loaded layer's name matches the shapefile's base name.
            fldname = g_MW.Layers.Item((g_MW.Layers.GetHandle(j))).Name
            If fldname = Path.GetFileNameWithoutExtension(ss3) Then projst = True
        Next

        'if project doesn't already have shapefile of screen points, delete old files
        If projst = False Then
            ' With no matching layer, stale files are removed so CreateNew below starts fresh.
            ' Because of this, the File.Exists branch is only reached when a matching layer is
            ' loaded.
            File.Delete(ss3 & ".shp")
            File.Delete(ss3 & ".dbf")
            File.Delete(ss3 & ".shx")
        End If

        Dim shp0 As New MapWinGIS.Shape

        sf = New MapWinGIS.Shapefile
        Try
            If File.Exists(ss3 & ".shp") = True Then
                For j = 0 To g_MW.Layers.NumLayers - 1
                    fldname = g_MW.Layers.Item((g_MW.Layers.GetHandle(j))).Name
                    If fldname = Path.GetFileNameWithoutExtension(ss3) Then
                        ' The layer's shapefile object is taken from the map and edited in place,
                        ' so its new shapes appear in the open layer.
                        sf = g_MW.Layers.Item((g_MW.Layers.GetHandle(j))).GetObject
                        sf.StartEditingShapes(True)
                        If sf.ShapefileType = MapWinGIS.ShpfileType.SHP_POLYLINE Then 'polyline
                            ' Cell (0,0) of the first row is read as the base value for the
                            ' Particle field of every appended shape.
                            test = sf.CellValue(0, 0) 'retrieve icnt value
                            For k = 0 To np - 1
                                shape = New MapWinGIS.Shape
                                shape.ShapeType = MapWinGIS.ShpfileType.SHP_POLYLINE
                                ' Vertices are 1-based in xp and yp, as (point, particle).
                                ' Particle k uses points 1 through ip(k+1).
                                For i = 1 To ip(k + 1)
                                    pnt = New MapWinGIS.Point
                                    pnt.x = xp(i, k + 1)
                                    pnt.y = yp(i, k + 1)
                                    Result = shape.InsertPoint(pnt, i)
                                    If Not Result Then GoTo shp_err
                                Next
                                ' Each new shape is inserted at index 0, so row 0 is always the
                                ' shape just added, which is why the cell edits below target row
                                ' 0.
                                Result = sf.EditInsertShape(shape, 0)
                                If Not Result Then GoTo shp_err

                                Result = sf.EditCellValue(0, 0, test + 1)
                                If Not Result Then GoTo shp_err
                                ' After the vertex loop, pnt holds the path's last vertex, so X
                                ' and Y record where the particle ends.
                                Result = sf.EditCellValue(1, 0, pnt.x)
                                If Not Result Then GoTo shp_err
                                Result = sf.EditCellValue(2, 0, pnt.y)
                                If Not Result Then GoTo shp_err
                            Next

                            Result = sf.StopEditingShapes(True, True)
                            g_MW.Refresh()
                            Exit Sub
                        ElseIf sf.ShapefileType = MapWinGIS.ShpfileType.SHP_POINT Then 'point
                            test = sf.CellValue(0, 0) 'retrieve icmp value
                            For k = 0 To np - 1
                                ' In point mode every vertex becomes its own shape, with its time
                                ' tp(i, k+1) stored in the fourth field.
                                For i = 1 To ip(k + 1)
                                    shape = New MapWinGIS.Shape
                                    shape.ShapeType = MapWinGIS.ShpfileType.SHP_POINT

                                    pnt = New MapWinGIS.Point
                                    pnt.x = xp(i, k + 1)
                                    pnt.y = yp(i, k + 1)
                                    Result = shape.InsertPoint(pnt, 1)
                                    If Not Result Then GoTo shp_err

                                    Result = sf.EditInsertShape(shape, 0)
                                    If Not Result Then GoTo shp_err

                                    Result = sf.EditCellValue(0, 0, test + 1)
                                    If Not Result Then GoTo shp_err
                                    Result = sf.EditCellValue(1, 0, pnt.x)
                                    If Not Result Then GoTo shp_err
                                    Result = sf.EditCellValue(2, 0, pnt.y)
                                    If Not Result Then GoTo shp_err
                                    Result = sf.EditCellValue(3, 0, tp(i, k + 1))
                                    If Not Result Then GoTo shp_err
                                Next
                            Next
                            Result = sf.StopEditingShapes(True, True)
                            g_MW.Refresh()
                            Exit Sub
                        End If
                    End If
                Next
                ' Reached when the matching layer is neither a polyline nor a point shapefile.
                GoTo shp_err
            End If

            sf = New MapWinGIS.Shapefile

            ' SelectedIndex 0 of cb_shapetype selects polylines; any other index selects points.
            If cb_shapetype.SelectedIndex = 0 Then 'polyline
                Result = sf.CreateNew(ss3 & ".shp", MapWinGIS.ShpfileType.SHP_POLYLINE)
            Else
                Result = sf.CreateNew(ss3 & ".shp", MapWinGIS.ShpfileType.SHP_POINT)
            End If

            If Not Result Then GoTo shp_err

            Result = sf.StartEditingShapes(True)
            If Not Result Then GoTo shp_err

            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.INTEGER_FIELD
            fld.Name = "Particle"
            fld.Width = 20
            ' Fields are inserted in order 0 to 3 (Particle, X, Y, Time), and the EditCellValue
            ' calls below address them by these indices.
            Result = sf.EditInsertField(fld, 0)
            If Not Result Then GoTo shp_err

            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            fld.Name = "X"
            Result = sf.EditInsertField(fld, 1)
            If Not Result Then GoTo shp_err

            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            fld.Name = "Y"
            fld.Precision = 8
            Result = sf.EditInsertField(fld, 2)
            If Not Result Then GoTo shp_err

            fld = New MapWinGIS.Field
            fld.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            fld.Name = "Time"
            fld.Precision = 3
            Result = sf.EditInsertField(fld, 3)
            If Not Result Then GoTo shp_err

            ' The Particle field gets the zero-based particle index k, and each path is the shape
            ' at index k.
            If cb_shapetype.SelectedIndex = 0 Then 'polyline
                For k = 0 To np - 1
                    shape = New MapWinGIS.Shape
                    shape.ShapeType = MapWinGIS.ShpfileType.SHP_POLYLINE
                    For i = 1 To ip(k + 1)
                        pnt = New MapWinGIS.Point
                        pnt.x = xp(i, k + 1)
                        pnt.y = yp(i, k + 1)
                        Result = shape.InsertPoint(pnt, i)
                        If Not Result Then GoTo shp_err
                    Next

                    ' A polyline row stores only the path's end coordinates; its Time field is not
                    ' written.
                    Result = sf.EditInsertShape(shape, k)
                    If Not Result Then GoTo shp_err
                    Result = sf.EditCellValue(0, k, k)
                    If Not Result Then GoTo shp_err
                    Result = sf.EditCellValue(1, k, pnt.x)
                    If Not Result Then GoTo shp_err
                    Result = sf.EditCellValue(2, k, pnt.y)
                    If Not Result Then GoTo shp_err
                Next

                Result = sf.StopEditingShapes(True, True)
                ' The shapefile is saved and closed before Layers.Add reopens it from disk as a
                ' map layer.
                sf.Close()

                g_MW.Layers.Add(ss3 & ".shp")
                ' The new layer is recorded in the project XML together with the parameter and
                ' grid files.
                XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, xparfile, ss3 & ".shp", gridfile, fltype.KT3D_parttrack_shape)
            Else 'points
                ' j counts rows across all particles. For example, with np=2, ip(1)=3 and ip(2)=2,
                ' rows 0 to 2 hold particle 0 and rows 3 and 4 hold particle 1.
                j = 0
                For k = 0 To np - 1
                    For i = 1 To ip(k + 1)
                        shape = New MapWinGIS.Shape
                        shape.ShapeType = MapWinGIS.ShpfileType.SHP_POINT

                        pnt = New MapWinGIS.Point
                        pnt.x = xp(i, k + 1)
                        pnt.y = yp(i, k + 1)
                        Result = shape.InsertPoint(pnt, 1)
                        If Not Result Then GoTo shp_err

                        Result = sf.EditInsertShape(shape, j)
                        If Not Result Then GoTo shp_err
                        Result = sf.EditCellValue(0, j, k)
                        If Not Result Then GoTo shp_err
                        Result = sf.EditCellValue(1, j, pnt.x)
                        If Not Result Then GoTo shp_err
                        Result = sf.EditCellValue(2, j, pnt.y)
                        If Not Result Then GoTo shp_err
                        Result = sf.EditCellValue(3, j, tp(i, k + 1))
                        If Not Result Then GoTo shp_err

                        j = j + 1
                    Next
                Next

                Result = sf.StopEditingShapes(True, True)
                sf.Close()

                g_MW.Layers.Add(ss3 & ".shp")
                XmlProjectFile.CreateXMLPar(g_MW.Project.FileName, xparfile, ss3 & ".shp", gridfile, fltype.KT3D_parttrack_shape)

            End If
        Catch ex As Exception
            ' Exceptions show only their message and skip shp_err.
            MessageBox.Show(ex.Message)
        End Try
        Exit Sub

shp_err:
        MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode) & vbCrLf & "Shape Error: " & shape.ErrorMsg(shape.LastErrorCode) & vbCrLf & "Point Error: " & pnt.ErrorMsg(pnt.LastErrorCode) & vbCrLf & "Field Error: " & fld.ErrorMsg(fld.LastErrorCode))

    End Sub
    ''' <summary>
    ''' The file is written line by line in a fixed order, so each PrintLine must keep its position.
    ''' Callers should check er, which is set to 1 on failure.
    ''' </summary>
    Sub write_parf(ByRef parfile As String, ByRef datafl As String, ByRef outfl As String)
        'writes parameter file

        'begin writing parameter file
        Try
            'begin writing parameter file
            FileOpen(2, parfile, OpenMode.Output)
            PrintLine(2, "                  Parameters for KT3D")
            PrintLine(2, "                  *******************")
            PrintLine(2)
            PrintLine(2, "START OF PARAMETERS:")
            PrintLine(2, datafl)

            ' This is the column-number line. Its fifth value is 4 only when ktype is greater than
            ' 1; otherwise it is written as 0.
            If ktype > 1 Then
                line = "1 2 0 3 4 "
            Else
                line = "1 2 0 3 0 "
            End If
            PrintLine(2, line)

            ' The trimming limits tmin and tmax go on one line, separated by two spaces.
            line = tmin & "  " & tmax
            PrintLine(2, line)

            PrintLine(2, koption)

            PrintLine(2, jackfl)

            ' The jackknife column numbers for x, y, z, variable and external variable.
            line = ixlj & "  " & iylj & "  " & izlj & "  " & ivrlj & "  " & iextvj
            PrintLine(2, line)

            PrintLine(2, idbg)

            PrintLine(2, dbgfl)

            PrintLine(2, outfl)

            ' The grid definition takes three lines, each holding cell count, origin and cell size
            ' for x, y and z in turn.
            line = nx & "  " & xmn & "  " & xsiz
            PrintLine(2, line)

            line = ny & "  " & ymn & "  " & ysiz
            PrintLine(2, line)

            line = nz & "  " & zmn & "  " & zsiz
            PrintLine(2, line)

            ' The block discretization counts.
            line = nxdis & "  " & nydis & "  " & nzdis
            PrintLine(2, line)

            ' When koption is 1, both data counts are written one lower. For example, ndmin=4 and
            ' ndmax=12 give "3  11".
            If koption = 1 Then
                line = (ndmin - 1) & "  " & (ndmax - 1)
            Else
                line = ndmin & "  " & ndmax
            End If
            PrintLine(2, line)

            PrintLine(2, noct)

            ' The three search radii, followed by the three search angles on the next line.
            line = radius & "  " & radius1 & "  " & radius2
            PrintLine(2, line)

            line = sang1 & "  " & sang2 & "  " & sang3
            PrintLine(2, line)

            ' A ktype of 5 is written as kriging type 1; every other value is written as is,
            ' followed by skmean.
            If ktype = 5 Then
                line = "1  " & skmean
            Else
                line = ktype & "  " & skmean
            End If
            PrintLine(2, line)

            ' The thirteen drift flags go on a single line.
            line = idrif1 & "  " & idrif2 & "  " & idrif3 & "  " & idrif4 & "  " & idrif5 & "  " & idrif6 & "  " & idrif7 & "  " & idrif8 & "  " & idrif9 & "  " & idrif10 & "  " & idrif11 & "  " & idrif12 & "  " & idrif13
            PrintLine(2, line)

            PrintLine(2, itrend)  'output trend
            PrintLine(2, extfl)  'external drift
            PrintLine(2, iextve)  'variable for use for external drift, if item is not 0 or 1

            ' Nugget line: the number of structures nst and the nugget c0.
            line = nst & "  " & c0
            PrintLine(2, line)

            ' Two lines describe the variogram, both taken from element 1 of the arrays: type,
            ' sill contribution and three angles, then the three ranges.
            line = it(1) & "  " & cc(1) & "  " & ang1(1) & "  " & ang2(1) & "  " & ang3(1)
            PrintLine(2, line)

            line = aa(1) & "  " & aa1(1) & "  " & aa2(1)
            PrintLine(2, line)

            ' A clip selection index above 0 writes flag 1 followed by the name clipgrid.txt.
            ' Index 0 writes flag 0. Print is used instead of PrintLine, so no line break follows.
            If cb_clip2.SelectedIndex > 0 Then
                Print(2, 1)
                Print(2, "clipgrid.txt")
            Else
                Print(2, 0)
            End If

            FileClose(2)

        Catch ex As Exception
            ' File 2 is closed here as well, so a failed write does not leave the file number open
            ' for the next call.
            FileClose(2)
            MsgBox(ex.Message)
            er = 1
        End Try

    End Sub

#End Region '2 procs

#End Region 'main

End Class
