''' <summary>
''' Offers a fixed list of shape names as suggested choices for a string property edited through
''' type descriptors, such as a property grid drop-down.
''' </summary>
Public Class ShapeConverter
    Inherits System.ComponentModel.StringConverter

    ' Methods 
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        ' True tells callers to use GetStandardValues for the choices.
        Return True
    End Function 'GetStandardValuesSupported


    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        Dim shapes() As String = {"Rectangle", "Eclipse", _
            "Pie", "Arc", "Line", "Other"}
        Return New System.ComponentModel.TypeConverter.StandardValuesCollection(shapes)
    End Function 'GetStandardValues


    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean

        ' False marks the list as non-exclusive, so strings outside these six names are still
        ' accepted.
        Return False
    End Function 'GetStandardValuesExclusive


End Class
