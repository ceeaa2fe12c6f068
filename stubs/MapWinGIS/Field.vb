' Stand-in for MapWinGIS: Field, one attribute column of a shapefile.
Namespace MapWinGIS

    Public Class Field
        Public Property Name As String = ""
        Public Property Type As FieldType = FieldType.STRING_FIELD
        Public Property Width As Integer
        Public Property Precision As Integer
        Public Property Key As String = ""

        ''' <summary>
        ''' Always 0 here; MapWinGIS gives the last error's code.
        ''' </summary>
        Public ReadOnly Property LastErrorCode As Integer
            Get
                Return 0
            End Get
        End Property

        Public Function ErrorMsg(ByVal ErrorCode As Integer) As String
            Return Errors.Message(ErrorCode)
        End Function

        Public Function get_ErrorMsg(ByVal ErrorCode As Integer) As String
            Return Errors.Message(ErrorCode)
        End Function
    End Class

End Namespace
