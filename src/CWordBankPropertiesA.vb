''' <summary>
''' The word bank printed under the grid, with its border as a nested object. The bank is rebuilt
''' on every layout, so each setting only refreshes the page.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the word bank options.")> _
Public Class CWordBankPropertiesA
    Inherits CPropertiesBase

#Region " Class Properties "

    ''' <summary>
    ''' Every setting is held as a string, which its converter or editor in the property grid works
    ''' on; the hidden My... properties below turn a stored string back into a typed value when code
    ''' needs one.
    ''' </summary>
    Private _wordBankVisible As String = "Yes"
    Private _wordBankNumbered As String = "No"
    Private _wordBankTextCase As String = "UPPERCASE"
    Private _wordBankWordOrder As String = "Alphabetical"
    ''' <summary>
    ''' The column count is a string too, so code that lays out the bank must parse it; "4" is the
    ''' starting value.
    ''' </summary>
    Private _wordBankColumns As String = "4"
    ''' <summary>
    ''' The default font is kept as the short string MUtilities builds from 10-point Arial, not as a
    ''' Font object; MyWordBankFont converts it back on demand.
    ''' </summary>
    Private _wordBankFont As String = MUtilities.GetShortStringFromFont(New Font("Arial", 10))
    Private _wordBankColor As String = MUtilities.GetStringFromColor(Color.Black)
    ''' <summary>
    ''' One border object is created with each instance and never replaced, since WBBorder has no
    ''' setter; its own setters raise the refresh for border changes.
    ''' </summary>
    Private _wbBorder As New CWordBankBorderProperties

    <PropGridX.DisplayName("Visible"), PropGridX.PropertyOrder(0), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether the word bank is shown.")> _
    Public Property WordBankVisible() As String
        Get
            Return _wordBankVisible
        End Get
        Set(ByVal Value As String)
            ' The value is stored before the refresh fires, so the refreshed page reads the new
            ' value. While LoadingProperties is true the value is only stored, so setting many
            ' properties in a row raises no refresh for each one. Every setter in this file
            ' follows the same pattern.
            _wordBankVisible = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Numbered"), PropGridX.PropertyOrder(1), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether the words of the word bank are numbered.")> _
    Public Property WordBankNumbered() As String
        Get
            Return _wordBankNumbered
        End Get
        Set(ByVal Value As String)
            _wordBankNumbered = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Text Case"), PropGridX.PropertyOrder(2), _
        ComponentModel.TypeConverter(GetType(TextCaseConverter)), _
        ComponentModel.Description("The case of the words in the word bank.")> _
    Public Property WordBankTextCase() As String
        Get
            Return _wordBankTextCase
        End Get
        Set(ByVal Value As String)
            _wordBankTextCase = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Word Order"), PropGridX.PropertyOrder(3), _
        ComponentModel.TypeConverter(GetType(OrderConverter)), _
        ComponentModel.Description("The order of the words in the word bank.")> _
    Public Property WordBankWordOrder() As String
        Get
            Return _wordBankWordOrder
        End Get
        Set(ByVal Value As String)
            _wordBankWordOrder = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Columns"), PropGridX.PropertyOrder(4), _
        ComponentModel.TypeConverter(GetType(NumberOfLinesConverter)), _
        ComponentModel.Description("The number of columns of the word bank.")> _
    Public Property WordBankColumns() As String
        Get
            Return _wordBankColumns
        End Get
        Set(ByVal Value As String)
            _wordBankColumns = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Font"), PropGridX.PropertyOrder(5), _
        ComponentModel.Editor(GetType(EditorFont), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The font of the word bank.")> _
    Public Property WordBankFont() As String
        Get
            Return _wordBankFont
        End Get
        Set(ByVal Value As String)
            _wordBankFont = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyWordBankFont() As Font
        Get
            ' Parses the stored string on every read, so a change to WordBankFont shows up here at
            ' once with no cached value to clear. Browsable(False) keeps this typed view out of
            ' the grid, which shows the string property instead.
            Return MUtilities.GetFontFromShortString(_wordBankFont)
        End Get
    End Property

    <PropGridX.DisplayName("Color"), PropGridX.PropertyOrder(6), _
        ComponentModel.Editor(GetType(EditorColor), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The colour of the word bank.")> _
    Public Property WordBankColor() As String
        Get
            Return _wordBankColor
        End Get
        Set(ByVal Value As String)
            _wordBankColor = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyWordBankColor() As Color
        Get
            ' Parsed from the stored string on each read, like MyWordBankFont, and likewise hidden
            ' from the grid.
            Return MUtilities.GetColorFromString(_wordBankColor)
        End Get
    End Property

    <PropGridX.DisplayName("Border"), PropGridX.PropertyOrder(7), _
        ComponentModel.Description("Expand to view the word bank border options.")> _
    Public ReadOnly Property WBBorder() As CWordBankBorderProperties
        Get
            ' Returns the same nested object each time, so callers change the border through its
            ' properties rather than by swapping the object.
            Return _wbBorder
        End Get
    End Property

#End Region ' Class Properties

#Region " Class Methods "

    Public Sub SavePropertiesEx(ByVal objXMLTextWriter As Xml.XmlTextWriter)
        ' Passes this object itself and the caller's writer to the shared MUtilities helper;
        ' nothing is written here directly.
        MUtilities.SaveProperties(objXMLTextWriter, Me)
    End Sub

#End Region ' Class Methods

End Class

''' <summary>
''' Border around the word bank.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the word bank border options.")> _
Public Class CWordBankBorderProperties
    Inherits CPropertiesBase

    Private _wordBankBorderVisible As String = "Yes"
    ''' <summary>
    ''' The border colour starts black, like the word bank text, and is kept as the string
    ''' MUtilities.GetStringFromColor gives.
    ''' </summary>
    Private _wordBankBorderColor As String = MUtilities.GetStringFromColor(Color.Black)
    ''' <summary>
    ''' Unlike the other settings, the width has no converter or editor attribute; it is still a
    ''' string, so code that draws the border must parse it.
    ''' </summary>
    Private _wordBankBorderWidth As String = "1"

    <PropGridX.DisplayName("Visible"), PropGridX.PropertyOrder(0), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether a border is drawn around the word bank.")> _
    Public Property WordBankBorderVisible() As String
        Get
            Return _wordBankBorderVisible
        End Get
        Set(ByVal Value As String)
            _wordBankBorderVisible = Value
            ' The border setters keep the same rule: store first, then refresh, skipping the
            ' refresh while LoadingProperties is true.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Color"), PropGridX.PropertyOrder(1), _
        ComponentModel.Editor(GetType(EditorColor), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The colour of the word bank border.")> _
    Public Property WordBankBorderColor() As String
        Get
            Return _wordBankBorderColor
        End Get
        Set(ByVal Value As String)
            _wordBankBorderColor = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyWordBankBorderColor() As Color
        Get
            ' Like MyWordBankColor, this is hidden from the grid and parsed from the stored string
            ' on each read.
            Return MUtilities.GetColorFromString(_wordBankBorderColor)
        End Get
    End Property

    <PropGridX.DisplayName("Width"), PropGridX.PropertyOrder(2), _
        ComponentModel.Description("The width of the word bank border.")> _
    Public Property WordBankBorderWidth() As String
        Get
            Return _wordBankBorderWidth
        End Get
        Set(ByVal Value As String)
            _wordBankBorderWidth = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

End Class
