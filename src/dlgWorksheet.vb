''' <summary>
''' Lists the sheet names in listsheets. OK returns the chosen one in selected_sheet, counted from
''' 1 (0 when none is chosen).
''' </summary>
Public Class dlgWorksheet

    Private Sub dlgWorksheet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The callers fill listsheets from the start and may leave trailing slots empty, so the
        ' list position stays the index into listsheets.
        lb_sheets.Items.Clear()
        If listsheets IsNot Nothing Then
            For Each sht As String In listsheets
                If sht IsNot Nothing Then lb_sheets.Items.Add(sht)
            Next
        End If
        If lb_sheets.Items.Count > 0 Then lb_sheets.SelectedIndex = 0
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        selected_sheet = lb_sheets.SelectedIndex + 1
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
