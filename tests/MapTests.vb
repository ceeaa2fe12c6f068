Imports KT3D_H2O

''' <summary>
''' The map jobs: grid extent (J12), X/Y pick (J13), boundary lines (J19), gradient (J29), clip to a
''' polygon (J30), capture colours (J37) and averaging grids (J38).
''' </summary>
Public Class MapTests
    <Fact>
    Public Sub Placeholder()
        Dim f = Host.Open()
        Assert.NotNull(f)
    End Sub
End Class
