' Keeps an address book of Contact records in Contacts.dat beside the executable, using
' BinaryFormatter. The Contacts constructor tries Load and falls back to an empty list. Save
' writes the whole object back, and ContactsBinder limits which types a read may create.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Collections
Imports System.Reflection

<Serializable()> Public Class Contact
    Public FirstName As String
    Public LastName As String
    Public Title As String
    Public Middle As String
    Public Suffix As String
    Public Address As String
    Public Email As String
    Public OtherInfo As String

    Public Overrides Function ToString() As String
        Return Me.LastName + "," + Me.FirstName
    End Function

    ''' <summary>
    ''' Suffix is not set here and stays Nothing.
    ''' </summary>
    Public Sub New()
        FirstName = "John"
        LastName = "Doe"
        Title = ""
        Middle = ""
        Address = ""
        Email = ""
        OtherInfo = ""
    End Sub
End Class

<Serializable()> Public Class Contacts
    Private m_contacts As ArrayList

    Public ReadOnly Property ContactList() As ArrayList
        Get
            Return m_contacts
        End Get
    End Property
    Public Sub Save()
        Dim stream As FileStream
        Try
            ' FileMode.Create replaces any existing file; an error goes on to the caller.
            stream = File.Open(Application.StartupPath + "\Contacts.dat", FileMode.Create)
            Dim formatter As New BinaryFormatter
            formatter.Serialize(stream, Me)
        Catch ex As Exception
            Throw
        Finally
            If Not (stream Is Nothing) Then
                stream.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Any failure, such as a missing file, unreadable data or a type the binder refuses, is
    ''' swallowed and yields Nothing.
    ''' </summary>
    Private Function Load() As Contacts
        Load = Nothing
        Dim stream As FileStream
        Try
            stream = File.OpenRead(Application.StartupPath + "\Contacts.dat")
            Dim formatter As New BinaryFormatter
            formatter.Binder = New ContactsBinder
            ' BinaryFormatter does not run the New constructor when it rebuilds the object, so
            ' loading does not call back into Load.
            Load = CType(formatter.Deserialize(stream), Contacts)
        Catch ex As Exception
            'Ignore
        Finally
            If Not (stream Is Nothing) Then
                stream.Close()
            End If
        End Try
    End Function

    Public Sub New()
        Dim l_contacts As Contacts = Load()
        If l_contacts IsNot Nothing Then
            ' Only the loaded list is kept; the deserialized Contacts object itself is dropped.
            m_contacts = l_contacts.ContactList
        End If
        If m_contacts Is Nothing Then
            m_contacts = New ArrayList
        End If
    End Sub
End Class

'Only the types of the contact list may be read back from the file
Friend NotInheritable Class ContactsBinder
    Inherits SerializationBinder

    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
        ' Matching uses the full type name alone, so the assembly name is ignored. Object() is
        ' listed because an ArrayList keeps its items in an object array.
        Dim allowed As Type() = {GetType(Contacts), GetType(Contact), GetType(ArrayList), GetType(Object())}
        For Each t As Type In allowed
            If t.FullName = typeName Then
                Return t
            End If
        Next
        ' Refusing a type aborts the whole read, and the Contacts constructor then starts with an
        ' empty list.
        Throw New SerializationException("Unexpected type in contact file: " & typeName)
    End Function
End Class
