' Keeps a GraphicsPath as its point and point-type arrays so it can be serialized, and GetPath
' rebuilds a path from them.
Imports System.Drawing
Imports System.Drawing.Drawing2D

<Serializable()> Public Class SerializableShape
    Dim types() As Byte
    Dim points() As PointF
    Public Sub New(ByVal in_path As GraphicsPath)
        types = in_path.PathTypes
        points = in_path.PathPoints
    End Sub
    Public Function GetPath() As GraphicsPath
        Return New GraphicsPath(points, types)
    End Function
End Class
