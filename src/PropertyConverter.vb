' Converts an ArcProperty to and from text of the form start;angle, with start first. Any other
' source or destination type is passed to the base TypeConverter, so CanConvertFrom and
' ConvertFrom accept only strings beyond what the base allows.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Public Class PropertyConverter
    Inherits TypeConverter
    Public Sub New()
        MyBase.New()
    End Sub
    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
        If sourceType Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function
    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
        If TypeOf value Is String Then
            ' For example, "30;90" splits into "30" and "90" and gives ArcProperty(30, 90). Parts
            ' past the second are ignored. Fewer than two parts, or non-numeric text, make the
            ' indexing or Integer.Parse throw.
            Dim s As String() = CType(value, String).Split(";"c)
            Return New ArcProperty(Integer.Parse(s(0)), Integer.Parse(s(1)))
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function
    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        ' Nothing becomes an empty string, whatever destinationType asks for.
        If value Is Nothing Then
            Return ""
        End If
        If destinationType Is GetType(String) Then
            Return CStr(CType(value, ArcProperty).Start) & ";" & CStr(CType(value, ArcProperty).Angle)
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function
End Class
