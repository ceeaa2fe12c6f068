' Stand-in for the MapWindow 4 GIS host program: its start.
' Usage: MapWindow.exe [project file]. The project file name is what the plug-in reads as
' Project.FileName.
Module Program

    <STAThread()> _
    Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        Application.Run(New MainForm(If(args.Length > 0, args(0), "")))
    End Sub

End Module
