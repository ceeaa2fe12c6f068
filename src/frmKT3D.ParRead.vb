' Loads the kriging and particle-tracking settings for the KT3D form, either from a line-oriented
' text parameter file or from an XML project file, into the form's shared fields. do_open_par asks
' for a file through openfile and sets stochastic from the extension. For .xpar or .xpars files it
' loads through XmlProjectFile.LoadXMLPar and then refreshes the grid and combo boxes. Otherwise
' it calls read_par on parfile and then read_infile on the data file named there. read_par reads
' successive fields by calling wordparse repeatedly on the same line, so fields are assigned in
' the order they appear on each line.
Imports atp
Imports System.Math
Imports System.IO
Imports System.Security
Imports System.IO.FileStream
Imports MapWinUtility
Imports MapWinGeoProc.DotSpatialAffine

Imports System.Xml.XPath
Imports System.Xml.Serialization

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Reads the text parameter file line by line in a fixed order. On any exception it sets er to
    ''' 1, closes the file and shows a message. On success er is left as the caller set it.
    ''' </summary>
    Public Sub read_par(ByRef fnam, ByRef er) 'frmKT3D
        'call the arguments (pathfilename, error type) and return values (pathfilename, error type)
        'read the parameters from the par file and put them in the appropriate variables
        Dim ifl As Integer
        ' FreeFile supplies an unused file number, and every exit path below closes it: normal
        ' end, early exit and the catch block.
        ifl = FreeFile()
        Try ' Open the file and read in the parameters.
            FileOpen(ifl, fnam, OpenMode.Input)
            ' Skips header lines until one starts with "STAR" at column 1 (InStr is 1-based). If
            ' no such line exists, LineInput runs past the end of the file and the outer catch
            ' sets er to 1.
            Do : line = LineInput(ifl)
            Loop While InStr(1, line, "STAR") <> 1
            line = LineInput(ifl)
            ' The whole line is taken as the data file name, so any trailing text on that line
            ' becomes part of the name.
            datafl = line
            line = LineInput(ifl)
            ixl = wordparse(line, 0, 0)
            iyl = wordparse(line, 0, 0)
            izl = wordparse(line, 0, 0)
            ivrl = wordparse(line, 0, 0)
            iextv = wordparse(line, 0, 0)
            line = LineInput(ifl)
            tmin = wordparse(line, 0, 0)
            tmax = wordparse(line, 0, 0)
            line = LineInput(ifl)
            koption = wordparse(line, 0, 0)
            line = LineInput(ifl)
            jackfl = line
            line = LineInput(ifl)
            ixlj = wordparse(line, 0, 0)
            iylj = wordparse(line, 0, 0)
            izlj = wordparse(line, 0, 0)
            ivrlj = wordparse(line, 0, 0)
            iextvj = wordparse(line, 0, 0)
            line = LineInput(ifl)
            idbg = wordparse(line, 0, 0)
            line = LineInput(ifl)
            dbgfl = line
            line = LineInput(ifl)
            outfl = line
            line = LineInput(ifl)
            nx = wordparse(line, 0, 0)
            xmn = wordparse(line, 0, 0)
            xsiz = wordparse(line, 0, 0)
            line = LineInput(ifl)
            ny = wordparse(line, 0, 0)
            ymn = wordparse(line, 0, 0)
            ysiz = wordparse(line, 0, 0)
            line = LineInput(ifl)
            nz = wordparse(line, 0, 0)
            zmn = wordparse(line, 0, 0)
            zsiz = wordparse(line, 0, 0)
            line = LineInput(ifl)
            nxdis = wordparse(line, 0, 0)
            nydis = wordparse(line, 0, 0)
            nzdis = wordparse(line, 0, 0)
            line = LineInput(ifl)
            ndmin = wordparse(line, 0, 0)
            ndmax = wordparse(line, 0, 0)
            line = LineInput(ifl)
            noct = wordparse(line, 0, 0)
            line = LineInput(ifl)
            radius = wordparse(line, 0, 0)
            radius1 = wordparse(line, 0, 0)
            radius2 = wordparse(line, 0, 0)

            line = LineInput(ifl)
            sang1 = wordparse(line, 0, 0)
            sang2 = wordparse(line, 0, 0)
            sang3 = wordparse(line, 0, 0)
            line = LineInput(ifl)
            ktype = wordparse(line, 0, 0)
            skmean = wordparse(line, 0, 0)
            line = LineInput(ifl)
            ' Reads ndrift flags from one line into column 1 of idrif. The flags are then copied
            ' into idrif1 to idrif13, so idrif needs at least 13 rows.
            For i = 1 To ndrift
                idrif(i, 1) = wordparse(line, 0, 0)
            Next i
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

            line = LineInput(ifl)
            itrend = wordparse(line, 0, 0)
            line = LineInput(ifl)
            extfl = wordparse(line, 0, 0)
            line = LineInput(ifl)
            iextve = wordparse(line, 0, 0)
            line = LineInput(ifl)
            nst = wordparse(line, 0, 0)
            c0 = wordparse(line, 0, 0)
            ' Each of the nst structures takes two lines: type, contribution and three angles,
            ' then three ranges. Arrays are sized to nst and filled from index 1. When nst is 0,
            ' no lines are read and the arrays keep their previous contents.
            If nst > 0 Then
                ReDim it(nst) : ReDim cc(nst) : ReDim ang1(nst) : ReDim ang2(nst) : ReDim ang3(nst)
                ReDim aa(nst) : ReDim aa1(nst) : ReDim aa2(nst)
                For i = 1 To nst
                    line = LineInput(ifl)
                    it(i) = wordparse(line, 0, 0)
                    cc(i) = wordparse(line, 0, 0)
                    ang1(i) = wordparse(line, 0, 0)
                    ang2(i) = wordparse(line, 0, 0)
                    ang3(i) = wordparse(line, 0, 0)
                    line = LineInput(ifl)
                    aa(i) = wordparse(line, 0, 0)
                    aa1(i) = wordparse(line, 0, 0)
                    aa2(i) = wordparse(line, 0, 0)
                Next i
            End If


            line = LineInput(ifl)
            iback = wordparse(line, 0, 0)
            nptp = wordparse(line, 0, 0)
            cond = wordparse(line, 0, 0)
            porosity = wordparse(line, 0, 0)
            stepsize = wordparse(line, 0, 0)
            nparticles = wordparse(line, 0, 0)
            xprad = wordparse(line, 0, 0)
            nrads = wordparse(line, 0, 0)
            nout = wordparse(line, 0, 0)

            ' courant, maxtime and SinkS are optional trailing values; if wordparse throws, a
            ' default is used. For example, a line holding only the nine values above gives
            ' courant 1, maxtime 1000000 and SinkS 0.
            Try
                courant = wordparse(line, 0, 0)
            Catch ex As Exception
                courant = 1
            End Try

            Try
                maxtime = wordparse(line, 0, 0)
            Catch ex As Exception
                maxtime = 1000000
            End Try

            Try
                SinkS = wordparse(line, 0, 0)
            Catch ex As Exception
                SinkS = 0.0
            End Try

            ' An empty solver line sets default tolerances and returns before the optional
            ' file-name lines are read. A missing line at end of file makes LineInput throw
            ' instead, which reaches the outer catch.
            line = LineInput(ifl)
            If line = "" Then
                roerr = 0.0001
                tiny = 0.0000000001
                safety = 0.8
                eps = 0.000001
                vsmall = 0.1
                FileClose(ifl)
                Exit Sub
            End If

            roerr = wordparse(line, 0, 0)
            tiny = wordparse(line, 0, 0)
            safety = wordparse(line, 0, 0)
            eps = wordparse(line, 0, 0)
            vsmall = wordparse(line, 0, 0)
            ' The extra file-name lines are read only when the matching drift flag requests them,
            ' in the order 10, 11, 12. Errors here are swallowed, so absent lines leave those
            ' names unchanged.
            Try
                If idrif10 > 0 Or idrif10 = -1 Then
                    line = LineInput(ifl)
                    q2dfile = line
                End If

                If idrif11 > 0 Or idrif11 = -1 Then
                    line = LineInput(ifl)
                    ls2dfile = line
                End If

                If idrif12 = 1 Or idrif12 = -1 Then
                    line = LineInput(ifl)
                    q3dfile = line
                End If
            Catch ex As Exception
            End Try

            FileClose(ifl)
        Catch ex As Exception
            er = 1
            FileClose(ifl)
            MsgBox("Program is failed to read " & parfile & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ERROR")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a project or parameter file, resets the form's arrays, and loads the file
    ''' through the XML or text path depending on its extension.
    ''' </summary>
    Public Sub do_open_par()
        'open file dialog to selct the project file. 
        'set the defaultpath using the project file path
        click_tab("pnl_grid")

        title = "Select the PARAMETER File."
        If stochastic = True Then
            Filter = "KT3D_H20 multi event XPARS File (*.xpars)|*.xpars|KT3D_H20 single event XPAR File (*.xpar)|*.xpar"
        Else
            Filter = "KT3D_H20 single event XPAR File (*.xpar)|*.xpar|KT3D_H20 multi event XPARS File (*.xpars)|*.xpars"

        End If
        ' This value replaces both branches above, so the dialog always shows this filter whatever
        ' stochastic was.
        Filter = "KT3D_H20 single event XPAR File (*.xpar,*.xpars)|*.xpar;*.xpars|KT3D_H20 multi event XPARS File (*.xpars)|*.xpars"
        busy = False

        ' The header flag and radio button are set before loading, so the sheet is filled treating
        ' the first row as column names.
        header_exists = True
        rb_header.Checked = True

        Dim ioff As Boolean
        ioff = openfile(title, Filter, xparfile)

        ' Returns on cancel or an empty name before clean_arrays, so the current data survives an
        ' aborted open.
        If ioff = False Then Exit Sub
        If xparfile = "" Then Exit Sub
        clean_arrays()

        ' The extension decides the mode. .xpar means a single event with the particle-tracking
        ' type box disabled; .xpars means multi event with it enabled.
        If Path.GetExtension(xparfile) = ".xpar" Then
            stochastic = False
            cb_PTType.Enabled = False
        ElseIf Path.GetExtension(xparfile) = ".xpars" Then
            stochastic = True
            cb_PTType.Enabled = True
        End If

        'Open the parameter file and read in the parameters.
        If Path.GetExtension(xparfile) = ".xpar" Or Path.GetExtension(xparfile) = ".xpars" Then
            'open project file
            lbl_kt3d.Text = "KT3D_H2O -" + Path.GetFileNameWithoutExtension(xparfile)
            XmlProjectFile.LoadXMLPar(xparfile) 'xparfile = project path
            defaultpath = Path.GetDirectoryName(xparfile) & "\"
            ' The text parameter path is derived by swapping the extension, e.g. C:\p\run.xpar
            ' becomes C:\p\run.par. read_par's error message shows this name.
            parfile = Path.ChangeExtension(xparfile, "par")

            ' Filling the sheet sets Min and Max data to the row count; the project's values stay.
            Dim nd() As Integer = {ndmin, ndmax}
            popul_dgv_w_header(marray)
            ndmin = nd(0) : ndmax = nd(1)
            ' Runs after ndmin and ndmax are restored, so the options are set with the project's
            ' values.
            set_PT_options()

            refresh_form()
            ' Uses a fixed column layout: x, y, value and well name in columns 1 to 4. The
            ' external variable uses column 5 when stochastic or when ktype is above 1, otherwise
            ' 0. For example, ktype 1 with a single event gives 0.
            cb_ixl.SelectedIndex = 1
            cb_iyl.SelectedIndex = 2
            cb_ivrl.SelectedIndex = 3
            cb_wname.SelectedIndex = 4
            If stochastic = True Then
                cb_iextv.SelectedIndex = 5
            Else
                If ktype > 1 Then
                    cb_iextv.SelectedIndex = 5
                Else
                    cb_iextv.SelectedIndex = 0
                End If
            End If

        Else
            ''''''''Text parameter file''''''''''
            defaultpath = Path.GetDirectoryName(parfile) & "\"

            lbl_kt3d.Text = "KT3D_H2O -" + Path.GetFileNameWithoutExtension(parfile)

            'reads the parameters in the text parameter file
            er = 0
            ' read_par sets datafl, which read_infile uses next, so this order is needed. er is
            ' reset first so that a 1 after the call means the read failed.
            Me.read_par(parfile, er)
            'read the data file into array marray()
            Me.read_infile(datafl, marray, lcol, lrow)

            'populate the form for grid definitions with grid values and info
            tb_infile.Text = datafl
            ' Marks the loaded file as usable and enables the grid group before switching to the
            ' grid panel.
            filtypeisOK = True
            GroupBox7.Enabled = True
            click_tab("pnl_grid")
        End If
    End Sub

End Class
