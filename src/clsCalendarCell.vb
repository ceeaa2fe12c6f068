' Lets a DataGridView column edit dates with a date picker. CalendarCell formats its value as a
' short date and names CalendarEditingControl as its editor type, so the grid hosts that picker
' when an edit starts. InitializeEditingControl then loads the cell value into the picker. The
' picker's OnValueChanged marks the current cell dirty, so the grid treats the edit as a pending
' change and reads the date back as short-date text.
Option Strict On

Public Class CalendarCell
    Inherits DataGridViewTextBoxCell

    Public Sub New()
        ' The "d" standard format shows the value as a short date in the current culture. This
        ' matches the picker's Short format and the ToShortDateString text that the editor
        ' returns.
        Style.Format = "d"
    End Sub

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, _
            ByVal initialFormattedValue As Object, _
            ByVal dataGridViewCellStyle As DataGridViewCellStyle)

        ' The base call sets up the grid's shared editing control first. The grid creates that
        ' control from EditType, so the cast below holds only while EditType returns
        ' CalendarEditingControl.
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, _
            dataGridViewCellStyle)
        Dim ctl As CalendarEditingControl = CType(DataGridView.EditingControl, CalendarEditingControl)

        ' An empty or null cell starts the picker at the default new row value. Otherwise
        ' CDate must be able to convert the cell value, so it has to hold a date or a string
        ' in a date format the current culture accepts.
        If Value Is Nothing OrElse IsDBNull(Value) OrElse (TypeOf Value Is String AndAlso CStr(Value).Length = 0) Then
            ' DefaultNewRowValue is DateTime.Now, so an empty cell opens at the current date and
            ' time.
            ctl.Value = CDate(DefaultNewRowValue)
        Else
            ctl.Value = CDate(Value)
        End If
    End Sub

    ''' <summary>
    ''' The grid reads this to decide which control to host while editing. It must stay in step with
    ''' the cast in InitializeEditingControl, or that cast throws InvalidCastException.
    ''' </summary>
    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(CalendarEditingControl)
        End Get
    End Property

    ''' <summary>
    ''' Declaring DateTime lets the grid convert the editor's short-date text back into a DateTime
    ''' value for the cell.
    ''' </summary>
    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(DateTime)
        End Get
    End Property

    ''' <summary>
    ''' A new DateTime.Now is returned on each read, so each new row and each empty cell opened for
    ''' editing gets the time of that read.
    ''' </summary>
    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return DateTime.Now
        End Get
    End Property
End Class

''' <summary>
''' A DateTimePicker that the grid hosts as its cell editor. It keeps the grid, the row index and
''' the changed flag that the interface asks for, and it reports its value as short-date text.
''' </summary>
Friend Class CalendarEditingControl
    Inherits DateTimePicker
    Implements IDataGridViewEditingControl

    Private dataGridViewControl As DataGridView
    ''' <summary>
    ''' OnValueChanged sets this flag, and EditingControlValueChanged exposes it to the grid.
    ''' </summary>
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer

    Public Sub New()

        Me.Format = DateTimePickerFormat.[Short]
    End Sub

    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' Returns the short date only, so the time part of the picker's value is dropped when
            ' the grid reads the edit back.
            Return Value.ToShortDateString()
        End Get
        Set(ByVal value As Object)
            ' Values that are not strings are ignored. A string that DateTime.Parse cannot read in
            ' the current culture throws FormatException.
            If TypeOf value Is String Then
                Me.Value = DateTime.Parse(CStr(value))
            End If
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Value.ToShortDateString()
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = dataGridViewCellStyle.Font
        Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
        Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor
    End Sub

    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(ByVal value As Integer)
            rowIndexNum = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements _
        IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Masking with Keys.KeyCode strips Shift, Ctrl and Alt, so Shift+Left still counts as
        ' Left. The listed navigation keys stay with the picker, which uses them to move between
        ' date parts and days. Every other key returns False and is left to the grid.
        Select Case key And Keys.KeyCode
            Case Keys.Left, Keys.Up, Keys.Right, Keys.Down, Keys.Home, Keys.[End], Keys.PageDown, Keys.PageUp
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' selectAll is ignored, and the picker keeps its current state when editing starts.
    ''' </summary>
    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As _
        Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            ' False tells the grid that it need not move or resize the picker when the value
            ' changes.
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(ByVal Value As DataGridView)
            dataGridViewControl = Value
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(ByVal Value As Boolean)
            valueIsChanged = Value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property
    ''' <summary>
    ''' The flag is set before the grid is notified, so the grid's dirty handling already sees
    ''' EditingControlValueChanged as True. The call depends on EditingControlDataGridView having
    ''' been set by the grid that hosts the control.
    ''' </summary>
    Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)

        ' Notify the DataGridView that the contents of the cell
        ' have changed.
        valueIsChanged = True
        EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)
    End Sub

End Class
