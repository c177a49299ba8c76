Imports System.ComponentModel

<Serializable()> _
Public Class CardContact
    Inherits CardText
    ''' <summary>
    ''' Greeting put before the field placeholder in Text; it starts as Dear.
    ''' </summary>
    Private m_title As String

    Public Sub New(ByVal in_location As PointF, ByVal in_size As SizeF)
        MyBase.New(in_location, in_size)
        ' m_title must hold a value before Format is set, since the Format setter builds Text from
        ' both; here Text becomes Dear $FirstName$.
        m_title = "Dear"
        Format = "FirstName"
    End Sub


    <Category("Contact Format")> _
    Public Property Title() As String
        Get
            Return m_title
        End Get
        Set(ByVal Value As String)
            m_title = Value
            ' Each set rebuilds the whole Text, so a hand-edited Text is replaced; with Title Hi
            ' and Format LastName,FirstName, Text becomes Hi $LastName,FirstName$.
            Text = m_title & " $" & m_format & "$"
            RaiseUpdateEvent()
        End Set
    End Property
    Private m_format As String

    <Category("Contact Format"), TypeConverter(GetType(CardContactConverter))> _
    Public Property Format() As String
        Get
            Return m_format
        End Get
        Set(ByVal Value As String)
            m_format = Value
            Text = m_title & " $" & m_format & "$"
            RaiseUpdateEvent()
        End Set
    End Property

    Public Overrides Function Clone() As CardObject
        ' Format and Title each rebuild Text on the copy, so Text is set after both to carry over
        ' this object's text even when it was edited away from the template.
        Dim obj As CardContact = New CardContact(Me.Location, Me.Size)
        With obj
            .Depth = Depth
            .Color = Color
            .Font = Font
            .Format = Format
            .Layer = Layer
            .Title = Title
            .Text = Text
            .Shadow = Shadow
            .Path = Path
            .Rotation = Rotation
        End With
        Return obj
    End Function
End Class

Public Class CardContactConverter
    Inherits StringConverter

    ' Methods
    Public Sub New()

    End Sub

    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Offers four name layouts in the grid's drop-down list.
    ''' </summary>
    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Dim values As String() = New String(3) {}
        values(0) = "FirstName LastName"
        values(1) = "FirstName"
        values(2) = "LastName"
        values(3) = "LastName,FirstName"
        Return New StandardValuesCollection(values)
    End Function


    ''' <summary>
    ''' The list is not exclusive, so any other text may be typed as a Format.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return False
    End Function

End Class
