' Stand-in for MapWinGIS: Shape, a point, polyline or polygon made of Points.
Namespace MapWinGIS

    Public Class Shape
        Private m_type As ShpfileType = ShpfileType.SHP_NULLSHAPE
        Friend Points As New List(Of Global.MapWinGIS.Point)
        ' start index of each part in Points (one part unless read from a multi-part file)
        Friend Parts As New List(Of Integer)
        Private m_error As Integer

        Public Property ShapeType As ShpfileType
            Get
                Return m_type
            End Get
            Set(ByVal value As ShpfileType)
                m_type = value
            End Set
        End Property

        Public Function Create(ByVal ShpType As ShpfileType) As Boolean
            m_type = ShpType
            Points.Clear()
            Parts.Clear()
            Return True
        End Function

        ' The point goes in at PointIndex, or at the end when the index is past the last point.
        Public Function InsertPoint(ByVal NewPoint As Global.MapWinGIS.Point, ByRef PointIndex As Integer) As Boolean
            If NewPoint Is Nothing Then
                m_error = tkINDEX_OUT_OF_BOUNDS
                Return False
            End If
            If PointIndex < 0 OrElse PointIndex > Points.Count Then PointIndex = Points.Count
            Points.Insert(PointIndex, NewPoint)
            Return True
        End Function

        Public ReadOnly Property numPoints As Integer
            Get
                Return Points.Count
            End Get
        End Property

        Public ReadOnly Property Point(ByVal PointIndex As Integer) As Global.MapWinGIS.Point
            Get
                If PointIndex < 0 OrElse PointIndex >= Points.Count Then
                    m_error = tkINDEX_OUT_OF_BOUNDS
                    Return Nothing
                End If
                Return Points(PointIndex)
            End Get
        End Property

        ' Middle of the bounding box.
        Public ReadOnly Property Center As Global.MapWinGIS.Point
            Get
                If Points.Count = 0 Then Return Nothing
                Dim xmin, xmax, ymin, ymax As Double
                Extents(xmin, ymin, xmax, ymax)
                Return New Global.MapWinGIS.Point With {.x = (xmin + xmax) / 2, .y = (ymin + ymax) / 2}
            End Get
        End Property

        Friend Sub Extents(ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double)
            xmin = Double.MaxValue : ymin = Double.MaxValue : xmax = Double.MinValue : ymax = Double.MinValue
            For Each p In Points
                xmin = Math.Min(xmin, p.x) : xmax = Math.Max(xmax, p.x)
                ymin = Math.Min(ymin, p.y) : ymax = Math.Max(ymax, p.y)
            Next
            If Points.Count = 0 Then xmin = 0 : ymin = 0 : xmax = 0 : ymax = 0
        End Sub

        Public ReadOnly Property LastErrorCode As Integer
            Get
                Dim e = m_error
                m_error = 0
                Return e
            End Get
        End Property

        Public Function ErrorMsg(ByVal ErrorCode As Integer) As String
            Return Errors.Message(ErrorCode)
        End Function

        Public Function get_ErrorMsg(ByVal ErrorCode As Integer) As String
            Return Errors.Message(ErrorCode)
        End Function
    End Class

End Namespace
