' Holds two shared Single arrays, one copy for every instance of the form.
Imports ZedGraph
Imports System.math
Imports System.io
Imports MapWinUtility
Imports Microsoft.Office.Interop
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Xml.XPath
Partial Public Class frmKT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Upper bound 100000 gives 100001 elements.
    ''' </summary>
    Public Shared xrtot(100000) As Single
    ''' <summary>
    ''' Upper bound 1000000 gives 1000001 elements.
    ''' </summary>
    Public Shared yrtot(1000000) As Single

End Class
