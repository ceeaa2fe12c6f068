' Drop-down picker listing line widths 0 to 9 as ten stacked 20-pixel rows, each with a sample
' line drawn at that width and its number. Show wraps the control in a ContextMenuForm and copies
' the current layer's line size and outline colour. OnPaint records each row's rectangle in
' buttons for OnMouseMove and OnMouseClick to hit-test. A click sets LineWidth, which repaints and
' raises SelectedLineWidthChanged, then writes the width to the layer for line and polygon
' shapefiles and hides the form. Two fields hold a width: _LineWidth behind the LineWidth
' property, and _LineWith, which drives the painted highlight and is set only by Show.
Option Strict On

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Drawing.Design
Imports System.ComponentModel


<ToolboxItem(True), DefaultProperty("LineWidth"), DefaultEvent("SelectedLineWidthChanged"), ToolboxBitmap(GetType(LineWidthPicker), "LineWidthPicker"), Description("Provides color picker control that could be used in a model or non-model form.")> Partial Friend Class LineWidthPicker
  Inherits System.Windows.Forms.UserControl

  ''' <summary>
  ''' Layer index from Show; -1 means no layer, so clicks change only the control.
  ''' </summary>
  Private m_Handle As Integer
  Private m_AutoApply As Boolean = True
  ''' <summary>
  ''' Width read from the layer in Show; OnPaint highlights the row equal to it.
  ''' </summary>
  Private _LineWith As Integer
  Public _LineColor As Color = Color.Black
  <Category("Behavior"), Description("Occurs when the value of the Color property changes.")> Public Event SelectedLineWidthChanged As EventHandler

#Region "Enums"


#End Region

#Region "Variables"
  ''' <summary>
  ''' Backing field of LineWidth, defaulting to 1.
  ''' </summary>
  Private _LineWidth As Integer = 1
  Private _contextForm As ContextMenuForm
  Private _parentControl As Control
  ''' <summary>
  ''' Hit-test rectangles refreshed on each paint. Index 10 is never painted and stays
  ''' Rectangle.Empty, which contains no point.
  ''' </summary>
  Private buttons(10) As Rectangle
  Private lines(10) As Integer
  Private _currentHotTrack As Integer = -1
  Private _currentSelected As Integer = -1

#End Region

#Region "Constants"

  ''' <summary>
  ''' Ten 20-pixel rows span 200 pixels, plus one for the border.
  ''' </summary>
  Public Shared ReadOnly PreferredHeight As Integer = 201
  Public Shared ReadOnly PreferredWidth As Integer = 122

#End Region

#Region "Properties"

  ''' <summary>
  ''' Setting a width marks that row selected, repaints and raises SelectedLineWidthChanged, even
  ''' for an unchanged value.
  ''' </summary>
  <Category("Data"), Description("The LineWidth selected in the dialog"), DefaultValue(GetType(Integer), "1")> Public Property LineWidth() As Integer
    Set(ByVal Value As Integer)
      _LineWidth = Value
      SetLineWidth(Value)
      OnSelectedLineWidthChanged(EventArgs.Empty)
    End Set
    Get
      Return _LineWidth
    End Get
  End Property


  <Browsable(False)> Public Property LineName() As String
    Get
      ' Indices 0 to 8 come back as their number; 9, -1 and any other value give "Custom".
      If (_currentSelected > -1) AndAlso (_currentSelected < 9) Then
        Return CStr(_currentSelected)
      Else
        Return "Custom"
      End If
    End Get
    Set(ByVal value As String)

    End Set
  End Property

#End Region

#Region "Constructors"


  Public Sub New()
    InitializeComponent()
    SetLineWidthObjects()

    Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
    Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    Me.SetStyle(ControlStyles.ResizeRedraw, True)
    Me.SetStyle(ControlStyles.UserPaint, True)
  End Sub


#End Region

#Region "Public Methods"

  Public Sub Show(ByVal parent As Control, ByVal startLocation As Point, ByVal LayerHandle As Integer)
    _parentControl = parent
    m_Handle = LayerHandle

    Dim form As New ContextMenuForm()
    form.SetContainingControl(Me)
    form.Height = LineWidthPicker.PreferredHeight
    form.Width = 80


    _contextForm = form

    If LayerHandle <> -1 Then 'Layer might be -1 if none added to the map
      ' CInt rounds a fractional size to the nearest integer with halves to even, so 2.5 gives 2
      ' and 3.5 gives 4.
      _LineWith = CInt(g_MW.Layers.Item(g_MW.Layers.CurrentLayer).LineOrPointSize)
      ' Sample lines are drawn in this colour.
      _LineColor = g_MW.Layers(g_MW.Layers.CurrentLayer).OutlineColor
    End If

    form.Show(parent, startLocation, LineWidthPicker.PreferredWidth)

  End Sub

  ''' <summary>
  ''' Repaint precedes the event so the highlight is current when handlers run.
  ''' </summary>
  Public Sub OnSelectedLineWidthChanged(ByVal e As EventArgs)
    Me.Refresh()
    RaiseEvent SelectedLineWidthChanged(Me, e)
  End Sub

#End Region

#Region "Private Methods"

  Private Sub SetLineWidthObjects()
    Dim i As Integer

    For i = 0 To 9
      lines(i) = i
    Next

  End Sub

  Private Sub SetLineWidth(ByVal LineWidth As Integer)
    _currentHotTrack = -1
    _currentSelected = -1
    ' Each pass sets the same values, so _currentSelected ends equal to LineWidth for any input,
    ' including values outside 0 to 9.
    For l As Integer = 0 To 9
      _currentSelected = LineWidth
      _currentHotTrack = -1
    Next
    Me.Refresh()
  End Sub


#End Region

#Region "Event Overrides"

  Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
    MyBase.OnMouseMove(e)
    ' A pointer over no row keeps the previous hot row until OnMouseLeave clears it.
    For i As Integer = 0 To buttons.Length - 1
      If buttons(i).Contains(e.Location) Then
        _currentHotTrack = i
      End If
    Next
    Me.Refresh()
  End Sub

  Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
    MyBase.OnMouseClick(e)
    ' Only rows 0 to 9 are tested, and the width written equals the row index.
    For i As Integer = 0 To 9
      If buttons(i).Contains(e.Location) Then
        _currentSelected = i
        ' Going through the property raises SelectedLineWidthChanged before the layer is updated.
        LineWidth = i

        If m_Handle <> -1 Then
          ' The type is checked on the current layer, but the size goes to the layer at m_Handle.
          ' LineWidthButton passes the current layer, so from there both refer to the same layer.
          If g_MW.Layers(g_MW.Layers.CurrentLayer).LayerType = MapWindow.Interfaces.eLayerType.LineShapefile Or g_MW.Layers(g_MW.Layers.CurrentLayer).LayerType = MapWindow.Interfaces.eLayerType.PolygonShapefile Then
            g_MW.Layers(m_Handle).LineOrPointSize = i
          End If
        End If


      End If

      ' This runs inside the loop, so the first pass hides the popup on any click, hit or not.
      If _contextForm IsNot Nothing Then

        _contextForm.Hide()
        _contextForm = Nothing

      End If

    Next
    Me.Refresh()
  End Sub

  Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
    MyBase.OnMouseLeave(e)
    _currentHotTrack = -1
    Me.Refresh()
  End Sub

  Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
    Dim newBrush As Brush = New SolidBrush(CustomColors.ColorPickerBackgroundDocked)
    pevent.Graphics.FillRectangle(newBrush, pevent.ClipRectangle)
    newBrush.Dispose()
  End Sub

  Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
    Dim SX As Integer = 0
    Dim SY As Integer = 0
    Dim radius As Integer = 58
    Dim angle As Integer = 20
    Dim hotTrack As Boolean
    Dim selected As Boolean
    Dim lineCount As Integer

    ' Row i sits at y = 20 * i, so width 9 is drawn at 180 and the last row ends at 200.
    For lineCount = 0 To 9
      If lineCount = _currentHotTrack Then
        hotTrack = True
      Else
        hotTrack = False
      End If
      ' The highlight follows _LineWith, not _LineWidth.
      If lineCount = _LineWith Then
        selected = True
      Else
        selected = False
      End If
      ' Each row's index doubles as the pen width, so row 0 is width 0.
      buttons(lineCount) = PaintLines(e.Graphics, lineCount, hotTrack, selected, SX, SY)
      SY = SY + angle
    Next

    Dim newPen As New Pen(Color.CornflowerBlue)
    newPen.Width = 1
    e.Graphics.DrawRectangle(newPen, 0, 0, LineWidthPicker.PreferredWidth, LineWidthPicker.PreferredHeight - 1)
    newPen.Dispose()
    SY += 8
  End Sub

#End Region

#Region "Painting Code"

  Private Function PaintLines(ByVal graphics As Graphics, ByVal LineWidth As Integer, ByVal hotTrack As Boolean, ByVal selected As Boolean, ByVal x As Integer, ByVal y As Integer) As Rectangle

    Dim rect = New Rectangle(90, y + 3, 30, 20)
    ' Full row band, returned as the hit-test rectangle.
    Dim selectionRect = New Rectangle(x, y, 122, 20)

    Dim inAndSelected As Boolean
    If selected Then
      If hotTrack Then
        inAndSelected = True
      End If
    End If

    Dim newPen As New Pen(Color.CornflowerBlue)

    ' Both branches end with the same width, dash style and colour; the outline colour set first
    ' is replaced by _LineColor.
    If g_MW.Layers.CurrentLayer <> -1 Then
      newPen.Color = g_MW.Layers(g_MW.Layers.CurrentLayer).OutlineColor
      newPen.Width = LineWidth
      newPen.DashStyle = DashStyle.Solid
      ' GDI+ draws a zero-width pen as a one-pixel line, so width 0 gets a transparent colour to
      ' leave that row blank.
      If LineWidth = 0 Then
        newPen.Color = Color.Transparent
      Else
        newPen.Color = _LineColor
      End If
    Else
      newPen.Color = Color.Black
      newPen.Width = LineWidth
      newPen.DashStyle = DashStyle.Solid
      If LineWidth = 0 Then
        newPen.Color = Color.Transparent
      Else
        newPen.Color = _LineColor
      End If
    End If


    Dim hoverBrush As Brush = New SolidBrush(CustomColors.ButtonHoverLight)
    Dim downBrush As Brush = New SolidBrush(CustomColors.ButtonHoverDark)
    Dim selectedAndHoverBrush As Brush = New SolidBrush(CustomColors.SelectedAndHover)
    Dim selectedBorder As Pen = New Pen(CustomColors.SelectedBorder)
    Dim buttonBorder As Pen = New Pen(CustomColors.ButtonBorder)

    ' The combined look comes first, then hover, then plain selection; other rows get no
    ' background.
    If inAndSelected Then
      graphics.DrawRectangle(selectedBorder, selectionRect)
      graphics.FillRectangle(selectedAndHoverBrush, selectionRect)
    ElseIf hotTrack Then
      graphics.FillRectangle(hoverBrush, selectionRect)
      graphics.DrawRectangle(selectedBorder, selectionRect)
    ElseIf selected Then
      graphics.FillRectangle(downBrush, selectionRect)
      graphics.DrawRectangle(selectedBorder, selectionRect)
    End If

    ' The sample line stops at x + 90 to leave room for the number.
    graphics.DrawLine(newPen, x + 3, y + 2 + 8, x + 90, y + 2 + 8)

    Dim r As New Rectangle(x, y, 143, 22)
    Dim format As New StringFormat()
    format.Alignment = StringAlignment.Center
    format.LineAlignment = StringAlignment.Center

    'Draws Line Width to the window
    Dim font As New Font("Arial", 8)
    ' The number is centred at x 108 and at the row's middle, y + 10, to the right of the sample
    ' line.
    graphics.DrawString(CStr(LineWidth), font, Brushes.Black, 108, y + 10, format)

    format.Dispose()
    font.Dispose()
    hoverBrush.Dispose()
    downBrush.Dispose()
    selectedAndHoverBrush.Dispose()
    selectedBorder.Dispose()
    buttonBorder.Dispose()
    newPen.Dispose()

    Return selectionRect

  End Function

#End Region

End Class
