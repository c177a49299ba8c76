Imports System.ComponentModel

Public Class CardSizeConverter
    Inherits StringConverter

    ' Methods
    Public Sub New()

    End Sub

    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Offers three card sizes written the way the CardSize setter parses them: width first, inch
    ''' marks, and a lowercase x between.
    ''' </summary>
    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Dim values As String() = New String(2) {}
        values(0) = "4"" x 7"""
        values(1) = "5.5"" x 4.25"""
        values(2) = "10"" x 7"""
        Return New StandardValuesCollection(values)
    End Function

    ''' <summary>
    ''' Not exclusive, so other sizes can be typed; the CardSize setter either parses them or
    ''' throws.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return False
    End Function

End Class
