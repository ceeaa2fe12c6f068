' Lets the user pick two gridded binary files of the same kind (.kbf or .cbf), reads each file's
' grid header into a set of fields ending in 1 or 2, and shows its origin, cell size and cell
' count. Pressing OK runs combine, which asks for an output path and writes every time slice of
' file one and then every slice of file two, flipping the rows of each slice before writing. If
' the output path equals one of the inputs, only the other file's slices are written to it, each
' with the "A" flag. Both file buttons must succeed first, because combine checks the header
' counts those reads fill. Dragging the second panel of SplitContainer2 moves the whole form.
Option Strict Off
Option Explicit On
Public Class dlg_combine

    ''' <summary>
    ''' Origin, rotation and cell sizes of file one; in VB.NET the single As Double applies to every
    ''' name in the list.
    ''' </summary>
    Dim ixmin1, iymin1, irot1, idx1, idy1 As Double
    ''' <summary>
    ''' The same header values for file two, filled by the second file button.
    ''' </summary>
    Dim ixmin2, iymin2, irot2, idx2, idy2 As Double
    ''' <summary>
    ''' Cell counts and slice count of file one; they stay zero until a header read succeeds, which
    ''' combine treats as "not loaded", and itm1 sizes the slice dimension of the read buffer.
    ''' </summary>
    Dim ix1, iy1, iz1, itm1 As Integer
    ''' <summary>
    ''' Counts for file two, with the same zero-until-read rule.
    ''' </summary>
    Dim ix2, iy2, iz2, itm2 As Integer
    ''' <summary>
    ''' Shared by the second file picker and the save dialog, and set from file one's extension so
    ''' both offer only that kind.
    ''' </summary>
    Private Filter As String

    'Shift Drift By form to new Location
    Private _MouseDown As Boolean
    ''' <summary>
    ''' Press position relative to the panel, used as the anchor for each drag step.
    ''' </summary>
    Private _MouseX As Integer
    Private _MouseY As Integer
    Private Sub SplitContainer2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        ' Set _MouseDown to true and record X and Y
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub
    Private Sub SplitContainer2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        ' Only do something if _MouseDown is true
        If _MouseDown Then
            ' The panel moves with the form, so e.X is measured from where the panel now sits and
            ' the difference from the press point is the step; pressing at (10,10) and moving to
            ' (15,12) shifts the form 5 right and 2 down.
            Me.Left += e.X - _MouseX
            Me.Top += e.Y - _MouseY
        End If
    End Sub
    Private Sub SplitContainer2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        ' Releasing the button stops later mouse moves from shifting the form.
        _MouseDown = False
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub btn_kbffile1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_kbffile1.Click
        Dim tfilter As String
        Dim ttitle As String
        ttitle = "Select Kriging Binary File."
        ' File one may be either kind, so both extensions are offered; file one then decides the
        ' kind for the second picker and the output.
        tfilter = "KT3D_H20 Kriging Binary File (*.kbf)|*.kbf" & "|" & "KT3D_H20 Capture Binary File (*.cbf)|*.cbf"
        openfile(ttitle, tfilter, fnam)
        ' An empty name ends the handler before any header read, so the earlier fields and boxes
        ' stay as they were.
        If fnam = "" Then Exit Sub
        Me.tb_kbffile1.Text = fnam

        ' msg is preset to a fixed-width "OK" buffer and its length is passed with it; the read
        ' fills file one's origin, rotation, cell sizes and x, y, z and slice counts.
        msg = "OK                                                                                            " : Call UTL_readPBFSize(msg, ixmin1, iymin1, irot1, idx1, idy1, ix1, iy1, iz1, itm1, fnam, Len(msg), Len(fnam))
        ' Success means msg still equals the padded OK exactly; any other text is shown trimmed
        ' and the boxes are not updated.
        If (msg <> "OK                                                                                            ") Then MsgBox(Trim(msg)) : Exit Sub
        Me.tb_xmn1.Text = ixmin1 : Me.tb_xsiz1.Text = idx1 : Me.tb_nx1.Text = ix1
        Me.tb_ymn1.Text = iymin1 : Me.tb_ysiz1.Text = idy1 : Me.tb_ny1.Text = iy1
    End Sub

    Private Sub dlg_combine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btn_kbffile2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_kbffile2.Click
        Dim ttitle As String
        ttitle = "Select Kriging Binary File."

        ' Only file one's extension is offered here; if file one has neither extension, Filter
        ' keeps whatever value it held before.
        If IO.Path.GetExtension(tb_kbffile1.Text) = ".kbf" Then
            Filter = "KT3D_H20 Kriging Binary File (*.kbf)|*.kbf"
        ElseIf IO.Path.GetExtension(tb_kbffile1.Text) = ".cbf" Then
            Filter = "KT3D_H20 Capture Binary File (*.cbf)|*.cbf"
        End If

        openfile(ttitle, Filter, fnam)
        If fnam = "" Then Exit Sub
        Me.tb_kbffile2.Text = fnam

        ' Same header read as for file one, filling the file-two fields instead.
        msg = "OK                                                                                            " : Call UTL_readPBFSize(msg, ixmin2, iymin2, irot2, idx2, idy2, ix2, iy2, iz2, itm2, fnam, Len(msg), Len(fnam))
        If (msg <> "OK                                                                                            ") Then MsgBox(Trim(msg)) : Exit Sub
        Me.tb_xmn2.Text = ixmin2 : Me.tb_xsiz2.Text = idx2 : Me.tb_nx2.Text = ix2
        Me.tb_ymn2.Text = iymin2 : Me.tb_ysiz2.Text = idy2 : Me.tb_ny2.Text = iy2
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        'Error Exits
        If combine() = False Then Exit Sub

        MyBase.Close()

    End Sub
    Function combine() As Boolean
        ' Reading a file's header is the only thing that sets these counts, so a zero here means
        ' that file button has not yet succeeded.
        If ix1 <= 0 Or iy1 <= 0 Or ix2 <= 0 Or iy2 <= 0 Then MsgBox("Select both binary files first.") : Return False
        'Set Filter based on File One
        If IO.Path.GetExtension(tb_kbffile1.Text) = ".kbf" Then
            Filter = "KT3D_H20 Kriging Binary File (*.kbf)|*.kbf"
        ElseIf IO.Path.GetExtension(tb_kbffile1.Text) = ".cbf" Then
            Filter = "KT3D_H20 Capture Binary File (*.cbf)|*.cbf"
        End If

        savedlg.Filter = Filter
        Dim dummy As Double
        Dim fnam As String
        savedlg.FileName = IO.Path.GetFileNameWithoutExtension(fnam)
        ' Cancelling the save dialog returns False and leaves the dialog open.
        If savedlg.ShowDialog <> Windows.Forms.DialogResult.OK Then Return False
        fnam = savedlg.FileName


        ' This is a plain string compare, so the same file written with different case or path
        ' form falls through to the new-output branch.
        If fnam = tb_kbffile1.Text Then
            'Dim before After Arrays
            Dim iXlb(ix2 - 2) As Double
            Dim iYlb(iy2 - 2) As Double
            Dim val2(ix2 - 1, iy2 - 1, itm2 - 1) As Double
            Dim tslices2(itm2 - 1) As Integer
            Dim ix As Integer
            Dim iy As Integer

            'Read in File 2 to be written first
            msg = "OK                                                                                            " : Call UTL_readPBF(dummy, ix2, iy2, iz2, iXlb(0), iYlb(0), ixmin2, iymin2, irot2, itm2, tslices2(0), val2(0, 0, 0), msg, tb_kbffile2.Text, Len(msg), Len(tb_kbffile2.Text))
            If (msg <> "OK                                                                                            ") Then MsgBox(Trim(msg)) : Return False

            ' Uniform spacings from the header cell size: 5 columns of size 10 give four entries
            ' of 10.
            Dim iXl(ix2 - 2) As Double
            For ix = 0 To ix2 - 2
                iXl(ix) = idx2
            Next
            Dim iYl(iy2 - 2) As Double
            For iy = 0 To iy2 - 2
                iYl(iy) = idy2
            Next
            ' Write all binary Slices to New File for Each Array
            For i = 1 To itm2
                Dim val2p(ix2 - 1, iy2 - 1, 0) As Double
                For ix = 0 To ix2 - 1
                    For iy = 0 To iy2 - 1
                        ' Row flip: with 4 rows, source row 0 lands in row 3 and row 3 in row 0.
                        val2p(ix, iy2 - iy - 1, 0) = val2(ix, iy, i - 1)
                    Next
                Next
                Dim ttmp2(0) As Integer
                ttmp2(0) = tslices2(i - 1)
                ' The title is 12 characters plus 37 spaces, matching the fixed length 49 passed;
                ' every write here uses the "A" flag, the same flag the last branch uses after its
                ' first slice.
                msg = "OK                                                                                            " : Call UTL_writePBF(dummy, ix2, iy2, iz2, iXl(0), iYl(0), ixmin2, iymin2, irot2, 1, ttmp2(0), val2p(0, 0, 0), msg, fnam, "Kriging Data" & Space(37), "A", Len(msg), Len(fnam), 49, Len("A"))
                If (msg <> "OK                                                                                            ") Then MsgBox(Trim(msg)) : Return False
            Next 'i
        ElseIf fnam = tb_kbffile2.Text Then
            'Dim before After Arrays
            Dim iXlb(ix1 - 2) As Double
            Dim iYlb(iy1 - 2) As Double
            Dim val2(ix1 - 1, iy1 - 1, itm1 - 1) As Double
            Dim tslices2(itm1 - 1) As Integer
            Dim ix As Integer
            Dim iy As Integer

            ' The output is file two, so file one's slices are read and written to it with "A",
            ' mirroring the branch above.
            msg = "OK                                                                                            " : Call UTL_readPBF(dummy, ix1, iy1, iz1, iXlb(0), iYlb(0), ixmin1, iymin1, irot1, itm1, tslices2(0), val2(0, 0, 0), msg, tb_kbffile1.Text, Len(msg), Len(tb_kbffile1.Text))
            If (msg <> "OK                                                                                            ") Then MsgBox(Trim(msg)) : Return False

            Dim iXl(ix1 - 2) As Double
            For ix = 0 To ix1 - 2
                iXl(ix) = idx1
            Next
            Dim iYl(iy1 - 2) As Double
            For iy = 0 To iy1 - 2
                iYl(iy) = idy1
            Next
            ' Write all binary Slices to New File for Each Array
            For i = 1 To itm1
                Dim val2p(ix1 - 1, iy1 - 1, 0) As Double
                For ix = 0 To ix1 - 1
                    For iy = 0 To iy1 - 1
                        val2p(ix, iy1 - iy - 1, 0) = val2(ix, iy, i - 1)
                    Next
                Next
                Dim ttmp2(0) As Integer
                ttmp2(0) = tslices2(i - 1)
                msg = "OK                                                                                            " : Call UTL_writePBF(dummy, ix1, iy1, iz1, iXl(0), iYl(0), ixmin1, iymin1, irot1, 1, ttmp2(0), val2p(0, 0, 0), msg, fnam, "Kriging Data" & Space(37), "A", Len(msg), Len(fnam), 49, Len("A"))
                If (msg <> "OK                                                                                            ") Then MsgBox(Trim(msg)) : Return False
            Next 'i
        Else
            'Dim before After Arrays
            Dim iXlb(ix1 - 2) As Double
            Dim iYlb(iy1 - 2) As Double
            Dim val2(ix1 - 1, iy1 - 1, itm1 - 1) As Double
            Dim tslices2(itm1 - 1) As Integer
            Dim ix As Integer
            Dim iy As Integer

            msg = "OK                                                                                            " : Call UTL_readPBF(dummy, ix1, iy1, iz1, iXlb(0), iYlb(0), ixmin1, iymin1, irot1, itm1, tslices2(0), val2(0, 0, 0), msg, tb_kbffile1.Text, Len(msg), Len(tb_kbffile1.Text))
            If (msg <> "OK                                                                                            ") Then MsgBox(Trim(msg)) : Return False

            Dim iXl(ix1 - 2) As Double
            For ix = 0 To ix1 - 2
                iXl(ix) = idx1
            Next
            Dim iYl(iy1 - 2) As Double
            For iy = 0 To iy1 - 2
                iYl(iy) = idy1
            Next
            ' Write all binary Slices to New File for Each Array
            For i = 1 To itm1
                Dim val2p(ix1 - 1, iy1 - 1, 0) As Double
                For ix = 0 To ix1 - 1
                    For iy = 0 To iy1 - 1
                        val2p(ix, iy1 - iy - 1, 0) = val2(ix, iy, i - 1)
                    Next
                Next
                Dim ttmp2(0) As Integer
                ttmp2(0) = tslices2(i - 1)
                msg = "OK                                                                                            "
                ' Only the very first slice of a new output uses the "N" flag; every later write
                ' in this branch, file two's included, uses "A".
                If (i = 1) Then
                    Call UTL_writePBF(dummy, ix1, iy1, iz1, iXl(0), iYl(0), ixmin1, iymin1, irot1, 1, ttmp2(0), val2p(0, 0, 0), msg, fnam, "Kriging Data" & Space(37), "N", Len(msg), Len(fnam), 49, Len("N"))
                Else
                    Call UTL_writePBF(dummy, ix1, iy1, iz1, iXl(0), iYl(0), ixmin1, iymin1, irot1, 1, ttmp2(0), val2p(0, 0, 0), msg, fnam, "Kriging Data" & Space(37), "A", Len(msg), Len(fnam), 49, Len("A"))
                End If
                If (msg <> "OK                                                                                            ") Then MsgBox(Trim(msg)) : Return False
            Next 'i
            'Dim before After Arrays
            ReDim val2(ix2 - 1, iy2 - 1, itm2 - 1)
            ReDim iXlb(ix2 - 2)
            ReDim iYlb(iy2 - 2)
            ' Spacings are rebuilt from file two's cell sizes, so its slices keep their own
            ' geometry rather than file one's.
            ReDim iXl(ix2 - 2)
            For ix = 0 To ix2 - 2
                iXl(ix) = idx2
            Next
            ReDim iYl(iy2 - 2)
            For iy = 0 To iy2 - 2
                iYl(iy) = idy2
            Next
            ReDim tslices2(itm2 - 1)
            ' The read must follow the ReDims, since it fills buffers sized for file two.
            msg = "OK                                                                                            " : Call UTL_readPBF(dummy, ix2, iy2, iz2, iXlb(0), iYlb(0), ixmin2, iymin2, irot2, itm2, tslices2(0), val2(0, 0, 0), msg, tb_kbffile2.Text, Len(msg), Len(tb_kbffile2.Text))
            If (msg <> "OK                                                                                            ") Then MsgBox(Trim(msg)) : Return False
            ' Write all binary Slices to New File for Each Array
            For i = 1 To itm2
                Dim val2p(ix2 - 1, iy2 - 1, 0) As Double
                For ix = 0 To ix2 - 1
                    For iy = 0 To iy2 - 1
                        val2p(ix, iy2 - iy - 1, 0) = val2(ix, iy, i - 1)
                    Next
                Next
                Dim ttmp2(0) As Integer
                ttmp2(0) = tslices2(i - 1)
                ' Written with file two's own origin, rotation and counts after all of file one's
                ' slices.
                msg = "OK                                                                                            " : Call UTL_writePBF(dummy, ix2, iy2, iz2, iXl(0), iYl(0), ixmin2, iymin2, irot2, 1, ttmp2(0), val2p(0, 0, 0), msg, fnam, "Kriging Data" & Space(37), "A", Len(msg), Len(fnam), 49, Len("A"))
                If (msg <> "OK                                                                                            ") Then MsgBox(Trim(msg)) : Return False
            Next 'i
        End If

        'End Routine
        Return True
    End Function
End Class
