' Dialog that fills a grid from a two-dimensional numeric array and shows per-column values and
' percentage totals. The form can be dragged by pressing and moving the mouse over the second
' panel of SplitContainer2. OK and Cancel close it with a matching DialogResult, and Button2
' closes it without setting one.
Imports System.Windows.Forms

Public Class dlg_CaptureStat

    Public Event DataError As DataGridViewDataErrorEventHandler

    'Declarations

    Public error_populate As Boolean = False
    Private Filter As String

    'Excel File Handling

    Private lcol, lrow, i, j As Integer
    Private header_exists As Boolean = True
    Private mrow() As Object
    Dim areas(1, 100) As Object
    Dim percap(1, 1, 1) As Double
    Dim icx, icy As Integer
    Dim drx, dry As Double

    Dim _MouseDown As Boolean
    Dim _MouseX As Integer
    Dim _MouseY As Integer

    Public newdrift As Boolean
    Public inputfile As String
    Dim er As Integer
    Dim welr As Integer


    ''' <summary>
    ''' Shows the error context in message boxes. For a ConstraintException it marks the row and
    ''' cell with error text and sets ThrowException to False so the grid does not rethrow.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
        MessageBox.Show("Error happened " & e.Context.ToString())

        If (e.Context = DataGridViewDataErrorContexts.Commit) Then
            MessageBox.Show("Commit error")
        End If
        If (e.Context = DataGridViewDataErrorContexts.CurrentCellChange) Then
            MessageBox.Show("Cell change")
        End If
        If (e.Context = DataGridViewDataErrorContexts.Parsing) Then
            MessageBox.Show("parsing error")
        End If
        If (e.Context = DataGridViewDataErrorContexts.LeaveControl) Then
            MessageBox.Show("leave control error")
        End If

        If (TypeOf (e.Exception) Is ConstraintException) Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(e.RowIndex).ErrorText = "an error"
            view.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = "an error"

            e.ThrowException = False
        End If


    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Index 0 of the array's first dimension holds fractions, index 1 holds counts and the last
    ''' index holds areas. Column 0 is skipped. Example: an area of 250 with tb_totalArea "1000"
    ''' shows "25.0" and adds 25 to the total.
    ''' </summary>
    Sub popul_dgv_w_header(ByVal array As Object)

        Dim n_r, n_c As Integer
        Dim t1, t2 As Single

        n_r = array.GetUpperBound(0)
        n_c = array.GetUpperBound(1)

        DGV_excel.Rows.Clear()

        ' The buffer has n_r+3 slots, but only slots 0, 1 and n_r+1 are set, so the other cells
        ' are Nothing. It is reused for every row, and j is the class field.
        ReDim mrow(n_r + 2)

        Try
            For j = 1 To (n_c)

                mrow(0) = FormatNumber(array(0, j) * 100, 1)
                mrow(1) = FormatNumber(array(1, j), 0)
                ' tb_totalArea.Text is converted to a number here. Text that cannot be converted
                ' throws, and the Catch below shows the message and leaves only the rows added so
                ' far.
                mrow(n_r + 1) = FormatNumber(array(n_r, j) / tb_totalArea.Text * 100, 1)
                t1 = t1 + array(1, j)
                t2 = t2 + (array(n_r, j) / tb_totalArea.Text * 100)

                DGV_excel.Rows.Add(mrow)
            Next

            tb_tot_perc.Text = FormatNumber((t2), 1)
            tb_tot_capArea.Text = FormatNumber((t1), 0)

            ' The grid is widened when there are more than ten data columns, which means more than
            ' ten grid rows.
            If (n_c > 10) Then
                DGV_excel.Width = 219
            Else
                DGV_excel.Width = 203
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' The press point is kept in panel coordinates. The panel moves with the form, so the offset
    ''' stays fixed while dragging.
    ''' </summary>
    Private Sub SplitContainer2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseDown
        _MouseDown = True
        _MouseX = e.X
        _MouseY = e.Y
    End Sub
    Private Sub SplitContainer2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseMove
        If _MouseDown = True Then
            ' For example, pressing at X=10 and moving to X=15 shifts the form 5 pixels right.
            Me.Left = Me.Left + e.X - _MouseX
            Me.Top = Me.Top + e.Y - _MouseY
        End If
    End Sub
    Private Sub SplitContainer2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer2.Panel2.MouseUp
        _MouseDown = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub dlg_FreqMapArea_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
