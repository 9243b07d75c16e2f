''' <summary>
''' The footer settings of an activity: one set for the first page, one for the later pages.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(OptionsConverter)), System.ComponentModel.Description("Expand to view the footer options.")> _
Public Class CFooters
    Private _objFirstPageFooter As New CFooterFirstPageProperties
    Private _objSubPageFooter As New CFooterSubPageProperties

    <PropGridX.DisplayName("First Page"), PropGridX.PropertyOrder(0)> _
    Public ReadOnly Property FirstPageFooter() As CFooterFirstPageProperties
        Get
            Return _objFirstPageFooter
        End Get
    End Property

    <PropGridX.DisplayName("Later Pages"), PropGridX.PropertyOrder(1)> _
    Public ReadOnly Property SubPageFooter() As CFooterSubPageProperties
        Get
            Return _objSubPageFooter
        End Get
    End Property
End Class
