' Computes capture-zone statistics and capture-frequency grids from ASCII grid files, and switches
' the form's tabbed panels from the menus. Both calculations work the same way up to the grids.
' They resolve the active parameter file and choose the events or the file. They read the grid
' header by hand to size arrays, then load each grid through UTL_READASCIIGRD. The area routine
' counts cells per distinct value and shows areas in dlg_CaptureStat, with values above 10 making
' up the captured total. The frequency routine counts how many event grids capture each cell and
' divides by the number of selected events. Menu handlers go through click_tab, which uses
' pnl_Index to turn a panel name into a PM_Tabs index.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports MapWinGIS
Imports MapWinUtility
Imports MapWinInterfaces
Imports System.Windows.Forms
Imports System.IO
Imports Microsoft.Office.Interop
Imports MapWinGeoProc
Imports VB = Microsoft.VisualBasic

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    Public Sub run_calc_capture_area()
        Dim dr As Double, dc As Double
        Dim testval As Double, dlg_capture As dlg_CaptureStat
        Dim output_file As String
        Dim ev As Integer = 1
        Dim k1 As Integer, k2 As Integer, iwell As Integer = 0, nunique As Integer = 0
        Dim xmin As Double, ymin As Double
        ' update_par runs first so xparfile matches the current model parameter file; an empty or
        ' "noparfile" value ends the routine before any dialog opens.
        update_par() 'reload parameter file - this should set the xparameter file from the model parameter file
        Dim xparfilenopath As String = Path.GetFileNameWithoutExtension(parfile)
        If (xparfile = "" Or xparfile = "noparfile") Then Exit Sub
        If stochastic = True Then
            do_stsbrtxt("Select events for run")
            Call Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
            ' gridfiles is 1-based: element k1 names the grid for m_events(k1 - 1), so with events
            ' A and B, gridfiles(1) ends "_A_capture.asc" and gridfiles(2) "_B_capture.asc";
            ' element 0 stays unused.
            ReDim gridfiles(tot_num_event)
            For k1 = 1 To tot_num_event
                gridfiles(k1) = xparfilenopath + "_" & m_events(k1 - 1) & "_capture.asc"
            Next
            m_event_type = event_type.Capturezones
            ' On cancel, busy is cleared and the progress bar hidden before leaving, and DoEvents
            ' lets the form repaint.
            If event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False Then 'get list of selected events
                do_stsbrtxt("Ploting Canceled")
                busy = False
                TSPBar1.Visible = False
                Application.DoEvents()
                Exit Sub
            End If
            Directory.SetCurrentDirectory(defaultpath) 'reset current directory to projectpath   
            For k2 = 0 To mEvOpt.DGV_grdfiles.Rows.Count - 1
                If mEvOpt.DGV_grdfiles.Rows(k2).Selected Then
                    ' Each selected row of the grid list supplies a date, formatted dd-MMM-yyyy
                    ' (e.g. 05-Mar-2010), for find_event_wells.
                    Dim temp_datex As Date = mEvOpt.DGV_grdfiles.Rows(k2).Cells(1).Value
                    Dim sdate As String = temp_datex.ToString("dd-MMM-yyyy")
                    Dim numel = find_event_wells(sdate, weldriftdata, selected_wells, iwell, True)
                    If numel > 0 Then
                    End If
                End If
            Next
            ' Only the first selected event's grid is summarised, however many were selected.
            output_file = defaultpath & xparfilenopath & "_" & selected_events(1) & "_capture.asc"
            ' mEvOpt is closed only after its selected rows have been read above.
            mEvOpt.Close()
        Else
            Dim gtitle As String = "Select ASCII Grid File."
            Dim gfilter As String = "ASCII Grid File(*.asc)|*.asc"
            output_file = defaultpath & xparfilenopath & "_capture.asc"
            Dim ofdExportfile As New OpenFileDialog With {.Title = gtitle, .Filter = gfilter, .FileName = output_file}
            If ofdExportfile.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            output_file = ofdExportfile.FileName

            Call find_active_wells(weldriftdata, selected_wells, iwell, False)
        End If

        If xparfile = "noparfile" Or xparfile = "" Then
            MsgBox("No active KT3D_H2O parameter file", MsgBoxStyle.Exclamation, "Warning")
            busy = False
            Exit Sub
        End If
        Directory.SetCurrentDirectory(defaultpath) 'reset current directory to projectpath
        If File.Exists(output_file) = False Then
            MsgBox("File '" + output_file + "' doesn't exist", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The header is read by hand to learn nx and ny so cc1 can be sized before the full read;
        ' Finally closes unit 1 even if a line is missing or fails to convert, and the exception
        ' then propagates.
        FileOpen(1, output_file, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Dim aline1, temp As String, nx, ny As Integer
        Try
        ' Each header line is a keyword then a value; wordparse word 1 is the value, taken in the
        ' order nx, ny, rxmn, rymn, dr, dc, while word 0 in temp is not used.
        aline1 = LineInput(1)
        temp = wordparse(aline1, 0, 0)
        nx = CInt(wordparse(aline1, 1, 0))
        aline1 = LineInput(1)
        temp = wordparse(aline1, 0, 0)
        ny = CInt(wordparse(aline1, 1, 0))
        aline1 = LineInput(1)
        temp = wordparse(aline1, 0, 0)
        rxmn = CDbl(wordparse(aline1, 1, 0))
        aline1 = LineInput(1)
        temp = wordparse(aline1, 0, 0)
        rymn = CDbl(wordparse(aline1, 1, 0))
        aline1 = LineInput(1)
        temp = wordparse(aline1, 0, 0)
        dr = CDbl(wordparse(aline1, 1, 0))
        aline1 = LineInput(1)
        temp = wordparse(aline1, 0, 0)
        dc = CDbl(wordparse(aline1, 1, 0))
        Finally
            FileClose(1)
        End Try

        Dim cc1(nx - 1, ny - 1, 0) As Double
        ' nxx and nyy are separate copies of nx and ny; the loops and area sums below use nxx and
        ' nyy as they stand after the read.
        Dim nxx As Integer = nx, nyy As Integer = ny
        ' msg is a fixed-width buffer: "OK" padded with spaces and passed with its length;
        ' anything other than that exact padded text afterwards is shown as an error and ends the
        ' routine.
        msg = "OK                                                                                            "
        UTL_READASCIIGRD(testval, nxx, nyy, cc1(0, 0, 0), xmin, ymin, dr, dc, msg, output_file, Len(msg), Len(output_file))
        If msg <> "OK                                                                                            " Then
            MsgBox(Trim(msg))
            Exit Sub
        End If

        ' capv flattens the grid with the second index varying fastest, so for nxx = 3, nyy = 2
        ' cell (1, 0) lands at capv(2).
        Dim capv(nxx * nyy - 1) As Double
        ev = 0
        For i = 0 To nxx - 1
            For j = 0 To nyy - 1
                capv(ev) = cc1(i, j, 0)
                ev = ev + 1
            Next
        Next
        Dim vals(1) As Object
        Dim cnt(1) As Integer
        Dim capwell As String = ""
        dlg_capture = New dlg_CaptureStat
        dlg_capture.lbl_unit.Text = "Total Area (square " + cb_lu.Text + ")"
        dlg_capture.lbl_unit1.Text = "Square " + cb_lu.Text + ")"

        ' Find_unique_one gets capv with vals and cnt; nunique then bounds the rows read from vals
        ' and cnt.
        Call Find_unique_one(nunique, vals, cnt, capv, False)
        Dim ctotw As Integer = 0
        ' Each distinct value becomes one row: its caption from get_caption, area = count × dr ×
        ' dc, and percent of all cells; 250 cells of 10 × 10 in a 100 × 50 grid give 25000 and
        ' 5.00.
        For i = 0 To nunique - 1
            dlg_capture.DGV_excel.Rows.Add()
            Call get_caption(CInt(vals(i)), capwell, UniqueWells)
            dlg_capture.DGV_excel.Rows(i).Cells(0).Value = capwell
            dlg_capture.DGV_excel.Rows(i).Cells(1).Value = cnt(i) * dr * dc
            dlg_capture.DGV_excel.Rows(i).Cells(2).Value = FormatNumber(cnt(i) / (nxx * nyy) * 100, 2)
            ' Only values above 10 add to the captured total; lower values still get rows but stay
            ' out of tb_tot_capArea and tb_tot_perc.
            If vals(i) > 10 Then
                ctotw = ctotw + cnt(i)
            End If
        Next
        dlg_capture.tb_tot_capArea.Text = ctotw * dr * dc
        dlg_capture.tb_tot_perc.Text = FormatNumber(ctotw / (nxx * nyy) * 100, 2)
        ' Total area counts every cell, nxx × nyy × dr × dc, so 100 × 50 cells of 10 × 10 give
        ' 500000.
        dlg_capture.tb_totalArea.Text = nxx * nyy * dr * dc
        dlg_capture.lbl_unit.Text = "Total Area (square " + cb_lu.Text + ")"
        ' The dialog only displays results; its outcome changes nothing here.
        If dlg_capture.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

    End Sub
    ''' <summary>
    ''' Builds a capture-frequency grid, the fraction of selected events in which each cell's value
    ''' exceeds 10. It uses icapdata when m_event_type is Importcbf after event selection, and
    ''' per-event grid files named as in run_calc_capture_area otherwise.
    ''' </summary>
    Public Sub run_calc_freqMap_area2()
        Dim aline1 As String, temp As String, k1 As Integer, nx As Integer, ny As Integer
        Dim ev As Integer, cc1(,,) As Double, cc2(,,) As Double
        Dim superdatafile As String, fl As Integer, xparfilenopath As String, nxx As Integer, nyy As Integer
        Dim temp_date As Date, testval As Double, xmin As Double, ymin As Double, dx As Double, dy As Double
        Dim excp As Exception, i As Integer, j As Integer

        xparfilenopath = Path.GetFileNameWithoutExtension(parfile) 'get path of parfile
        If xparfile = "noparfile" Or xparfile = "" Then
            MsgBox("No active KT3D_H2O parameter file", MsgBoxStyle.Exclamation, "Warning")
            busy = False
            Exit Sub
        End If
        Directory.SetCurrentDirectory(defaultpath) 'reset current directory to defaultpath

        ' busy and the progress bar are set here; the cancel and missing-file exits below clear
        ' both again.
        TSPBar1.Visible = True : TSPBar1.Value = 0 : busy = True
        do_stsbrtxt("Select events for run")
        Call Find_events(tot_num_event, m_events, mKT3D.cb_iextv.SelectedIndex)
        ReDim gridfiles(tot_num_event)
        For k1 = 1 To tot_num_event
            gridfiles(k1) = xparfilenopath + "_" & m_events(k1 - 1) & "_capture.asc"
        Next
        m_event_type = event_type.Capturezones
        ' m_event_type is set to Capturezones just above and tested again after event_selector
        ' returns to pick the data source.
        If event_selector(selected_events, tot_num_event, m_events, num_selected_events, breaktimes, maxtime, True) = False Then 'get list of selected events
            do_stsbrtxt("Ploting Canceled")
            busy = False
            TSPBar1.Visible = False
            Application.DoEvents()
            Exit Sub
        End If

        ' Placeholder sizes; each branch ReDims the arrays to the real grid size.
        ReDim cc1(1, 1, 1), cc2(1, 1, 1)
        If m_event_type = event_type.Importcbf Then
            ReDim cc1(icx - 1, icy - 1, 0) 'uses the same structure as the ordinary grid
            ReDim cc2(icx - 1, icy - 1, 0)
            Dim icount As Integer = 0
            For fl = 0 To mEvOpt.DGV_grdfiles.Rows.Count - 1
                ' Rows whose first cell reads "True" are the checked events; the row position fl
                ' also indexes icapdata's third dimension.
                If mEvOpt.DGV_grdfiles.Rows(fl).Cells(0).Value = "True" Then
                    temp_date = mEvOpt.DGV_grdfiles.Rows(fl).Cells(1).Value
                    Try

                        For j = 0 To icy - 1 'this is looped from the top to the botton of the grid
                            For i = 0 To icx - 1
                                If icapdata(i, j, fl) > 10 Then
                                    cc1(i, j, 0) = cc1(i, j, 0) + 1
                                End If
                            Next
                        Next
                        Application.DoEvents()
                    Catch excp
                        Call do_stsbrtxt(excp.Message)
                        MsgBox(excp.Message)
                    End Try
                End If
            Next
            ' Dividing by num_selected_events turns counts into frequencies: a cell captured in 3
            ' of 4 selected events ends at 0.75.
            For j = 0 To icy - 1 'this is looped from the top to the botton of the grid
                For i = 0 To icx - 1
                    cc1(i, j, 0) = cc1(i, j, 0) / num_selected_events
                Next
            Next
        Else
            ' Only the header of gridfiles(1) is read, and its nx and ny size the arrays for every
            ' event grid.
            superdatafile = gridfiles(1)
            If File.Exists(superdatafile) = False Then
                MsgBox("File '" + superdatafile + "' doesn't exist", MsgBoxStyle.Critical)
                busy = False : TSPBar1.Visible = False
                Exit Sub
            End If
            FileOpen(1, superdatafile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            Try
            ' rxmn, rymn and dr are not declared in this method, so this read replaces their
            ' shared values; only five header lines are taken here.
            aline1 = LineInput(1)
            temp = wordparse(aline1, 0, 0)
            nx = CInt(wordparse(aline1, 1, 0))
            aline1 = LineInput(1)
            temp = wordparse(aline1, 0, 0)
            ny = CInt(wordparse(aline1, 1, 0))
            aline1 = LineInput(1)
            temp = wordparse(aline1, 0, 0)
            rxmn = CDbl(wordparse(aline1, 1, 0))
            aline1 = LineInput(1)
            temp = wordparse(aline1, 0, 0)
            rymn = CDbl(wordparse(aline1, 1, 0))
            aline1 = LineInput(1)
            temp = wordparse(aline1, 0, 0)
            dr = CDbl(wordparse(aline1, 1, 0))
            Finally
                FileClose(1)
            End Try

            ReDim cc1(nx - 1, ny - 1, 0) 'filled with the superimposed event data
            ReDim cc2(nx - 1, ny - 1, 0) 'one event (one data set)
            ' Event grids are taken as gridfiles(1) to gridfiles(num_selected_events), in that
            ' order.
            For ev = 1 To num_selected_events
                superdatafile = gridfiles(ev)
                If File.Exists(superdatafile) = False Then
                    MsgBox("File '" + superdatafile + "' doesn't exist", MsgBoxStyle.Critical)
                    busy = False : TSPBar1.Visible = False
                    Exit Sub
                End If
                ' nxx and nyy are reset before each read so every call starts from the header
                ' size.
                nxx = nx : nyy = ny
                msg = "OK                                                                                            "
                UTL_READASCIIGRD(testval, nxx, nyy, cc2(0, 0, 0), xmin, ymin, dx, dy, msg, superdatafile, Len(msg), Len(superdatafile))
                If msg <> "OK                                                                                            " Then
                    MsgBox(Trim(msg))
                    busy = False : TSPBar1.Visible = False
                    Exit Sub
                End If
                Try
                    For j = 0 To ny - 1 'this is looped from the top to the botton of the grid
                        For i = 0 To nx - 1
                            If cc2(i, j, 0) > 10 Then
                                ' Rows are flipped when counted: with ny = 50, file row 0 is
                                ' stored in row 49 and row 49 in row 0.
                                cc1(i, ny - j - 1, 0) = cc1(i, ny - j - 1, 0) + 1
                            End If
                        Next
                    Next
                    Application.DoEvents()
                Catch excp
                    Call do_stsbrtxt(excp.Message)
                    MsgBox(excp.Message)
                End Try
            Next
            ' Same normalisation as the Importcbf branch; a cell captured in 2 of 5 events ends at
            ' 0.4.
            For j = 0 To ny - 1 'this is looped from the top to the botton of the grid
                For i = 0 To nx - 1
                    cc1(i, j, 0) = cc1(i, j, 0) / num_selected_events
                Next
            Next

        End If

        ' Reached on success in either branch; clears the status progress and busy.
        Call do_stsbrtxt("Done") : Application.DoEvents()
        TSPBar1.Visible = False
        Call ReportProgress("", 0, "")
        busy = False
    End Sub

    Private Sub cb_refresh_CheckedChanged(sender As Object, e As EventArgs) Handles cb_refresh.CheckedChanged
        If cb_refresh.Checked = True Then
            m_refresh = True
        Else
            m_refresh = False
        End If
    End Sub
    ''' <summary>
    ''' Each menu entry and its toolStripMenuItem twin share one handler that passes a panel name to
    ''' click_tab.
    ''' </summary>
    Private Sub tsm_grid_Click(sender As Object, e As EventArgs) Handles tsm_grid.Click, toolStripMenuItem1.Click
        Call click_tab("pnl_grid")
    End Sub

    Private Sub tsm_var_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_var.Click, toolStripMenuItem2.Click
        Call click_tab("pnl_var")
    End Sub
    ''' <summary>
    ''' Clears every menu check mark, then matches tab against the m_tab members. A match checks its
    ''' own menu item (opt and info have none) and selects that panel in PM_Tabs. A name matching
    ''' nothing leaves all items unchecked and the tab unchanged.
    ''' </summary>
    Sub click_tab(ByVal tab As String)
        tsm_var.Checked = False
        tsm_sett.Checked = False
        tsm_grid.Checked = False
        tsm_drift.Checked = False
        tsm_pt.Checked = False
        tsm_st.Checked = False
        Select Case tab
            Case m_tab.drift
                tsm_drift.Checked = True
                PM_Tabs.SelectedIndex = pnl_Index(tab)
            Case m_tab.grid
                tsm_grid.Checked = True
                PM_Tabs.SelectedIndex = pnl_Index(tab)
            Case m_tab.st
                tsm_st.Checked = True
                PM_Tabs.SelectedIndex = pnl_Index(tab)
            Case m_tab.pt
                tsm_pt.Checked = True
                PM_Tabs.SelectedIndex = pnl_Index(tab)
            Case m_tab.sett
                tsm_sett.Checked = True
                PM_Tabs.SelectedIndex = pnl_Index(tab)
            Case m_tab.opt
                PM_Tabs.SelectedIndex = pnl_Index(tab)
            Case m_tab.var
                tsm_var.Checked = True
                PM_Tabs.SelectedIndex = pnl_Index(tab)
                ' Choosing the var panel also runs recalculate.
                Call recalculate()
            Case m_tab.info
                PM_Tabs.SelectedIndex = pnl_Index(tab)
        End Select
    End Sub
    ''' <summary>
    ''' Late-bound overload for any control exposing ManagedPanels: case-insensitive lookup of a
    ''' panel's position by name.
    ''' </summary>
    Function pnl_Index(ByVal pnl_name, ByVal MPNL) As Integer
        Dim index As Integer = 0 'index should start at zero
        For i As Integer = 0 To MPNL.ManagedPanels.Count - 1
            If LCase(pnl_name) = LCase(MPNL.ManagedPanels(i).Name) Then 'found
                index = i : Exit For
            End If
        Next
        ' A name not found returns 0, the same as a match on the first panel, so an unknown name
        ' selects the first panel.
        pnl_Index = index
    End Function

    ''' <summary>
    ''' Same lookup, fixed to PM_Tabs.
    ''' </summary>
    Function pnl_Index(ByVal pnl_name) As Integer
        Dim index As Integer = 0 'index should start at zero
        For i As Integer = 0 To PM_Tabs.ManagedPanels.Count - 1
            If LCase(pnl_name) = LCase(PM_Tabs.ManagedPanels(i).Name) Then 'found
                index = i : Exit For
            End If
        Next
        pnl_Index = index
    End Function
    Private Sub tsm_opt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_sett.Click, toolStripMenuItem3.Click
        ' Passes the text of m_tab.sett rather than a literal panel name.
        Call click_tab(m_tab.sett.ToString)
    End Sub
    Private Sub tsm_st_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_st.Click, ToolStripMenuItem6.Click
        Call click_tab("pnl_st")
    End Sub

    Private Sub tsm_pt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_pt.Click, ToolStripMenuItem5.Click
        Call click_tab("pnl_partrack")
        ' When tb_dr reads 0, it defaults to the smaller of tb_xsiz and tb_ysiz with two decimals,
        ' e.g. 25 and 10 give "10.00".
        If tb_dr.Text = 0 Then tb_dr.Text = Format(Math.Min(CDbl(tb_xsiz.Text), CDbl(tb_ysiz.Text)), "F2")
    End Sub

    Private Sub tsm_drift_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_drift.Click, ToolStripMenuItem4.Click
        Call click_tab("pnl_drift")
    End Sub


End Class
