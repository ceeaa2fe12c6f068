Imports System.Xml
''' <summary>
''' Writes the legend entry of a layer file into a legend (.mwleg) document.
''' </summary>
Public Class XmlShapeLegendKT3D
    ''' <summary>
    ''' Adds a Layer element naming the file under parent.
    ''' </summary>
    Public Sub AddLayerElement(ByVal doc As XmlDocument, ByVal filename As String, ByVal parent As XmlNode)
        Dim layer As XmlElement = doc.CreateElement("Layer")
        layer.SetAttribute("Name", System.IO.Path.GetFileNameWithoutExtension(filename))
        layer.SetAttribute("FileName", filename)
        parent.AppendChild(layer)
    End Sub
End Class
