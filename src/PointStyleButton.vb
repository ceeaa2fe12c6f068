Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<DefaultEvent("SelectedPointStyleChanged"), ToolboxBitmap(GetType(PointStyleButton), "ToolStripPointStylePicker"), ToolboxItem(False), Description("ToolStripItem that allows selecting a PointStyle from a PointStylepicker control."), DefaultProperty("PointStyle")> _
Public Class PointStyleButton
    Inherits ToolStripDropDownButton

#Region "Events"
    ''' <summary>
    ''' Occurs when the value of the Color property changes.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Description("Occurs when the value of the Color property changes."), Category("Behavior")> _
    Public Event SelectedPointStyleChanged As EventHandler
#End Region

#Region "Color Property"

    ''' <summary>
    ''' Gets or sets the color assign to the color picker control. 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Gets or sets the color assign to the color picker control."), Category("Data"), DefaultValue(GetType(PointStyleType), "PointStyleType.Square")> _
    Public Property PointStyle() As PointStyleType
        Get
            ' The picker holds the value; this item keeps no copy.
            Return Me._PointStylePicker.PointStyle
        End Get
        Set(ByVal value As PointStyleType)
            ' Setting the picker raises its own change event, which
            ' HandleSelectedPointStyleChanged forwards, so that handler refreshes the strip
            ' and raises SelectedPointStyleChanged.
            Me._PointStylePicker.PointStyle = value
        End Set
    End Property

#End Region

#Region "UI Proeprties"

    ''' <summary>
    ''' Gets or sets how the control choose to paint itself.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Specifies whether to display the image, text and underline on the button."), Category("Appearance"), DefaultValue(GetType(ToolStripColorPickerDisplayType), "ToolStripColorPickerDisplayType.UnderLineAndImage")> _
    Public Property ButtonDisplayStyle() As ToolStripColorPickerDisplayType
        Get
            Return Me._buttonDisplayStyle
        End Get
        Set(ByVal value As ToolStripColorPickerDisplayType)
            Me._buttonDisplayStyle = value
            ' This rewrites the base DisplayStyle, so it overrides any value set directly on
            ' DisplayStyle.
            Me.UpdateDisplayStyle()
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets how the control choose to paint itself.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> _
    Public Overrides Property DisplayStyle() As ToolStripItemDisplayStyle
        Get
            Return MyBase.DisplayStyle
        End Get
        Set(ByVal value As ToolStripItemDisplayStyle)
            ' Hidden from the designer because ButtonDisplayStyle overwrites it.
            MyBase.DisplayStyle = value
        End Set
    End Property

#End Region

#Region "Private Members"

    ''' <summary>
    ''' Stores the display type for the button portion of the control.
    ''' </summary>
    Private _buttonDisplayStyle As ToolStripColorPickerDisplayType = ToolStripColorPickerDisplayType.UnderLineAndImage


    ''' <summary>
    ''' Caches when the button is checked.
    ''' </summary>
    ''' <remarks></remarks>
    Public createfill As Boolean

    ''' <summary>
    ''' Stores the color picker portion of the control.
    ''' </summary>
    Private _PointStylePicker As New PointStylePicker()

    ''' <summary>
    ''' Required by the Windows Form Designer.
    ''' </summary>
    Private components As System.ComponentModel.IContainer = Nothing

    ''' <summary>
    ''' Determines whether the control draw the underline portion.
    ''' </summary>
    Private _showColorUnderLine As Boolean = True

    ''' <summary>
    ''' Determines whether the control draw the image portion.
    ''' </summary>
    Private _showUnderLineImage As Boolean = True

    ''' <summary>
    ''' Determines whether the control draw the text portion.
    ''' </summary>
    Private _showUnderLineText As Boolean = False

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Repaints the whole owning tool strip. Does nothing while the item is not on a strip.
    ''' </summary>
    Private Sub Refresh()
        If Me.Owner IsNot Nothing Then Me.Owner.Refresh()
    End Sub

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates a new instance of a PointStyleButton object.
    ''' </summary>
    Public Sub New()
        ' With AutoSize off the item keeps the fixed 33 px width.
        Me.AutoSize = False
        Me.Text = "Fill"
        Me.Width = 33
        Me.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        ' Fuchsia pixels in the image are drawn transparent.
        Me.ImageTransparentColor = System.Drawing.Color.Fuchsia

        Me.InitControl()

    End Sub

    ''' <summary>
    ''' Handles the initialization of the control
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitControl()
        ' Forwards picker changes so handlers on this item hear about them.
        AddHandler Me._PointStylePicker.SelectedPointStyleChanged, AddressOf Me.HandleSelectedPointStyleChanged
    End Sub

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Handles the SelectedColorChanged event.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub HandleSelectedPointStyleChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Refresh()
        Me.OnSelectedPointStyleChanged(EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Raises the SelectedColorChanged event.
    ''' </summary>
    ''' <param name="e">An EventArgs that contains the event data.</param>
    ''' <remarks></remarks>
    Sub OnSelectedPointStyleChanged(ByVal e As EventArgs)
        RaiseEvent SelectedPointStyleChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Shows the color picker when the button is clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClick(ByVal e As EventArgs)

        Dim openPoint As System.Drawing.Point
        ' GetOpenPoint ignores its argument. The result is an offset relative to the parent tool
        ' strip.
        openPoint = GetOpenPoint(openPoint)

        Dim handle As Integer
        ' The picker edits whichever layer is current at click time. With -1 it opens without
        ' reading or changing a layer.
        handle = g_MW.Layers.CurrentLayer

        ' MyBase.OnClick is not called, so Click handlers on this item do not run.
        Me._PointStylePicker.Show(Me.Parent, openPoint, handle)

    End Sub


    ''' <summary>
    ''' Returns where the picker's top-left corner should open, relative to the tool strip, based on
    ''' which edge the strip's container docks to. Unmatched cases fall through and return
    ''' Point.Empty (0, 0), for example a horizontal strip whose container docks Left, Right or
    ''' Fill.
    ''' </summary>
    Private Function GetOpenPoint(ByVal Point As Object) As Point

        ' What is the offset from the dropdown's open coordinates at which ' the top left corner of the control should open? 

        Dim widthOffSet As Integer = 0
        Dim heightOffSet As Integer = 0

        'This is a hack - it's different than UCDropDown! 
        If Me.Owner Is Nothing Then Return New Point(5, 5)

        Dim parentToolStripDirection As Integer = Parent.Orientation

        ''Top Top 
        ''Bottom Bottom 
        ''ToolstripPanel left and right 

        'so direst if vetical is parent..
        If Me.Parent.Parent Is Nothing Then Return New Point(0, 0)
        If Me.Parent.Orientation = Orientation.Horizontal Then

            'if the toolstrip or toolstripcontainer is horizontal
            If Parent.Parent.Dock = DockStyle.Top Or Parent.Parent.Dock = DockStyle.None Then

                ' Sums the widths and side margins of the items before this one to find its left
                ' edge.
                For Each item As ToolStripItem In Parent.Items

                    If item Is Me Then Exit For
                    widthOffSet += item.Width
                    widthOffSet += item.Margin.Left
                    widthOffSet += item.Margin.Right
                Next

                'if we've seen a grip add it to the offset
                If Parent.GripStyle = ToolStripGripStyle.Visible Then widthOffSet += 9

                'Shift the offset icase the left bar goes off the edge of the screen.
                Dim missFit As Integer
                ' Shifts left so the picker ends at the container's right edge. Left 0, offset
                ' 300, width 173 and client width 400 give missFit 73 and offset 227.
                If Parent.Left + widthOffSet + PointStylePicker.PreferredWidth > Parent.Parent.ClientSize.Width Then
                    missFit = Parent.Left + widthOffSet + PointStylePicker.PreferredWidth - Parent.Parent.ClientSize.Width
                    widthOffSet -= missFit
                End If

                ' Opens directly below the strip.
                Return New Point(widthOffSet, Parent.Height)

            Else
                If Parent.Parent.Dock = DockStyle.Bottom Then

                    For Each item As ToolStripItem In Parent.Items

                        If item Is Me Then Exit For
                        widthOffSet += item.Width
                        widthOffSet += item.Margin.Left
                        widthOffSet += item.Margin.Right
                    Next

                    'if we've seen a grip add it to the offset
                    If Parent.GripStyle = ToolStripGripStyle.Visible Then widthOffSet += 9

                    'Shift the offset icase the left bar goes off the edge of the screen.
                    Dim missFit As Integer
                    If Parent.Left + widthOffSet + PointStylePicker.PreferredWidth > Parent.Parent.ClientSize.Width Then
                        missFit = Parent.Left + widthOffSet + PointStylePicker.PreferredWidth - Parent.Parent.ClientSize.Width
                        widthOffSet -= missFit
                    End If

                    ' Opens above the strip, offset up by its full height.
                    Return New Point(widthOffSet, -PointStylePicker.PreferredHeight)
                End If

            End If

        Else

            If Parent.Parent.Dock = DockStyle.Left Then

                For Each item As ToolStripItem In Parent.Items

                    If item Is Me Then Exit For
                    heightOffSet += item.Height
                    heightOffSet += item.Margin.Top
                    heightOffSet += item.Margin.Bottom
                Next

                'if we've seen a grip add it to the offset
                If Parent.GripStyle = ToolStripGripStyle.Visible Then heightOffSet += 9

                ' Keeps 50 px of extra clearance above the container's bottom when shifting up.
                Dim leftoffset As Integer = 50
                'Shift the offset icase the left bar goes off the edge of the screen.
                Dim missfit As Integer
                If Parent.Top + heightOffSet + PointStylePicker.PreferredHeight + leftoffset > Parent.Parent.ClientSize.Height Then
                    missfit = Parent.Top + heightOffSet + PointStylePicker.PreferredHeight + leftoffset - Parent.Parent.ClientSize.Height
                    heightOffSet -= missfit

                End If

                ' Opens to the right of a left-docked strip.
                Return New Point(Parent.Width, heightOffSet)

            Else
                If Parent.Parent.Dock = DockStyle.Right Then
                    For Each item As ToolStripItem In Parent.Items

                        If item Is Me Then Exit For
                        heightOffSet += item.Height
                        heightOffSet += item.Margin.Top
                        heightOffSet += item.Margin.Bottom
                    Next

                    'if we've seen a grip add it to the offset
                    If Parent.GripStyle = ToolStripGripStyle.Visible Then heightOffSet += 9

                    Dim rightoffset As Integer = 50
                    'Shift the offset icase the left bar goes off the edge of the screen.
                    Dim missfit As Integer
                    If Parent.Top + heightOffSet + PointStylePicker.PreferredHeight + rightoffset > Parent.Parent.ClientSize.Height Then
                        missfit = Parent.Top + heightOffSet + PointStylePicker.PreferredHeight + rightoffset - Parent.Parent.ClientSize.Height
                        heightOffSet -= missfit
                    End If

                    ' Opens to the left of the strip, offset by its full width.
                    Return New Point(-PointStylePicker.PreferredWidth, heightOffSet)
                End If

            End If
        End If

    End Function

    ''' <summary>
    ''' Updates the display of the text and image.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateDisplayStyle()
        ' Underline styles set the base DisplayStyle to None so the base class draws neither text
        ' nor image. The flags record which parts go with the underline.
        Select Case Me._buttonDisplayStyle
            Case ToolStripColorPickerDisplayType.NormalImage
                Me.DisplayStyle = ToolStripItemDisplayStyle.Image
                Me._showColorUnderLine = False
                Me._showUnderLineImage = False
                Me._showUnderLineText = False
            Case ToolStripColorPickerDisplayType.NormalImageAndText
                Me.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                Me._showColorUnderLine = False
                Me._showUnderLineImage = False
                Me._showUnderLineText = False
            Case ToolStripColorPickerDisplayType.UnderLineAndImage
                Me.DisplayStyle = ToolStripItemDisplayStyle.None
                Me._showColorUnderLine = True
                Me._showUnderLineImage = True
                Me._showUnderLineText = False
            Case ToolStripColorPickerDisplayType.UnderLineAndText
                Me.DisplayStyle = ToolStripItemDisplayStyle.None
                Me._showColorUnderLine = True
                Me._showUnderLineImage = False
                Me._showUnderLineText = True
            Case ToolStripColorPickerDisplayType.UnderLineTextAndImage
                Me.DisplayStyle = ToolStripItemDisplayStyle.None
                Me._showColorUnderLine = True
                Me._showUnderLineImage = True
                Me._showUnderLineText = True
            Case ToolStripColorPickerDisplayType.UnderLineOnly
                Me.DisplayStyle = ToolStripItemDisplayStyle.None
                Me._showColorUnderLine = True
                Me._showUnderLineImage = False
                Me._showUnderLineText = False
            Case ToolStripColorPickerDisplayType.None
                Me.DisplayStyle = ToolStripItemDisplayStyle.None
                Me._showColorUnderLine = False
                Me._showUnderLineImage = False
                Me._showUnderLineText = False
            Case ToolStripColorPickerDisplayType.Text
                Me.DisplayStyle = ToolStripItemDisplayStyle.Text
                Me._showColorUnderLine = False
                Me._showUnderLineImage = False
                Me._showUnderLineText = False
        End Select
        ' Repaints the strip so the new style shows at once.
        Me.Refresh()
    End Sub

#End Region

End Class
