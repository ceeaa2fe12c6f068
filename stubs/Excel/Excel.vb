' Stand-in for Microsoft.Office.Interop.Excel, the COM interop of the Excel host program.
' Excel cannot run here, so Workbooks.Open says so with an error; the other types only carry
' the typed members KT3D_H2O calls (mTools, frmExcel2SHP), so that the code around them builds.
Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Private m_books As New ExcelWorkbooks

        ''' <summary>
        ''' Visible only stores the value in this stub; in Excel, setting it shows or hides the
        ''' application window.
        ''' </summary>
        Public Property Visible() As Boolean

        Public ReadOnly Property Workbooks() As Workbooks
            Get
                Return m_books
            End Get
        End Property

        ''' <summary>
        ''' Quit does nothing in this stub, whereas Excel's Application.Quit closes the Excel
        ''' application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Interface Workbooks
        Function Open(ByVal Filename As String, Optional ByVal UpdateLinks As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing) As Workbook
    End Interface

    Friend Class ExcelWorkbooks
        Implements Workbooks

        Public Function Open(ByVal Filename As String, Optional ByVal UpdateLinks As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing) As Workbook Implements Workbooks.Open
            Throw New System.Runtime.InteropServices.COMException("Excel is not available here, so " & Filename & " cannot be opened through Excel.")
        End Function
    End Class

    Public Interface Workbook
        ReadOnly Property Worksheets() As Sheets
        Sub Close(Optional ByVal SaveChanges As Object = Nothing)
    End Interface

    Public Interface Sheets
        ReadOnly Property Count() As Integer
        Default ReadOnly Property Item(ByVal Index As Object) As Object
    End Interface

    Public Interface Worksheet
        ReadOnly Property Cells() As Range
        ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
        Sub Unprotect(Optional ByVal Password As Object = Nothing)
    End Interface

    Public Interface Range
        Default ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object
        ReadOnly Property [End](ByVal Direction As XlDirection) As Range
        ReadOnly Property Column() As Integer
        ReadOnly Property Row() As Integer
        Property Value() As Object
    End Interface

    Public Enum XlDirection
        xlToLeft = -4159
        xlUp = -4162
    End Enum

End Namespace
