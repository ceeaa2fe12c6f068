' Stand-in for MapWinUtility: ColoringSchemeTools, grid legends written to and read from a
' legend file (XML: root <ColoringScheme>, one <Break LowValue HighValue LowColor HighColor Caption>
' per colour break; colours as the breaks hold them).
Imports System.Globalization
Imports System.Xml
Imports MapWinGIS

Namespace MapWinUtility

    Public Class ColoringSchemeTools
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        ' Fills scheme with the breaks of the file; False when the file can't be read.
        Public Shared Function ImportScheme(ByVal scheme As GridColorScheme, ByVal Filename As String) As Boolean
            If scheme Is Nothing OrElse Not File.Exists(Filename) Then Return False
            Try
                Dim doc As New XmlDocument
                doc.Load(Filename)
                scheme.Clear()
                For Each el As XmlElement In doc.GetElementsByTagName("Break")
                    Dim brk As New GridColorBreak
                    brk.LowValue = Double.Parse(el.GetAttribute("LowValue"), Inv)
                    brk.HighValue = Double.Parse(el.GetAttribute("HighValue"), Inv)
                    brk.LowColor = UInteger.Parse(el.GetAttribute("LowColor"), Inv)
                    brk.HighColor = UInteger.Parse(el.GetAttribute("HighColor"), Inv)
                    brk.Caption = el.GetAttribute("Caption")
                    scheme.InsertBreak(brk)
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' layer: the host's MapWindow.Interfaces.Layer; its ColoringScheme (a GridColorScheme) is written.
        Public Shared Function ExportScheme(ByVal layer As Object, ByVal Filename As String) As Boolean
            Dim scheme = TryCast(layer.ColoringScheme, GridColorScheme)
            If scheme Is Nothing Then Return False
            Try
                Dim doc As New XmlDocument
                Dim root = doc.CreateElement("ColoringScheme")
                root.SetAttribute("Type", "Grid")
                doc.AppendChild(root)
                For i = 0 To scheme.NumBreaks - 1
                    Dim brk = scheme.Break(i)
                    Dim el = doc.CreateElement("Break")
                    el.SetAttribute("LowValue", brk.LowValue.ToString("R", Inv))
                    el.SetAttribute("HighValue", brk.HighValue.ToString("R", Inv))
                    el.SetAttribute("LowColor", brk.LowColor.ToString(Inv))
                    el.SetAttribute("HighColor", brk.HighColor.ToString(Inv))
                    el.SetAttribute("Caption", brk.Caption)
                    root.AppendChild(el)
                Next
                doc.Save(Filename)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

End Namespace
