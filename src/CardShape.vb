Imports System.ComponentModel
Imports System.Drawing.Drawing2D
<Serializable()> _
Public Class CardShape
    Inherits CardObject

    Enum ShapeType
        Curve
        Eclipse
        Rectangle
        More
    End Enum

    ''' <summary>
    ''' Name of the shape kind as the Shape property takes it: either a built-in name or the name of
    ''' a custom shape file.
    ''' </summary>
    Private m_type As String
    Private m_width As Integer

    Private m_color As Color = Drawing.Color.Black

    <Category("Shape Misc"), TypeConverter(GetType(PropertyConverter))> _
    Public Property [Property]() As ArcProperty
        Get
            Return m_property
        End Get
        Set(ByVal Value As ArcProperty)
            ' The value is stored even when it is Nothing, but only a non-Nothing value rebuilds
            ' the path and raises Update.
            m_property = Value
            If Not m_property Is Nothing Then
                ' Only Pie and Arc use Start and Angle; other kinds keep their path. GDI+ measures
                ' both in degrees clockwise from the x-axis, so Start 30 with Angle 60 spans 30 to
                ' 90 degrees.
                Select Case m_type
                    Case "Pie"
                        m_graphPath.Reset()
                        m_graphPath.AddPie(New Rectangle(0, 0, 100, 100), m_property.Start, m_property.Angle)
                    Case "Arc"
                        m_graphPath.Reset()
                        m_graphPath.AddArc(New Rectangle(0, 0, 100, 100), m_property.Start, m_property.Angle)
                End Select

                RaiseUpdateEvent()
            End If
        End Set
    End Property
    Private m_property As ArcProperty

    <Category("Shape Style")> _
    Public Property BorderWidth() As Integer
        Get
            Return m_width
        End Get
        Set(ByVal Value As Integer)
            m_width = Value
            RaiseUpdateEvent()
        End Set
    End Property

    <Category("Shape Style")> _
    Public Property BorderColor() As Color
        Get
            Return m_color
        End Get
        Set(ByVal Value As Color)
            m_color = Value
            RaiseUpdateEvent()
        End Set
    End Property

    Private m_fillColor As Color = Drawing.Color.White
    <Category("Shape Style")> _
    Public Property FillColor() As Color
        Get
            Return m_fillColor
        End Get
        Set(ByVal Value As Color)
            m_fillColor = Value
            RaiseUpdateEvent()
        End Set
    End Property


    <Category("Shape Style"), TypeConverter(GetType(ShapeConverter))> _
    Public Property Shape() As String
        Get
            Return m_type
        End Get
        Set(ByVal Value As String)
            m_type = Value
            ' m_graphPath is not serialized, so it is Nothing when RestorePath calls this setter
            ' after a load; it is made here before Reset.
            If m_graphPath Is Nothing Then
                m_graphPath = New GraphicsPath()
            End If

            m_graphPath.Reset()
            ' Each built-in kind is drawn in a 100 x 100 box, which Draw scales to Size.
            ' Rectangle, Eclipse and EclipseRectacgle reset the arc values to 0, 0, and Arc and
            ' Pie reset them to 30, 60. Line and custom shapes keep whatever m_property held.
            Select Case m_type
                Case "Rectangle"
                    m_graphPath.AddRectangle(New Rectangle(0, 0, 100, 100))
                    m_property = New ArcProperty(0, 0)
                Case "Eclipse"
                    m_graphPath.AddEllipse(New Rectangle(0, 0, 100, 100))
                    m_property = New ArcProperty(0, 0)
                Case "Arc"
                    m_graphPath.AddArc(New Rectangle(0, 0, 100, 100), 30, 60)
                    m_property = New ArcProperty(30, 60)
                Case "Pie"
                    m_graphPath.AddPie(New Rectangle(0, 0, 100, 100), 30, 60)
                    m_property = New ArcProperty(30, 60)
                Case "Line"
                    m_graphPath.AddLine(0, 0, 100, 100)
                Case "EclipseRectacgle"
                    ' A rectangle and its inscribed ellipse in one path; with the default
                    ' alternate fill, only the corners between them get the fill color.
                    m_graphPath.AddRectangle(New Rectangle(0, 0, 100, 100))
                    m_graphPath.AddEllipse(New Rectangle(0, 0, 100, 100))
                    m_property = New ArcProperty(0, 0)
                Case Else
                    ' Any name that is not built in is looked up as a shape file. If none loads,
                    ' the path stays empty after the Reset above and the shape draws nothing.
                    LoadCustomizedShape(m_type)
            End Select
            RaiseUpdateEvent()

        End Set
    End Property

    Private m_gradient As Boolean
    <Category("Shape Gradient")> _
    Public Property Gradient() As Boolean
        Get
            Return m_gradient
        End Get
        Set(ByVal Value As Boolean)
            m_gradient = Value
            RaiseUpdateEvent()
        End Set
    End Property

    Private m_gradientColor As Color = System.Drawing.Color.Gold

    <Category("Shape Gradient")> _
    Public Property GradientColor() As Color
        Get
            Return Me.m_gradientColor
        End Get
        Set(ByVal Value As Color)
            Me.m_gradientColor = Value
            RaiseUpdateEvent()
        End Set
    End Property

    Private m_gradientMode As LinearGradientMode
    <Category("Shape Gradient")> _
    Public Property GradientMode() As LinearGradientMode
        Get
            Return m_gradientMode
        End Get
        Set(ByVal Value As LinearGradientMode)
            m_gradientMode = Value
            RaiseUpdateEvent()
        End Set
    End Property

    <NonSerialized()> _
    Private m_graphPath As GraphicsPath


    Public Sub New(ByVal in_location As PointF, ByVal in_size As SizeF)
        MyBase.New(in_location, in_size)
        ' Fields are set directly, so no Update fires. A new shape is a 100 x 100 rectangle path
        ' with a black border 2 wide, and m_property stays Nothing until Shape is assigned.
        m_color = System.Drawing.Color.Black

        m_gradient = False
        m_type = "Rectangle"

        m_graphPath = New GraphicsPath()
        m_graphPath.AddRectangle(New RectangleF(0, 0, 100, 100))
        m_width = 2
    End Sub

    Public Sub LoadCustomizedShape(ByVal in_name As String)
        Dim stream As System.IO.FileStream = Nothing
        Try
            ' Custom shapes are read from the Shape folder under the program's start folder, so a
            ' kind named Star is read from Shape\Star.dat there.
            stream = System.IO.File.OpenRead(Application.StartupPath & "\Shape\" & in_name & ".dat")
            Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' The binder limits the file to the listed types. A file that is missing, unreadable
            ' or holds another type is caught below and leaves m_graphPath as it was.
            formatter.Binder = New CardFileBinder
            Dim loadedShape As SerializableShape = CType(formatter.Deserialize(stream), SerializableShape)
            m_graphPath = loadedShape.GetPath()
        Catch e As Exception

        Finally
            If Not stream Is Nothing Then
                stream.Close()
            End If
        End Try
    End Sub


    Public Sub Save(ByVal in_fileName As String)
        ' GraphicsPath cannot be written by BinaryFormatter, so the path goes out wrapped in a
        ' SerializableShape; a file saved here and placed in the Shape folder can be loaded by its
        ' name.
        Dim savedShape As SerializableShape = New SerializableShape(m_graphPath)
        Dim stream As System.IO.FileStream = Nothing
        Try
            stream = System.IO.File.Create(in_fileName)
            Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            formatter.Serialize(stream, savedShape)
        Catch e As Exception
            Throw

        Finally
            If Not stream Is Nothing Then
                stream.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The path is made in a 100 x 100 box; it is scaled to Size, turned by Rotation and placed at
    ''' Location.
    ''' </summary>
    Public Overrides Sub Draw(ByVal in_graph As System.Drawing.Graphics)
        ' The stored path is cloned so the transform below changes only this drawing and the 100 x
        ' 100 base stays as it is.
        Dim path As GraphicsPath = CType(m_graphPath.Clone(), GraphicsPath)
        Dim place As New Matrix()
        ' Matrix calls prepend by default, so points are scaled first, then rotated, then moved. A
        ' Size of 200 x 50 stretches the box to 200 x 50, turns it about its top-left corner and
        ' puts that corner at Location.
        place.Translate(Location.X, Location.Y)
        place.Rotate(Rotation)
        place.Scale(Size.Width / 100, Size.Height / 100)
        path.Transform(place)

        Dim fill As Brush
        If m_gradient Then
            ' The gradient runs over the unrotated Location and Size rectangle, even when the
            ' shape is turned.
            fill = New LinearGradientBrush(New RectangleF(Location, Size), m_fillColor, m_gradientColor, m_gradientMode)
        Else
            fill = New SolidBrush(m_fillColor)
        End If
        in_graph.FillPath(fill, path)
        in_graph.DrawPath(New Pen(m_color, m_width), path)
        fill.Dispose()
        path.Dispose()
    End Sub

    ''' <summary>
    ''' The path is not saved, so a shape read back from a file makes it again from its kind and
    ''' arc property.
    ''' </summary>
    <Runtime.Serialization.OnDeserialized()> _
    Private Sub RestorePath(ByVal in_context As Runtime.Serialization.StreamingContext)
        ' The Shape setter replaces m_property with its defaults, so the saved value is kept
        ' first. A pie saved with Start 90 and Angle 120 is rebuilt as 30, 60 and then set back to
        ' 90, 120.
        Dim arc As ArcProperty = m_property
        Shape = m_type
        [Property] = arc
    End Sub

    Public Overrides Function Clone() As CardObject
        Dim obj As New CardShape(Me.Location, Me.Size)
        obj.Layer = Layer
        obj.FillColor = FillColor
        obj.GradientColor = GradientColor
        obj.GradientMode = GradientMode
        obj.BorderColor = BorderColor
        ' Shape must come before Property, since setting Shape resets the arc values; the clone
        ' then shares this shape's ArcProperty object.
        obj.Shape = Shape
        obj.Property = [Property]
        obj.Rotation = Rotation
        obj.Gradient = Gradient
        obj.m_width = Me.m_width
        Return obj
    End Function
End Class
