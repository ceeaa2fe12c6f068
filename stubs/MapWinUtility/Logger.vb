' Stand-in for MapWinUtility: Logger, debug messages to standard error.
Namespace MapWinUtility

    Public Class Logger

        Public Shared Sub Dbg(ByVal msg As String)
            Console.Error.WriteLine(Date.Now.ToString("HH:mm:ss") & " " & msg)
        End Sub

    End Class

End Namespace
