Imports System
Imports System.ComponentModel

''' <summary>
''' Choice list of digits for a string property edited in a property grid. The type is not visible
''' to COM.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class HiddenLettersConverter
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
        ' True, so the grid offers a drop-down built from the list below.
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
        ' Nine entries, "1" to "9". They are stored as text, so numeric use needs a conversion,
        ' for example "9" to 9. No zero and no value above 9 is offered.
        Dim values(8) As String
        values(0) = "1"
        values(1) = "2"
        values(2) = "3"
        values(3) = "4"
        values(4) = "5"
        values(5) = "6"
        values(6) = "7"
        values(7) = "8"
        values(8) = "9"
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
        ' Exclusive: the grid refuses any typed value outside these nine digits.
        Return True
    End Function
End Class
