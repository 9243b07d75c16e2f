''' <summary>
''' Expandable converter of the property classes: the grid lists their members with the
''' PropGridX display names, in PropertyOrder order, and shows no text on the collapsed row.
''' </summary>
Public Class OptionsConverter
    Inherits PropGridX.PropertiesDeluxeTypeConverter

    Public Overrides Function ConvertTo(ByVal context As ComponentModel.ITypeDescriptorContext, ByVal culture As Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(String) Then Return String.Empty
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

End Class
