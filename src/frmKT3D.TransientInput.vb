' Writes the KT3D_H2O input file for transient particle tracking, loads project settings from XML,
' and supports the particle grid view on the main tab. CreatePT_IN_TT writes sections in a fixed
' order: grid header, one line per stress period, tracking parameters, then particle locations.
' Most of its values come from form-level fields rather than its arguments. Both XML routines load
' the document, read the drift file names, hand the file to XmlProjectFile.LoadXMLPar, and then
' always rebuild the data grid and form, even after an error. The remaining handlers open drift
' dialogs, size and number the grid's row headers, and recompute the particle total as the user
' types.
Imports System.Globalization
Imports System.Xml
Imports System.io

Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

#Region "MainTab"

    ''' <summary>
    ''' Writes the input file through VB file number 11, so no other code may hold that number open
    ''' during the call. drifts(k, i) holds flags for well (k=1), line (k=2) and pond (k=3) drifts
    ''' of event i, and it, GridFiles, welldriftfiles, linedriftfiles and breaktimes are read from
    ''' index 1 to num_selected_events. np, nrx and nry are outputs set in the particle section,
    ''' while nrow is the last particle row index, not the grid row count.
    ''' </summary>
    Public Sub CreatePT_IN_TT(ByRef filein As String, ByRef nrow As Integer, ByRef pcoord(,) As Object, ByRef xc As Integer, ByRef yc As Integer, ByRef GridFiles() As String, ByRef welldriftfiles() As String, ByRef linedriftfiles() As String, ByRef p2dfile As String, ByRef np As Integer, ByRef nrx As Integer, ByRef nry As Integer, ByRef num_selected_events As Integer, ByRef drifts(,) As Integer)
        Dim Str As String
        Dim temp_dr As Integer
        temp_idrif12 = 0
        Try
            ' Output mode creates the file or empties an existing one before writing.
            FileOpen(11, filein, OpenMode.Output, OpenAccess.Write)
            'write to the KT3D_H2O input file

            PrintLine(11, "# Input file")

            ' ngrd tells the reader how many grid lines follow, one per selected event.
            Str = "ngrd " & num_selected_events
            PrintLine(11, Str)

            ' The grid size comes from the form fields nx and ny; the nrow argument is used only
            ' for particles.
            Str = "ncol " & nx
            PrintLine(11, Str)

            Str = "nrow " & ny
            PrintLine(11, Str)

            Str = "xmn " & xmn
            PrintLine(11, Str)

            Str = "ymn " & ymn
            PrintLine(11, Str)

            Str = "zmn 0."
            PrintLine(11, Str)

            Str = "# Grid File information using 1 line for each 'stress period'"
            PrintLine(11, Str)

            ' iback = -1 lists events first to last; any other value takes the backtracking branch
            ' below.
            If iback = -1 Then
                For i = 1 To num_selected_events

                    ' With no drift flag set, both placeholder names are written, e.g. "head1.asc
                    ' nowells.dat nosinks.dat 10.0000".
                    If drifts(1, i) = 0 And drifts(2, i) = 0 And drifts(3, i) = 0 Then 'no drift files have been selected for all grids
                        Str = Path.GetFileName(GridFiles(i)) & " " & "nowells.dat" & " " & "nosinks.dat" & " " & Format(breaktimes(i), "#0.0000")
                    Else

                        ' The three blocks below each overwrite Str, so the last matching case
                        ' wins. Traced across all seven flag combinations, field two is
                        ' welldriftfiles(i) when drifts(1,i) is set and "nowells.dat" otherwise.
                        ' Field three is linedriftfiles(i) when drifts(2,i) is set and
                        ' "nosinks.dat" otherwise. drifts(3,i) never adds a file name.
                        If drifts(1, i) <> 0 Then     ' Well & line drift has been selected

                            If drifts(2, i) <> 0 AndAlso drifts(3, i) <> 0 Then   'Pond drift has been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & linedriftfiles(i) & " " & Format(breaktimes(i), "#0.0000")
                            End If

                            If drifts(2, i) = 0 AndAlso drifts(3, i) <> 0 Then  ' Pond drift has NOT been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & "nosinks.dat " & Format(breaktimes(i), "#0.0000")
                            End If

                            If drifts(2, i) <> 0 AndAlso drifts(3, i) = 0 Then  ' Pond drift has NOT been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & linedriftfiles(i) & " " & Format(breaktimes(i), "#0.0000")
                            End If

                            If drifts(2, i) = 0 AndAlso drifts(3, i) = 0 Then  ' Pond drift has NOT been selected 
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & " nosinks.dat " & Format(breaktimes(i), "#0.0000")
                            End If
                        End If

                        ' Reached also when drifts(1,i) was set, in which case it replaces the
                        ' line built above with the same well and line fields.
                        If drifts(2, i) <> 0 Then     ' Well drift has NOT Well been selected

                            If drifts(1, i) <> 0 AndAlso drifts(3, i) <> 0 Then   'Pond drift has been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & linedriftfiles(i) & " " & Format(breaktimes(i), "#0.0000")
                            End If

                            If drifts(1, i) = 0 AndAlso drifts(3, i) <> 0 Then  ' Pond drift has NOT been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & "nowells.dat " & linedriftfiles(i) & " " & Format(breaktimes(i), "#0.0000")
                            End If

                            If drifts(1, i) <> 0 AndAlso drifts(3, i) = 0 Then  ' Pond drift has NOT been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & linedriftfiles(i) & " " & Format(breaktimes(i), "#0.0000")
                            End If

                            If drifts(1, i) = 0 AndAlso drifts(3, i) = 0 Then  ' Pond drift has NOT been selected 
                                Str = Path.GetFileName(GridFiles(i)) & " " & "nowells.dat " & linedriftfiles(i) & " " & Format(breaktimes(i), "#0.0000")
                            End If
                        End If

                        ' For a pond flag alone, (0,0,1), this block gives both placeholders;
                        ' spacing between fields differs between branches.
                        If drifts(3, i) <> 0 Then     ' pond drift has Pond been selected

                            If drifts(1, i) <> 0 AndAlso drifts(2, i) <> 0 Then   'Pond drift has been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & linedriftfiles(i) & " " & Format(breaktimes(i), "#0.0000") 'no linedrift file provided
                            End If

                            If drifts(1, i) = 0 AndAlso drifts(2, i) <> 0 Then  ' Pond drift has NOT been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & "nowells.dat " & linedriftfiles(i) & " " & Format(breaktimes(i), "#0.0000") 'no linedrift file provided
                            End If

                            If drifts(1, i) <> 0 AndAlso drifts(2, i) = 0 Then  ' Well drift has Well been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & " nosinks.dat " & Format(breaktimes(i), "#0.0000")
                            End If

                            If drifts(1, i) = 0 AndAlso drifts(2, i) = 0 Then  ' All drifts have been selected 
                                Str = Path.GetFileName(GridFiles(i)) & " " & "nowells.dat" & "    " & "nosinks.dat" & " " & Format(breaktimes(i), "#0.0000")
                            End If
                        End If
                    End If

                    ' Every flag combination assigns Str above, so each event writes exactly one
                    ' line.
                    PrintLine(11, Str)
                Next i
            Else 'Backtracking
                ' Grid and drift files are taken from the last event down to the first, while
                ' break times run forward through num_selected_events - i + 1. With 3 events,
                ' GridFiles(3) is paired with breaktimes(1), GridFiles(2) with breaktimes(2) and
                ' GridFiles(1) with breaktimes(3).
                For i = num_selected_events To 1 Step -1 ' they appear to be flipped but something oddly weird is happening
                    If drifts(1, i) = 0 And drifts(2, i) = 0 And drifts(3, i) = 0 Then 'no drift files have been selected for all grids
                        Str = Path.GetFileName(GridFiles(i)) & " " & "nowells.dat" & " " & "nosinks.dat" & " " & Format(breaktimes(num_selected_events - i + 1), "#0.0000")
                    Else

                        ' The same override rule as the forward branch applies here, so the
                        ' written file names depend only on drifts(1,i) and drifts(2,i).
                        If drifts(1, i) <> 0 Then     ' Well & line drift has been selected

                            If drifts(2, i) <> 0 AndAlso drifts(3, i) <> 0 Then   'Pond drift has been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & linedriftfiles(i) & " " & Format(breaktimes(num_selected_events - i + 1), "#0.0000")
                            End If

                            If drifts(2, i) = 0 AndAlso drifts(3, i) <> 0 Then  ' Pond drift has NOT been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & "nosinks.dat " & Format(breaktimes(num_selected_events - i + 1), "#0.0000")
                            End If

                            If drifts(2, i) <> 0 AndAlso drifts(3, i) = 0 Then  ' Pond drift has NOT been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & linedriftfiles(i) & " " & Format(breaktimes(num_selected_events - i + 1), "#0.0000")
                            End If

                            If drifts(2, i) = 0 AndAlso drifts(3, i) = 0 Then  ' Pond drift has NOT been selected 
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & " nosinks.dat  " & Format(breaktimes(num_selected_events - i + 1), "#0.0000")
                            End If
                        End If

                        If drifts(2, i) <> 0 Then     ' Well drift has NOT Well been selected

                            If drifts(1, i) <> 0 AndAlso drifts(3, i) <> 0 Then   'Pond drift has been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & linedriftfiles(i) & " " & Format(breaktimes(num_selected_events - i + 1), "#0.0000")
                            End If

                            If drifts(1, i) = 0 AndAlso drifts(3, i) <> 0 Then  ' Pond drift has NOT been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & "nowells.dat " & linedriftfiles(i) & " " & Format(breaktimes(num_selected_events - i + 1), "#0.0000")
                            End If

                            If drifts(1, i) <> 0 AndAlso drifts(3, i) = 0 Then  ' Pond drift has NOT been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & linedriftfiles(i) & " " & Format(breaktimes(num_selected_events - i + 1), "#0.0000")
                            End If

                            If drifts(1, i) = 0 AndAlso drifts(3, i) = 0 Then  ' Pond drift has NOT been selected 
                                Str = Path.GetFileName(GridFiles(i)) & " " & "nowells.dat " & linedriftfiles(i) & " " & Format(breaktimes(num_selected_events - i + 1), "#0.0000")
                            End If
                        End If

                        If drifts(3, i) <> 0 Then     ' pond drift has Pond been selected

                            If drifts(1, i) <> 0 AndAlso drifts(2, i) <> 0 Then   'Pond drift has been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & linedriftfiles(i) & " " & Format(breaktimes(num_selected_events - i + 1), "#0.0000") 'no linedrift file provided
                            End If

                            If drifts(1, i) = 0 AndAlso drifts(2, i) <> 0 Then  ' Pond drift has NOT been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & "nowells.dat " & linedriftfiles(i) & " " & Format(breaktimes(num_selected_events - i + 1), "#0.0000") 'no linedrift file provided
                            End If

                            If drifts(1, i) <> 0 AndAlso drifts(2, i) = 0 Then  ' Well drift has Well been selected
                                Str = Path.GetFileName(GridFiles(i)) & " " & welldriftfiles(i) & " " & " nosinks.dat " & Format(breaktimes(num_selected_events - i + 1), "#0.0000")
                            End If

                            If drifts(1, i) = 0 AndAlso drifts(2, i) = 0 Then  ' All drifts have been selected 
                                Str = Path.GetFileName(GridFiles(i)) & " " & "nowells.dat" & "    nosinks.dat" & " " & Format(breaktimes(num_selected_events - i + 1), "#0.0000")
                            End If
                        End If
                    End If
                    PrintLine(11, Str)
                Next i
            End If

            Str = "# Tracking information"
            PrintLine(11, Str)
            ' The tracking line ends with the last break time. Numbers joined with & and Format
            ' both follow the current culture's decimal separator.
            Str = iback & " " & nptp & " " & cond & " " & porosity & " " & stepsize & " " & nparticles & " " & xprad & " " & nrads & " " & nout & " " & Format(breaktimes(num_selected_events), "#0.0000")

            ' A cond of zero or less means conductivity comes from a file. The tracking line is
            ' written here, and the file name goes on the next line. Otherwise the tracking line
            ' is written once below.
            If cond <= 0 Then
                PrintLine(11, Str)
                Str = condfile
            End If

            PrintLine(11, Str)

            ' Dispersivity line: longitudinal, transverse, then PorZ.
            Str = alpl & " " & alpt & " " & PorZ
            PrintLine(11, Str)

            ' Solver tolerances, Courant number and SinkS all go on one line in this order.
            Str = roerr & " " & tiny & " " & safety & " " & eps & " " & vsmall & " " & courant & " " & SinkS
            PrintLine(11, Str)

            Str = "# Particle Locations "
            PrintLine(11, Str)

            '****In no particle file is given, a rectangular grid will be created*****

            If nparticles = 0 Then
                ' A particle count of zero means a regular particle grid built from the text
                ' boxes. The text is converted on assignment, so non-numeric text raises an error
                ' that ends in the Catch below.
                rxmn = tb_rxmn.Text
                rxmx = tb_rxmx.Text
                rymn = tb_rymn.Text
                rymx = tb_rymx.Text
                dr = tb_dr.Text

                '********************************************************************************************
                '***The following code was taken from the old pargen.bas file to 
                '***create an xy grid with a particle grid spacing of dr 
                nrx = Int((rxmx - rxmn) / dr) + 1
                ' Counts include both end points, truncating any partial step. For rxmn 0, rxmx
                ' 100 and dr 25, Int(4) + 1 = 5 columns, and rxmx 110 also gives Int(4.4) + 1 = 5.
                nry = Int((rymx - rymn) / dr) + 1

                ' Only the spacing and bounds go to the file; np reports the total to the caller,
                ' e.g. 5 x 3 = 15 particles.
                np = nrx * nry
                Str = "space " & dr
                PrintLine(11, Str)
                Str = "xmn " & rxmn
                PrintLine(11, Str)
                Str = "xmx " & rxmx
                PrintLine(11, Str)
                Str = "ymn " & rymn
                PrintLine(11, Str)
                Str = "ymx " & rymx
                PrintLine(11, Str)
                ' Both branches end the particle section with the name parttrack.asc.
                Str = "parttrack.asc"
                PrintLine(11, Str)
                'End of section taken from pargen.bas
                '********************************************************************************************

            Else
                '********************************************************************************************
                '***The following code traveses the particle file and writes the particle location to the inparfile

                nrx = nx
                ' With explicit particles, the grid dimensions nx and ny are reported back in nrx
                ' and nry.
                nry = ny
                ' Without a header row, row 0 of the particle sheet (parray) is a particle too;
                ' the start locations built in code keep row 0 empty.
                Str = "nparticles " & (nrow + If(pcoord Is parray, 1 - Abs(pheader_exists), 0))
                PrintLine(11, Str)

                ' Any nonzero pheader_exists counts as a header row, matching the Abs used in the
                ' count above. For parray with nrow 10, rows 0 to 10 (11 particles) are written
                ' without a header, and rows 1 to 10 with one.
                If pheader_exists = 0 Then
                    temp_dr = 0
                Else
                    temp_dr = 1
                End If

                For i = temp_dr To nrow 'read the particle coordinates
                    ' Each particle gets one line of x and y, taken from columns xc and yc of the
                    ' same row.
                    Str = pcoord(xc, i) & " " & pcoord(yc, i)
                    PrintLine(11, Str)
                Next i
                Str = "parttrack.asc"
                PrintLine(11, Str)

                ' The particle count reported to the caller is the number of particles written.
                np = nrow + If(pcoord Is parray, 1 - temp_dr, 0)
                'End of secion that writes particle locations
                '********************************************************************************************

            End If

            '******************
            '***End of writing of the parameter file
            FileClose(11)
        Catch ex As Exception
            ' Any error ends writing with a message; closing file 11 frees that number for the
            ' next FileOpen, and lines already written stay in the file.
            MsgBox(ex.Message)
            FileClose(11)
        End Try
    End Sub

    ''' <summary>
    ''' An empty path makes do_import_xml ask the user for the XML file.
    ''' </summary>
    Private Sub XMLDataToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles XMLDataToolStripMenuItem.Click
        do_import_xml("")
    End Sub
    ''' <summary>
    ''' Loads well, line and pond drift file names from the XML Parfile element into the form
    ''' fields, then passes the same file to XmlProjectFile.LoadXMLPar. The overwrite argument is
    ''' not read here.
    ''' </summary>
    Sub do_import_xml(ByVal xmlFile As String, Optional ByRef overwrite As Boolean = Nothing)

        If xmlFile = "" Then
            title = "Select XML Data File."
            Filter = "ASCII (*.xasc)|*.xasc"
            ' This assignment replaces the one above, so the dialog offers grid (.xasc) and
            ' shapefile (.xshp) XML files.
            Filter = "Grid XML File (*.xasc)|*.xasc|Shape File XML (*.xshp)|*.xshp"
            mTools.openfile(title, Filter, xmlFile)

        End If

        Dim xmldoc As XmlDocument
        Dim xmlnode As XmlNodeList
        Dim xmlFileProperties As XmlElement
        Dim xmlParfile As XmlElement
        Dim xmlProgram As XmlElement
        Dim root As XmlElement

        xmldoc = New XmlDocument
        xmldoc = New XmlDocument
        ' With no resolver, loading does not fetch external resources such as DTDs or entity
        ' files.
        xmldoc.XmlResolver = Nothing
        Try
            xmldoc.Load(xmlFile)
            root = xmldoc.DocumentElement

            xmlFileProperties = root("FileProperties")
            ' The default folder is taken from xparfile, not from the chosen XML file.
            defaultpath = Path.GetDirectoryName(xparfile) & "\"

            xmlParfile = root("Parfile")
            ' A missing Parfile element or child makes this a null reference. The Catch then shows
            ' the message and skips the remaining reads and LoadXMLPar.
            q2dfile = xmlParfile("Well_Drift_File").InnerText
            ls2dfile = xmlParfile("TwoDLine_Drift_File").InnerText
            p2dfile = xmlParfile("TwoDPond_Drift_File").InnerText
            Call XmlProjectFile.LoadXMLPar(xmlFile)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Runs whether or not loading succeeded, so the grid and form show whatever the fields
        ' hold afterwards.
        Call popul_dgv_w_header(marray)
        refresh_form()
    End Sub
    ''' <summary>
    ''' Reloads a project XML the same way as do_import_xml. It also reads the used PAR file name
    ''' and labels the form with it. The pond drift name is not read here, and the form is filled
    ''' with fill_form rather than refresh_form.
    ''' </summary>
    Sub do_refreshform_xml(ByVal xmlFile As String, Optional ByRef overwrite As Boolean = Nothing)

        Dim xmldoc As XmlDocument
        Dim xmlnode As XmlNodeList
        Dim xmlFileProperties As XmlElement
        Dim xmlParfile As XmlElement
        Dim xmlProgram As XmlElement
        Dim root As XmlElement
        Dim qq2dfile, lls2dfile As String
        ' The drift names are held in locals and assigned only after LoadXMLPar. This way q2dfile
        ' and ls2dfile end up with the Parfile values whatever LoadXMLPar leaves in them. If any
        ' read fails, both fields stay unchanged.
        qq2dfile = ""
        lls2dfile = ""
        xmldoc = New XmlDocument
        xmldoc = New XmlDocument
        xmldoc.XmlResolver = Nothing
        Try
            xmldoc.Load(xmlFile)
            root = xmldoc.DocumentElement

            xmlFileProperties = root("FileProperties")
            parfile = xmlFileProperties("UsedParfile").InnerText
            title = "Select PAR  File."
            Filter = "KT3D_H2O PAR file (*.par)|*.par"
            defaultpath = Path.GetDirectoryName(xparfile) & "\"
            ' Only the base name shows, e.g. "site.par" gives "KT3D_H2O -site".
            lbl_kt3d.Text = "KT3D_H2O -" & Path.GetFileNameWithoutExtension(parfile)
            xmlParfile = root("Parfile")
            qq2dfile = xmlParfile("Well_Drift_File").InnerText
            lls2dfile = xmlParfile("TwoDLine_Drift_File").InnerText
            Call XmlProjectFile.LoadXMLPar(xmlFile)
            q2dfile = qq2dfile
            ls2dfile = lls2dfile
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' As in the import, the grid and form are rebuilt even after a load error.
        Call popul_dgv_w_header(marray)
        Call fill_form()
    End Sub
    Sub ImportParfile()

    End Sub
    ''' <summary>
    ''' Opens the well drift dialog for a new (resp True) or existing drift file. Cancel leaves the
    ''' form as it is; otherwise the box shows the file name part of q2dfile.
    ''' </summary>
    Public Sub create_2dw(ByRef fname As String, ByRef resp As Boolean)
        Dim frm_2dwell_drift As New dlg_2DWellDrift
        frm_2dwell_drift.newdrift = resp
        frm_2dwell_drift.inputfile = fname
        If frm_2dwell_drift.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            q2dfile_box.Text = Path.GetFileName(q2dfile)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the line drift dialog, updating the box from ls2dfile.
    ''' </summary>
    Public Sub create_2dl(ByRef fname As String, ByRef resp As Boolean)
        Dim frm_2DLineDrift_panel As New dlg_2dLineDrift
        frm_2DLineDrift_panel.newdrift = resp
        frm_2DLineDrift_panel.inputfile = fname
        If frm_2DLineDrift_panel.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            ls2dfile_box.Text = Path.GetFileName(ls2dfile)
        End If
    End Sub
    Private Sub DGV_excel_PT_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DGV_excel_PT.RowPostPaint
        ' http://www.codeproject.com/Tips/491405/Auto-fit-row-header-width-DataGridView

        Dim txt As Integer = Len(CStr(DGV_excel_PT.RowCount))
        ' The row number's right edge is placed at the row's left edge plus 7 pixels per digit of
        ' RowCount plus 20. With 250 rows, that is 3 * 7 + 20 = 41 pixels.
        Dim centerFormat As New StringFormat()
        centerFormat.Alignment = StringAlignment.Far
        Using headerBrush As New SolidBrush(DGV_excel_PT.RowHeadersDefaultCellStyle.ForeColor)
            ' The string-plus-integer sum is numeric under VB conversion, so row index 4 draws
            ' "5".
            e.Graphics.DrawString((e.RowIndex.ToString(CultureInfo.CurrentUICulture) + 1), DGV_excel_PT.DefaultCellStyle.Font, headerBrush, e.RowBounds.Location.X + txt * 7 + 20, e.RowBounds.Location.Y + 4, centerFormat)
        End Using
        ' The format is not in a Using block, so it is disposed by hand once drawing ends.
        centerFormat.Dispose()
    End Sub

    Private Sub DGV_excel_PT_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DGV_excel_PT.RowsAdded
        Dim txt As Integer = Len(CStr(DGV_excel_PT.RowCount))
        ' The header width tracks the same digit count as the painter, with 2 pixels to spare.
        ' With 250 rows, the width is 3 * 7 + 22 = 43, which keeps the number's right edge at 41
        ' inside the header.
        DGV_excel_PT.RowHeadersWidth = txt * 7 + 22
    End Sub
    ''' <summary>
    ''' Errors from calc_totPart are ignored, so partly typed or empty spacing text does not
    ''' interrupt editing.
    ''' </summary>
    Private Sub tb_dr_TextChanged(sender As System.Object, e As System.EventArgs) Handles tb_dr.TextChanged
        Try
            calc_totPart()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Only the spacing and minimum-x boxes trigger a recount in this class.
    ''' </summary>
    Private Sub tb_rxmn_TextChanged(sender As System.Object, e As System.EventArgs) Handles tb_rxmn.TextChanged
        Try
            calc_totPart()
        Catch ex As Exception

        End Try

    End Sub

#End Region
End Class
