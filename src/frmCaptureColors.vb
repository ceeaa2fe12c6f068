' Lets the user pick a colour for each well and each capture description, and shares the choices
' through two-row arrays in which row 0 holds the label and row 1 holds the colour. On load, any
' missing colour array is filled with random colours, and the grid gets one row per well followed
' by one row per description. Right-clicking a swatch opens a colour dialog that exchanges the
' colour through selec_color. OK copies the swatches back into the arrays and closes; Apply copies
' them back and also rebuilds the legend of every matching grid layer on the map.
Option Explicit On

Imports System.IO
Imports System.Globalization
Public Class frmCaptureColors
    Dim j As Integer

#Region "Event Handlers"
    Private Sub cmdDone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        If OK() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns True in every case, so the OK button always closes with DialogResult.OK. Only
    ''' colours are read back here; the name column is not copied, unlike in Apply.
    ''' </summary>
    Public Function OK() As Boolean

        For i = 0 To WellsNames.GetUpperBound(1)
            WellsColors(1, i) = DGV_grdfiles.Rows(i).Cells(1).Style.BackColor
        Next
        Dim colorCap As Color
        For i = 0 To captDesc.GetUpperBound(0)
            ' Description rows start right after the well rows; with three wells (upper bound 2),
            ' description 0 is grid row 3.
            colorCap = DGV_grdfiles.Rows(i + WellsNames.GetUpperBound(1) + 1).Cells(1).Style.BackColor
            capDescColors(1, i) = colorCap
        Next
        Return True
    End Function

    Private Sub frmEvOpt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Colours are only created when the array is absent, so colours picked in an earlier
        ' session survive reopening the form.
        If WellsColors Is Nothing Then

            ReDim WellsColors(1, WellsNames.GetUpperBound(1))
            For i = 0 To WellsNames.GetUpperBound(1)
                ' Labels come from row 1 of WellsNames, so its second dimension sets how many
                ' wells there are.
                WellsColors(0, i) = WellsNames(1, i)
                WellsColors(1, i) = mTools.MakeRandomColor
            Next
        Else
            ' If update_colors reports False, the dialog is dismissed with Cancel.
            If update_colors() = False Then
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If

        End If

        If capDescColors Is Nothing Then
            ReDim capDescColors(1, captDesc.GetUpperBound(0))

            For i = 0 To captDesc.GetUpperBound(0)
                capDescColors(0, i) = captDesc(i)
                capDescColors(1, i) = mTools.MakeRandomColor

            Next
        End If

        ' Rows are added in the same order that OK and Apply read them back, wells first and then
        ' descriptions. SelectionBackColor is set to match so a selected swatch still shows its
        ' own colour.
        For i = 0 To WellsNames.GetUpperBound(1)
            DGV_grdfiles.Rows.Add()
            DGV_grdfiles.Rows(i).Cells(0).Value = WellsColors(0, i)
            DGV_grdfiles.Rows(i).Cells(1).Style.BackColor = WellsColors(1, i)
            DGV_grdfiles.Rows(i).Cells(1).Style.SelectionBackColor = WellsColors(1, i)
        Next
        For i = 0 To captDesc.GetUpperBound(0)
            DGV_grdfiles.Rows.Add()
            DGV_grdfiles.Rows(i + WellsNames.GetUpperBound(1) + 1).Cells(0).Value = capDescColors(0, i)
            DGV_grdfiles.Rows(i + WellsNames.GetUpperBound(1) + 1).Cells(1).Style.BackColor = capDescColors(1, i)
            DGV_grdfiles.Rows(i + WellsNames.GetUpperBound(1) + 1).Cells(1).Style.SelectionBackColor = capDescColors(1, i)

        Next

    End Sub

    Private Sub DGV_grdfiles_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_grdfiles.CellContentDoubleClick

    End Sub
#End Region

    Private Function GetOpenPoint(ByVal row As Integer, ByVal col As Integer) As Point
        Dim X As Integer = 0
        Dim Y As Integer = 0

        Dim pt As Point = New Point(X, Y)
        Return pt

    End Function

    Private Sub dgv_well_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DGV_grdfiles.RowPostPaint
        Dim RowNumber As Integer
        ' The header text is drawn right-aligned, so the x offset grows with the digit count of
        ' the row total; from 100 rows on it is 49.
        If DGV_grdfiles.Rows.Count < 11 Then
            RowNumber = 35
        ElseIf DGV_grdfiles.Rows.Count < 100 Then
            RowNumber = 42
        Else
            RowNumber = 49
        End If
        'Draw the row index on the row header 
        Dim drawFmt As New StringFormat
        drawFmt.Alignment = StringAlignment.Far
        Using brush As New SolidBrush(DGV_grdfiles.RowHeadersDefaultCellStyle.ForeColor)
            ' In VB, String + Integer is numeric addition, so the index text is turned back into a
            ' number plus one; row index 0 is drawn as 1.
            e.Graphics.DrawString(e.RowIndex.ToString(System.Globalization.CultureInfo.CurrentUICulture) + 1, DGV_grdfiles.DefaultCellStyle.Font, brush, e.RowBounds.Location.X + RowNumber, e.RowBounds.Location.Y + 4, drawFmt)

        End Using
        drawFmt.Dispose()

    End Sub

    ''' <summary>
    ''' Drag state that lets the user move the whole form by pressing and dragging on Panel2 of
    ''' SplitContainer2.
    ''' </summary>
    Private _MouseDown As Boolean
    Private _MouseX As Integer
    Private _MouseY As Integer

    Private Sub SplitContainer2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub

    Private Sub SplitContainer2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown Then
            ' e.X and e.Y are relative to the panel, which moves with the form. Each move
            ' therefore shifts the form by how far the cursor has drifted from the grab point.
            Me.Left = Me.Left + (e.X - _MouseX)
            Me.Top = Me.Top + (e.Y - _MouseY)
        End If
    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub

    Private Sub DGV_grdfiles_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV_grdfiles.CellMouseClick
        ' Only a right-click on the colour column reacts; RowIndex >= 0 excludes the column header
        ' row.
        If e.ColumnIndex = 1 And e.RowIndex >= 0 And e.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim formColor As New dlgColorP
            ' selec_color carries the current colour into the dialog and is read back after it
            ' closes. If the dialog leaves it untouched, the swatch keeps its colour.
            selec_color = DGV_grdfiles.Rows(e.RowIndex).Cells(1).Style.BackColor
            formColor.ShowDialog()
            formColor.Dispose()
            DGV_grdfiles.Rows(e.RowIndex).Cells(1).Style.BackColor = selec_color
            DGV_grdfiles.Rows(e.RowIndex).Cells(1).Style.SelectionBackColor = selec_color
            Application.DoEvents()
        End If
    End Sub

    Private Sub DGV_grdfiles_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DGV_grdfiles.CurrentCellDirtyStateChanged
        ' Commits an edit as soon as the cell turns dirty, so the value is stored without the user
        ' leaving the cell.
        If (DGV_grdfiles.IsCurrentCellDirty) Then
            DGV_grdfiles.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        ' Closes without copying the grid back; colours already stored by Apply are kept.
        Me.Close()
    End Sub

    Private Sub btn_apply_Click(sender As Object, e As EventArgs) Handles btn_apply.Click
        Dim colorCap As Color
        For i = 0 To WellsNames.GetUpperBound(1)
            ' Unlike OK, Apply also writes the name column back into row 0.
            WellsColors(0, i) = DGV_grdfiles.Rows(i).Cells(0).Value
            WellsColors(1, i) = DGV_grdfiles.Rows(i).Cells(1).Style.BackColor
        Next

        For i = 0 To captDesc.GetUpperBound(0)
            colorCap = DGV_grdfiles.Rows(i + WellsNames.GetUpperBound(1) + 1).Cells(1).Style.BackColor
            capDescColors(1, i) = colorCap
        Next

        'General legend update

        For i = 0 To g_MW.Layers.NumLayers - 1
            Dim layerHandle As Integer = g_MW.Layers.GetHandle(i)
            If g_MW.Layers(layerHandle).LayerType = MapWindow.Interfaces.eLayerType.Grid Then
                Dim gridfn As String = Path.ChangeExtension(g_MW.Layers(layerHandle).FileName, ".xasc")
                ' Only grid layers whose companion .xasc file is recognised as a KT3D capture grid
                ' get their legend rebuilt.
                If XmlProjectFile.check_filetype(gridfn, fltype.KT3D_capture_grid, g_MW.Layers(layerHandle).FileName) Then
                    Dim gridFileName As String = g_MW.Layers(layerHandle).FileName
                    ' legendFN sits in the same folder as the grid file.
                    Dim legendFN As String = Path.ChangeExtension(gridFileName, ".mwleg")

                    Dim cScheme As New MapWinGIS.GridColorScheme
                    'Store legend information on the color scheme object 
                    ColoringSchemeTools.ImportScheme(cScheme, legendFN)

                    ' The layer's scheme is rebuilt from the colours above and exported to
                    ' legendFN, then re-imported into a fresh scheme, which is assigned to the layer.
                    Setcolors(layerHandle)
                    ' Exporting after Setcolors overwrites the .mwleg file, so the next import
                    ' reads the new colours.
                    ColoringSchemeTools.ExportScheme(g_MW.Layers(layerHandle), legendFN)

                    Dim cScheme2 As New MapWinGIS.GridColorScheme
                    ColoringSchemeTools.ImportScheme(cScheme2, legendFN)
                    g_MW.Layers(layerHandle).ColoringScheme = cScheme2

                End If
            End If
        Next

        ' Redraws the map so the rebuilt legends show at once.
        g_MW.Refresh()
    End Sub

    Private Sub DGV_grdfiles_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_grdfiles.CellContentClick

    End Sub
End Class
