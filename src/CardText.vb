' Represents a text item on a card that draws itself with an optional stepped shadow, along a
' straight line, a full ellipse or a half ellipse. Unrotated, Draw picks the shape from Path;
' rotated, it draws one straight string. DrawDepth paints the shadow copies beneath each string or
' glyph before the text itself. Circular places characters one at a time by translating the
' Graphics, and Arc reuses it with a taller box and half the sweep.
Imports System.Drawing
Imports System.Windows
Imports System.ComponentModel


<Serializable()> Public Class CardText
    Inherits CardObject

#Region "Member Variable"
    Private m_content As String
    Private m_font As Font
    Private m_color As Color
    Private m_shadow As Color
    Private m_depth As Integer
    Private m_curve As TextPath
#End Region

#Region "Overridable List"
    Public Overrides Sub Draw(ByVal in_graphics As System.Drawing.Graphics)
        If Me.Rotation = 0.0 Then
            Select Case m_curve
                Case TextPath.Line
                    DrawDepth(in_graphics, Me.Location, m_content)
                    ' NoClip lets text that overflows the Location/Size rectangle still be drawn
                    ' rather than cut at its edge. The rectangle still sets where lines wrap.
                    in_graphics.DrawString(m_content, m_font, New SolidBrush(m_color), New RectangleF(Location.X, Location.Y, Me.Size.Width, Me.Size.Height), New System.Drawing.StringFormat(StringFormatFlags.NoClip))
                Case TextPath.Circle
                    Circular(in_graphics, Me.Location, Me.Size, 180, 360)
                Case TextPath.Arc
                    Arc(in_graphics)
            End Select
        Else
            ' When rotated, Path is ignored and the text is drawn at a single point, so it does
            ' not wrap to Size.
            in_graphics.RotateTransform(Me.Rotation)
            Dim pos As PointF = Me.GetInvertPoint(in_graphics.Transform, Me.Rotation, Me.Location.X, Me.Location.Y)
            DrawDepth(in_graphics, pos, m_content)
            in_graphics.DrawString(m_content, m_font, New SolidBrush(m_color), pos.X, pos.Y)
            ' ResetTransform returns the Graphics to identity. This discards the rotation and also
            ' any transform the Graphics carried before Draw.
            in_graphics.ResetTransform()
        End If
    End Sub

    ''' <summary>
    ''' Shadow copies are drawn before the main text so it stays on top. Positive depth steps
    ''' inward from the farthest copy; depth 3 draws at offsets (-3,3), (-2,2), (-1,1), and depth -3
    ''' at (3,3), (2,2), (1,1). Depth 0 draws no shadow.
    ''' </summary>
    Private Sub DrawDepth(ByVal in_graph As Graphics, ByVal in_pos As PointF, ByVal in_str As String)
        If m_depth > 0 Then
            Dim i As Integer = m_depth
            While i >= 1
                in_graph.DrawString(in_str, m_font, New SolidBrush(m_shadow), in_pos.X - i, in_pos.Y + i)
                i = i - 1
            End While
        Else
            Dim i As Integer = m_depth
            While i <= -1
                in_graph.DrawString(in_str, m_font, New SolidBrush(m_shadow), in_pos.X - i, in_pos.Y - i)
                i = i + 1
            End While
        End If
    End Sub

#End Region

#Region "Property"
    <Category("Message")>
    <Description("Get/Set string of the selected object")>
    Public Property [Text]() As String
        Get
            Return m_content
        End Get
        Set(ByVal Value As String)
            m_content = Value
            ' Every setter stores the value and then calls RaiseUpdateEvent, so even assigning an
            ' unchanged value raises an update.
            RaiseUpdateEvent()
        End Set
    End Property

    <Category("Message")>
    <Description("Get/Set font of the selected object")>
    Public Property [Font]() As Font
        Get
            Return m_font
        End Get
        Set(ByVal Value As Font)
            m_font = Value
            RaiseUpdateEvent()
        End Set
    End Property

    <Category("Message")>
    <Description("Get/Set color of the selected object")>
    Public Property Color() As Color
        Get
            Return m_color
        End Get
        Set(ByVal Value As Color)
            m_color = Value
            RaiseUpdateEvent()
        End Set
    End Property

    <Category("Text Shadow")>
    <Description("Get/Set shadow color of the selected object")>
    Public Property Shadow() As Color
        Get
            Return m_shadow
        End Get
        Set(ByVal Value As Color)
            m_shadow = Value
            RaiseUpdateEvent()
        End Set
    End Property

    <Category("Text Shadow")>
    <Description("Get/Set shadow depth of the selected object")>
    Public Property Depth() As Integer
        Get
            Return m_depth
        End Get
        Set(ByVal Value As Integer)
            m_depth = Value
            RaiseUpdateEvent()
        End Set
    End Property

    Public Enum TextPath
        Line
        Circle
        Arc
    End Enum

    <Category("Shape")>
    Public Property Path() As TextPath
        Get
            Return m_curve
        End Get
        Set(ByVal Value As TextPath)
            m_curve = Value
            RaiseUpdateEvent()
        End Set
    End Property

#End Region

#Region "Method"
    Public Overrides Function ToString() As String
        Return m_content
    End Function

    Public Sub New(ByVal in_location As PointF, ByVal in_size As SizeF)
        MyBase.New(in_location, in_size)
        Me.Color = System.Drawing.Color.Black
        Me.Depth = 0
        Me.Font = New Font(FontFamily.GenericSansSerif, 12)
        Me.Text = "My Greeting Text"
        Me.Shadow = System.Drawing.Color.White
        ' Unlike the assignments above, m_curve is set directly, so setting it raises no update.
        m_curve = TextPath.Line
    End Sub

    Public Overrides Function Clone() As CardObject
        ' The new object starts from constructor defaults, which the copies below overwrite. Font
        ' is a reference type, so both objects share one Font instance.
        Dim l_obj As CardText = New CardText(Me.Location, Me.Size)
        l_obj.Depth = Me.Depth
        l_obj.Color = Me.Color
        l_obj.Font = Me.Font
        l_obj.Layer = Me.Layer
        l_obj.Shadow = Me.Shadow
        l_obj.Text = Me.Text
        l_obj.Rotation = Me.Rotation
        l_obj.Path = Me.Path
        Return l_obj
    End Function

    Private Sub Circular(ByVal in_graphics As System.Drawing.Graphics, _
                ByVal in_location As System.Drawing.PointF, _
                ByVal in_size As System.Drawing.SizeF, _
                ByVal start As Decimal, ByVal in_sweep As Decimal)
        Dim chars As Char() = m_content.ToCharArray()
        Dim circumference, current, charLocX, charLocY, lengthPerDegree As Decimal
        Dim lngRadius, radius As Integer

        ' Example: a 200x100 box with a 12-point font gives circleX = lngRadius = 88 horizontally,
        ' circleY = 50 and radius = 38 vertically. The characters then lie on an ellipse inset by
        ' the font size.
        Dim circleX As Integer = (in_size.Width / 2) - m_font.Size
        Dim circleY As Integer = (in_size.Height / 2)
        radius = (in_size.Height / 2) - m_font.Size
        lngRadius = circleX

        circumference = 2.0 * Math.PI * lngRadius
        ' Continuing the example, 2π·88 ≈ 552.9 divided by 360 gives about 1.536 units per degree.
        lengthPerDegree = Convert.ToSingle(circumference) / 360

        Dim i As Integer
        ' The start angle is moved by the font size in degrees, 12/1.536 ≈ 7.8, so 180 becomes
        ' about 172.2.
        current = Convert.ToSingle(start) - m_font.Size / Convert.ToSingle(lengthPerDegree)

        For i = 0 To chars.GetUpperBound(0)
            Dim rads As Decimal = current / 180 * Math.PI
            charLocX = Math.Cos(rads) * lngRadius
            ' Sine is negated because screen y grows downward, so positive angles place characters
            ' above the centre.
            charLocY = Math.Sin(rads) * radius * -1

            ' Translating to each character's point lets the shadow and glyph be drawn at (0,0).
            ' ResetTransform after each one stops the offsets from adding up.
            in_graphics.TranslateTransform(Convert.ToSingle(circleX + charLocX) + in_location.X, Convert.ToSingle(circleY + charLocY) + in_location.Y)
            DrawDepth(in_graphics, New PointF(0.0F, 0.0F), chars(i).ToString())
            in_graphics.DrawString(chars(i).ToString, m_font, New SolidBrush(m_color), 0.0F, 0.0F)
            in_graphics.ResetTransform()
            ' The angle falls by the sweep divided by the character count, which moves clockwise
            ' on screen; 10 characters over 360 step 36 degrees each. An empty string skips the
            ' loop.
            current -= in_sweep / (chars.GetUpperBound(0) + 1)
        Next
    End Sub

    Private Sub Arc(ByVal in_graphics As System.Drawing.Graphics)
        ' Example: height 100 and font 12 give a box height of 188, so circleY is 94 and the
        ' vertical radius is 82. A 180-degree sweep from 180 then runs left to right over the
        ' upper half.
        Circular(in_graphics, Me.Location, New SizeF(Me.Size.Width, Me.Size.Height * 2 - m_font.Size), 180, 180)
    End Sub

#End Region

End Class
