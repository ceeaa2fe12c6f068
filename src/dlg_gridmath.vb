' Combines two ASCII grid files cell by cell with a sum, difference, product or quotient chosen in
' a combo box, then writes the result as a new ASCII grid. Each file button reads only the grid
' header into the shared geometry fields and shows it in the text boxes. combine later rereads
' both files in full, warns about mismatched size, origin or cell size, and writes the output
' using the first grid's geometry. The shared msg buffer is preset to a padded "OK" before each
' read or write, and any change to it counts as an error. The panel mouse handlers let the user
' drag the dialog around.
Option Explicit On

Imports System.Windows.Forms
Imports System.IO
Imports MapWinUtility


Public Class dlg_gridmath
    ''' <summary>
    ''' Header geometry for grid A (origin, cell size) and grid B, filled when a file is picked and
    ''' refilled by combine when it reads the full grids.
    ''' </summary>
    Dim ixmin1 As Double, iymin1 As Double, idx1 As Double, idy1 As Double
    Dim ixmin2 As Double, iymin2 As Double, idx2 As Double, idy2 As Double
    Dim ix1 As Integer, iy1 As Integer, iz1 As Integer, itm1 As Integer
    Dim ix2 As Integer, iy2 As Integer, iz2 As Integer, itm2 As Integer
    ''' <summary>
    ''' No-data values of each input grid, set when combine reads them; a cell equal to its grid's
    ''' value counts as 0 in the arithmetic.
    ''' </summary>
    Dim blank1 As Double, blank2 As Double
    Dim Filter As String
    ''' <summary>
    ''' Drag state: the pointer position at mouse-down is kept so each move shifts the form by the
    ''' offset from that point.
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
            ' Because the panel moves with the form, e.X stays relative to the original grab
            ' point, so the window follows the pointer.
            Me.Left += e.X - _MouseX
            Me.Top += e.Y - _MouseY
        End If
    End Sub
    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub btn_kbffile1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_kbffile1.Click

        Dim Filter As String
        Dim Title As String

        Title = "Select First ASCII Grid File."
        Filter = "ASCII grid (*.asc)|*.asc"

        openfile(Title, Filter, fnam)
        If fnam = "" Then Exit Sub

        tb_kbffile1.Text = fnam

        ' Read the header of the ASCII grid
        msg = "OK" & Space(92)
        ' The column count, row count, origin and cell size come back through the ByRef fields, so
        ' the form's geometry always matches the last header read.
        get_headerASC(fnam, ix1, iy1, ixmin1, iymin1, idx1, idy1)
        If msg <> "OK" & Space(92) Then
            MsgBox(Trim(msg))
            Exit Sub
        End If

        tb_xmn1.Text = ixmin1
        tb_xsiz1.Text = idx1
        tb_nx1.Text = ix1

        tb_ymn1.Text = iymin1
        tb_ysiz1.Text = idy1
        tb_ny1.Text = iy1

    End Sub
    Private Sub dlg_combine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub btn_kbffile2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_kbffile2.Click

        Dim Filter As String
        Dim Title As String

        Title = "Select First ASCII Grid File."
        Filter = "ASCII grid (*.asc)|*.asc"

        openfile(Title, Filter, fnam)
        If fnam = "" Then Exit Sub

        tb_kbffile2.Text = fnam

        ' Read the header of the ASCII grid
        msg = "OK" & Space(92)
        get_headerASC(fnam, ix2, iy2, ixmin2, iymin2, idx2, idy2)
        If msg <> "OK" & Space(92) Then
            MsgBox(Trim(msg))
            Exit Sub
        End If

        tb_xmn2.Text = ixmin2
        tb_xsiz2.Text = idx2
        tb_nx2.Text = ix2

        tb_ymn2.Text = iymin2
        tb_ysiz2.Text = idy2
        tb_ny2.Text = iy2

    End Sub
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' The dialog stays open when combine fails or the user cancels a warning, so the inputs
        ' can be changed and OK pressed again.
        Dim bret As Boolean = combine()
        If bret = False Then Exit Sub
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns True only after the output file has been written; every Exit Function path leaves
    ''' the default False.
    ''' </summary>
    Public Function combine() As Boolean

        Dim outgrid(,,) As Double, grid1(,,) As Double, grid2(,,) As Double
        Dim fnam As String
        Dim asciifile As String
        Dim iresp As MsgBoxResult
        Dim MsgStyle As MsgBoxStyle
        Dim i1 As Integer, i2 As Integer
        Dim v1 As Double, v2 As Double

        Filter = "ASCII grid (*.asc)|*.asc"

        ' READ FIRST GRID
        ReDim grid1(ix1 - 1, iy1 - 1, 0)

        fnam = tb_kbffile1.Text
        msg = "OK" & Space(64)
        ' The 66-character status buffer and the file name are passed with their lengths; the call
        ' fills grid1 and overwrites the grid A geometry and blank1.
        UTL_READASCIIGRD(blank1, ix1, iy1, grid1(0, 0, 0), ixmin1, iymin1, idx1, idy1, msg, fnam, Len(msg), Len(fnam))
        If msg <> "OK" & Space(64) Then
            MsgBox(msg)
            Exit Function
        End If

        ' READ SECOND GRID
        ReDim grid2(ix2 - 1, iy2 - 1, 0)

        fnam = tb_kbffile2.Text
        msg = "OK" & Space(64)
        UTL_READASCIIGRD(blank2, ix2, iy2, grid2(0, 0, 0), ixmin2, iymin2, idx2, idy2, msg, fnam, Len(msg), Len(fnam))
        If msg <> "OK" & Space(64) Then
            MsgBox(msg)
            Exit Function
        End If

        ' Check that the grid sizes and min values are the same
        MsgStyle = MsgBoxStyle.OkCancel + MsgBoxStyle.Critical

        ' Pressing OK on any of these warnings carries on anyway. For example, with 100 columns in
        ' A and 90 in B, only 90 columns are computed, and columns 90 to 99 keep the 0 that ReDim
        ' gives them.
        If ix1 <> ix2 Then
            iresp = MsgBox("Grids have a different number of Columns", MsgStyle, "ERROR")
            If iresp = MsgBoxResult.Cancel Then Exit Function
        End If

        ' With iy1 = 10 and iy2 = 8, the reversed rows written are 9 down to 2, so output rows 0
        ' and 1 stay 0.
        If iy1 <> iy2 Then
            iresp = MsgBox("Grids have a different number of Rows", MsgStyle, "ERROR")
            If iresp = MsgBoxResult.Cancel Then Exit Function
        End If

        If ixmin1 <> ixmin2 Or iymin1 <> iymin2 Then
            iresp = MsgBox("Grids have a different origin", MsgStyle, "ERROR")
            If iresp = MsgBoxResult.Cancel Then Exit Function

        End If

        If idx1 <> idx2 Or idy1 <> idy2 Then
            iresp = MsgBox("Grids have a different cell size", MsgStyle, "ERROR")
            If iresp = MsgBoxResult.Cancel Then Exit Function
        End If

        ' Calculate outgrid values
        ReDim outgrid(ix1 - 1, iy1 - 1, 0)

        ' The loop bounds cover the cells both grids share, and both input arrays are read at the same indices.
        For i1 = 0 To Math.Min(ix1, ix2) - 1
            For i2 = 0 To Math.Min(iy1, iy2) - 1

                ' Grid 1
                If grid1(i1, i2, 0) = blank1 Then
                    v1 = 0
                Else
                    v1 = grid1(i1, i2, 0)
                End If

                ' Grid 2
                If grid2(i1, i2, 0) = blank2 Then
                    v2 = 0
                Else
                    v2 = grid2(i1, i2, 0)
                End If

                If cb_operation.SelectedIndex = 0 Then     ' Sum grids (2.1.17)
                    ' Rows are written in reverse order: with iy1 = 10, input row 0 lands in
                    ' output row 9 and input row 9 in output row 0.
                    outgrid(i1, iy1 - i2 - 1, 0) = v1 + v2
                ElseIf cb_operation.SelectedIndex = 1 Then ' Subtract grids (2.1.17)
                    outgrid(i1, iy1 - i2 - 1, 0) = v1 - v2
                ElseIf cb_operation.SelectedIndex = 2 Then ' Multiply grids (2.1.17)
                    outgrid(i1, iy1 - i2 - 1, 0) = v1 * v2
                ElseIf cb_operation.SelectedIndex = 3 Then ' Divide grids (2.1.17)
                    ' A zero divisor, which also covers a blank cell in grid B, gives the output
                    ' no-data value instead of a division. For example, 6 / 3 gives 2 and 6 / 0
                    ' gives blank.
                    If v2 = 0 Then
                        outgrid(i1, iy1 - i2 - 1, 0) = blank
                    Else
                        outgrid(i1, iy1 - i2 - 1, 0) = v1 / v2
                    End If
                End If

            Next
        Next

        ' PROMPT FOR THE FILE TO WRITE
        If Not filehandle(asciifile, Filter, "Select the output File") Then Exit Function

        msg = "OK" & Space(64)
        ' The output takes grid A's size, origin and cell size, with blank as its no-data value.
        UTL_writeASCIIASC(blank, ix1, iy1, 1, outgrid(0, 0, 0), ixmin1, iymin1, idx1, idy1, 1, msg, asciifile, Len(msg), Len(asciifile))
        If msg <> "OK" & Space(64) Then
            MsgBox(msg)
            Exit Function
        End If
        '       Add the files to the MapWindow
        If cb_add2Map.Checked Then
            AddMap(asciifile)
        End If

        Return True

    End Function


    Private Sub cb_operation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_operation.SelectedIndexChanged
        ' The selected operation's text is placed between the two grid names so the formula shows
        ' what OK will compute.
        tb_math.Text = "OUTPUT = Grid A " & cb_operation.Text & " Grid B"

    End Sub
End Class
