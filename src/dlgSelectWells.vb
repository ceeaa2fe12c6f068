''' <summary>
''' Lists the wells in WellsNames (row 1) with check boxes. OK writes each check into row 0 of
''' WellsNames; cb_CombWels asks for one combined map instead of one map per well.
''' </summary>
Public Class dlgSelectWells

    Private Sub dlgSelectWells_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        clb_wells.Items.Clear()
        For i As Integer = 0 To WellsNames.GetUpperBound(1)
            clb_wells.Items.Add(CStr(WellsNames(1, i)), WellsNames(0, i) = True)
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        For i As Integer = 0 To WellsNames.GetUpperBound(1)
            WellsNames(0, i) = clb_wells.GetItemChecked(i)
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
