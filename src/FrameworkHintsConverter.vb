Imports System
Imports System.ComponentModel

''' <summary>
''' Choice list for a hint setting shown as a drop-down in a property grid. ComVisible(False) keeps
''' the type out of COM.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class FrameworkHintsConverter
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
        ' True tells the grid that a standard list exists and should be offered.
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
        ' Four entries. The percentage is part of the text, so getting a number from it means
        ' parsing the string. These four texts match the first four in HintsConverter word for
        ' word.
        Dim values(3) As String
        values(0) = "No Hints"
        values(1) = "Show 5% Hints"
        values(2) = "Show 10% Hints"
        values(3) = "Show 20% Hints"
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
        ' Exclusive: the grid only accepts one of these four strings.
        Return True
    End Function
End Class
