''' <summary>
''' Grid column whose cells are CalendarCell, edited with a date picker.
''' </summary>
Public Class CalendarColumn
    Inherits DataGridViewColumn

    Public Sub New()
        MyBase.New(New CalendarCell())
    End Sub
End Class
