''' <summary>
''' Groups selected card objects behind the CardObject base, so one value can stand for the whole
''' band; the parameterless constructor places it at the origin with zero size. Add, Remove, Clear
''' and SelectedObjects all work on one ArrayList. The setter keeps the caller's list itself, so
''' changes made through either reference show in both. Draw paints nothing.
''' </summary>
Public Class CardSelection
    Inherits CardObject
    ''' <summary>
    ''' A new band selection that holds a clone of each selected object.
    ''' </summary>
    Public Overrides Function Clone() As CardObject
        Dim s As New CardSelection
        Dim obj As CardObject
        For Each obj In m_objs
            s.Add(obj.Clone)
        Next
        Return s
    End Function

    Public Overrides Sub Draw(ByVal in_graph As System.Drawing.Graphics)


    End Sub


    Private m_objs As New ArrayList
    Public Sub Add(ByVal in_obj As CardObject)
        m_objs.Add(in_obj)
    End Sub

    Public Sub Remove(ByVal in_obj As CardObject)
        m_objs.Remove(in_obj)
    End Sub

    Public Property SelectedObjects() As ArrayList
        Get
            Return m_objs
        End Get
        Set(ByVal Value As ArrayList)
            m_objs = Value
        End Set
    End Property

    Public Sub Clear()
        m_objs.Clear()
    End Sub

    Public Sub New()
        MyBase.New(New PointF(0, 0), New SizeF(0, 0))
    End Sub

    Public Sub New(ByVal in_location As PointF, ByVal in_size As SizeF)
        MyBase.New(in_location, in_size)
    End Sub
End Class
