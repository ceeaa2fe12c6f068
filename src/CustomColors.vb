''' <summary>
''' Colours the line, width and point pickers draw with.
''' </summary>
Class CustomColors
    ''' <summary>
    ''' Each colour is built from red, green and blue only, so FromArgb gives it full opacity (alpha
    ''' 255).
    ''' </summary>
    Public Shared ReadOnly ColorPickerBackgroundDocked As Color = Color.FromArgb(246, 246, 246)
    Public Shared ReadOnly ButtonBorder As Color = Color.FromArgb(128, 128, 128)
    ''' <summary>
    ''' Two blues, the second darker, shared by a hovered button.
    ''' </summary>
    Public Shared ReadOnly ButtonHoverLight As Color = Color.FromArgb(193, 210, 238)
    Public Shared ReadOnly ButtonHoverDark As Color = Color.FromArgb(152, 181, 226)
    Public Shared ReadOnly SelectedAndHover As Color = Color.FromArgb(225, 230, 232)
    Public Shared ReadOnly SelectedBorder As Color = Color.FromArgb(49, 106, 197)
End Class
