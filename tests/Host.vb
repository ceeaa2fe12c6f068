''' <summary>
''' The program's start, as the README's start command runs it: the host stand-in's main window,
''' which loads the plug-in; its menu "KT3D_H2O" opens the plug-in's main window.
''' </summary>
Public Module Host
    Public Main As MapWindow.MainForm

    ''' <summary>Starts the host (once) and opens frmKT3D through the plug-in's menu.</summary>
    Public Function Open() As KT3D_H2O.frmKT3D
        UI.Run(Sub()
                   If Main Is Nothing OrElse Main.IsDisposed Then
                       Main = New MapWindow.MainForm()
                       Main.Show()
                   End If
                   Main.ClickMenu("mwKT3D_H2O")
               End Sub)
        Return KT3D_H2O.mKT3D
    End Function

    ''' <summary>A new empty folder for a test's files; it becomes the current folder.</summary>
    Public Function NewFolder(ByVal name As String) As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "kt3dtest", name)
        If Directory.Exists(d) Then Directory.Delete(d, True)
        Directory.CreateDirectory(d)
        Directory.SetCurrentDirectory(d)
        Return d
    End Function
End Module
