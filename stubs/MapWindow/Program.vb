' Stand-in for the MapWindow 4 GIS host program: its start.
' Usage: MapWindow.exe [project file]. The project file name is what the plug-in reads as
' Project.FileName.
Module Program

    <STAThread()> _
    Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        ' On .NET an exception a handler lets out is shown and the program goes on; Mono's
        ' WinForms ends the process unless a ThreadException handler takes it.
        AddHandler Application.ThreadException, Sub(sender, e) MessageBox.Show(e.Exception.Message, "MapWindow", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Application.Run(New MainForm(If(args.Length > 0, args(0), "")))
    End Sub

End Module
