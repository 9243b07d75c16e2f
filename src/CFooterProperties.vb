''' <summary>
''' Settings of the first page footer that CFooter.Update lays out: three fields and one line. A
''' change in the fields or the line raises this object's DocumentRefresh, unless
''' LoadingProperties is set.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the first page footer options.")> _
Public Class CFooterFirstPageProperties
    Inherits CPropertiesBase

#Region " Class Properties "

    Private _footerVisible As String = "No"
    Private _fields As New CFieldsProperties
    Private _line As New CLineProperties

    <PropGridX.DisplayName("Visible"), PropGridX.PropertyOrder(0), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether the footer is shown.")> _
    Public Property FooterVisible() As String
        Get
            Return _footerVisible
        End Get
        Set(ByVal Value As String)
            _footerVisible = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Fields"), PropGridX.PropertyOrder(1), _
        ComponentModel.Description("Expand to view the field options.")> _
    Public ReadOnly Property Fields() As CFieldsProperties
        Get
            Return _fields
        End Get
    End Property

    <PropGridX.DisplayName("Line"), PropGridX.PropertyOrder(2), _
        ComponentModel.Description("Expand to view the line options.")> _
    Public ReadOnly Property Line() As CLineProperties
        Get
            Return _line
        End Get
    End Property

#End Region ' Class Properties

#Region " Constructors/Destructors "

    Public Sub New()
        AddHandler _fields.DocumentRefresh, AddressOf ChildRefresh
        AddHandler _line.DocumentRefresh, AddressOf ChildRefresh
    End Sub

#End Region ' Constructors/Destructors

End Class

''' <summary>
''' Footer of later pages; same settings as the first page footer, kept separately.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the later pages footer options.")> _
Public Class CFooterSubPageProperties
    Inherits CFooterFirstPageProperties
End Class
