Imports System
Imports System.ComponentModel

''' <summary>
''' Drop-down list of positions for a string property in a property grid. ComVisible(False) hides
''' the type from COM.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class AutoDateFieldConverter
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
        ' Returning True lets the grid show the list built in GetStandardValues.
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
        ' Upper bound 4 gives five entries, with "None" first. The property keeps the chosen text,
        ' so checks must compare these exact strings, including the space in "Top Left" and the
        ' others.
        Dim values(4) As String
        values(0) = "None"
        values(1) = "Top Left"
        values(2) = "Top Right"
        values(3) = "Bottom Left"
        values(4) = "Bottom Right"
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
        ' Exclusive list: the grid rejects typed values that are not among these five.
        Return True
    End Function
End Class
