#Region "Imports"

Imports System.IO
Imports System.Windows.Forms
Imports MapWinGIS.Utils
Imports MapWinGeoProc.Utils
Imports MSDN.Html.Editor

Imports System.Timers
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Security.Permissions
Imports KT3D_H2O.MapWinUtility


#End Region

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

#Region "New Par"

    ''' <summary>
    ''' This sub sets all values in frmkt3d to their defaults. 
    ''' </summary>
    ''' <remarks>
    ''' It is envoked at the start of each run when frmkt3d is loaded, 
    ''' if utl_newpar is true, and directly through the options menu"
    ''' </remarks>
    Sub new_par()

        datafl = ""
        ixl = 1
        iyl = 2
        izl = 0
        ivrl = 3

        ' iextv is fixed from the stochastic flag at reset time. Changing stochastic later does
        ' not update it until new_par runs again.
        If stochastic = True Then
            iextv = 5
        Else : iextv = 0

        End If

        ' The default limits of ±1e21 lie far outside any ordinary measured level.
        tmin = -1.0E+21
        tmax = 1.0E+21

        koption = 0

        jackfl = "jackfl.txt"

        ixlj = 1
        iylj = 2
        izlj = 0
        ivrlj = 3
        iextvj = 0

        idbg = 0
        dbgfl = "kt3d.dbg"

        ' Path.GetFileNameWithoutExtension drops both the folder and the extension, so
        ' "runs\site.par" gives "site.out" relative to the current directory.
        outfl = Path.GetFileNameWithoutExtension(parfile) & ".out"

        nx = 100
        xmn = 0.0
        xsiz = 10.0
        ny = 100
        ymn = 0.0
        ysiz = 10.0
        nz = 1
        zmn = 1.0
        zsiz = 1.0

        nxdis = 1
        nydis = 1
        nzdis = 1
        ndmin = 1
        ndmax = 100
        noct = 0
        radius = 1000
        radius1 = 1000
        radius2 = 1
        sang1 = 0.0
        sang2 = 0.0
        sang3 = 0.0

        ktype = 1
        skmean = 0

        ' Only the first column of idrif is cleared.
        For i = 1 To ndrift
            idrif(i, 1) = 0
        Next i

        itrend = 0

        extfl = ""
        iextve = 0

        nst = 1
        c0 = 0.0

        ' These copies must follow the loop above. They read rows 1 to 13, so a row is cleared
        ' only if ndrift reaches it.
        idrif1 = idrif(1, 1)
        idrif2 = idrif(2, 1)
        idrif3 = idrif(3, 1)
        idrif4 = idrif(4, 1)
        idrif5 = idrif(5, 1)
        idrif6 = idrif(6, 1)
        idrif7 = idrif(7, 1)
        idrif8 = idrif(8, 1)
        idrif9 = idrif(9, 1)
        idrif10 = idrif(10, 1)
        idrif11 = idrif(11, 1)
        idrif12 = idrif(12, 1)
        idrif13 = idrif(13, 1)
        ' nst was just set to 1, so this block always runs. ReDim discards earlier variogram
        ' structures, and each array gets slots 0 to nst with slot 0 unused.
        If nst > 0 Then
            ReDim it(nst) : ReDim cc(nst)
            ReDim ang1(nst) : ReDim ang2(nst) : ReDim ang3(nst)
            ReDim aa(nst) : ReDim aa1(nst) : ReDim aa2(nst)
            For i = 1 To nst
                it(i) = 1 : cc(i) = 1.0
                ang1(i) = 0.0 : ang2(i) = 0.0 : ang3(i) = 0.0
                aa(i) = 100 : aa1(i) = 100 : aa2(i) = 0.0
            Next i
        End If

        iback = -1.0
        nptp = 100
        cond = 100.0
        porosity = 0.2
        stepsize = 1.0

        nparticles = -1
        xprad = 50.0
        nrads = 1
        nout = 1
        ' The ! suffix makes this a Single literal.
        maxtime = 100000!
        courant = 1.0
        SinkS = 0.0

        q2dfile = ""
        ls2dfile = ""
        q3dfile = ""

        'Integration Error

        roerr = 0.0001
        tiny = 1.0E-10
        safety = 0.8
        eps = 0.0001
        vsmall = 0.1

        'PTP use line sink
        q2dfile = ""
        ls2dfile = ""
        lX1_s = 0.0
        lX1_e = 0.0
        lY1_s = 0.0
        lY1_e = 0.0

        'pumptest params
        bundLine1 = 0
        bundLine2 = 0
        transm = 100.0
        storage = 0.0001
        pumptime = 10000.0
        lX2_s = 0.0
        lX2_e = 0.0
        lY2_s = 0.0
        lY2_e = 0.0

        ' This resets a form control, so new_par must run after the form's controls exist and on
        ' the UI thread.
        cb_addWell.Checked = False

    End Sub

#End Region

#Region "Import Datafl"

    ''' <summary>
    ''' For a given fortran datafl, this sub creates a gis shape file 
    ''' containing all of the data in the datafl, adds it to the map 
    ''' and colors it by groups.</summary>
    ''' <param name="datafl_shapefile">Place to put the datafl shape file</param>
    ''' <param name="er">Error value we want to pass back to the main form</param>
    Sub import_datafl_old(ByRef datafl_shapefile, ByRef er)
        'Note: This is the old import script, which made one big shapefile

        Dim datafl_array(,) As Object
        Dim data_field As New MapWinGIS.Field

        Dim n, k, m, p, q, g, iseed, kk, si, ei, kext As Integer
        Dim sf_created As Boolean = False
        Dim xmin, ymin, zmin As Double
        Dim dmin, dmax, aa, aa2 As Double
        Dim cmin, cmax As Single

        Dim pt As New MapWinGIS.Point
        Dim sh As New MapWinGIS.Shape
        Dim lll As Integer

        'Reformatting of datafl is allowed in order to make it suitable 
        'for Vizex. The use of a datafl_shapefile can be explained by 
        'using the integrated GIS interface that is provided by 
        'MapWindowGIS. Several import functions and tools are allowed 
        'through this kind of interface.

        'import the data file (if a header is present it is assumed
        'that it begins with a "#")
        'X,Y,Z,Value,Class

        'Change the name to avoid conflicts with krig.par
        lll = 0
        ' Only the base name of datafl is kept, so "data\wells.dat" becomes "wells.shp" in the
        ' current directory.
        datafl_shapefile = Path.GetFileNameWithoutExtension(datafl) & ".shp"
        ' If the target name is refused, the sub returns with er = 1 before any file is opened.
        If filehandle_shp(datafl_shapefile) = False Then
            er = 1
            Exit Sub
        End If
        Try
            FileOpen(1, datafl, OpenMode.Input)
            ' The first five lines are always skipped, whether or not they start with "#". A file
            ' shorter than five lines throws here, and the Catch below reports it and sets er.
            For g = 1 To 5 'this is assuming the first 5 lines are not needed
                line = LineInput(1)
            Next


            Do Until (EOF(1))

                'code to ignore lines starting with a # 
                line = LineInput(1)
                ' A blank line ends the read, so any records after it are ignored.
                If line = "" Then Exit Do
                ' Runs of "#" lines are skipped. A "#" line at the end of the file makes LineInput
                ' read past EOF, which throws into the Catch below.
                Do Until (Strings.Left(line, 1) <> "#")
                    line = LineInput(1)
                Loop

                'increase counter
                lll = lll + 1
                ' ReDim Preserve can only grow the last dimension, so records are indexed by the
                ' second subscript. Records start at 1, and row 6 is allocated but never written.
                ReDim Preserve datafl_array(6, lll)

                datafl_array(1, lll) = wordparse(line, 0)
                datafl_array(2, lll) = wordparse(line, 0)
                datafl_array(3, lll) = wordparse(line, 0)
                If line <> "" Then
                    ' A line with only three fields leaves rows 4 and 5 as Nothing instead of
                    ' failing the import.
                    Try
                        datafl_array(4, lll) = wordparse(line, 0)
                        datafl_array(5, lll) = wordparse(line, 0)
                    Catch e As Exception

                    End Try
                End If
            Loop
            FileClose(1)

            'shapefile of data
            sf = New MapWinGIS.Shapefile
            sf_created = True
            Result = sf.CreateNew(datafl_shapefile, MapWinGIS.ShpfileType.SHP_POINT)
            If Result = False Then
                GoTo ShapefileError
            End If
            Result = sf.StartEditingShapes(True)
            If Result = False Then
                GoTo ShapefileError
            End If

            'fields
            'X & Y & Well_Name & Value)
            data_field = New MapWinGIS.Field
            data_field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            data_field.Name = "X"
            Result = sf.EditInsertField(data_field, 0)
            If Result = False Then
                GoTo ShapefileError
            End If

            data_field = New MapWinGIS.Field
            data_field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            data_field.Name = "Y"
            Result = sf.EditInsertField(data_field, 1)
            If Result = False Then
                GoTo ShapefileError
            End If

            data_field = New MapWinGIS.Field
            data_field.Type = MapWinGIS.FieldType.STRING_FIELD
            data_field.Name = "Well_Name"
            data_field.Width = 20
            Result = sf.EditInsertField(data_field, 2)
            If Result = False Then
                GoTo ShapefileError
            End If

            data_field = New MapWinGIS.Field
            data_field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
            data_field.Name = "WL"
            data_field.Precision = 8
            Result = sf.EditInsertField(data_field, 3)
            If Result = False Then
                GoTo ShapefileError
            End If

            'shapes
            For si = 0 To lll - 1
                sh = New MapWinGIS.Shape
                sh.ShapeType = MapWinGIS.ShpfileType.SHP_POINT
                pt = New MapWinGIS.Point
                ' The Object values are converted late-bound, so a non-numeric X, Y or Z throws
                ' into the Catch below.
                pt.x = datafl_array(1, si + 1)
                pt.y = datafl_array(2, si + 1)
                pt.Z = datafl_array(3, si + 1)
                Result = sh.InsertPoint(pt, 1)
                If Result = False Then
                    GoTo ShapefileError
                End If
                ' Shape indices start at 0 while record indices start at 1, hence si + 1.
                Result = sf.EditInsertShape(sh, si)
                If Result = False Then
                    GoTo ShapefileError
                End If

                'values
                Result = sf.EditCellValue(0, si, datafl_array(1, si + 1))
                If Result = False Then
                    GoTo ShapefileError
                End If
                Result = sf.EditCellValue(1, si, datafl_array(2, si + 1))
                If Result = False Then
                    GoTo ShapefileError
                End If
                ' Well_Name takes the fourth column and WL takes the third, which is the same
                ' value stored above as the point's Z.
                Result = sf.EditCellValue(2, si, datafl_array(4, si + 1))
                If Result = False Then
                    GoTo ShapefileError
                End If
                Result = sf.EditCellValue(3, si, datafl_array(3, si + 1))
                If Result = False Then
                    GoTo ShapefileError
                End If
            Next si
            ' The shapefile is saved and closed before AddMap and do_groups receive it by file
            ' name.
            Result = sf.StopEditingShapes(True, True)
            sf.Close()

            'Add to Map
            AddMap(datafl_shapefile)

            'Change the color based on groups
            do_groups(datafl_shapefile, parfile)

        Catch e As Exception
            FileClose(1)
            If sf_created Then
                sf.StopEditingShapes(False, True)
                sf.Close()
            End If
            MsgBox(e.Message)
            er = 1
            Exit Sub
        End Try
        Exit Sub

' This is reached only by GoTo after FileClose(1), so no input file is left open. All four last
' errors are shown because the failing object is not tracked.
ShapefileError:

        MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode) & vbCrLf & _
        "Shape Error: " & sh.ErrorMsg(sh.LastErrorCode) & vbCrLf & _
        "Point Error: " & pt.ErrorMsg(pt.LastErrorCode) & vbCrLf & _
        "Field Error: " & data_field.ErrorMsg(data_field.LastErrorCode))
        sf.StopEditingShapes(False, True)
        sf.Close()
        er = 1
    End Sub

    ''' <summary>
    ''' For a given datafl, this sub creates a gis shape files of the data
    ''' </summary>
    ''' <param name="datafl_shapefile">Place to put the datafl shape file</param>
    ''' <param name="er">Error value we want to pass back to the main form</param>
    ''' <remarks>
    ''' This sub creates a gis shape file containing all of the data in an array
    ''' Allowing this to import an "array" instead of a datafl enables one to import arrays of random data,
    ''' instead of writing the data to a datafl
    ''' 
    ''' Allowing the "overwrite" files action to be user defined has lots of potential kickback on this sub.</remarks>
    Sub import_datafl_shp(ByRef datafl_shapefile, ByRef er, ByVal array)

        Dim data_field As New MapWinGIS.Field

        Dim n, k, m, q, i, j, g As Integer
        Dim xmin, ymin, zmin As Double
        Dim dmin, dmax, aa, aa2 As Double
        Dim cmin, cmax As Single
        Dim iseed As Integer

        Dim pt As New MapWinGIS.Point
        Dim sh As New MapWinGIS.Shape
        Dim lll As Integer

        'Reformatting of datafl is allowed in order to make it suitable 
        'for Vizex. The use of a datafl_shapefile can be explained by 
        'using the integrated GIS interface that is provided by 
        'MapWindowGIS. Several import functions and tools are allowed 
        'through this kind of interface.

        'This sub creates a gis shape file containing all of the data in an array
        'This may be better than creating a datafl, and then re-opening it

        'Allowing this to import an "array" instead of a datafl enables one to
        ' import arrays of random data, instead of writing the data to a datafl

        'X,Y,Z,Value,Class
        lll = 0
        ' When the overwrite box is ticked, fileoverwrite decides. Otherwise filehandle_shp
        ' decides. If either refuses, the progress bar and busy flag are reset and the sub returns
        ' without touching er.
        If (cb_overwrite.Checked = True) Then
            If (fileoverwrite(datafl_shapefile) <> True) Then
                'Reset some variables 
                TSPBar1.Visible = False
                ReportProgress("", 0, "")
                busy = False

                ' DoEvents lets the form repaint the hidden progress bar before returning.
                Application.DoEvents()
                GoTo process_complete

            End If
        Else
            If filehandle_shp(datafl_shapefile) = False Then
                'Reset some variables 
                TSPBar1.Visible = False
                ReportProgress("", 0, "")
                busy = False

                Application.DoEvents()
                GoTo process_complete
            End If


        End If

        'shapefile of data
        sf = New MapWinGIS.Shapefile
        Result = sf.CreateNew(datafl_shapefile, MapWinGIS.ShpfileType.SHP_POINT)
        If Result = False Then
            GoTo ShapefileError
        End If
        Result = sf.StartEditingShapes(True)
        If Result = False Then
            GoTo ShapefileError
        End If

        'fields
        'X & Y & Well_Name &  (Variable1)
        data_field = New MapWinGIS.Field
        data_field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
        data_field.Name = "X"
        data_field.Precision = 8
        Result = sf.EditInsertField(data_field, 0)
        If Result = False Then
            GoTo ShapefileError
        End If

        data_field = New MapWinGIS.Field
        data_field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
        data_field.Name = "Y"
        data_field.Precision = 8
        Result = sf.EditInsertField(data_field, 1)
        If Result = False Then
            GoTo ShapefileError
        End If

        data_field = New MapWinGIS.Field
        data_field.Type = MapWinGIS.FieldType.STRING_FIELD
        data_field.Name = "Well_Name"
        data_field.Width = 20
        Result = sf.EditInsertField(data_field, 2)
        If Result = False Then
            GoTo ShapefileError
        End If

        data_field = New MapWinGIS.Field
        data_field.Type = MapWinGIS.FieldType.DOUBLE_FIELD
        data_field.Name = "WL"
        data_field.Precision = 8
        Result = sf.EditInsertField(data_field, 3)
        If Result = False Then
            GoTo ShapefileError
        End If

        'shapes
        For si As Integer = 0 To CInt(array.GetUpperBound(1) - 1)
            sh = New MapWinGIS.Shape
            sh.ShapeType = MapWinGIS.ShpfileType.SHP_POINT
            pt = New MapWinGIS.Point
            ' Z is not set here, so points keep the default Z. Row 3 is stored only as an
            ' attribute.
            pt.x = CDbl(array(1, si + 1))
            pt.y = CDbl(array(2, si + 1))
            Result = sh.InsertPoint(pt, 1)
            If Result = False Then
                GoTo ShapefileError
            End If
            Result = sf.EditInsertShape(sh, si)
            If Result = False Then
                GoTo ShapefileError
            End If

            'values
            Result = sf.EditCellValue(0, si, array(1, si + 1))
            If Result = False Then
                GoTo ShapefileError
            End If
            Result = sf.EditCellValue(1, si, array(2, si + 1))
            If Result = False Then
                GoTo ShapefileError
            End If
            ' Field 2 is Well_Name, so it receives row 4 of the array, while field 3 (WL) receives
            ' row 3 below.
            Result = sf.EditCellValue(2, si, array(4, si + 1))  'array(4,) = WL
            If Result = False Then
                GoTo ShapefileError
            End If
            Result = sf.EditCellValue(3, si, array(3, si + 1))
            If Result = False Then
                GoTo ShapefileError
            End If

        Next
        ' Unlike the text import, this sub neither adds the file to the map nor groups it.
        Result = sf.StopEditingShapes(True, True)
        sf.Close()
        Exit Sub

ShapefileError:

        MsgBox("Shapefile Error: " & sf.ErrorMsg(sf.LastErrorCode) & vbCrLf &
        "Shape Error: " & sh.ErrorMsg(sh.LastErrorCode) & vbCrLf &
        "Point Error: " & pt.ErrorMsg(pt.LastErrorCode) & vbCrLf &
        "Field Error: " & data_field.ErrorMsg(data_field.LastErrorCode))
        sf.StopEditingShapes(False, True)
        sf.Close()
        er = 1
        GoTo process_complete

process_complete:

    End Sub

#End Region

End Class
