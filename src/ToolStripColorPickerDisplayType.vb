''' <summary>
''' How a picker button on a tool strip draws itself: plain image or text, or an underline under
''' the image, the text or both.
''' </summary>
Public Enum ToolStripColorPickerDisplayType
    None
    NormalImage
    NormalImageAndText
    Text
    UnderLineAndImage
    UnderLineAndText
    UnderLineOnly
    UnderLineTextAndImage
End Enum
