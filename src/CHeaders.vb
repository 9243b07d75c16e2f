''' <summary>
''' The header settings of an activity: one set for the first page, one for the later pages.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(OptionsConverter)), System.ComponentModel.Description("Expand to view the header options.")> _
Public Class CHeaders
    Private _objFirstPageHeader As New CHeaderFirstPageProperties
    Private _objSubPageHeader As New CHeaderSubPageProperties

    <PropGridX.DisplayName("First Page"), PropGridX.PropertyOrder(0)> _
    Public ReadOnly Property FirstPageHeader() As CHeaderFirstPageProperties
        Get
            Return _objFirstPageHeader
        End Get
    End Property

    <PropGridX.DisplayName("Later Pages"), PropGridX.PropertyOrder(1)> _
    Public ReadOnly Property SubPageHeader() As CHeaderSubPageProperties
        Get
            Return _objSubPageHeader
        End Get
    End Property
End Class
