Imports System.ComponentModel

''' <summary>
''' Whole cards go to disk through BinaryFormatter, so every field is part of the saved graph unless
''' it is marked otherwise. That includes the hidden backing field of the CardSizeChange event.
''' </summary>
<Serializable()> _
Public Class CardCard
    Public Delegate Sub CardSizeChangeEventHandler()

    ''' <summary>
    ''' The CardSize, Fold and Side setters raise this on every assignment, even when the new value
    ''' equals the old one, so listeners can lay the card out again.
    ''' </summary>
    Event CardSizeChange As CardSizeChangeEventHandler

    Enum CardSide
        Inside
        Outside
    End Enum



    Enum CardLook
        None
        Vertical
        Horizontal
    End Enum


    ''' <summary>
    ''' Keeps the size text exactly as given, inch marks included; the numbers parsed from it live
    ''' in m_screenSize.
    ''' </summary>
    Private m_size As String

    ''' <summary>
    ''' Width by height in inches, such as 5.5" x 4.25". A text that is no size throws from the
    ''' parse, and the card keeps its size.
    ''' </summary>
    <Category("Card"), TypeConverter(GetType(CardSizeConverter))> _
    Public Property CardSize() As String
        Get
            Return m_size
        End Get
        Set(ByVal Value As String)
            ' For 5.5" x 4.25" the split gives 5.5" and 4.25" with spaces around them; Trim drops
            ' the spaces, then the quote marks, leaving 5.5 and 4.25. Only a lowercase x separates
            ' the parts, so 5.5 X 4.25 has no parts(1) and throws.
            Dim parts() As String = Value.Split("x"c)
            ' InvariantCulture reads the decimal point as a dot whatever the machine's locale,
            ' which matches the texts offered by CardSizeConverter.
            Dim width As Single = Single.Parse(parts(0).Trim().Trim(""""c), Globalization.CultureInfo.InvariantCulture)
            Dim height As Single = Single.Parse(parts(1).Trim().Trim(""""c), Globalization.CultureInfo.InvariantCulture)
            m_size = Value
            m_screenSize = New SizeF(width, height)
            RaiseEvent CardSizeChange()
        End Set
    End Property

    ''' <summary>
    ''' A new card starts folded Vertical; Side starts at its first value, Inside.
    ''' </summary>
    Private m_look As CardLook = CardLook.Vertical
    <Category("Card")> _
    Public Property Fold() As CardLook
        Get
            Return m_look
        End Get
        Set(ByVal Value As CardLook)
            m_look = Value
            RaiseEvent CardSizeChange()

        End Set
    End Property

    Private m_side As CardSide
    <Category("Card")> _
    Public Property Side() As CardSide
        Get
            Return m_side
        End Get
        Set(ByVal Value As CardSide)
            m_side = Value
            RaiseEvent CardSizeChange()
        End Set
    End Property

    Private m_author As String
    <Category("Business Information")> _
    Public Property Author() As String
        Get
            Return m_author
        End Get
        Set(ByVal Value As String)
            m_author = Value
        End Set
    End Property


    Private m_price As Single
    <Category("Business Information")> _
    Public Property Price() As Single
        Get
            Return m_price
        End Get
        Set(ByVal Value As Single)
            m_price = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the CardSize setter writes this. The constructor sets m_size directly, so a new card
    ''' reports a ScreenSize of 0 x 0 until CardSize is assigned.
    ''' </summary>
    Private m_screenSize As SizeF
    <Browsable(False)> _
    Public ReadOnly Property ScreenSize() As SizeF
        Get
            Return m_screenSize
        End Get
    End Property

    Public Sub New()
        m_size = "5.5"" x 4.25"""
    End Sub

    ''' <summary>
    ''' These hold the objects drawn on the front and back. Clone reads each item as a CardObject,
    ''' so anything else placed here makes cloning, and therefore saving, fail with a cast error.
    ''' </summary>
    Public FrontObjects As New ArrayList
    Public BackObjects As New ArrayList

    ''' <summary>
    ''' Plain fields are assigned straight across, so the four background images are shared with the
    ''' copy, while each front and back object gets its own copy through its Clone. No event of this
    ''' card is raised and no handler follows to the copy.
    ''' </summary>
    Public Function Clone() As CardCard

        Dim card As New CardCard
        With card
            ' Side alone goes through its setter; the event it raises reaches nothing, because the
            ' new card has no handlers yet.
            .Side = m_side
            .m_size = m_size
            .m_look = m_look
            .m_author = m_author
            .m_price = m_price
            .m_background1 = m_background1
            .m_background2 = m_background2
            .m_background3 = m_background3
            .m_background4 = m_background4

            For Each obj As CardObject In FrontObjects
                .FrontObjects.Add(obj.Clone)
            Next

            For Each obj As CardObject In BackObjects
                .BackObjects.Add(obj.Clone)
            Next

        End With
        Return card
    End Function

    Public Sub SaveAs(ByVal in_fileName As String)
        Dim stream As System.IO.FileStream = Nothing
        Try
            ' File.Create makes the file, or empties an existing one, before anything is written.
            stream = System.IO.File.Create(in_fileName)
            Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            ' A fresh clone is written instead of this card, so handlers attached to this card's
            ' events, and the objects behind them, are not pulled into the file.
            formatter.Serialize(stream, Clone)
        Catch e As Exception
            ' The caller is told, so a card that was not written is not taken as saved.
            Throw

        Finally
            If Not stream Is Nothing Then
                stream.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when the file cannot be opened or read, or when it holds anything but a
    ''' card, so callers must check the result.
    ''' </summary>
    Public Shared Function Load(ByVal in_fileName As String) As CardCard
        Dim stream As System.IO.FileStream = Nothing
        Try
            stream = System.IO.File.OpenRead(in_fileName)
            Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            ' The binder limits deserialization to the types listed in CardFileBinder; any other
            ' type name throws, and Load turns that into Nothing.
            formatter.Binder = New CardFileBinder
            ' Assigning to the function name sets the result; an exception before this line leaves
            ' it Nothing.
            Load = CType(formatter.Deserialize(stream), CardCard)
        Catch e As Exception

        Finally
            If Not stream Is Nothing Then
                stream.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' These are hidden from the property grid; Clone shares these images with the copy rather than
    ''' copying them.
    ''' </summary>
    Private m_background1 As Image
    Private m_background2 As Image
    Private m_background3 As Image
    Private m_background4 As Image

    <Browsable(False)> _
    Public Property Background1() As Image
        Get
            Return m_background1
        End Get
        Set(ByVal Value As Image)
            m_background1 = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property Background2() As Image
        Get
            Return m_background2
        End Get
        Set(ByVal Value As Image)
            m_background2 = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property Background3() As Image
        Get
            Return m_background3
        End Get
        Set(ByVal Value As Image)
            m_background3 = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property Background4() As Image
        Get
            Return m_background4
        End Get
        Set(ByVal Value As Image)
            m_background4 = Value
        End Set
    End Property

End Class

'Only the types of a card or of a saved shape may be read back from the file
Friend NotInheritable Class CardFileBinder
    Inherits System.Runtime.Serialization.SerializationBinder

    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
        ' Matching is by full type name only, as in ContactsBinder.
        Dim allowed As Type() = {GetType(CardCard), GetType(CardCard.CardLook), GetType(CardCard.CardSide), _
            GetType(CardImage), GetType(CardImage.Effects), GetType(CardImage.ShapeType), GetType(CardText), _
            GetType(CardText.TextPath), GetType(CardContact), GetType(CardShape), GetType(ArcProperty), _
            GetType(SerializableShape), GetType(ArrayList), GetType(Object()), GetType(Bitmap), GetType(Font), _
            GetType(FontStyle), GetType(GraphicsUnit), GetType(Color), GetType(PointF), GetType(SizeF), _
            GetType(Drawing2D.LinearGradientMode)}
        ' Type names arrive as FullName strings, so nested enums are matched with a plus sign
        ' between class and enum name, and the object array by a name ending in []. The allowed
        ' list is built anew on each call.
        For Each t As Type In allowed
            If t.FullName = typeName Then
                Return t
            End If
        Next
        ' Throwing stops deserialization of the whole file.
        Throw New System.Runtime.Serialization.SerializationException("Unexpected type in card or shape file: " & typeName)
    End Function
End Class
