Imports System.ComponentModel
Imports System.Drawing.Drawing2D

<Serializable()> _
Public Class CardImage
    Inherits CardObject

    Enum ShapeType
        Rectagle
        Eclipse
    End Enum

    Enum Effects
        None
        Blur
        Curves
        Desaturate
        Edge
        Emboss
        FrostedGlass
        Invert
        Levels
        Motion
        OilPainting
        Relief
        Sharpen
    End Enum

    ''' <summary>
    ''' Nothing until a picture is set; Draw then shows a gray outline in place of the image.
    ''' </summary>
    Private m_picture As Image
    Private m_effect As Effects = Effects.None
    Private m_shape As ShapeType


    Public Overrides Sub Draw(ByVal in_graph As System.Drawing.Graphics)
        If Rotation <> 0 Then
            ' RotateTransform turns the graphics about its origin, not about the object, which is
            ' why the drawing point is worked out again next.
            in_graph.RotateTransform(Rotation)

            ' The rectangle is placed at the point GetInvertPoint returns, in the turned
            ' coordinates.
            Dim invertPoint As PointF = GetInvertPoint(in_graph.Transform, Rotation, Location.X, Location.Y)
            Dim rect As RectangleF
            rect = New RectangleF(invertPoint, Size)

            If Not m_picture Is Nothing Then
                in_graph.DrawImage(m_picture, rect)

                If m_shape = ShapeType.Eclipse Then
                    Crop(in_graph, rect)
                End If
            Else
                If m_shape = ShapeType.Eclipse Then
                    in_graph.DrawEllipse(New Pen(Drawing.Color.DimGray), invertPoint.X, invertPoint.Y, Size.Width, Size.Height)

                    Crop(in_graph, rect)
                Else
                    in_graph.DrawRectangle(New Pen(Drawing.Color.DimGray), invertPoint.X, invertPoint.Y, Size.Width, Size.Height)
                End If
            End If
            ' ResetTransform clears the whole transform, including any the caller had set, so the
            ' next object starts untransformed.
            in_graph.ResetTransform()
        Else
            Dim rect As New RectangleF(Location, Size)

            If Not m_picture Is Nothing Then
                in_graph.DrawImage(m_picture, rect)

                If m_shape = ShapeType.Eclipse Then
                    Crop(in_graph, rect)
                End If
            Else
                ' Without a picture the white corners are laid down first and the gray ellipse is
                ' drawn over them, so the outline is not cut.
                If m_shape = ShapeType.Eclipse Then
                    Crop(in_graph, rect)
                    in_graph.DrawEllipse(New Pen(Drawing.Color.DimGray), rect)
                Else
                    in_graph.DrawRectangle(New Pen(Drawing.Color.DimGray), Location.X, Location.Y, Size.Width, Size.Height)
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' The path holds the rectangle and the ellipse inscribed in it. With the default alternate
    ''' fill, FillPath paints only the four corners between them white, so what was drawn underneath
    ''' looks oval.
    ''' </summary>
    Private Sub Crop(ByVal in_graph As System.Drawing.Graphics, ByVal in_rect As RectangleF)
        Dim path As New GraphicsPath
        path.AddRectangle(in_rect)
        path.AddEllipse(in_rect)
        in_graph.FillPath(Brushes.White, path)
        path.Dispose()
    End Sub

    Public Sub New(ByVal in_location As PointF, ByVal in_size As SizeF)
        MyBase.New(in_location, in_size)
    End Sub

    <Category("Image"), Description("Get/Set image file")> _
    Public Property Picture() As Image
        Get
            Return m_picture
        End Get
        Set(ByVal Value As Image)
            m_picture = Value
            RaiseUpdateEvent()
        End Set
    End Property

    <Browsable(False)> _
    Public Property Effect() As Effects
        Get
            Return m_effect
        End Get
        Set(ByVal Value As Effects)
            ' Only Blur, OilPainting, Emboss, FrostedGlass, Invert, Desaturate and Curves have an
            ' effect class; for the other values ef stays Nothing and nothing is applied or
            ' raised.
            Dim ef As CardEffect
            Select Case Value
                Case Effects.Blur
                    ef = New Blur()
                Case Effects.OilPainting
                    ef = New OilPainting()
                Case Effects.Emboss
                    ef = New Emboss
                Case Effects.FrostedGlass
                    ef = New FrostGlass
                Case Effects.Invert
                    ef = New Invert
                Case Effects.Desaturate
                    ef = New Desaturate()
                Case Effects.Curves
                    ef = New Curve()

            End Select

            If Not ef Is Nothing Then

                ef.Apply(m_picture)
                RaiseUpdateEvent()
            End If

            ' The effect is handed once to the picture and the stored value goes back to None, so
            ' the getter reports None after every set.
            m_effect = Effects.None
        End Set
    End Property

    <Category("Image"), Description("Get/Set image shape")> _
    Public Property Shape() As ShapeType
        Get
            Return m_shape
        End Get
        Set(ByVal Value As ShapeType)
            m_shape = Value
            RaiseUpdateEvent()
        End Set
    End Property

    Public Overrides Function Clone() As CardObject
        Dim obj As New CardImage(Me.Location, Me.Size)
        obj.Layer = Layer
        If Not Picture Is Nothing Then
            ' Image.Clone gives the copy its own Image, so the two objects do not share one
            ' picture.
            obj.Picture = Picture.Clone()
        End If
        obj.Shape = Shape
        obj.Rotation = Rotation
        Return obj
    End Function
End Class
