''' <summary>
''' The About window: name, version, description and author of the plug-in.
''' </summary>
Public Class frmIntro

    Private Sub frmIntro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lbl_version.Text = "Version " & App.VersionString
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

End Class
