' Stand-in for PropGridX: the attributes that name and order the worksheet options in the property
' grid, and the type converter that hands the grid the properties in that order. Only the members
' the program's files use.

Namespace PropGridX

    ''' <summary>
    ''' The name the property grid shows for a property.
    ''' </summary>
    Public Class DisplayName
        Inherits System.ComponentModel.DisplayNameAttribute

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub

    End Class

    ''' <summary>
    ''' The position of a property in the property grid, lowest first.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public Class PropertyOrderAttribute
        Inherits Attribute

        Private m_intOrder As Integer

        Public Sub New(ByVal order As Integer)
            m_intOrder = order
        End Sub

        Public ReadOnly Property Order As Integer
            Get
                Return m_intOrder
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Gives the property grid the object's browsable properties in PropertyOrder order, those
    ''' without one last in their own order.
    ''' </summary>
    Public Class PropertiesDeluxeTypeConverter
        Inherits TypeConverter

        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As Attribute) As PropertyDescriptorCollection
            Dim pdcProperties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(value, attributes)
            Dim colOrdered As New List(Of PropertyDescriptor)

            For Each pdProperty As PropertyDescriptor In pdcProperties
                colOrdered.Add(pdProperty)
            Next
            colOrdered.Sort(Function(pdA As PropertyDescriptor, pdB As PropertyDescriptor) _
                If(Order(pdA) <> Order(pdB), Order(pdA).CompareTo(Order(pdB)), pdcProperties.IndexOf(pdA).CompareTo(pdcProperties.IndexOf(pdB))))

            ' Mono's grid keeps its items sorted by label, so each label gets a prefix of
            ' zero-width spaces, longer for earlier items, that sorts them in this order.
            Dim arrOrdered(colOrdered.Count - 1) As PropertyDescriptor
            For intIndex As Integer = 0 To colOrdered.Count - 1
                arrOrdered(intIndex) = TypeDescriptor.CreateProperty(colOrdered(intIndex).ComponentType, colOrdered(intIndex), _
                    New DisplayNameAttribute(New String(ChrW(&H200B), colOrdered.Count - intIndex) & colOrdered(intIndex).DisplayName))
            Next
            Return New PropertyDescriptorCollection(arrOrdered)
        End Function

        Private Shared Function Order(ByVal pdProperty As PropertyDescriptor) As Integer
            Dim attOrder As PropertyOrderAttribute = CType(pdProperty.Attributes(GetType(PropertyOrderAttribute)), PropertyOrderAttribute)
            If attOrder Is Nothing Then
                Return Integer.MaxValue
            End If
            Return attOrder.Order
        End Function

    End Class

End Namespace
