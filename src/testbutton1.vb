''' <summary>
''' Empty designer user control with no behaviour of its own.
''' </summary>
Friend Class testbutton1

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
