''' <summary>
''' Point marker shapes offered by PointStylePicker. The value is the picker row and is cast to
''' and from MapWinGIS.tkPointType, so the order follows that enum.
''' </summary>
Public Enum PointStyleType
    Square = 0
    Circle = 1
    Diamond = 2
    TriangleUp = 3
    TriangleDown = 4
    TriangleLeft = 5
    TriangleRight = 6
End Enum
