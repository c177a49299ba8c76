Imports System.ComponentModel
Imports System.Drawing.Drawing2D


<Serializable()> _
Partial Public MustInherit Class CardObject

    Public Enum enumResizeMode
        Top
        Bottom
        Left
        Right
    End Enum

    Public MustOverride Function Clone() As CardObject

    Public MustOverride Sub Draw(ByVal in_graph As Graphics)

    Private m_location As PointF
    <Category("General")> _
    Public Property Location() As PointF
        Get
            Return m_location
        End Get
        Set(ByVal in_loc As PointF)
            ' The Location and Size setters raise no Update, unlike Layer and Rotation, so code
            ' that moves or resizes an object must ask for a redraw itself.
            m_location = in_loc
        End Set
    End Property

    Private m_size As SizeF
    <Category("General")> _
    Public Property Size() As SizeF
        Get
            Return m_size
        End Get
        Set(ByVal in_size As SizeF)
            m_size = in_size
        End Set
    End Property

    Private m_layer As Integer = 0
    <Category("General"), Description("Get/Set layer of the selected bbject")> _
    Public Property Layer() As Integer
        Get
            Return m_layer
        End Get
        Set(ByVal Value As Integer)
            m_layer = Value
            RaiseUpdateEvent()

        End Set
    End Property

    Private m_rotation As Single = 0
    <Category("General"), Description("Get/Set rotation angel of the selected object")> _
    Public Property Rotation() As Single
        Get
            Return m_rotation
        End Get
        Set(ByVal Value As Single)
            m_rotation = Value
            RaiseUpdateEvent()
        End Set
    End Property

    Public Function GetRegion() As Region
        ' AddLines joins the frame points into one open figure, and a Region built from it covers
        ' the area as if the figure were closed. The caller owns the returned Region.
        Dim pnts As Point() = GetFramePoints()

        Dim gPath As New GraphicsPath()
        gPath.AddLines(pnts)

        Dim region As New Region(gPath)

        Return region
    End Function

    Public Delegate Sub UpdateEventHandler()
    Public Event Update As UpdateEventHandler

    ''' <summary>
    ''' VB lets only the declaring class raise an event, so subclasses call this to raise Update
    ''' after changing a drawn property.
    ''' </summary>
    Public Sub RaiseUpdateEvent()
        RaiseEvent Update()
    End Sub

    Public Sub New(ByVal in_location As PointF, ByVal in_size As SizeF)
        ' Assigned through the properties, which raise nothing, so building an object fires no
        ' Update.
        Location = in_location
        Size = in_size
    End Sub

End Class
