''' <summary>
''' Turns the bad word check on or off. The value is edited through FBadWordOptions, where the list
''' of bad words is kept as well.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the bad word checker options.")> _
Public Class CBadWordCheckProperties
    Inherits CPropertiesBase

#Region " Class Properties "

    Private _badWordCheck As String = "No"

    ''' <summary>
    ''' "Yes" or "No". Setting it asks the activity to check the grid at once.
    ''' </summary>
    <PropGridX.DisplayName("Check"), PropGridX.PropertyOrder(0), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Editor(GetType(BadWordOptions), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("Indicates whether the grid is checked for words of the bad word list.")> _
    Public Property BadWordCheck() As String
        Get
            Return _badWordCheck
        End Get
        Set(ByVal Value As String)
            _badWordCheck = Value
            If Not LoadingProperties Then FireCheckBadWords()
        End Set
    End Property

#End Region ' Class Properties

End Class
