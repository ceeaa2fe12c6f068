' Menu and button handlers open dialogs that append variable data or well drift data, combine
' binary result files and run grid math. DoExportGRD and DoSave_cbf turn per-event ASCII grids
' into Surfer grids or a binary results file. Both grid routines need an active parameter file and
' switch to defaultpath. They then run Find_events and event_selector to pick events and loop over
' the chosen grids, calling native UTL_ routines through fixed-length, space-padded msg buffers.
' They share form state (busy, msg, rxmn, rymn, gridfiles, TSPBar1), setting busy on entry and
' clearing it on each way out.
Option Strict Off
Option Explicit On

Imports System.IO
Imports ZedGraph
Imports System.Math
Imports System.Text
Imports MapWinUtility
Imports VB = Microsoft.VisualBasic

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form


    Private Sub tsm_CompositeTZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_CompositeTZ.Click
        run_CompositeTarget()
    End Sub

    Private Sub Btn_append_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_append.Click
        do_append()
    End Sub

    'this allows the effect of overlapping differing geostat grids
    Public Sub do_append()


        ' Only stochastic runs are handled; otherwise nothing happens. The grid is repopulated
        ' from marray whenever the dialog closes with any result other than Cancel.
        If stochastic Then
            Dim dlg_append_st As New dlg_Append_st
            If (dlg_append_st.ShowDialog <> Windows.Forms.DialogResult.Cancel) Then
                'set up the datagridviews
                'bottom npoints datagridview
                Call popul_dgv_w_header(marray)
            End If
        End If
    End Sub

    Private Sub tsm_NewVariableData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NewVariableData.Click
        do_append()


    End Sub

    Private Sub tsm_NewWellDriftData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NewWellDriftData.Click
        'this function adds a new set of vertical/horizontal well coordinates for contruction. A new well number is assigned to these data.
        If weldriftdata Is Nothing Then
            ' The -1 sentinel lets the later ReDim Preserve drop the well dimension back to "no
            ' wells" if the append is cancelled.
            oldwellnumber = -1  'use this to denote NO wells exist
        Else
            ' The second dimension of weldriftdata counts wells, so its upper bound is the highest
            ' existing well number.
            oldwellnumber = weldriftdata.GetUpperBound(1)
        End If

        'get the new drift info
        If Not append_welldrift() AndAlso weldriftdata IsNot Nothing Then
            ' This runs only when the dialog was cancelled and an array exists. A cancelled first
            ' append with weldriftdata still Nothing skips the trim.
            Dim i As Integer
            'pad the weldriftdata array with a new data line for the new bore
            i = weldriftdata.GetUpperBound(0)
            ' ReDim Preserve can only resize the last dimension. When append_welldrift returns False,
            ' the well dimension is set back to its bound from before the append, and the first
            ' dimension keeps bound i.
            ReDim Preserve weldriftdata(i, oldwellnumber)
        End If
    End Sub

    Private Sub tsm_NewLineDriftData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'this function defines a new well number FOR A SPECIFIC CONSTRUCTION
        append_Linedrift()
    End Sub
    ''' <summary>
    ''' Returns False only when the user cancels the drift dialog and True otherwise. The caller
    ''' relies on this to decide whether to undo the padding of weldriftdata. The stochastic dialog
    ''' is also flagged as an append, while the plain one is not.
    ''' </summary>
    Public Function append_welldrift() As Boolean
        'this code will overwrite the original drift data if new data is available
        'it operates just like base driftcreator function, BUT the new data is entirely appended to the old data.
        If stochastic Then
            Dim dlg_2DWellDrift As New dlg_2DWellDrift_st
            dlg_2DWellDrift.append = True
            ' newdrift tells the dialog whether there is existing drift data to append to or
            ' whether it must start a new set.
            If weldriftdata Is Nothing Then
                'we are starting off fresh
                dlg_2DWellDrift.newdrift = True
            Else
                dlg_2DWellDrift.newdrift = False
            End If
            If dlg_2DWellDrift.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                append_welldrift = False
                Exit Function
            End If
            ' q2dfile is read back after the dialog closes, so the text box shows the file the
            ' dialog chose.
            q2dfile_box.Text = IO.Path.GetFileName(q2dfile)
        Else
            Dim dlg_2DWellDrift As New dlg_2DWellDrift
            If weldriftdata Is Nothing Then
                'we are starting off fresh
                dlg_2DWellDrift.newdrift = True
            Else
                dlg_2DWellDrift.newdrift = False
            End If
            If dlg_2DWellDrift.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                append_welldrift = False
                Exit Function
            End If
            q2dfile_box.Text = IO.Path.GetFileName(q2dfile)
        End If
        append_welldrift = True
    End Function


    Private Sub CombineBinaryFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CombineBinaryFilesToolStripMenuItem.Click

        combine_binaries()
    End Sub
    ''' <summary>
    ''' All reading and writing is done inside dlg_combine. This routine only reports success when
    ''' the dialog returns OK.
    ''' </summary>
    Public Sub combine_binaries()
        'module to master append binary results files created with different kb/simulation out of KT3D_H2O
        Dim dlg_combine As New dlg_combine
        If (dlg_combine.ShowDialog = Windows.Forms.DialogResult.OK) Then
            do_stsbrtxt("Binary files combined succesfully")
        End If

    End Sub
    ''' <summary>
    ''' As with combine_binaries, the work happens in the dialog and only an OK result updates the
    ''' status bar.
    ''' </summary>
    Public Sub grid_math()
        'grid math on result data
        Dim dlg_gridmath As New dlg_gridmath
        If (dlg_gridmath.ShowDialog = Windows.Forms.DialogResult.OK) Then
            do_stsbrtxt("Output  grid created succesfully")
        End If

    End Sub

    Private Sub tsm_CaptureZones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_CaptureZones.Click
        'draw the fully contained cells to the display grids
        plot_capturezones()
    End Sub

    ''' <summary>
    ''' The export runs only for stochastic runs; for any other run it falls through straight to
    ''' "Done". For each selected event it reads the grid header and data from the .asc file and
    ''' flips the row order. It then writes a .grd file beside it, either overwriting or after
    ''' asking for a name.
    ''' </summary>
    Public Sub DoExportGRD()
        'this converts the .asc grid files of the selected events to Surfer .grd files
        Dim blank As Double
        Dim parname As String
        parname = System.IO.Path.GetFileNameWithoutExtension(parfile)
        ' Either the placeholder name or an empty name means no parameter file is loaded, so
        ' nothing can be located. busy is cleared in case a caller set it.
        If xparfile = "noparfile" Or xparfile = "" Then
            VB.MsgBox("No active KT3D_H2O parameter file", MsgBoxStyle.Exclamation, "Warning")
            busy = False
            Exit Sub
        End If

        ' The grid file names below are relative, so they resolve against defaultpath.
        System.IO.Directory.SetCurrentDirectory(defaultpath)

        TSPBar1.Visible = True
        TSPBar1.Value = 0
        busy = True
        Dim igrid As Integer
        Dim strash As String
        Dim xsize, ysize As Double
        Dim pgname, aline As String
        Dim nx, ny, I As Integer


        Dim ix, iy As Integer
        Dim outarray(,,), writearray(,,) As Double
        Dim outfile As String
        Dim index As Integer = 1


        If stochastic Then
gridprep:
            'use the event selector gui to dictate which events are processed
            Call Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
            ReDim gridfiles(tot_num_event)
            For I = 1 To tot_num_event
                gridfiles(I) = parname & "_" & m_events(I - 1) & ".asc"
            Next
            m_event_type = event_type.ME_parttrack
            ' A False result from the selector means the user backed out, so the export stops
            ' before any file is touched.
            If (event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False) Then
                busy = False
                TSPBar1.Visible = False
                Application.DoEvents()
                Exit Sub
            End If


            ' Each pass reads and writes one grid independently. A failure on one event stops the
            ' loop, and grids already written are left on disk.
            For I = 1 To num_selected_events
                pgname = gridfiles(I)
                'make sure the files exist
                If Not File.Exists(pgname) Then
                    VB.MsgBox("File '" & pgname & "' doesn't exist", MsgBoxStyle.Critical)
                    busy = False
                    TSPBar1.Visible = False
                    Exit Sub
                End If

                'Open file for input.
                igrid = FreeFile()
                aline = gridfiles(I)
                If Not File.Exists(aline) Then
                    VB.MsgBox("File '" & aline & "' doesn't exist", MsgBoxStyle.Critical)
                    busy = False
                    TSPBar1.Visible = False
                    Exit Sub
                End If

                FileOpen(igrid, aline, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                ' Read in grid info
                aline = LineInput(igrid)
                strash = wordparse(aline, 0, 0)
                nx = wordparse(aline, 0, 0) ' # in x direction
                aline = LineInput(igrid)
                strash = wordparse(aline, 0, 0)
                ny = wordparse(aline, 0, 0) ' # in y direction
                aline = LineInput(igrid)
                strash = wordparse(aline, 0, 0)
                rxmn = wordparse(aline, 0, 0) ' x origin 
                aline = LineInput(igrid)
                strash = wordparse(aline, 0, 0)
                rymn = wordparse(aline, 0, 0) ' y origin
                aline = LineInput(igrid)
                strash = wordparse(aline, 0, 0)
                xsize = wordparse(aline, 0, 0) ' x-direction block size
                aline = LineInput(igrid)
                strash = wordparse(aline, 0, 0)
                ysize = wordparse(aline, 0, 0) ' y-direction block size
                FileClose(igrid)
                ' The arrays are sized from this file's header, so grids of different sizes can be
                ' exported in one run. The third dimension is a single layer.
                ReDim outarray(nx - 1, ny - 1, 0)
                ReDim writearray(nx - 1, ny - 1, 0)

                ' ix and iy carry the header dimensions into the native reader.
                ix = nx : iy = ny
                ' msg is a fixed-width buffer whose length is passed to the native routine.
                ' Success is detected by comparing against exactly the same padded OK text, so the
                ' padding must not change.
                msg = "OK                                                                                            "
                Call UTL_READASCIIGRD( _
                 blank, _
                 ix, iy, _
                 outarray(0, 0, 0), _
                 rxmn, rymn, xsize, ysize, _
                 msg, _
                 pgname, Len(msg), Len(pgname))
                If msg <> "OK                                                                                            " Then VB.MsgBox(Trim(msg))
                ' On a read error the code jumps back to gridprep, which redoes event discovery
                ' and shows the selector again, so the user can pick a different set.
                If msg <> "OK                                                                                            " Then GoTo gridprep

                Dim xdx, ydy As Integer
                index = 1
                For xdx = 0 To nx - 1
                    For ydy = 0 To ny - 1
                        ' This reverses the y order of rows. For example, with ny = 4, input row 0
                        ' becomes output row 3 and input row 3 becomes output row 0; the x index
                        ' is unchanged.
                        writearray(xdx, ny - ydy - 1, 0) = outarray(xdx, ydy, 0)
                    Next
                Next


                Filter = "Surfer ASCII grid (*.grd)|*.grd"
                'write out the grid file
                outfile = System.IO.Path.ChangeExtension(pgname, "grd")
                ' With overwrite checked the default name is used without asking. Otherwise
                ' filehandle lets the user pick a file, and a cancel ends the whole export rather
                ' than skipping just this grid.
                If cb_overwrite.Checked Then
                Else
                    If Not filehandle(outfile, Filter, "Select the output File") Then
                        busy = False
                        TSPBar1.Visible = False
                        do_stsbrtxt("Exporting Canceled")
                        Exit Sub
                    End If
                End If


                ' The write routine uses a shorter padded buffer than the reader, and the success
                ' test below must use the same literal.
                msg = "OK                                                                "
                UTL_WRITESRFGRD( _
                         msg, _
                         outfile, _
                         ix, iy, _
                         index, _
                         writearray(0, 0, 0), _
                         rxmn, rymn, _
                         xsize, ysize, 1, _
                         Len(msg), Len(outfile))
                If msg <> "OK                                                                " Then VB.MsgBox(Trim(msg))
                If msg <> "OK                                                                " Then
                    busy = False
                    TSPBar1.Visible = False
                    Exit Sub
                End If

                ' Releasing the write buffer is harmless because the next pass ReDims both arrays
                ' from its own header.
                writearray = Nothing
            Next

        Else
            'not a stochastic run
        End If

        do_stsbrtxt("Done")
        Application.DoEvents()
        TSPBar1.Visible = False
        Call ReportProgress("", 0, "")
        busy = False
    End Sub
    ''' <summary>
    ''' The routine writes to a binary results file. In a stochastic run it writes one record per
    ''' selected event's capture grid; otherwise it writes a single record of the kriged result in
    ''' catin.
    ''' </summary>
    Public Sub DoSave_cbf(ByVal outfile As String)
        Dim gridblank As Double
        Dim parname As String
        parname = System.IO.Path.GetFileNameWithoutExtension(parfile)
        If xparfile = "noparfile" Or xparfile = "" Then
            VB.MsgBox("No active KT3D_H2O parameter file", MsgBoxStyle.Exclamation, "Warning")
            busy = False
            Exit Sub
        End If

        System.IO.Directory.SetCurrentDirectory(defaultpath)

        TSPBar1.Visible = True
        TSPBar1.Value = 0
        busy = True
        Dim strash As String
        Dim xmin, ymin, xsize, ysize As Double
        Dim pgname, aline As String
        ' ncol and nrow are read only from the first selected grid, and every later event is read
        ' and written with those dimensions.
        Dim ncol, nrow, nlay As Integer, I As Integer

        nlay = 1
        Dim timeflow As Double = 0.0

        Dim ix, iy As Integer
        Dim outarray(,,) As Double

        If stochastic Then
gridprep:
            'use the event selector gui to dictate which events are processed
            Call Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
            ReDim gridfiles(tot_num_event)
            For I = 1 To tot_num_event
                ' Capture grids use the _capture.asc suffix and follow the same 1-based mapping
                ' from m_events as in DoExportGRD.
                gridfiles(I) = parname & "_" & m_events(I - 1) & "_capture.asc"
            Next
            m_event_type = event_type.ME_parttrack
            If (event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False) Then
                busy = False
                TSPBar1.Visible = False
                Application.DoEvents()
                Exit Sub
            End If


            ' Read in fist grid info
            pgname = gridfiles(1)
            'make sure the files exist
            If Not File.Exists(pgname) Then
                VB.MsgBox("File '" & pgname & "' doesn't exist", MsgBoxStyle.Critical)
                busy = False
                TSPBar1.Visible = False
                Exit Sub
            End If

            'Open file for input.
            aline = pgname
            ' File number 1 is used directly instead of FreeFile, so it must not already be open
            ' elsewhere when this runs.
            FileOpen(1, aline, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            aline = LineInput(1)
            strash = wordparse(aline, 0, 0)
            ncol = wordparse(aline, 0, 0) ' # in x direction
            aline = LineInput(1)
            strash = wordparse(aline, 0, 0)
            nrow = wordparse(aline, 0, 0) ' # in y direction
            aline = LineInput(1)
            strash = wordparse(aline, 0, 0)
            ' The x and y origin written to every record come from this first header. The xmin and
            ' ymin filled in later by the reader are not passed on.
            rxmn = wordparse(aline, 0, 0) ' x origin 
            aline = LineInput(1)
            strash = wordparse(aline, 0, 0)
            rymn = wordparse(aline, 0, 0) ' y origin
            aline = LineInput(1)
            strash = wordparse(aline, 0, 0)
            xsize = wordparse(aline, 0, 0) ' x-direction block size
            aline = LineInput(1)
            strash = wordparse(aline, 0, 0)
            ysize = wordparse(aline, 0, 0) ' y-direction block size
            FileClose(1)


            ' Each record's time stamp is a whole-day count from this fixed base to the event
            ' date.
            Dim utcdatetime As DateTime = #1/1/1990#
            Dim daysfrombase(0) As Integer
            'create some useful arrays
            Dim atype As Integer
            Dim xblockmp1() As Double
            Dim yblockmp1() As Double


            For eventcounter As Integer = 1 To num_selected_events
                pgname = gridfiles(eventcounter)
                'make sure the files exist
                If Not File.Exists(pgname) Then
                    VB.MsgBox("File '" & pgname & "' doesn't exist", MsgBoxStyle.Critical)
                    busy = False
                    TSPBar1.Visible = False
                    Exit Sub
                End If
                'use the end of the transient sequence to dictate the time.
                Dim startdatetime As DateTime = selected_events(eventcounter)
                ' DateDiff with DateInterval.Day counts whole days between the base and the
                ' selected event's date, and the result goes in the single-element daysfrombase
                ' array.
                daysfrombase(0) = DateAndTime.DateDiff(DateInterval.Day, utcdatetime, startdatetime)

                ReDim outarray(ncol - 1, nrow - 1, 0)
                ix = ncol : iy = nrow
                msg = "OK                                                                                            "
                UTL_READASCIIGRD( _
                 gridblank, _
                 ix, iy, _
                 outarray(0, 0, 0), _
                 xmin, ymin, xsize, ysize, _
                 msg, _
                 pgname, Len(msg), Len(pgname))
                If msg <> "OK                                                                                            " Then VB.MsgBox(Trim(msg))
                ' As in DoExportGRD, a read failure sends the user back to event selection.
                ' Records already written to outfile stay there.
                If msg <> "OK                                                                                            " Then GoTo gridprep

                ' The spacing arrays hold one entry per gap between cells, so ix - 1 values all
                ' equal to xsize. For example, ix = 5 with xsize = 10 gives four entries of 10; y
                ' is handled the same way with ysize.
                ReDim xblockmp1(ix - 2)
                For I = 0 To ix - 2
                    xblockmp1(I) = xsize
                Next
                ReDim yblockmp1(iy - 2)
                For I = 0 To iy - 2
                    yblockmp1(I) = ysize
                Next


                timeflow = 0.0
                nlay = 1
                atype = 1
                msg = "OK                                                                                            "
                ' The first event is written with mode "N" and later events with "A". The file is
                ' therefore started afresh and then grows by one record per selected event, in
                ' selection order.
                If eventcounter = 1 Then
                    ' The description text is padded to 49 characters, matching the literal length
                    ' argument 49.
                    UTL_writePBF(blank, ncol, nrow, nlay, xblockmp1(0), yblockmp1(0), _
                            rxmn, rymn, _
                            timeflow, atype, daysfrombase(0), outarray(0, 0, 0), msg, _
                              outfile, "Capturing Data                                   ", "N", _
                            Len(msg), Len(outfile), 49, Len("N"))
                Else
                    UTL_writePBF(blank, ncol, nrow, nlay, xblockmp1(0), yblockmp1(0), _
                            rxmn, rymn, _
                            timeflow, atype, daysfrombase(0), outarray(0, 0, 0), msg, _
                              outfile, "Capturing Data                                   ", "A", _
                            Len(msg), Len(outfile), 49, Len("A"))
                End If
                If msg <> "OK                                                                                            " Then
                    VB.MsgBox(Trim(msg))
                    busy = False
                    TSPBar1.Visible = False
                    Exit Sub
                End If


            Next


        Else
            ' In a non-stochastic run the only source is the kriged array catin. If it was never
            ' filled there is nothing to save.
            If catin Is Nothing Then
                MsgBox("You don't have any kriged results to save ?!?", vbInformation)
                busy = False
                TSPBar1.Visible = False
                Exit Sub
            End If
            ' This branch uses the form-level grid nx, ny, nz, xsiz, ysiz, Xmn and Ymn rather than
            ' a file header.
            Dim xblockmp1(nx - 2), yblockmp1(ny - 2) As Double
            For I = 0 To nx - 2
                xblockmp1(I) = xsiz
            Next
            For I = 0 To ny - 2
                yblockmp1(I) = ysiz
            Next
            Dim atype As Integer
            timeflow = 0.0
            atype = 1
            msg = "OK                                                                                            "
            ' daysfrombase(0) is left at its default of zero, so the kriged record carries no day
            ' offset.
            Dim daysfrombase(0) As Integer
            ' Mode "N" means a single record, so any existing content in outfile is not appended
            ' to.
            UTL_writePBF(blank, nx, ny, nz, xblockmp1(0), yblockmp1(0), _
                    Xmn, Ymn, _
                    timeflow, atype, daysfrombase(0), catin(0, 0, 0), msg, _
                       outfile, "Kriging Data                                     ", "N", _
                       Len(msg), Len(outfile), 49, Len("N"))
            If msg <> "OK                                                                                            " Then
                VB.MsgBox(Trim(msg))
                busy = False
                TSPBar1.Visible = False
                Exit Sub
            End If
        End If

        ' The final reset is reached after either branch finishes without error, clearing the
        ' status, progress bar and busy flag.
        do_stsbrtxt("Done")
        Application.DoEvents()
        TSPBar1.Visible = False
        Call ReportProgress("", 0, "")
        busy = False

    End Sub
End Class
