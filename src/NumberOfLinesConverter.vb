Imports System
Imports System.ComponentModel

''' <summary>
''' Fixed list of line counts for a string property edited in a property grid. The type is not
''' visible to COM.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class NumberOfLinesConverter
    Inherits StringConverter

    ' Summary:
    '     Overloaded. Returns whether this object supports a standard set of values that
    '     can be picked from a list.
    '
    ' Parameters:
    '   context:
    '     An System.ComponentModel.ITypeDescriptorContext that provides a format context.
    '
    ' Returns:
    '     true if System.ComponentModel.BaseNumberConverter.GetStandardValues(System.ComponentModel.ITypeDescriptorContext)
    '     should be called to find a common set of values the object supports; otherwise,
    '     false.
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        ' Returning True makes the grid present a drop-down from the list below.
        Return True
    End Function
    ' Summary:
    '     Overloaded. Returns a collection of standard values valid for the given context.
    '
    ' Parameters:
    '   context:
    '     An System.ComponentModel.ITypeDescriptorContext that provides a format context
    '     that can be used to extract additional information about the environment
    '     from which this converter is invoked. This parameter or properties of this
    '     parameter can be null.
    '
    ' Returns:
    '     A System.ComponentModel.TypeConverter.StandardValuesCollection that holds
    '     a standard set of valid values, or null if the data type does not support
    '     a standard set of values.
    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        ' Six entries, "1" to "6". They are stored as strings, so numeric use needs a conversion.
        ' Zero is not among the choices, so at least one line is always picked.
        Dim values(5) As String
        values(0) = "1"
        values(1) = "2"
        values(2) = "3"
        values(3) = "4"
        values(4) = "5"
        values(5) = "6"
        Return New StandardValuesCollection(values)
    End Function
    ' Summary:
    '     Overloaded. Returns whether the collection of standard values returned from
    '     System.ComponentModel.BaseNumberConverter.GetStandardValues(System.ComponentModel.ITypeDescriptorContext)
    '     is an exclusive list.
    '
    ' Parameters:
    '   context:
    '     An System.ComponentModel.ITypeDescriptorContext that provides a format context
    '     that can be used to extract additional information about the environment
    '     from which this converter is invoked. This parameter or properties of this
    '     parameter can be null.
    '
    ' Returns:
    '     true if the System.ComponentModel.TypeConverter.StandardValuesCollection
    '     returned from GetStandardValues(ITypeDescriptorContext context) is an
    '     exclusive list of possible values, where the user cannot add additional
    '     values, otherwise false.
    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        ' Exclusive: the grid refuses any value outside "1" to "6".
        Return True
    End Function
End Class
