' Supplies fixed drop-down lists of text choices for properties shown in a property grid, with one
' StringConverter subclass per kind of setting. Every class answers the same three questions the
' grid asks: whether standard values exist, what they are, and whether they are the only values
' allowed. Each class says yes to both flags, so the grid offers a closed list and the property
' holds one of the listed strings, including numbers kept as text such as "1" or "12". None of the
' methods reads the context argument, so a converter returns the same list for every object and
' property it is attached to.
Imports System.ComponentModel
''' <summary>
''' Offers three case choices. The "Original Case" entry is what sets this list apart from
''' TextCaseShortConverter, which offers only the two forced cases.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class TextCaseConverter
    Inherits StringConverter

    ''' <summary>
    ''' The empty public parameterless constructor lets the class be created by reflection when it
    ''' is named in a TypeConverter attribute; every converter below keeps one for the same reason.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Returning True makes the grid show a drop-down button for the property instead of a plain
    ''' text box.
    ''' </summary>
    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' A new collection is built on each call, and the array order is the order the choices appear
    ''' in the drop-down.
    ''' </summary>
    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Return New TypeConverter.StandardValuesCollection(New String() {"lowercase", "UPPERCASE", _
            "Original Case"})
    End Function

    ''' <summary>
    ''' True limits the property to the listed strings, so the grid shows a fixed list rather than
    ''' an editable box; with False the user could also type text that is not in the list.
    ''' </summary>
    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Works the same way as TextCaseConverter but lacks the "Original Case" entry, for settings where
''' only a forced case applies.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class TextCaseShortConverter
    Inherits StringConverter

    Public Sub New()
    End Sub
    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Return New TypeConverter.StandardValuesCollection(New String() {"lowercase", "UPPERCASE"})
    End Function

    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Offers a two-way choice, and the property holds the text "Yes" or "No" rather than a Boolean.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class YesNoConverter
    Inherits StringConverter

    Public Sub New()
    End Sub
    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Return New TypeConverter.StandardValuesCollection(New String() {"Yes", "No"})
    End Function

    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Offers the same two choices as YesNoConverter plus a third entry, "Border Only", so a property
''' using it can hold any of three strings.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class YesNoExConverter
    Inherits StringConverter

    Public Sub New()
    End Sub
    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Return New TypeConverter.StandardValuesCollection(New String() {"Yes", "No", "Border Only"})
    End Function

    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Offers a two-entry side choice; the strings are capitalised, and any comparison against them
''' must use the same spelling.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class LeftRightConverter
    Inherits StringConverter

    Public Sub New()
    End Sub
    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Return New TypeConverter.StandardValuesCollection(New String() {"Left", "Right"})
    End Function

    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Offers two answer styles, "Capsules" and "Lines", as plain strings.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class AnswerStyleConverter
    Inherits StringConverter

    Public Sub New()
    End Sub

    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Return New TypeConverter.StandardValuesCollection(New String() {"Capsules", "Lines"})
    End Function
    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Offers three ordering choices, listed in the order "Original", "Alphabetical", "Random".
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class OrderConverter
    Inherits StringConverter

    Public Sub New()
    End Sub


    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Inside a TypeConverter subclass, StandardValuesCollection resolves to the nested
    ''' TypeConverter type without qualification, so this has the same effect as the fully qualified
    ''' form used in the classes above.
    ''' </summary>
    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Return New StandardValuesCollection(New String() {"Original", "Alphabetical", "Random"})
    End Function
    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Offers four entries: "None" first, then three positions from left to right.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class PageNumberConverter
    Inherits StringConverter

    Public Sub New()
    End Sub


    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Return New StandardValuesCollection(New String() {"None", "Left", "Center", "Right"})
    End Function
    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Offers four shape names. "LShape" has no space, unlike the multiword entries in other lists, so
''' it has to be matched exactly as written.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class GridShapeConverter
    Inherits StringConverter

    Public Sub New()
    End Sub


    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Return New StandardValuesCollection(New String() {"Rectangle", "Frame", "LShape", "Holes"})
    End Function
    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Column counts are offered as the strings "1" and "2", so any numeric use of the property needs a
''' conversion from text.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class ColumnsConverter
    Inherits StringConverter

    Public Sub New()
    End Sub


    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Return New StandardValuesCollection(New String() {"1", "2"})
    End Function
    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Offers spacing values as strings, 21 in all.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class LineSpacingConverter
    Inherits StringConverter

    Public Sub New()
    End Sub


    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Steps grow with size: by 2 from 2 to 20, by 5 from 25 to 50, then by 10 from 60 to 100. A
    ''' value such as 3 or 55 is not in the list and so cannot be picked in the grid.
    ''' </summary>
    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Return New StandardValuesCollection(New String() {"2", "4", "6", "8", "10", "12", "14", "16", "18", "20", _
            "25", "30", "35", "40", "45", "50", "60", "70", "80", "90", "100"})
    End Function
    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Offers square sizes as strings, 13 in all.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class SquareSizeConverter
    Inherits StringConverter

    Public Sub New()
    End Sub


    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Every whole number from 8 to 12 is listed, then steps of 2 up to 28, so 13 and 15 are not
    ''' offered.
    ''' </summary>
    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Return New StandardValuesCollection(New String() {"8", "9", "10", "11", "12", "14", "16", "18", "20", "22", _
            "24", "26", "28"})
    End Function
    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Offers four length choices, with "Auto Length" first in the drop-down.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class ClozeLineLengthConverter
    Inherits StringConverter
    Public Sub New()
    End Sub
    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Return New StandardValuesCollection(New String() {"Auto Length", "Standard", "Longer", "Longest"})
    End Function
    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class

''' <summary>
''' Offers five dash patterns. The multiword entries contain single spaces, as in "Dash Dot Dot",
''' and the stored text keeps them.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class LineStyleConverter
    Inherits StringConverter

    Public Sub New()
    End Sub

    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Public Overloads Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Return New StandardValuesCollection(New String() {"Solid", "Dash", "Dot", "Dash Dot", "Dash Dot Dot"})
    End Function
    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
End Class
