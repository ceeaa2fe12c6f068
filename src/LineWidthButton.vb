' Tool-strip drop-down button that opens a LineWidthPicker next to itself and mirrors the picker's
' width. LineWidth reads and writes the picker. Its setter, like the picker's change event through
' HandleSelectedLineWidthChanged, refreshes the tooltip, repaints the owning strip and raises
' SelectedLineWidthChanged. OnClick asks GetOpenPoint where the popup should appear and shows the
' picker for the current layer. GetOpenPoint works from the strip's orientation, its dock side,
' the items before this button and the grip. The tooltip keeps the caller's text separately so it
' can be rebuilt from the width whenever Refresh runs.
Option Strict On
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Drawing.Design
Imports System.ComponentModel

<ToolboxItem(False), ToolboxBitmapAttribute(GetType(LineWidthButton), "ToolStripLineWidthPicker"), DefaultProperty("LineWidth"), DefaultEvent("SelectedLineWidthChanged"), Description("ToolStripItem that allows selecting a LineWidth from a LineWidthpicker control.")> Public Class LineWidthButton
  Inherits System.Windows.Forms.ToolStripDropDownButton
  <Category("Behavior"), Description("Occurs when the value of the Color property changes.")> Public Event SelectedLineWidthChanged As EventHandler
  Private _addLinenameToToolTip As Boolean
  Private _originalToolTipText As String
  Public createfill As Boolean
  ''' <summary>
  ''' Created with the button and reused for every click, so the chosen width persists between
  ''' openings.
  ''' </summary>
  Private _LineWidthPicker As New LineWidthPicker
  Private _colorRectangle As Rectangle
  Private _pictureRectangle As Rectangle
  Private components As IContainer

#Region "Properties"

  <Category("Data"), Description("Gets or sets the color assign to the color picker control."), DefaultValue(GetType(Integer), "1")> Public Property LineWidth() As Integer
    Get
      Return Me._LineWidthPicker.LineWidth
    End Get
    Set(ByVal Value As Integer)

      ' The picker's own setter raises the picker's change event as well as repainting it.
      Me._LineWidthPicker.LineWidth = Value
      Me.Refresh()
      OnSelectedLineWidthChanged(EventArgs.Empty)

    End Set
  End Property

  <Category("Behavior"), Description("Value indicating whether to render the color name to the tool tip text."), DefaultValue(True)> Public Property AddLineNameToToolTip() As Boolean
    Get
      Return _addLinenameToToolTip
    End Get
    Set(ByVal Value As Boolean)
      _addLinenameToToolTip = Value
    End Set
  End Property

  <Category("Behavior"), Description("The text that appears as a tooltip (the color name will be render  automatically if defined to do so.")> Public Overloads Property ToolTipText() As String

    Get
      Return _originalToolTipText
    End Get
    Set(ByVal value As String)

      ' The caller's text is kept so it survives being replaced by the width text and is used
      ' again when AddLineNameToToolTip is off.
      _originalToolTipText = value

      If _addLinenameToToolTip Then
        ' Shows the picker's current width, e.g. width 3 gives "Line With (3)"; the passed text is
        ' then only stored.
        MyBase.ToolTipText = "Line With (" & _LineWidthPicker.LineWidth.ToString & ")"
      Else
        MyBase.ToolTipText = value
      End If

    End Set

  End Property

  ''' <summary>
  ''' Reassigns the stored tooltip to rebuild its width text, then repaints the owner strip when the
  ''' button sits on one.
  ''' </summary>
  Private Sub Refresh()
    ToolTipText = _originalToolTipText
    If Not (Me.Owner Is Nothing) Then
      Me.Owner.Refresh()
    End If

  End Sub

#End Region

#Region "Constructors"

  Private Sub InitControl()

    ' Forwards the picker's change event to this button.
    AddHandler _LineWidthPicker.SelectedLineWidthChanged, AddressOf HandleSelectedLineWidthChanged

  End Sub

#End Region

#Region "Event Handlers"

  ''' <summary>
  ''' Refreshes before raising, so handlers see the updated tooltip.
  ''' </summary>
  Private Sub HandleSelectedLineWidthChanged(ByVal sender As Object, ByVal e As EventArgs)
    Refresh()
    OnSelectedLineWidthChanged(EventArgs.Empty)
  End Sub

#End Region

#Region "Public Methods"

  Public Sub OnSelectedLineWidthChanged(ByVal e As EventArgs)
    RaiseEvent SelectedLineWidthChanged(Me, e)
  End Sub

  Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
    MyBase.OnPaint(e)

  End Sub

  Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
    Dim p As System.Drawing.Point
    ' GetOpenPoint ignores its argument; p only receives the result.
    p = GetOpenPoint(p)
    ' The current layer index, possibly -1, tells the picker whether to read and write layer
    ' settings.
    Dim currentLayer As Integer = g_MW.Layers.CurrentLayer
    _LineWidthPicker.Show(Me.Parent, p, currentLayer)
  End Sub


#End Region

#Region "Private Methods"

  ''' <summary>
  ''' Returns the popup position relative to the parent tool strip: below or above it for a
  ''' horizontal strip, to its right or left for a vertical one. Along the strip, the point is
  ''' offset by the sizes and margins of the items before this button.
  ''' </summary>
  Private Function GetOpenPoint(ByVal Point As Object) As Drawing.Point

    Dim paneloverlapsright As Integer = 0
    Dim paneloverlapsdown As Integer = 0

    Dim toolX As Integer = 0
    Dim toolY As Integer = 0

    ' Without an owner, or without a container around the strip, fixed fallback points are
    ' returned.
    If Me.Owner Is Nothing Then Return New Point(5, 5)
    If Me.Parent.Parent Is Nothing Then Return New Point(0, 0)
    ' Orientation 0 is Horizontal; any other value takes the vertical path. A horizontal strip
    ' docked Left or Right, or a vertical one docked Top, Bottom or None, matches no branch and
    ' the function returns the default Point (0, 0).
    Select Case CInt(Me.Parent.Orientation)
      Case 0
        ' DockStyle.None is treated like Top, opening the picker below the strip at the strip's
        ' height.
        If Me.Parent.Parent.Dock = DockStyle.Top Or Me.Parent.Parent.Dock = DockStyle.None Then
          For Each item As ToolStripItem In Me.Parent.Items
            If item Is Me Then Exit For
            toolX += item.Width
            toolX += item.Margin.Left
            toolX += item.Margin.Right
          Next
          If Me.Parent.GripStyle = ToolStripGripStyle.Visible Then
            ' A visible grip adds 9 pixels before the first item.
            toolX += 9
          End If

          ' Shifts left by the overflow past the container's right edge. Example: Left 0, toolX
          ' 400, width 122 and client width 480 give an overflow of 42, so toolX becomes 358.
          If Me.Parent.Left + toolX + LineWidthPicker.PreferredWidth > Me.Parent.Parent.ClientSize.Width Then
            paneloverlapsright = Me.Parent.Left + toolX + LineWidthPicker.PreferredWidth - Me.Parent.Parent.ClientSize.Width
            toolX -= paneloverlapsright
          End If
          Return New Point(toolX, Me.Parent.Height)
        ElseIf Me.Parent.Parent.Dock = DockStyle.Bottom Then
          For Each item As ToolStripItem In Me.Parent.Items
            If item Is Me Then Exit For
            toolX += item.Width
            toolX += item.Margin.Left
            toolX += item.Margin.Right
          Next
          If Me.Parent.GripStyle = ToolStripGripStyle.Visible Then
            toolX += 9
          End If

          ' Same right-edge clamp as for a top-docked strip.
          If Me.Parent.Left + toolX + LineWidthPicker.PreferredWidth > Me.Parent.Parent.ClientSize.Width Then
            paneloverlapsright = Me.Parent.Left + toolX + LineWidthPicker.PreferredWidth - Me.Parent.Parent.ClientSize.Width
            toolX -= paneloverlapsright
          End If
          ' Negative y opens the picker above the strip by its full height, 201 pixels.
          Return New Point(toolX, -LineWidthPicker.PreferredHeight)
        End If
      Case Else
        ' Extra 50 pixels kept free below the picker when clamping to the bottom edge.
        Dim nearestWidthPicker As Integer = 50
        If Me.Parent.Parent.Dock = DockStyle.Left Then
          For Each item As ToolStripItem In Me.Parent.Items
            If item Is Me Then Exit For
            toolY += item.Height
            toolY += item.Margin.Top
            toolY += item.Margin.Bottom
          Next
          If Me.Parent.GripStyle = ToolStripGripStyle.Visible Then
            toolY += 9
          End If

          ' Example: Top 0, toolY 120, height 201 and allowance 50 reach 371. In a client height
          ' of 300 the overflow is 71, so toolY becomes 49.
          If Me.Parent.Top + toolY + LineWidthPicker.PreferredHeight + nearestWidthPicker > Me.Parent.Parent.ClientSize.Height Then
            paneloverlapsdown = Me.Parent.Top + toolY + LineWidthPicker.PreferredHeight + nearestWidthPicker - Me.Parent.Parent.ClientSize.Height
            toolY -= paneloverlapsdown
          End If
          ' Opens to the right of a left-docked strip.
          Return New Point(Me.Parent.Width, toolY)
        ElseIf Me.Parent.Parent.Dock = DockStyle.Right Then
          For Each item As ToolStripItem In Me.Parent.Items
            If item Is Me Then Exit For
            toolY += item.Height
            toolY += item.Margin.Top
            toolY += item.Margin.Bottom
          Next
          If Me.Parent.GripStyle = ToolStripGripStyle.Visible Then
            toolY += 9
          End If

          If Me.Parent.Top + toolY + LineWidthPicker.PreferredHeight + nearestWidthPicker > Me.Parent.Parent.ClientSize.Height Then
            paneloverlapsdown = Me.Parent.Top + toolY + LineWidthPicker.PreferredHeight + nearestWidthPicker - Me.Parent.Parent.ClientSize.Height
            toolY -= paneloverlapsdown
          End If
          ' Opens to the left of a right-docked strip, shifted back by the picker's width.
          Return New Point(-LineWidthPicker.PreferredWidth, toolY)
        End If
    End Select

  End Function

#End Region

End Class
