' Stand-in for MapWinGIS: the enumerations the plug-in and the host use.
Namespace MapWinGIS

    Public Enum ShpfileType
        SHP_NULLSHAPE = 0
        SHP_POINT = 1
        SHP_POLYLINE = 3
        SHP_POLYGON = 5
    End Enum

    Public Enum FieldType
        STRING_FIELD = 0
        INTEGER_FIELD = 1
        DOUBLE_FIELD = 2
    End Enum

    Public Enum GridDataType
        ShortDataType = 0
        LongDataType = 1
        FloatDataType = 2
        DoubleDataType = 3
        UnknownDataType = 4
    End Enum

    Public Enum GridFileType
        Ascii = 0
        GeoTiff = 1
        Surfer = 2
        UseExtension = 3
    End Enum

    Public Enum tkCursorMode
        cmZoomIn = 0
        cmZoomOut = 1
        cmPan = 2
        cmSelection = 3
        cmNone = 4
    End Enum

    Public Enum tkCursor
        crsrMapDefault = 0
        crsrWait = 1
        crsrUserDefined = 2
    End Enum

    Public Enum tkDrawReferenceList
        dlScreenReferencedList = 0
        dlSpatiallyReferencedList = 1
    End Enum

    ' Same order as System.Drawing.Drawing2D.DashStyle, which the line style picker compares it with.
    Public Enum tkLineStipple
        lsNone = 0
        lsDash = 1
        lsDot = 2
        lsDashDot = 3
        lsDashDotDot = 4
    End Enum

    ' Same order as the rows of the point style picker.
    Public Enum tkPointType
        ptSquare = 0
        ptCircle = 1
        ptDiamond = 2
        ptTriangleUp = 3
        ptTriangleDown = 4
        ptTriangleLeft = 5
        ptTriangleRight = 6
    End Enum

End Namespace
