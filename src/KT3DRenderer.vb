' Paints tool strips, menus and their items in a blue palette by subclassing ToolStripRenderer.
' Most drawing happens in handlers attached with Handles Me to the renderer's own Render events,
' which the base OnRender methods raise; a few overrides sit alongside them. Several handlers pick
' colors by the strip's Name, so styling depends on the designer names MenuStrip1, MenuStrip2,
' ToolStrip2 and ToolStrip3. The image-margin handler stores the margin width in i_Margin, which
' the separator handler later reads. Many painters check for more than 8 bits per pixel and fall
' back to flat fills otherwise.
Imports System.Drawing.Drawing2D

''' <summary>
''' Assigning an instance to a strip's Renderer makes WinForms call the OnRender methods, which in
''' turn raise the events handled below.
''' </summary>
Public Class KT3DRenderer
    Inherits ToolStripRenderer

    ''' <summary>
    ''' These are the dark, light and medium shades of the palette. The same RGB values appear as
    ''' literals in the painting code below, which builds its own brushes and pens from them.
    ''' </summary>
    Private sbDarkbrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(69, 75, 116))
    Private sbLightbrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(216, 225, 242))
    Private sbMedLightbrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(102, 116, 163))

    ''' <summary>
    ''' Horizontal separator lines start at this x. Until a margin has been painted, they start at
    ''' -1.
    ''' </summary>
    Dim i_Margin As Integer = -1 'i_Margin will turn into the image margin, and -1 acts as a logical state
    Private m_itemBorderColor As Color

    ''' <summary>
    ''' Checked ToolStripButtons get a light fill. A selected item is then outlined and filled dark,
    ''' so selection overrides the checked look. Generic items also reach this handler through the
    ''' OnRenderItemBackground override.
    ''' </summary>
    Private Sub GrayGradRenderer_RenderButtonBackground(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs) Handles Me.RenderButtonBackground
        Dim offset As Integer = 3

        If TypeOf e.Item Is ToolStripButton Then
            If DirectCast(e.Item, ToolStripButton).Checked Then
                e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(216, 225, 242)), 0, 0, e.Item.Width - 1, e.Item.Height)
            End If
        End If

        If e.Item.Selected Then
            e.Graphics.DrawRectangle(New Pen(Color.FromArgb(69, 75, 116)), 0, 0, e.Item.Width - 1, e.Item.Height - 1)
            e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(69, 75, 116)), 0, 0, e.Item.Width - 1, e.Item.Height - 1)
        End If
    End Sub

    ''' <summary>
    ''' Only a selected drop-down button gets a light outline. It is inset by 2, so the one-pixel
    ''' pen stays inside the item bounds.
    ''' </summary>
    Private Sub GrayGradRenderer_RenderDropDownButtonBackground(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs) Handles Me.RenderDropDownButtonBackground
        If e.Item.Selected Then
            e.Graphics.DrawRectangle(New Pen(Color.FromArgb(216, 225, 242)), 0, 0, e.Item.Width - 2, e.Item.Height - 2)
        End If
    End Sub

    ''' <summary>
    ''' Draws the grip as a raised 3D border, and only when the grip is visible. Vertical grips
    ''' start at y=2 and lose 2 px of height on a MenuStrip, or 4 px elsewhere. Horizontal grips
    ''' lose 3 px of width on a MenuStrip; elsewhere they start at x=2 and lose 2 px. Example: a
    ''' 10x25 vertical grip on a ToolStrip becomes (0, 2, 10, 21).
    ''' </summary>
    Private Sub GrayGradRenderer_RenderGrip(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripGripRenderEventArgs) Handles Me.RenderGrip
        If e.GripStyle = ToolStripGripStyle.Visible Then
            Dim gripRectangle As Rectangle

            If e.GripDisplayStyle = ToolStripGripDisplayStyle.Vertical Then
                If TypeOf e.ToolStrip Is MenuStrip Then
                    ControlPaint.DrawBorder3D(e.Graphics, New Rectangle(0, 2, e.GripBounds.Width, e.GripBounds.Height - 2), Border3DStyle.RaisedInner)
                Else
                    ControlPaint.DrawBorder3D(e.Graphics, New Rectangle(0, 2, e.GripBounds.Width, e.GripBounds.Height - 4), Border3DStyle.RaisedInner)
                End If
            Else
                If TypeOf e.ToolStrip Is MenuStrip Then
                    ControlPaint.DrawBorder3D(e.Graphics, New Rectangle(0, 0, e.GripBounds.Width - 3, e.GripBounds.Height), Border3DStyle.RaisedInner)
                Else
                    ControlPaint.DrawBorder3D(e.Graphics, New Rectangle(2, 0, e.GripBounds.Width - 2, e.GripBounds.Height), Border3DStyle.RaisedInner)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Records the margin width for the separator handler before painting. A vertical white-to-gray
    ''' gradient (turquoise on 8-bit screens) is filled first. A horizontal medium-to-light gradient
    ''' is then drawn over the same bounds, and that is what remains visible.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub MoneyMenuRenderer_RenderImageMargin(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripRenderEventArgs) Handles Me.RenderImageMargin
        i_Margin = e.AffectedBounds.Width
        If My.Computer.Screen.BitsPerPixel > 8 Then
            Dim brush As New LinearGradientBrush(e.AffectedBounds, Color.FromArgb(255, 255, 255), Color.FromArgb(210, 210, 210), LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(brush, e.AffectedBounds)
        Else
            e.Graphics.FillRectangle(New SolidBrush(Color.Turquoise), 0, 0, e.AffectedBounds.Width, e.AffectedBounds.Height)
        End If
        Dim FramingRect As New Rectangle(0, 1, e.AffectedBounds.Width - 1, e.AffectedBounds.Height - 1)
        Dim FramingBrush As New LinearGradientBrush(e.AffectedBounds, Color.FromArgb(102, 116, 163), Color.FromArgb(216, 225, 242), LinearGradientMode.Horizontal)
        e.Graphics.FillRectangle(FramingBrush, e.AffectedBounds)
        FramingBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Sets the text color from item state before the base call: light while hovered, white while
    ''' pressed, black otherwise. The base call also raises RenderItemText, which the handler below
    ''' receives.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Protected Overrides Sub OnRenderItemText(ByVal e As System.Windows.Forms.ToolStripItemTextRenderEventArgs)
        If e.Item.Selected And Not e.Item.Pressed Then 'changes color of chosen item text
            e.TextColor = Color.FromArgb(216, 225, 242)
        ElseIf e.Item.Selected And e.Item.Pressed Then 'changes color of chosen item text when chosen
            e.TextColor = Color.White
        Else
            e.TextColor = Color.Black
        End If
        MyBase.OnRenderItemText(e)
    End Sub

    Private Sub MoneyMenuRenderer_RenderItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemImageRenderEventArgs) Handles Me.RenderItemCheck
        'Chooses how a check box becomes painted
        If e.Item.Pressed = True Then
            ' Draws a black checkmark only while the item is pressed. The background color is
            ' passed with alpha 0.
            ControlPaint.DrawMenuGlyph(e.Graphics, e.ImageRectangle, MenuGlyph.Checkmark, Color.FromArgb(0, 0, 0), Color.FromArgb(0, 0, 0, 0))
        End If
    End Sub

    Private m_inItemText As Boolean
    Private Sub KT3DRenderer_RenderItemText(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemTextRenderEventArgs) Handles Me.RenderItemText
        ' Matched by control Name, so renaming MenuStrip2 in the designer drops this text
        ' styling. The base call below raises this event again, which the flag ends.
        If e.ToolStrip.Name = "MenuStrip2" And Not m_inItemText Then
            ' For MenuStrip2, this gives dark text for a hovered item, red while pressed, dark for
            ' checked and light for unchecked items.
            If e.Item.Selected And Not e.Item.Pressed Then
                e.TextColor = mPublics.sbDark
            ElseIf e.Item.Selected And e.Item.Pressed Then
                e.TextColor = Color.Red
            Else
                ' Expects unselected items on MenuStrip2 to be ToolStripMenuItems. The DirectCast
                ' throws InvalidCastException for any other item type.
                If DirectCast(e.Item, ToolStripMenuItem).Checked Then
                    e.TextColor = mPublics.sbDark
                Else
                    e.TextColor = mPublics.sbLight
                End If

            End If
            ' MyBase skips this class's own OnRenderItemText override, so the colors chosen here
            ' are not reset to the light/white/black scheme.
            m_inItemText = True
            MyBase.OnRenderItemText(e)
            m_inItemText = False
        End If
    End Sub

    ''' <summary>
    ''' Treats items wider than 45 px as drop-down sub items and narrower ones as root items. For
    ''' example, a 40-px top-level item takes the root branch and a 120-px entry takes the sub-item
    ''' branch. Fills start at (1,1) in item coordinates.
    ''' </summary>
    Private Sub MoneyMenuRenderer_RenderMenuItemBackground(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs) Handles Me.RenderMenuItemBackground
        If e.Item.Width > 45 Then 'paints the sub item


            If e.Item.Selected Or e.Item.Pressed Then
                'Paint background logic for Selected or Pressed or both
                Dim rect As New Rectangle(1, 1, e.Item.Bounds.Width - 1, e.Item.Bounds.Height - 1)
                ' On MenuStrip2, a selected or pressed ToolStripMenuItem gets the light fill and
                ' other item types there get none. Every other strip gets the dark fill.
                If e.ToolStrip.Name = "MenuStrip2" Then
                    rect = New Rectangle(1, 1, e.Item.Bounds.Width - 1, e.Item.Bounds.Height - 1)
                    If TypeOf e.Item Is ToolStripMenuItem Then
                        Using brush As New SolidBrush(mPublics.sbLight)
                            e.Graphics.FillRectangle(brush, rect)
                        End Using
                    End If
                Else
                    Using brush As New SolidBrush(mPublics.sbDark)
                        e.Graphics.FillRectangle(brush, rect)
                    End Using
                End If
            ElseIf e.ToolStrip.Name = "MenuStrip2" Then
                Dim rect As New Rectangle(1, 1, e.Item.Bounds.Width - 1, e.Item.Bounds.Height - 1)
                If TypeOf e.Item Is ToolStripMenuItem Then
                    If DirectCast(e.Item, ToolStripMenuItem).Checked = True Then
                        Using brush As New SolidBrush(mPublics.sbLight)
                            e.Graphics.FillRectangle(brush, rect)
                        End Using
                    Else
                        Using brush As New SolidBrush(mPublics.sbDark)
                            e.Graphics.FillRectangle(brush, rect)
                        End Using
                    End If
                End If
            End If
        Else 'paints the root item (not sub item)
            ' Root items are filled dark only while selected or pressed, whatever the strip.
            If e.Item.Selected Or e.Item.Pressed Then
                'Paint background logic for Selected or Pressed or both
                Dim rect As New Rectangle(1, 1, e.Item.Bounds.Width - 1, e.Item.Bounds.Height - 1)
                Using brush As New SolidBrush(mPublics.sbDark)
                    e.Graphics.FillRectangle(brush, rect)
                End Using
                If TypeOf e.Item Is ToolStripDropDownButton Then
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' When selected, the button gets a rounded gradient highlight. When not pressed, a Marlett
    ''' glyph is drawn twice: dark gray one pixel down-right as a shadow, then white or black on
    ''' top. When pressed, only a white glyph at the shadow position is drawn. Example: on a 20x25
    ''' button the shadow lands at (6,14) and the glyph at (5,13).
    ''' </summary>
    Private Sub GrayGradRenderer_RenderOverflowButtonBackground(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs) Handles Me.RenderOverflowButtonBackground
        Dim gradientBrush As New LinearGradientBrush(e.Item.Bounds, Color.FromArgb(216, 225, 242), Color.FromArgb(69, 75, 116), LinearGradientMode.Vertical)
        Dim lgBrush As New LinearGradientBrush(e.Item.Bounds, Color.FromArgb(216, 225, 242), Color.FromArgb(216, 225, 242), LinearGradientMode.Vertical)
        If e.Item.Selected Then
            ' On a 20x25 button this rounded shape starts at (1,1) with size 18x21 and corner
            ' diameter 5.
            DrawRoundedRectangle(e.Graphics, 1, 1, e.Item.Width - 2, e.Item.Height - 4, 5)
        End If
        If Not e.Item.Pressed Then
            e.Graphics.DrawString("7", New Font("Marlett", 7.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point), System.Drawing.Brushes.DarkGray, e.Item.Width - 14, e.Item.Height - 11) 'draws the 7 in a weird marlett font
            If e.Item.Selected Then
                e.Graphics.DrawString("7", New Font("Marlett", 7.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point), System.Drawing.Brushes.White, e.Item.Width - 15, e.Item.Height - 12) 'draws the 7 in a weird marlett font
            Else
                e.Graphics.DrawString("7", New Font("Marlett", 7.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point), System.Drawing.Brushes.Black, e.Item.Width - 15, e.Item.Height - 12) 'draws the 7 in a weird marlett font
            End If
        Else
            e.Graphics.DrawString("7", New Font("Marlett", 7.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point), System.Drawing.Brushes.White, e.Item.Width - 14, e.Item.Height - 11) 'draws the 7 in a weird marlett font
        End If
    End Sub

    ''' <summary>
    ''' Horizontal separators draw a gray line at y=2 over a white one at y=3, starting at the
    ''' recorded image margin. Vertical separators use gray at x=1 and white at x=2, from y=2 down
    ''' to 4 px above the bottom.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub MoneyMenuRenderer_RenderSeparator(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripSeparatorRenderEventArgs) Handles Me.RenderSeparator
        If Not e.Vertical Then
            e.Graphics.DrawLine(New Pen(Color.White, 1), i_Margin, 3, e.Item.Bounds.Width, 3)
            e.Graphics.DrawLine(New Pen(Color.FromArgb(145, 145, 145), 1), i_Margin, 2, e.Item.Bounds.Width, 2)
        Else
            e.Graphics.DrawLine(New Pen(Color.FromArgb(145, 145, 145), 1), 1, 2, 1, e.Item.Bounds.Height - 4)
            e.Graphics.DrawLine(New Pen(Color.White, 1), 2, 2, 2, e.Item.Bounds.Height - 4)
        End If
    End Sub

    ''' <summary>
    ''' Draws a Marlett glyph near the bottom right, black normally and white when selected.
    ''' Selection also adds two blue vertical lines at x=w-13 and w-12, spanning from 2 to 22 px
    ''' above the bottom. Example: on a 40x24 button they run at x=27 and 28, from y=22 up to y=2.
    ''' </summary>
    Private Sub GrayGradRenderer_RenderSplitButtonBackground(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs) Handles Me.RenderSplitButtonBackground
        If Not e.Item.Selected Then
            e.Graphics.DrawString("u", New Font("Marlett", 8.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point), System.Drawing.Brushes.Black, e.Item.Width - 14, e.Item.Height - 18) 'draws the arrow in the marlett font
        Else
            e.Graphics.DrawString("u", New Font("Marlett", 8.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point), System.Drawing.Brushes.White, e.Item.Width - 14, e.Item.Height - 18) 'draws the arrow in the marlett font
            e.Graphics.DrawLine(New Pen(Color.FromArgb(255, 3, 86, 205)), e.Item.Width - 13, e.Item.Height - 2, e.Item.Width - 13, e.Item.Height - 22)
            e.Graphics.DrawLine(New Pen(Color.FromArgb(255, 33, 117, 232)), e.Item.Width - 12, e.Item.Height - 2, e.Item.Width - 12, e.Item.Height - 22)
        End If

    End Sub

    ''' <summary>
    ''' Routes generic item backgrounds through OnRenderButtonBackground. That raises
    ''' RenderButtonBackground, so these items get the button handler's checked and selected
    ''' painting.
    ''' </summary>
    Protected Overrides Sub OnRenderItemBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        Me.OnRenderButtonBackground(e)
    End Sub

    Protected Overrides Sub OnRenderToolStripPanelBackground(ByVal e As System.Windows.Forms.ToolStripPanelRenderEventArgs)
        Dim StartBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(69, 75, 116))
        Dim EndBrush As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(102, 116, 163))
        Dim r As New Rectangle(Point.Empty, e.ToolStripPanel.Size)

        ' Returns early for a zero-width or zero-height panel.
        If e.ToolStripPanel.Width = 0 Then Exit Sub
        If e.ToolStripPanel.Height = 0 Then Exit Sub

        Dim GradientMode As Drawing2D.LinearGradientMode
        ' Left- or right-docked panels get a vertical gradient mode; every other dock gets a
        ' horizontal one.
        If e.ToolStripPanel.Dock = DockStyle.Left OrElse e.ToolStripPanel.Dock = DockStyle.Right Then
            GradientMode = Drawing2D.LinearGradientMode.Vertical
        Else
            GradientMode = Drawing2D.LinearGradientMode.Horizontal
        End If
    End Sub

    ''' <summary>
    ''' Chooses the strip background by Name, using the mPublics colors. MenuStrip1 goes dark to
    ''' light, MenuStrip2 is solid dark, ToolStrip3 goes dark to medium, ToolStrip2 goes light to
    ''' dark, and all others are solid light. On 8-bit screens every strip gets the system Control
    ''' color instead. Renaming a strip in the designer moves it to the last case.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub MoneyMenuRenderer_RenderToolStripBackground(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripRenderEventArgs) Handles Me.RenderToolStripBackground
        If e.ToolStrip.Name = "MenuStrip1" Then
            If My.Computer.Screen.BitsPerPixel > 8 Then
                Dim MenuCanvas As New LinearGradientBrush(e.AffectedBounds, mPublics.sbDark, mPublics.sbLight, LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(MenuCanvas, e.AffectedBounds)
                MenuCanvas.Dispose()
            Else
                e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Control, e.AffectedBounds)
            End If
        ElseIf e.ToolStrip.Name = "MenuStrip2" Then
            If My.Computer.Screen.BitsPerPixel > 8 Then
                Dim MenuCanvas As New LinearGradientBrush(e.AffectedBounds, mPublics.sbDark, mPublics.sbDark, LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(MenuCanvas, e.AffectedBounds)
                MenuCanvas.Dispose()
            Else
                e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Control, e.AffectedBounds)
            End If
        ElseIf e.ToolStrip.Name = "ToolStrip3" Then
            If My.Computer.Screen.BitsPerPixel > 8 Then
                Dim MenuCanvas As New LinearGradientBrush(e.AffectedBounds, mPublics.sbDark, mPublics.sbMedLight, LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(MenuCanvas, e.AffectedBounds)
                MenuCanvas.Dispose()
            Else
                e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Control, e.AffectedBounds)
            End If
        ElseIf e.ToolStrip.Name = "ToolStrip2" Then
            If My.Computer.Screen.BitsPerPixel > 8 Then
                Dim MenuCanvas As New LinearGradientBrush(e.AffectedBounds, mPublics.sbLight, mPublics.sbDark, LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(MenuCanvas, e.AffectedBounds)
                MenuCanvas.Dispose()
            Else
                e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Control, e.AffectedBounds)
            End If
        Else
            If My.Computer.Screen.BitsPerPixel > 8 Then
                Dim MenuCanvas As New SolidBrush(mPublics.sbLight)
                e.Graphics.FillRectangle(MenuCanvas, e.AffectedBounds)
                MenuCanvas.Dispose()
            Else
                e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Control, e.AffectedBounds)
            End If
        End If
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub MoneyMenuRenderer_RenderToolStripBorder(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripRenderEventArgs) Handles Me.RenderToolStripBorder
        If e.ToolStrip.Name = "ToolStrip2" Then
            If TypeOf e.ToolStrip Is ToolStripDropDownMenu Then
            ElseIf TypeOf e.ToolStrip Is StatusStrip Then
                'ToolStrip was a Status Strip, do something in here if you'd like
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a closed path of four corner arcs of the given diameter joined by straight edges. It
    ''' fills the path with a light-to-medium vertical gradient, outlines it in dark, then draws a
    ''' second dark edge one pixel inside along the top and left. It changes SmoothingMode and
    ''' compositing settings on the caller's Graphics, and those stay in effect for later drawing on
    ''' it. On 8-bit screens it only fills the rectangle with the system Highlight brush.
    ''' </summary>
    Public Sub DrawRoundedRectangle(ByVal objGraphics As Graphics, ByVal m_intxAxis As Integer, ByVal m_intyAxis As Integer, ByVal m_intWidth As Integer, ByVal m_intHeight As Integer, ByVal m_diameter As Integer)
        If My.Computer.Screen.BitsPerPixel > 8 Then
            'Shadow transparency
            Dim intCount As Integer = 255

            objGraphics.SmoothingMode = SmoothingMode.HighQuality
            objGraphics.CompositingMode = CompositingMode.SourceOver
            objGraphics.CompositingQuality = CompositingQuality.HighQuality
            Dim rectF As New RectangleF(m_intxAxis, m_intyAxis, m_intWidth, m_intHeight)
            Dim objPath As GraphicsPath
            ' Corner box for the arcs. It is moved to each corner in turn by changing its X and Y.
            Dim objRectangle As New RectangleF(rectF.Location, New SizeF(m_diameter, m_diameter))
            Dim linearBrushRect As New Rectangle(m_intxAxis, m_intyAxis, m_intWidth, m_intHeight)
            Dim SunsetBrush As New LinearGradientBrush(linearBrushRect, Color.FromArgb(216, 225, 242), Color.FromArgb(102, 116, 163), LinearGradientMode.Vertical)
            objPath = New GraphicsPath
            ' The arcs run clockwise from 180 degrees (top left) through 270, 0 and 90. CInt
            ' rounds half to even, so with diameter 5 CInt(5/2) is 2. For x=1 and width 18, the
            ' top edge therefore runs from x=3 to x=17.
            objPath.StartFigure()
            'top left
            objPath.AddArc(objRectangle, 180, 90)
            'top line
            objPath.AddLine(m_intxAxis + CInt(m_diameter / 2), m_intyAxis, m_intxAxis + m_intWidth - CInt(m_diameter / 2), m_intyAxis)
            'top right
            objRectangle.X = rectF.Right - m_diameter
            objPath.AddArc(objRectangle, 270, 90)
            'right line
            objPath.AddLine(m_intxAxis + m_intWidth, m_intyAxis + CInt(m_diameter / 2), m_intxAxis + m_intWidth, m_intyAxis + m_intHeight - CInt(m_diameter / 2))
            'bottom right
            objRectangle.Y = rectF.Bottom - m_diameter
            objPath.AddArc(objRectangle, 0, 90)
            'bottom line
            objPath.AddLine(m_intxAxis + CInt(m_diameter / 2), m_intyAxis + m_intHeight, m_intxAxis + m_intWidth - CInt(m_diameter / 2), m_intyAxis + m_intHeight)
            'bottom left
            objRectangle.X = rectF.Left
            objPath.AddArc(objRectangle, 90, 90)
            'left line
            objPath.AddLine(m_intxAxis, m_intyAxis + CInt(m_diameter / 2), m_intxAxis, m_intyAxis + m_intHeight - CInt(m_diameter / 2))
            ' Closes the figure so the left edge joins back to the first arc and FillPath covers
            ' the whole interior.
            objPath.CloseAllFigures()
            ' Paint the background.
            objGraphics.FillPath(SunsetBrush, objPath)
            ' All three pens use the same dark color, so the outline is one uniform tone despite
            ' the differing pen names.
            Dim fillPen As New Pen(Color.FromArgb(69, 75, 116))
            Dim midtonePen As New Pen(Color.FromArgb(69, 75, 116))
            Dim hiliteWhitePen As New Pen(Color.FromArgb(69, 75, 116))
            'Draw the outside line
            objRectangle = New RectangleF(rectF.Location, New SizeF(m_diameter, m_diameter))
            'top left
            objGraphics.DrawArc(midtonePen, objRectangle, 180, 90)
            'top line
            objGraphics.DrawLine(midtonePen, m_intxAxis + CInt(m_diameter / 2), m_intyAxis, m_intxAxis + m_intWidth - CInt(m_diameter / 2), m_intyAxis)
            'top right
            objRectangle.X = rectF.Right - m_diameter
            objGraphics.DrawArc(hiliteWhitePen, objRectangle, 270, 90)
            'right line
            objGraphics.DrawLine(hiliteWhitePen, m_intxAxis + m_intWidth, m_intyAxis + CInt(m_diameter / 2), m_intxAxis + m_intWidth, m_intyAxis + m_intHeight - CInt(m_diameter / 2))
            'bottom right
            objRectangle.Y = rectF.Bottom - m_diameter
            objGraphics.DrawArc(hiliteWhitePen, objRectangle, 0, 90)
            'bottom line
            objGraphics.DrawLine(hiliteWhitePen, m_intxAxis + CInt(m_diameter / 2), m_intyAxis + m_intHeight, m_intxAxis + m_intWidth - CInt(m_diameter / 2), m_intyAxis + m_intHeight)
            'bottom left
            objRectangle.X = rectF.Left
            objGraphics.DrawArc(midtonePen, objRectangle, 90, 90)
            'left line
            objGraphics.DrawLine(midtonePen, m_intxAxis, m_intyAxis + CInt(m_diameter / 2), m_intxAxis, m_intyAxis + m_intHeight - CInt(m_diameter / 2))

            'Draw the inner edge
            'Reduce the arc (to compensate for pen width)
            m_diameter = m_diameter - 1

            'next lines draw a border on the top and left inner edges (the inside edge of a 3D border)
            objRectangle = New RectangleF(rectF.Location, New SizeF(m_diameter, m_diameter))
            ' The inner edge uses the diameter reduced by one and shifts its corner box 1 px right
            ' and down, so it lies just inside the outline.
            objRectangle.X = objRectangle.X + 1
            objRectangle.Y = objRectangle.Y + 1
            'top left
            objGraphics.DrawArc(fillPen, objRectangle, 180, 90)
            'top line
            objGraphics.DrawLine(fillPen, m_intxAxis + CInt(m_diameter / 2) + 1, m_intyAxis + 1, m_intxAxis + m_intWidth - CInt(m_diameter / 2) + 1, m_intyAxis + 1)
            'bottom left
            objRectangle = New RectangleF(rectF.Location, New SizeF(m_diameter, m_diameter))
            objRectangle.X = rectF.Left + 1
            objRectangle.Y = m_intHeight + rectF.Height - m_diameter - 1
            objGraphics.DrawArc(fillPen, objRectangle, 90, 90)
            'left line
            objGraphics.DrawLine(fillPen, m_intxAxis + 1, m_intyAxis + CInt(m_diameter / 2), m_intxAxis + 1, m_intyAxis + m_intHeight - CInt(m_diameter / 2))
        Else

            ' Flat fallback for 8-bit screens, with no path or rounding.
            objGraphics.FillRectangle(SystemBrushes.Highlight, New RectangleF(m_intxAxis, m_intyAxis, m_intWidth, m_intHeight))
        End If
    End Sub

    ''' <summary>
    ''' Fills with a gradient whose two ends are both sbLight, which gives a flat light color. The
    ''' rectangle takes the panel's Left and Top, its position within its parent, rather than
    ''' starting at (0,0).
    ''' </summary>
    Private Sub KT3DRenderer_RenderToolStripPanelBackground(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripPanelRenderEventArgs) Handles Me.RenderToolStripPanelBackground
        Dim rect As Rectangle
        rect.X = e.ToolStripPanel.Left
        rect.Y = e.ToolStripPanel.Top
        rect.Width = e.ToolStripPanel.Width
        rect.Height = e.ToolStripPanel.Height

        ' Paint the background.
        Dim MenuCanvas As New LinearGradientBrush(rect, mPublics.sbLight, mPublics.sbLight, LinearGradientMode.Vertical)
        e.Graphics.FillRectangle(MenuCanvas, rect)
        MenuCanvas.Dispose()
    End Sub

    ''' <summary>
    ''' Moves the arrow box down 1 px and shortens it by 1, so its bottom edge stays in place. Both
    ''' glyph colors are built with alpha 0. The selected or pressed case differs only in using gray
    ''' 80 instead of 91.
    ''' </summary>
    Private Sub MoneyMenuRenderer_RenderArrow(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripArrowRenderEventArgs)
        Dim ArrowRectangle As Rectangle = e.ArrowRectangle
        ArrowRectangle.Y += 1
        ArrowRectangle.Height -= 1
        If e.Item.Selected Or e.Item.Pressed Then
            ControlPaint.DrawMenuGlyph(e.Graphics, ArrowRectangle, MenuGlyph.Arrow, Color.FromArgb(0, 255, 254, 249), Color.FromArgb(0, 80, 80, 80))
        Else
            ControlPaint.DrawMenuGlyph(e.Graphics, ArrowRectangle, MenuGlyph.Arrow, Color.FromArgb(0, 255, 254, 249), Color.FromArgb(0, 91, 91, 91))
        End If
    End Sub

End Class
