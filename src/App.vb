''' <summary>
''' Version of this plug-in as "major.minor.build", written into the project files.
''' </summary>
Module App
    Public ReadOnly Property VersionString() As String
        Get
            Dim v As Version = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version
            Return v.Major & "." & v.Minor & "." & v.Build
        End Get
    End Property
End Module
