' Shows a grid of point symbols for picking a point style and a point size, and writes the choice
' back to a map layer. Show opens the grid in a new ContextMenuForm; the layer-aware overload
' first loads style, size and color from the layer given by handle. OnPaint draws the grid and
' records each cell's rectangle in buttons, which OnMouseMove and OnMouseClick then hit-test. A
' click updates the layer (when a handle is set), stores the size, sets PointStyle so that
' SelectedPointStyleChanged is raised, and hides the form. Rows stand for styles and columns for
' sizes, and the row index is used directly as the PointStyleType value.
Imports System.ComponentModel
Imports System.Windows.Forms

Imports System.Runtime.InteropServices
Imports Microsoft.Win32

<DefaultProperty("PointStyle")> _
<DefaultEvent("SelectedPointStyleChanged")> _
<Description("Provides color picker control that could be used in a model or non-model form.")> _
<ToolboxBitmap(GetType(PointStylePicker), "PointStylePicker")> _
<ToolboxItem(True)> _
Partial Friend Class PointStylePicker

#Region "Private Declarations"

    ''' <summary>
    ''' Point size of the current choice, 0 to 9; a size s is drawn highlighted in column 9 - s.
    ''' </summary>
    Dim _PointSize As Integer
    Public my_pointcolor As Color = Color.Black

    ''' <summary>
    ''' Also serves as the column loop variable in SetPointStyle, OnMouseMove and OnPaint, so it
    ''' holds whatever value the last loop left in it.
    ''' </summary>
    Public pointsizeIndex As Integer

    ''' <summary>
    ''' Handle of the layer being edited; -1 means no layer, and clicks then change only this
    ''' control.
    ''' </summary>
    Private m_Handle As Integer = -1
    Private m_AutoApply As Boolean = True

#End Region

    ''' <summary>
    ''' 7 rows and 10 columns of 17-pixel cells need 119 by 170 pixels, so these 122 by 173 sizes
    ''' leave a small margin inside the border drawn by OnPaint.
    ''' </summary>
    Public Shared ReadOnly PreferredHeight As Integer = 16 * 7 + 10
    Public Shared ReadOnly PreferredWidth As Integer = 16 * 9 + 29

#Region "Events"

    <Description("Occurs when the value of the Color property changes.")> _
    <Category("Behavior")> _
    Public Event SelectedPointStyleChanged As EventHandler

#End Region

#Region "Public Properties"


    <Description("The LineWidth selected in the dialog")> _
    <Category("Data")> _
    <System.ComponentModel.DefaultValue(GetType(PointStyleType), "Square")> _
    Public Property PointStyle() As PointStyleType
        Get
            Return Me._PointStyle
        End Get
        Set(ByVal value As PointStyleType)
            ' The value is stored before SetPointStyle runs, and the event is raised even when the
            ' value is unchanged.
            Me._PointStyle = value
            Me.SetPointStyle(value)
            Me.OnSelectedPointStyleChanged(EventArgs.Empty)
        End Set
    End Property


    <Browsable(False)> _
    Public Property PointName() As String
        Get
            Dim s As String
            s = "Custom"

            ' Gives the selected row index as text, such as "2", and "Custom" while nothing is
            ' selected (-1).
            If _currentSelected > -1 AndAlso _currentSelected < 9 Then s = _currentSelected
            Return s
        End Get

        Set(ByVal value As String)

        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        SetPointStyleObjects()

        ' Double buffering with UserPaint avoids flicker, since OnMouseMove repaints the whole
        ' grid on every move.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

    End Sub

    Public Sub Show(ByVal left As Integer, ByVal top As Integer)
        Me.Show(New Point(left, top))
    End Sub

    ''' <summary>
    ''' Does not touch m_Handle, so a click acts on the layer set by the last layer-aware Show, or
    ''' on no layer if there was none.
    ''' </summary>
    Public Sub Show(ByVal startLocation As Point)
        ' Each call builds a new form, so nothing carries over from an earlier Show.
        _contextForm = New ContextMenuForm()
        Me._contextForm.SetContainingControl(Me)
        Me._contextForm.Height = PreferredHeight
        Me._contextForm.Width = PreferredWidth
        Me._contextForm.BackColor = Color.Transparent
        _contextForm.Show(Me, startLocation, PreferredWidth)
    End Sub

    Public Sub Show(ByVal parent As Windows.Forms.Control, ByVal startLocation As Point, ByVal LayerHandle As Integer)

        _parentControl = parent

        ' This overload always starts auto-apply mode, so clicks write to the layer right away.
        Me.m_Handle = LayerHandle

        Me.m_AutoApply = True

        _contextForm = New ContextMenuForm()
        Me._contextForm.SetContainingControl(Me)
        Me._contextForm.Height = PreferredHeight
        Me._contextForm.Width = PreferredWidth

        If Not m_Handle = -1 Then

            ' These fields are set directly, not through PointStyle, so opening the picker raises
            ' no change event; OnPaint still highlights the layer's current cell.
            Me._PointStyle = mPublics.g_MW.Layers.Item(m_Handle).PointType
            Me._PointSize = mPublics.g_MW.Layers.Item(m_Handle).LineOrPointSize
            Me.my_pointcolor = mPublics.g_MW.Layers.Item(m_Handle).Color

        End If

        _contextForm.Show(parent, startLocation, PreferredWidth)

    End Sub

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Repaints before raising the event, so handlers see the grid already updated.
    ''' </summary>
    Public Sub OnSelectedPointStyleChanged(ByVal e As EventArgs)

        Me.Refresh()
        RaiseEvent SelectedPointStyleChanged(Me, e)
    End Sub

#End Region

#Region "Private Members"

    Private _contextForm As ContextMenuForm

    Private _parentControl As Windows.Forms.Control

    Private _PointStyle As PointStyleType = PointStyleType.Square

    ''' <summary>
    ''' Hit rectangles for the 7 by 10 cells, filled only while painting; until the first paint
    ''' every cell is empty and no click matches.
    ''' </summary>
    Private buttons(6, 9) As Rectangle

    ' Current Hot Tracket PointStyle Index
    Private _currentHotTrack As Integer = -1
    Private _currentHotTrackCol As Integer = -1

    ' <summary>Currently selected PointStyleindex</summary>
    Private _currentSelected As Integer = -1
    Private _currentSelectedsize As Integer = -1

    ''' <summary>
    ''' Column 0 holds the style for each row; column 1 is set by OnMouseClick to the last clicked
    ''' column for that row.
    ''' </summary>
    Public Points(6, 2) As Object

    Private Sub SetPointStyleObjects()

        ' Row order here matches the shape order drawn by PaintPoints for indices 0 to 6.
        Points(0, 0) = PointStyleType.Square
        Points(1, 0) = PointStyleType.Circle
        Points(2, 0) = PointStyleType.Diamond
        Points(3, 0) = PointStyleType.TriangleUp
        Points(4, 0) = PointStyleType.TriangleDown
        Points(5, 0) = PointStyleType.TriangleLeft
        Points(6, 0) = PointStyleType.TriangleRight

    End Sub

    Private Sub SetPointStyle(ByVal PointStyle As PointStyleType)
        _currentHotTrack = -1
        _currentSelected = -1
        _currentSelectedsize = -1

        ' The selected size starts from the stored point size and changes only if a row's clicked
        ' column matches in the loop below.
        _currentSelectedsize = _PointSize


        For r As Integer = 0 To 6

            For pointsizeIndex = 0 To 9

                ' Compares the style held as Object with the enum value, so a row index written by
                ' OnMouseClick matches the style with that value.
                If Points(r, 0) = PointStyle Then

                    _currentSelected = r

                    If Points(r, 1) = pointsizeIndex Then
                        _currentSelectedsize = pointsizeIndex
                        _currentHotTrack = -1
                    End If

                End If
            Next
        Next

        If True Then
            Me.Refresh()
        End If
    End Sub

#End Region

#Region "Overrridden Methods"

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)

        ' When rectangles overlap, the last cell that contains the mouse wins the hot-track
        ' position.
        For r As Integer = 0 To 6
            For pointsizeIndex = 0 To 9
                If buttons(r, pointsizeIndex).Contains(e.Location) Then
                    _currentHotTrack = r
                    _currentHotTrackCol = pointsizeIndex
                End If
            Next
        Next

        Me.Refresh()
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseClick(e)

        For r As Integer = 0 To 6
            For c As Integer = 0 To 9
                If buttons(r, c).Contains(e.Location) Then
                    _currentSelected = r
                    ' The clicked column is kept per row, and row r replaces its style entry so
                    ' the row index itself becomes the style value.
                    Points(r, 1) = c
                    Points(r, 0) = r

                    If m_Handle <> -1 Then
                        If mPublics.g_MW.Layers.Item(m_Handle).LayerType = MapWindow.Interfaces.eLayerType.PointShapefile Then
                            ' Columns run from large to small: column 0 gives size 9 and column 9
                            ' gives size 0. The size is written only for point shapefile layers,
                            ' but the point type is written for every layer.
                            mPublics.g_MW.Layers.Item(m_Handle).LineOrPointSize = 9 - c
                        End If
                        mPublics.g_MW.Layers.Item(m_Handle).PointType = CType(Points(r, 0), MapWinGIS.tkPointType)
                        mPublics.g_MW.View.Redraw()
                    End If
                    ' Must be set before PointStyle, because its setter calls SetPointStyle and
                    ' repaints using _PointSize.
                    _PointSize = 9 - c
                    Me.PointStyle = CType(r, PointStyleType)
                End If
            Next
        Next

        ' The form is hidden and released even when the click hit no cell, so any click closes the
        ' picker.
        If _contextForm IsNot Nothing Then
            _contextForm.Hide()
            _contextForm = Nothing
        End If

        Me.Refresh()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        ' Clearing only the row is enough, since hot tracking needs both the row and the column to
        ' match.
        _currentHotTrack = -1
        Me.Refresh()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = New SolidBrush(CustomColors.ColorPickerBackgroundDocked)
        pevent.Graphics.FillRectangle(brush, pevent.ClipRectangle)
        brush.Dispose()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim HotTrack As Boolean
        Dim Selected As Boolean

        Dim w As Integer = 17
        Dim h As Integer = 17

        Dim r As Integer
        For r = 0 To 6
            x = 0
            For pointsizeIndex = 0 To 9
                If (r = _currentHotTrack And pointsizeIndex = _currentHotTrackCol) Then
                    HotTrack = True
                Else
                    HotTrack = False
                End If

                ' With _PointSize 6 the highlighted cell is column 3 of the row whose index equals
                ' the current style.
                If (r = _PointStyle And pointsizeIndex = 9 - _PointSize) Then
                    Selected = True
                Else
                    Selected = False
                End If

                ' Painting and hit-testing share the same rectangles, so whatever is drawn is what
                ' can be clicked.
                buttons(r, pointsizeIndex) = Me.PaintPoints(e.Graphics, r, pointsizeIndex, HotTrack, Selected, x, y)
                x += w
            Next
            y += h
        Next

        Dim pen As New Pen(Color.CornflowerBlue)
        pen.Width = 1
        e.Graphics.DrawRectangle(pen, 0, 0, PreferredWidth - 1, PreferredHeight - 1)
        pen.Dispose()

    End Sub

#End Region

#Region "Button Painting Helpers"

    Private Function PaintPoints(ByVal graphics As Graphics, ByVal PointStyleindex As Integer, ByVal PointSizeindex As Integer, ByVal hotTrack As Boolean, ByVal selected As Boolean, ByVal x As Integer, ByVal y As Integer) As Rectangle
        Dim triangle As Point() = New Point(2) {}
        Dim Quad As Point() = New Point(3) {}

        ' The symbol shrinks by one pixel per column and stays centered. Column 0 gives (x+5, y+5,
        ' 10, 10), and column 4 gives (x+7, y+7, 6, 6).
        Dim pointSizerec As System.Drawing.Rectangle = New Rectangle(CInt(5 + PointSizeindex / 2 + x), CInt(5 + PointSizeindex / 2 + y), CInt(10 - PointSizeindex), CInt(10 - PointSizeindex))

        ' Column 9 would get a 1-pixel symbol; forcing a zero size means nothing is drawn there.
        If PointSizeindex = 9 Then
            pointSizerec = New Rectangle(CInt(5 + PointSizeindex / 2 + x), CInt(5 + PointSizeindex / 2 + y), CInt(0), CInt(0))
        End If

        Dim rec As New Rectangle(x + 1, y + 1, 17, 17)

        Dim showHotTrack As Boolean = False

        ' A cell that is both selected and hot gets its own fill color, checked ahead of the
        ' hot-only and selected-only cases.
        If selected Then
            If hotTrack Then
                showHotTrack = True
            End If
        End If

        Dim backBrushHover As New SolidBrush(CustomColors.ButtonHoverLight)
        Dim backBrushSelected As New SolidBrush(CustomColors.ButtonHoverDark)
        Dim backBrushHoverOnSelectedItem As New SolidBrush(CustomColors.SelectedAndHover)
        Dim borderPen2 As New Pen(CustomColors.SelectedBorder)
        Dim borderPen As New Pen(CustomColors.ButtonBorder)
        Dim brush As New SolidBrush(my_pointcolor)


        If showHotTrack Then
            graphics.FillRectangle(backBrushHoverOnSelectedItem, rec)
            graphics.DrawRectangle(borderPen2, rec)
        ElseIf hotTrack Then

            graphics.FillRectangle(backBrushHover, rec)
            graphics.DrawRectangle(borderPen2, rec)

        ElseIf selected Then
            graphics.FillRectangle(backBrushSelected, rec)
            graphics.DrawRectangle(borderPen2, rec)

        End If

        ' Center of the symbol box, used for the apexes of the diamond and the triangles.
        Dim xc As Integer = CInt(pointSizerec.Left + pointSizerec.Width / 2)
        Dim yc As Integer = CInt(pointSizerec.Top + pointSizerec.Height / 2)

        If PointStyleindex = 0 Then
            graphics.FillRectangle(brush, pointSizerec)
        ElseIf PointStyleindex = 1 Then
            graphics.FillEllipse(brush, pointSizerec)

        ElseIf PointStyleindex = 2 Then

            Quad(0).X = xc
            Quad(0).Y = pointSizerec.Top

            Quad(1).X = pointSizerec.Left + pointSizerec.Width
            Quad(1).Y = yc

            Quad(2).X = xc
            Quad(2).Y = pointSizerec.Top + pointSizerec.Height

            Quad(3).X = pointSizerec.Left
            Quad(3).Y = yc
            graphics.FillPolygon(brush, Quad)

        ElseIf PointStyleindex = 3 Then

            ' Triangle with its base at the bottom and its apex at the top center; indices 4 to 6
            ' turn the apex down, left and right.
            triangle(0).X = pointSizerec.Left
            triangle(0).Y = pointSizerec.Top + pointSizerec.Height

            triangle(1).X = xc
            triangle(1).Y = pointSizerec.Top

            triangle(2).X = pointSizerec.Left + pointSizerec.Width
            triangle(2).Y = pointSizerec.Top + pointSizerec.Height
            graphics.FillPolygon(brush, triangle)


        ElseIf PointStyleindex = 4 Then

            triangle(0).X = pointSizerec.Left
            triangle(0).Y = pointSizerec.Top

            triangle(1).X = pointSizerec.Left + pointSizerec.Width
            triangle(1).Y = pointSizerec.Top

            triangle(2).X = xc
            triangle(2).Y = pointSizerec.Top + pointSizerec.Height
            graphics.FillPolygon(brush, triangle)


        ElseIf PointStyleindex = 5 Then

            triangle(0).X = pointSizerec.Left
            triangle(0).Y = yc

            triangle(1).X = pointSizerec.Left + pointSizerec.Width
            triangle(1).Y = pointSizerec.Top

            triangle(2).X = pointSizerec.Left + pointSizerec.Width
            triangle(2).Y = pointSizerec.Top + pointSizerec.Height

            graphics.FillPolygon(brush, triangle)


        ElseIf PointStyleindex = 6 Then

            triangle(0).X = pointSizerec.Left
            triangle(0).Y = pointSizerec.Top

            triangle(1).X = pointSizerec.Left + pointSizerec.Width
            triangle(1).Y = yc

            triangle(2).X = pointSizerec.Left
            triangle(2).Y = pointSizerec.Top + pointSizerec.Height


            graphics.FillPolygon(brush, triangle)

        End If

        ' Pens and brushes are created on each call, one set per cell per paint, so they are all
        ' disposed here.
        brush.Dispose()
        backBrushHover.Dispose()
        backBrushSelected.Dispose()
        backBrushHoverOnSelectedItem.Dispose()
        borderPen2.Dispose()
        borderPen.Dispose()

        Return rec

    End Function

#End Region

#Region "ComboBox Overrides"


#End Region


End Class
