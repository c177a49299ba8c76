''' <summary>
''' The start angle and the sweep, in degrees, of a pie or arc shape. PropertyConverter shows it
''' in the property grid as "start;angle".
''' </summary>
<Serializable()> Public Class ArcProperty
    Private m_start As Integer
    Private m_angle As Integer

    Public ReadOnly Property Start() As Integer
        Get
            Return m_start
        End Get
    End Property

    Public ReadOnly Property Angle() As Integer
        Get
            Return m_angle
        End Get
    End Property

    Public Sub New(ByVal in_start As Integer, ByVal in_angle As Integer)
        m_start = in_start
        m_angle = in_angle
    End Sub
End Class
