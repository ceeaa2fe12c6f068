' Builds a contour-line shapefile from a grid at levels the user picks, either evenly spaced
' between a minimum and maximum or typed as a space-separated list. On load the form takes the
' grid path from inputGridFile, or from the current map layer when that is empty, and fills the
' range boxes from the grid unless the shared use_contInterval flag is set. doCreateContour
' validates the inputs and has GetArr fill cntArray. It converts ASCII or binary grids to a
' temporary GeoTIFF, calls MapWinGIS Utils.GenerateContour, adds the result to the map, records it
' in the project's parameter file, then deletes the temporary file and closes the form. The
' log-level option and the range boxes are linked through change events, so editing either one
' resets the fixed-level list.
Imports System.Math
Imports System.IO
Imports MapWinUtility
Imports MapWinGeoProc


Public Class frmContour
    ''' <summary>
    ''' Grid to contour; when empty on load, the current map layer's grid file is used.
    ''' </summary>
    Public inputGridFile As String
    ''' <summary>
    ''' Output shapefile path, which both the generate button and the Enter handler pass to
    ''' doCreateContour.
    ''' </summary>
    Public txtOutputSF As String
    Public response As String
    Public addtomap As Boolean = True

    ''' <summary>
    ''' The buttons are radio buttons, so one of this handler and the next runs for each switch,
    ''' leaving only the active mode's boxes editable.
    ''' </summary>
    Private Sub rdCI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdCI.CheckedChanged
        Me.tb_min.Enabled = Me.rdCI.Checked
        Me.tb_max.Enabled = Me.rdCI.Checked
        Me.Interval_box.Enabled = Me.rdCI.Checked

    End Sub

    Private Sub rdFl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdFl.CheckedChanged
        Me.tb_FLInterval.Enabled = Me.rdFl.Checked
        Me.cb_log.Enabled = Me.rdFl.Checked
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Call doCreateContour(txtOutputSF, addtomap)
    End Sub

    ''' <summary>
    ''' Runs checks from cheapest to costliest, and any failed check returns before the cursor
    ''' changes or a file is touched. After that, the temporary file is removed and the form closes
    ''' whether generation succeeded or not.
    ''' </summary>
    Sub doCreateContour(ByVal outshape As String, ByVal addtomap As Boolean)

        Dim shapefilename As String = System.IO.Path.GetFileNameWithoutExtension(txtOutputSF)

        If Me.rdCI.Checked Then
            ' GetArr divides by the interval and converts min and max with CDbl, so all three
            ' are checked here, and the interval must be above zero.
            If Not IsNumeric(Interval_box.Text) OrElse CDbl(Interval_box.Text) <= 0 Then
                MsgBox("Please specify only numbers above zero for the interval.", MsgBoxStyle.Exclamation, "Only Numbers in Interval")
                Exit Sub
            End If
            If Not IsNumeric(tb_min.Text) Or Not IsNumeric(tb_max.Text) Then
                MsgBox("Please specify only numbers for the minimum and maximum.", MsgBoxStyle.Exclamation, "Only Numbers in Range")
                Exit Sub
            End If
            If Not GetArr(cntArray) Then
                Exit Sub
            End If
        Else
            If Not GetArr(cntArray) Then
                Exit Sub
            End If
        End If
        ' Double.Parse below would throw on a non-numeric nodata value, so it is checked here.
        If Not IsNumeric(txtNoData.Text) Then
            MsgBox("Please specify only numbers for the nodata value. Zero indicates automatic.", MsgBoxStyle.Exclamation, "Only Numbers in NoData")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Dim inputGridFileTif As String = inputGridFile
        ' ASCII and binary grids are written as a GeoTIFF in the temp folder before contouring,
        ' so a user's .tif beside the input is left alone. If the conversion throws but a .tif of
        ' that name already exists there, that file is used.
        If inputGridFile.ToLower.EndsWith("arc") Or inputGridFile.ToLower.EndsWith("bgd") Then
            ' The check uses the last three letters without a dot, and the name keeps the grid's
            ' base name, so dem.arc becomes dem.tif in the temp folder.
            inputGridFileTif = Path.Combine(Path.GetTempPath(), Path.GetFileNameWithoutExtension(inputGridFile) & ".tif")
            Try
                Dim g As New MapWinGIS.Grid
                g.Open(inputGridFile, MapWinGIS.GridDataType.UnknownDataType, True, MapWinGIS.GridFileType.UseExtension, Nothing)
                g.Save(inputGridFileTif, MapWinGIS.GridFileType.GeoTiff, Nothing)
                g.Close()
            Catch ex As Exception
                If Not System.IO.File.Exists(inputGridFileTif) Then
                    MsgBox("Aborting: An error occurred while translating the grid. The error follows." & vbCrLf & vbCrLf & ex.ToString)
                    Exit Sub
                End If
            End Try
        End If

        Dim utils As New MapWinGIS.Utils
        Dim result As Boolean

        Try
            result = utils.GenerateContour(inputGridFileTif, outshape, _
                                                            0, _
                                                            Double.Parse(txtNoData.Text), False, cntArray, Nothing)
            ' Adding to the map and writing the project entry share the Try with generation, so an
            ' exception from either, or a failed generation, shows the failure message.
            If Not result Then MsgBox("An error occurred generating the contour.", vbInformation, "Failure") : Exit Try
            mPublics.AddMap(outshape)
            ' The original grid path is recorded, not the temporary GeoTIFF, because that file is
            ' deleted below.
            CreateXMLPar(g_MW.Project.FileName, parfile, outshape, inputGridFile, fltype.KT3D_contour_shape)
            ' When stochastic is set, the completion message is skipped.
            If Not stochastic Then
                MsgBox("Done! The contour shapefile has been generated.", vbInformation, "Done")
            End If
        Catch ex As Exception
            MsgBox("An error occurred generating the contour.", vbInformation, "Failure")
        End Try

        ' Paths differ only when a conversion was attempted. A pre-existing temp .tif used after a
        ' failed conversion is deleted here too.
        If inputGridFileTif <> inputGridFile Then
            Try
                ' A failed delete is ignored so that the cursor is still reset and the form still
                ' closes.
                Kill(inputGridFileTif)
            Catch
            End Try
        End If

        Me.Cursor = Cursors.Default
        Me.Close()

    End Sub

    ''' <summary>
    ''' Fills dblArr in place and returns False when the user cancels or an entry is not a number;
    ''' callers stop on False. At most 1000 levels are kept, and the user must agree before a longer
    ''' list is cut.
    ''' </summary>
    Private Function GetArr(ByRef dblArr() As Double) As Boolean
        Dim myarray() As String
        Dim i As Integer
        Dim n As Integer
        Dim Response_cnt As MsgBoxResult

        If Me.rdCI.Checked Then
            ' Int drops the fraction, so no level goes past the maximum: 0 to 10 by 3 gives 10/3 +
            ' 1 ≈ 4.33, which becomes 4 levels: 0, 3, 6, 9, and 0 to 10 by 4 gives 0, 4, 8.
            n = Int((CDbl(tb_max.Text) - CDbl(tb_min.Text)) / CDbl(Interval_box.Text)) + 1
            ' A YesNo box returns only Yes or No, so one of the two branches below always returns.
            ' Min 0, max 5000, interval 1 gives n = 5001; Yes keeps the levels 0 to 999.
            If n > 1000 Then
                Dim Style As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question
                Response_cnt = MsgBox("Number of contours (" & n & ") exceeded max number of contours (1000)" & vbCr & vbLf &
                "Only first 1000 contours will be generated!" & vbCr & vbLf &
                "Do you want to continue? ", Style, "Warning")
                If Response_cnt = MsgBoxResult.Yes Then
                    ReDim dblArr(999)
                    For i = 0 To 999
                        dblArr(i) = CDbl(tb_min.Text) + CDbl(Interval_box.Text) * i
                    Next
                    Return True
                ElseIf Response_cnt = MsgBoxResult.No Then
                    Return False
                End If
            Else
                ReDim dblArr(n - 1)
                For i = 0 To n - 1
                    dblArr(i) = CDbl(tb_min.Text) + CDbl(Interval_box.Text) * i
                Next
                Return True
            End If
        Else
            ' Splitting on single spaces makes a doubled space or empty text produce an empty
            ' entry, which fails IsNumeric below and stops with the message.
            myarray = tb_FLInterval.Text.Split(" ")
            ' n is the last index, one less than the entry count: "1 2 3" gives n = 2 and dblArr(0
            ' to 2).
            n = myarray.GetUpperBound(0)
            If n > 1000 Then
                Dim Style As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question
                Response_cnt = MsgBox("Number of contours (" & n & ") exceeded max number of contours (1000)" & vbCr & vbLf &
                "Only first 1000 contours will be generated!" & vbCr & vbLf &
                "Do you want to continue? ", Style, "Warning")
                If Response_cnt = MsgBoxResult.Yes Then
                    ReDim dblArr(999)
                    For i = 0 To 999
                        ' On the truncated path only the first 1000 entries are checked, and later
                        ' ones are ignored.
                        If Not IsNumeric(myarray(i)) Then
                            MsgBox("Please specify only numbers for the fixed level contour values.", MsgBoxStyle.Exclamation, "Only Numbers in Fixed Level Intervals")
                            Return False
                        End If
                        dblArr(i) = Convert.ToDouble(myarray(i))
                    Next
                    Return True
                ElseIf Response_cnt = MsgBoxResult.No Then
                    Return False
                End If
            Else
                ReDim dblArr(n)
                For i = 0 To myarray.GetUpperBound(0)
                    If Not IsNumeric(myarray(i)) Then
                        MsgBox("Please specify only numbers for the fixed level contour values.", MsgBoxStyle.Exclamation, "Only Numbers in Fixed Level Intervals")
                        Return False
                    End If
                    dblArr(i) = Convert.ToDouble(myarray(i))
                Next
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Entering the form starts generation the same way the generate button does.
    ''' </summary>
    Private Sub frmContour_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        Call doCreateContour(txtOutputSF, addtomap)
    End Sub

    Private Sub GenerateContour_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim icount As Integer

        ' take input grid from current map layer
        icount = g_MW.Layers.CurrentLayer
        If inputGridFile = "" Then
            inputGridFile = g_MW.Layers(icount).GetGridObject.Filename
        End If

        Dim grid As New MapWinGIS.Grid
        grid.Open(inputGridFile, MapWinGIS.GridDataType.UnknownDataType, True, MapWinGIS.GridFileType.UseExtension, Nothing)
        ' take max and min values of r.v. from grid file and assign to textboxes
        If Not use_contInterval Then
            Dim gridMax As Single
            Dim gridMin As Single = 1.0E+20
            gridMax = -1.0E+20
            ' Setting these boxes raises their TextChanged handlers, which clear the log-level
            ' option.
            tb_min.Text = grid.Minimum
            tb_max.Text = grid.Maximum
            rdCI.Checked = True
            rdFl.Checked = False
            grid.Close()
        End If
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Drag state for moving the borderless form by pressing and dragging on the lower panel.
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
            ' e.X is measured within the panel, which moves with the form, so the form follows the
            ' grab point: grabbed at x 40 and moved to 55, it shifts 15 right.
            Me.Left += e.X - _MouseX
            Me.Top += e.Y - _MouseY
        End If
    End Sub

    Private Sub SplitContainer2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub cb_log_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_log.CheckedChanged
        ' Builds one power of ten per whole order between the minimum and maximum and puts them in
        ' the fixed-level box. Nothing happens while use_contInterval is set.
        Dim mylist = ""
        If use_contInterval = False Then
            ' Log levels need a numeric range with a minimum above zero; otherwise the option
            ' goes back off and the fixed-level text is cleared.
            If Not IsNumeric(tb_min.Text) OrElse Not IsNumeric(tb_max.Text) OrElse CDbl(tb_min.Text) <= 0 Then
                ' Unchecking below fires this handler again, and the message shows only while the
                ' box is checked, so it appears once.
                If Me.cb_log.Checked Then MsgBox("Log levels need a minimum above zero.", MsgBoxStyle.Exclamation, "Log Levels")
                cb_log.Checked = False
                tb_FLInterval.Text = ""
                Exit Sub
            End If
            Dim grdMin = CDbl(tb_min.Text)
            Dim grdMax = CDbl(tb_max.Text)
            ' Log10 is rounded to the nearest whole order, so min 0.03 (−1.52) and max 450 (2.65)
            ' give orders −2 to 3, listing 0.01 0.1 1 10 100 1000.
            Dim minOrder As Integer = Math.Log10(grdMin)
            Dim maxOrder As Integer = Math.Log10(grdMax)
            Dim i As Integer
            If Me.cb_log.Checked = True Then
                For i = minOrder To maxOrder
                    ' Each level is a Double rendered as text, such as 0.01 or 1000, separated by
                    ' single spaces to match GetArr's split.
                    mylist = mylist & (10 ^ i)
                    If i < maxOrder Then
                        mylist = mylist & " "
                    End If
                Next
                tb_FLInterval.Text = mylist
            Else
                tb_FLInterval.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the option runs its handler, which empties the fixed-level list, so log levels from
    ''' an old range are not kept.
    ''' </summary>
    Private Sub tb_min_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_min.TextChanged
        cb_log.Checked = False
    End Sub

    Private Sub tb_max_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_max.TextChanged
        cb_log.Checked = False
    End Sub

    ''' <summary>
    ''' Sets the shared flag that makes the load handler keep the range boxes as they are and makes
    ''' the log option do nothing.
    ''' </summary>
    Private Sub cb_contour_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_contour.CheckedChanged
        If cb_contour.Checked Then
            use_contInterval = True
        Else
            use_contInterval = False
        End If
    End Sub
End Class
