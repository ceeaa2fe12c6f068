' Drop-down picker that paints four sample lines, one per selectable stipple, in stacked 20-pixel
' rows and lets the user pick one with the mouse. Show wraps the control in a ContextMenuForm,
' reads the current layer's stipple and outline colour, and opens the form. OnPaint then records
' each row's rectangle in buttons, which OnMouseMove and OnMouseClick hit-test. A click stores the
' row index as the stipple, writes it to the current layer when a layer handle was given, raises
' SelectedLineStyleChanged and hides the form. The LineStyle property takes the other path,
' matching a DashStyle to a row through CustomLineStyles.
Imports System.ComponentModel

<ToolboxItem(True), ToolboxBitmap(GetType(LineStylePicker), "LineStylePicker"), DefaultProperty("LineStyle"), DefaultEvent("SelectedLineStyleChanged"), Description("Provides color picker control that could be used in a model or non-model form.")> Partial Friend Class LineStylePicker
  Inherits System.Windows.Forms.UserControl

  ''' <summary>
  ''' Layer index given to Show; -1 means no layer, and then a click changes only this control, not
  ''' the map.
  ''' </summary>
  Private m_Handle As Integer
  Private m_AutoApply As Boolean = True
  ''' <summary>
  ''' Current stipple. OnPaint highlights the row whose index equals its numeric value, and a click
  ''' stores the row index here, so rows 0 to 3 stand for enum values 0 to 3.
  ''' </summary>
  Private _LineStyle As MapWinGIS.tkLineStipple
  ''' <summary>
  ''' Colour of the sample lines; Show replaces it with the current layer's outline colour.
  ''' </summary>
  Public _LineColor As Color = Color.Black
  <Description("Occurs when the value of the Color property changes."), Category("Behavior")> Public Event SelectedLineStyleChanged As EventHandler

#Region "Enums"


#End Region

#Region "Variables"

  Private _contextForm As ContextMenuForm
  Private _parentControl As Control
  ''' <summary>
  ''' Hit-test rectangles written by each paint. Only indices 0 to 3 are filled, so index 4 stays
  ''' Rectangle.Empty, whose Contains is false for every point.
  ''' </summary>
  Private buttons(4) As Rectangle
  Private lines(4) As SelectableLineStyle
  ''' <summary>
  ''' Row under the mouse, or -1 for none.
  ''' </summary>
  Private _currentHotTrack As Integer = -1
  Private _currentSelected As Integer = -1
  Private _showColorUnderLine As Boolean = True
  Private _showUnderLineImage As Boolean = True
  Private _showUnderLineText As Boolean = False

#End Region

#Region "Constants"

  ''' <summary>
  ''' Four 20-pixel rows span 80 pixels, plus one for the bottom border line.
  ''' </summary>
  Public Shared ReadOnly PreferredHeight As Integer = 81
  Public Shared ReadOnly PreferredWidth As Integer = 122

#End Region

#Region "Properties"

  ''' <summary>
  ''' Setting the style finds the matching row, repaints and raises SelectedLineStyleChanged, even
  ''' when the value is unchanged.
  ''' </summary>
  <Category("Data"), Description("The LineWidth selected in the dialog"), DefaultValue(GetType(System.Drawing.Drawing2D.DashStyle), "Solid")> Public Property LineStyle() As System.Drawing.Drawing2D.DashStyle
    Set(ByVal Value As System.Drawing.Drawing2D.DashStyle)
      _LineStyle = Value
      SetLineStyle(Value)
      OnSelectedLineStyleChanged(EventArgs.Empty)
    End Set
    Get
      Return _LineStyle
    End Get
  End Property

  <Browsable(False)> Public Property LineName() As String
    Get
      ' Gives the selected row index as text, "0" to "3" in practice, or Nothing when no row
      ' matched.
      If (_currentSelected > -1) AndAlso (_currentSelected < 9) Then
        Return CStr(_currentSelected)
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As String)

    End Set
  End Property

#End Region

#Region "Constructors"


  Public Sub New()
    InitializeComponent()
    SetLineStyleObjects()

    ' User painting with double buffering keeps the control from flickering, since every mouse
    ' move triggers a full Refresh.
    Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
    Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    Me.SetStyle(ControlStyles.ResizeRedraw, True)
    Me.SetStyle(ControlStyles.UserPaint, True)
  End Sub


#End Region

#Region "Public Methods"

  ''' <summary>
  ''' LayerHandle -1 skips reading the layer, so the previous stipple and colour are shown.
  ''' </summary>
  Public Sub Show(ByVal parent As Control, ByVal startLocation As Point, ByVal LayerHandle As Integer)
    _parentControl = parent
    Dim form As New ContextMenuForm()
    m_Handle = LayerHandle
    m_AutoApply = True
    form.SetContainingControl(Me)
    form.Height = LineStylePicker.PreferredHeight
    form.Width = LineStylePicker.PreferredWidth

    _contextForm = form

    If LayerHandle <> -1 Then

      ' Reads from the current layer, not from LayerHandle; LayerHandle only decides whether to
      ' read at all.
      _LineStyle = g_MW.Layers(g_MW.Layers.CurrentLayer).LineStipple
      _LineColor = g_MW.Layers(g_MW.Layers.CurrentLayer).OutlineColor

    End If

    form.Show(parent, startLocation, LineStylePicker.PreferredWidth)

  End Sub

  ''' <summary>
  ''' Repaints first so the highlight already shows the new value when handlers run.
  ''' </summary>
  Public Sub OnSelectedLineStyleChanged(ByVal e As EventArgs)
    Me.Refresh()
    RaiseEvent SelectedLineStyleChanged(Me, e)
  End Sub

#End Region

#Region "Private Methods"

  Private Sub SetLineStyleObjects()
    Dim i As Integer

    For i = 0 To 3
      lines(i) = New SelectableLineStyle(CustomLineStyles.SelectableLineStyles(i))
    Next

  End Sub

  Private Sub SetLineStyle(ByVal LineStyle As System.Drawing.Drawing2D.DashStyle)
    ' Both indices are cleared first, so a style that matches no row leaves nothing selected; if
    ' several rows match, the last one wins.
    _currentHotTrack = -1
    _currentSelected = -1
    For l As Integer = 0 To 3
      If CustomLineStyles.LineStylesEquals(CustomLineStyles.SelectableLineStyles(l), LineStyle) Then
        _currentSelected = l
        _currentHotTrack = -1
      End If
    Next
    Me.Refresh()
  End Sub

#End Region

#Region "Event Overrides"

  Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
    MyBase.OnMouseMove(e)
    ' A pointer over no row leaves the previous hot row in place; OnMouseLeave clears it.
    For i As Integer = 0 To buttons.Length - 1
      If buttons(i).Contains(e.Location) Then
        _currentHotTrack = i
      End If
    Next
    Me.Refresh()
  End Sub

  Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
    MyBase.OnMouseClick(e)
    For i As Integer = 0 To 3
      If buttons(i).Contains(e.Location) Then
        _currentSelected = i
        ' The row index is cast straight to the stipple enum, so row order has to follow the
        ' enum's order for the highlight in OnPaint to match.
        _LineStyle = CType(i, MapWinGIS.tkLineStipple)

        If m_Handle <> -1 Then

          ' Written to the current layer; m_Handle only gates the write.
          g_MW.Layers(g_MW.Layers.CurrentLayer).LineStipple = i

        End If

        ' The change is raised only for a hit row, after the layer has been updated.
        OnSelectedLineStyleChanged(EventArgs.Empty)


      End If

      ' This runs inside the loop, so the first pass hides the form on any click, inside a row or
      ' not. Later passes find it Nothing while the row test still runs for all four rows.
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
    ' Fills just the clip rectangle with the docked picker background.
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

    ' Row i is drawn at y = 20 * i: row 0 at 0, row 3 at 60, ending at 80.
    For lineCount = 0 To 3
      If lineCount = _currentHotTrack Then
        hotTrack = True
      Else
        hotTrack = False
      End If
      If lineCount = _LineStyle Then
        selected = True
      Else
        selected = False
      End If
      ' Each paint refreshes the hit-test rectangle for its row, so clicks only land after the
      ' first paint.
      buttons(lineCount) = PaintLines(e.Graphics, lines(lineCount).LineStyle, hotTrack, selected, SX, SY)
      SY = SY + angle
    Next

    Dim newPen As New Pen(Color.CornflowerBlue)
    newPen.Width = 1
    e.Graphics.DrawRectangle(newPen, 0, 0, LineStylePicker.PreferredWidth, LineStylePicker.PreferredHeight - 1)
    newPen.Dispose()

    SY += 8

  End Sub

#End Region

#Region "Painting Code"

  Private Function PaintLines(ByVal graphics As Graphics, ByVal LineStyle As System.Drawing.Drawing2D.DashStyle, ByVal hotTrack As Boolean, ByVal selected As Boolean, ByVal x As Integer, ByVal y As Integer) As Rectangle

    Dim rect = New Rectangle(122, y + 3, 30, 20)
    ' Full-width band 20 pixels high; it is both the highlight area and the returned hit-test
    ' rectangle.
    Dim selectionRect = New Rectangle(x, y, LineStylePicker.PreferredWidth, 20)

    Dim inAndSelected As Boolean
    If selected Then
      If hotTrack Then
        inAndSelected = True
      End If
    End If

    Dim newPen As New Pen(Me._LineColor)
    newPen.Width = 2
    newPen.DashStyle = LineStyle

    Dim hoverBrush As Brush = New SolidBrush(CustomColors.ButtonHoverLight)
    Dim downBrush As Brush = New SolidBrush(CustomColors.ButtonHoverDark)
    Dim selectedAndHoverBrush As Brush = New SolidBrush(CustomColors.SelectedAndHover)
    Dim selectedBorder As Pen = New Pen(CustomColors.SelectedBorder)
    Dim buttonBorder As Pen = New Pen(CustomColors.ButtonBorder)

    ' The combined hover-and-selected look comes first, then hover, then plain selection; other
    ' rows get no background.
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

    ' The sample line runs across the row's middle, y + 10, from x + 3 to x + 120, 2 pixels wide
    ' in the row's dash style.
    graphics.DrawLine(newPen, x + 3, y + 2 + 8, x + 120, y + 2 + 8)

    newPen.Dispose()
    hoverBrush.Dispose()
    downBrush.Dispose()
    selectedAndHoverBrush.Dispose()
    selectedBorder.Dispose()
    buttonBorder.Dispose()

    Return selectionRect

  End Function

#End Region

End Class
