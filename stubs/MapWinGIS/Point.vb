' Stand-in for MapWinGIS: Point, one vertex of a shape.
Namespace MapWinGIS

    Public Class Point
        Public Property x As Double
        Public Property y As Double
        Public Property z As Double

        ''' <summary>
        ''' Always 0 in this stub, unlike MapWinGIS, where it gives the error code of the point's
        ''' last failed call.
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

    Friend Module Errors
        Friend Const tkNO_ERROR As Integer = 0
        Friend Const tkINDEX_OUT_OF_BOUNDS As Integer = 1
        Friend Const tkFILE_ERROR As Integer = 2
        Friend Const tkNOT_EDITING As Integer = 3
        Friend Const tkINCOMPATIBLE_SHAPE As Integer = 4
        Friend Const tkUNSUPPORTED_FILE As Integer = 5

        Friend Function Message(ByVal code As Integer) As String
            Select Case code
                Case tkNO_ERROR : Return "No Error"
                Case tkINDEX_OUT_OF_BOUNDS : Return "Index out of bounds"
                Case tkFILE_ERROR : Return "File read or write error"
                Case tkNOT_EDITING : Return "Not in editing mode"
                Case tkINCOMPATIBLE_SHAPE : Return "Shape type does not match the shapefile type"
                Case tkUNSUPPORTED_FILE : Return "Unsupported file type"
                Case Else : Return "Unknown error " & code
            End Select
        End Function
    End Module

End Namespace
