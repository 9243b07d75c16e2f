Imports System
Imports System.ComponentModel

''' <summary>
''' Drop-down list of spacing sizes for a string property in a property grid. ComVisible(False)
''' hides the type from COM.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class WordSpaceConverter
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
        ' Returning True lets the grid show the standard values as a list.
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
        ' Three entries. "X-Large" contains a hyphen, which exact comparisons must keep; the
        ' property stores the chosen text as is.
        Dim values(2) As String
        values(0) = "Regular"
        values(1) = "Large"
        values(2) = "X-Large"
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
        ' Exclusive, so grid edits can only choose "Regular", "Large" or "X-Large".
        Return True
    End Function
End Class
