Imports System.ComponentModel


''' <summary>
''' Not marked Serializable, so BinaryFormatter cannot write it as part of a card.
''' </summary>
Public Class CardRichText


    Private m_content As String
    ''' <summary>
    ''' The constructor sets no font, and Draw passes m_font straight to DrawString, so Font must be
    ''' assigned before the first Draw.
    ''' </summary>
    Private m_font As Font
    ''' <summary>
    ''' Starts as Color.Empty, whose alpha is zero, so text drawn before Color is set is
    ''' transparent.
    ''' </summary>
    Private m_color As Color
    Private m_shadow As Color
    Private m_depth As Integer

    Public Sub New()
    End Sub

    Public Sub Draw(ByVal in_location As PointF, ByVal in_graphics As Graphics)

        ' A new brush is made for each call and disposed at the end; the text's top-left corner is
        ' placed at in_location.
        Dim brush As New SolidBrush(m_color)
        in_graphics.DrawString(m_content, m_font, brush, in_location.X, in_location.Y)
        brush.Dispose()

    End Sub

    <Category("Rich Text"), Description("Get/Set string of the selected object")> _
    Public Property Content() As String
        Get
            Return m_content
        End Get
        Set(ByVal Value As String)
            m_content = Value
        End Set
    End Property

    <Category("Rich Text"), Description("Get/Set font of the selected object")> _
    Public Property Font() As Font
        Get
            Return m_font
        End Get
        Set(ByVal Value As Font)
            m_font = Value
        End Set
    End Property


    <Category("Rich Text"), Description("Get/Set color of the selected object")> _
    Public Property Color() As Color
        Get
            Return m_color
        End Get
        Set(ByVal Value As Color)
            m_color = Value
        End Set
    End Property

    <Category("Rich Text"), Description("Get/Set shadow color of the selected object")> _
    Public Property Shadow() As Color
        Get
            Return Me.m_shadow
        End Get
        Set(ByVal Value As Color)
            m_shadow = Value
        End Set
    End Property

    <Category("Rich Text"), Description("Get/Set shadow depth of the selected object")> _
    Public Property Depth() As Integer
        Get
            Return m_depth
        End Get
        Set(ByVal Value As Integer)
            m_depth = Value
        End Set
    End Property

    ''' <summary>
    ''' Lists and editors that show an object by ToString show its content text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return m_content
    End Function
End Class
