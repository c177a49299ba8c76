Imports System.Drawing.Drawing2D

''' <summary>
''' The frame of an object in picture coordinates. A rotated object's frame is turned by Rotation
''' about Location, as the object's drawing is.
''' </summary>
Partial Public MustInherit Class CardObject

    ''' <summary>
    ''' How many pixels the outside frame lies beyond the frame on every side.
    ''' </summary>
    Private Const OutsideMargin As Integer = 3

    ''' <summary>
    ''' Top-left, top-right, bottom-right, bottom-left and the first point again.
    ''' </summary>
    Public Function GetFramePoints() As Point()
        Return MakeFramePoints(New RectangleF(Location, Size), 0, 0)
    End Function

    Public Function GetOutsideFramePoints() As Point()
        Dim rect As New RectangleF(Location, Size)
        rect.Inflate(OutsideMargin, OutsideMargin)
        Return MakeFramePoints(rect, 0, 0)
    End Function

    ''' <summary>
    ''' The frame moved by in_dx, in_dy, shown while the object is dragged.
    ''' </summary>
    Public Function GetMovingFramePoints(ByVal in_dx As Single, ByVal in_dy As Single) As Point()
        Return MakeFramePoints(New RectangleF(Location, Size), in_dx, in_dy)
    End Function

    ''' <summary>
    ''' The point that in_matrix maps onto (in_x, in_y). Drawing there after RotateTransform puts
    ''' the object's top-left corner at (in_x, in_y).
    ''' </summary>
    Public Function GetInvertPoint(ByVal in_matrix As Matrix, ByVal in_rotation As Single, ByVal in_x As Single, ByVal in_y As Single) As PointF
        Dim inverse As Matrix = in_matrix.Clone()
        inverse.Invert()
        Dim pts() As PointF = {New PointF(in_x, in_y)}
        inverse.TransformPoints(pts)
        Return pts(0)
    End Function

    Private Function MakeFramePoints(ByVal in_rect As RectangleF, ByVal in_dx As Single, ByVal in_dy As Single) As Point()
        Dim corners() As PointF = {New PointF(in_rect.Left, in_rect.Top), New PointF(in_rect.Right, in_rect.Top), _
            New PointF(in_rect.Right, in_rect.Bottom), New PointF(in_rect.Left, in_rect.Bottom), New PointF(in_rect.Left, in_rect.Top)}
        ' Turned about Location first, then moved.
        Dim turn As New Matrix()
        turn.Translate(in_dx, in_dy)
        turn.RotateAt(Rotation, Location)
        turn.TransformPoints(corners)

        Dim pts(4) As Point
        For i As Integer = 0 To 4
            pts(i) = Point.Round(corners(i))
        Next
        Return pts
    End Function
End Class
