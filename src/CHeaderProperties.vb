''' <summary>
''' Settings of the first page header that CHeader.UpdatePrimary lays out: fields, picture, lines,
''' title, quotation and instructions, each a nested object. A change in any of them raises this
''' object's DocumentRefresh, unless LoadingProperties is set.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the first page header options.")> _
Public Class CHeaderFirstPageProperties
    Inherits CPropertiesBase

#Region " Class Properties "

    ''' <summary>
    ''' Visibility values are the texts "Yes" and "No" offered by YesNoConverter; the first page
    ''' header starts shown.
    ''' </summary>
    Private _headerVisible As String = "Yes"
    ''' <summary>
    ''' The answer key mark defaults to "Yes". It is a plain string of this class rather than a
    ''' nested object, so its setter raises the event directly.
    ''' </summary>
    Private _answerKeyImage As String = "Yes"
    ''' <summary>
    ''' Each nested settings object is created here, before the constructor body runs. No property
    ''' has a setter for it, so the instance wired up in New stays the one the property grid edits.
    ''' </summary>
    Private _fields As New CHeaderFieldsProperties
    Private _headerPicture As New CHeaderPictureProperties
    Private _lines As New CLineProperties
    Private _title As New CTitleProperties
    Private _quotation As New CQuotationProperties
    ''' <summary>
    ''' There are six nested objects in all. Each raises its own DocumentRefresh when edited, and
    ''' New hooks all six to this object.
    ''' </summary>
    Private _instructions As New CInstructionsProperties

    <PropGridX.DisplayName("Visible"), PropGridX.PropertyOrder(0), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether the header is shown.")> _
    Public Property HeaderVisible() As String
        Get
            Return _headerVisible
        End Get
        Set(ByVal Value As String)
            _headerVisible = Value
            ' The value is stored before the event is raised, so a handler reading HeaderVisible
            ' already sees the new text; during a load (LoadingProperties True) only the store
            ' happens.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    ''' <summary>
    ''' Fields, Title, Quotation, Instructions, HeaderPicture and Lines are read-only: the property
    ''' grid expands them in place, and edits land on the same instance whose event New has hooked.
    ''' </summary>
    <PropGridX.DisplayName("Fields"), PropGridX.PropertyOrder(1), _
        ComponentModel.Description("Expand to view the field options.")> _
    Public ReadOnly Property Fields() As CHeaderFieldsProperties
        Get
            ' The first page fields are CHeaderFieldsProperties, which add Field4 and the auto
            ' date choice to the three shared fields.
            Return _fields
        End Get
    End Property

    <PropGridX.DisplayName("Title"), PropGridX.PropertyOrder(2), _
        ComponentModel.Description("Expand to view the title options.")> _
    Public ReadOnly Property Title() As CTitleProperties
        Get
            Return _title
        End Get
    End Property

    <PropGridX.DisplayName("Quotation"), PropGridX.PropertyOrder(3), _
        ComponentModel.Description("Expand to view the quotation options.")> _
    Public ReadOnly Property Quotation() As CQuotationProperties
        Get
            Return _quotation
        End Get
    End Property

    <PropGridX.DisplayName("Instructions"), PropGridX.PropertyOrder(4), _
        ComponentModel.Description("Expand to view the instructions options.")> _
    Public ReadOnly Property Instructions() As CInstructionsProperties
        Get
            Return _instructions
        End Get
    End Property

    ''' <summary>
    ''' Declared second among the fields but listed fifth in the grid, because its PropertyOrder is
    ''' 5.
    ''' </summary>
    <PropGridX.DisplayName("Picture"), PropGridX.PropertyOrder(5), _
        ComponentModel.Description("Expand to view the picture options.")> _
    Public ReadOnly Property HeaderPicture() As CHeaderPictureProperties
        Get
            Return _headerPicture
        End Get
    End Property

    ''' <summary>
    ''' One CLineProperties object holds the visibility, width and colour used for the lines; by
    ''' default it is a visible black line with width "1".
    ''' </summary>
    <PropGridX.DisplayName("Lines"), PropGridX.PropertyOrder(6), _
        ComponentModel.Description("Expand to view the line options.")> _
    Public ReadOnly Property Lines() As CLineProperties
        Get
            Return _lines
        End Get
    End Property

    <PropGridX.DisplayName("Answer Key Image"), PropGridX.PropertyOrder(7), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether the answer key mark is shown when answers are shown.")> _
    Public Property AnswerKeyImage() As String
        Get
            Return _answerKeyImage
        End Get
        Set(ByVal Value As String)
            _answerKeyImage = Value
            ' Like HeaderVisible, this asks only for a refresh; neither setting raises a
            ' regeneration.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

#End Region ' Class Properties

#Region " Constructors/Destructors "

    ''' <summary>
    ''' Field initializers have run by the time this body executes, so every nested object exists
    ''' when its event is hooked.
    ''' </summary>
    Public Sub New()
        ' ChildRefresh is hooked once per child, so one edit in a child raises one refresh here,
        ' with no duplicates as long as New runs once per object.
        AddHandler _fields.DocumentRefresh, AddressOf ChildRefresh
        AddHandler _headerPicture.DocumentRefresh, AddressOf ChildRefresh
        AddHandler _lines.DocumentRefresh, AddressOf ChildRefresh
        AddHandler _title.DocumentRefresh, AddressOf ChildRefresh
        AddHandler _quotation.DocumentRefresh, AddressOf ChildRefresh
        ' AnswerKeyImage and HeaderVisible need no hook because their own setters raise the event.
        AddHandler _instructions.DocumentRefresh, AddressOf ChildRefresh
    End Sub

#End Region ' Constructors/Destructors

End Class

''' <summary>
''' Settings of the header of later pages that CHeader.UpdateAdditional lays out: three fields,
''' one of them may carry the page number, and one line.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the later pages header options.")> _
Public Class CHeaderSubPageProperties
    Inherits CPropertiesBase

    ''' <summary>
    ''' Kept apart from the first page setting, so later pages can show a header while the first
    ''' page hides its own, or the reverse.
    ''' </summary>
    Private _headerVisible As String = "Yes"
    ''' <summary>
    ''' CPageFieldsProperties adds the page number choice to the three shared fields; there is no
    ''' Field4 or auto date here.
    ''' </summary>
    Private _fields As New CPageFieldsProperties
    Private _line As New CLineProperties

    <PropGridX.DisplayName("Visible"), PropGridX.PropertyOrder(0), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether the header is shown.")> _
    Public Property HeaderVisible() As String
        Get
            Return _headerVisible
        End Get
        Set(ByVal Value As String)
            _headerVisible = Value
            ' Same store-then-raise order as the first page header; nothing is raised while
            ' LoadingProperties is True.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Fields"), PropGridX.PropertyOrder(1), _
        ComponentModel.Description("Expand to view the field options.")> _
    Public ReadOnly Property Fields() As CPageFieldsProperties
        Get
            Return _fields
        End Get
    End Property

    <PropGridX.DisplayName("Line"), PropGridX.PropertyOrder(2), _
        ComponentModel.Description("Expand to view the line options.")> _
    Public ReadOnly Property Line() As CLineProperties
        Get
            ' Later pages get a line object of their own, separate from the first page's Lines.
            Return _line
        End Get
    End Property

    ''' <summary>
    ''' Hooks the two nested objects the same way the first page header hooks its six.
    ''' </summary>
    Public Sub New()
        AddHandler _fields.DocumentRefresh, AddressOf ChildRefresh
        AddHandler _line.DocumentRefresh, AddressOf ChildRefresh
    End Sub

End Class

#Region " Nested property classes "

''' <summary>
''' Three text fields with their font and colour, as the footers use them. FieldsFont is read as
''' a string by CFooter and as MyFieldsFont by CHeader.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the field options.")> _
Public Class CFieldsProperties
    Inherits CPropertiesBase

    ''' <summary>
    ''' The three fields start empty. CHeaderFieldsProperties fills the first two in its
    ''' constructor, while the footer and later page fields keep them empty.
    ''' </summary>
    Private _field1 As String = String.Empty
    Private _field2 As String = String.Empty
    Private _field3 As String = String.Empty
    ''' <summary>
    ''' The default is Arial 10 regular in black, stored as text through MUtilities so the values
    ''' stay plain strings.
    ''' </summary>
    Private _fieldsFont As String = MUtilities.GetShortStringFromFont(New Font("Arial", 10))
    Private _fieldsColor As String = MUtilities.GetStringFromColor(Color.Black)

    <PropGridX.DisplayName("Field 1"), PropGridX.PropertyOrder(0), _
        ComponentModel.Description("The text of field 1.")> _
    Public Property Field1() As String
        Get
            Return _field1
        End Get
        Set(ByVal Value As String)
            _field1 = Value
            ' Each field setter stores first and raises DocumentRefresh only outside loading; the
            ' enclosing header or footer hears it through ChildRefresh.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Field 2"), PropGridX.PropertyOrder(1), _
        ComponentModel.Description("The text of field 2.")> _
    Public Property Field2() As String
        Get
            Return _field2
        End Get
        Set(ByVal Value As String)
            _field2 = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Field 3"), PropGridX.PropertyOrder(2), _
        ComponentModel.Description("The text of field 3.")> _
    Public Property Field3() As String
        Get
            Return _field3
        End Get
        Set(ByVal Value As String)
            _field3 = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    ''' <summary>
    ''' Font is at order 5 and Color at 6, which leaves 3 and 4 free: CHeaderFieldsProperties puts
    ''' Field4 at 3 and AutoDateField at 4, and CPageFieldsProperties puts PageNumbering at 4.
    ''' </summary>
    <PropGridX.DisplayName("Font"), PropGridX.PropertyOrder(5), _
        ComponentModel.Editor(GetType(EditorFont), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The font of the fields.")> _
    Public Property FieldsFont() As String
        Get
            Return _fieldsFont
        End Get
        Set(ByVal Value As String)
            _fieldsFont = Value
            ' Font changes raise DocumentRefresh like the text fields; no separate event for fonts
            ' exists here.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyFieldsFont() As Font
        Get
            ' Hidden from the grid; it converts the stored text to a Font on each read, so the
            ' drawing code and the grid editor work from the same string.
            Return MUtilities.GetFontFromShortString(_fieldsFont)
        End Get
    End Property

    <PropGridX.DisplayName("Color"), PropGridX.PropertyOrder(6), _
        ComponentModel.Editor(GetType(EditorColor), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The colour of the fields.")> _
    Public Property FieldsColor() As String
        Get
            Return _fieldsColor
        End Get
        Set(ByVal Value As String)
            _fieldsColor = Value
            ' The colour text is stored as EditorColor gives it, then a refresh is raised.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyFieldsColor() As Color
        Get
            ' Same per-read conversion, for the colour text.
            Return MUtilities.GetColorFromString(_fieldsColor)
        End Get
    End Property

End Class

''' <summary>
''' The four first page header fields. The field named by AutoDateField holds the marker "Auto
''' Date", which CHeader prints as today's date.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the field options.")> _
Public Class CHeaderFieldsProperties
    Inherits CFieldsProperties

    ''' <summary>
    ''' Field4 starts empty. The auto date choice starts at "None", so no field carries the date
    ''' marker until one is chosen.
    ''' </summary>
    Private _field4 As String = String.Empty
    Private _autoDateField As String = "None"

    ''' <summary>
    ''' No handler is attached yet, so these assignments raise nothing.
    ''' </summary>
    Public Sub New()
        ' Set through the properties because _field1 and _field2 are private to CFieldsProperties.
        ' The base constructor and its field initializers have already run, so these overwrite the
        ' empty defaults.
        Field1 = "Name:"
        Field2 = "Date:"
    End Sub

    <PropGridX.DisplayName("Field 4"), PropGridX.PropertyOrder(3), _
        ComponentModel.Description("The text of field 4.")> _
    Public Property Field4() As String
        Get
            Return _field4
        End Get
        Set(ByVal Value As String)
            ' Same store-then-raise rule as the inherited fields.
            _field4 = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Auto Date"), PropGridX.PropertyOrder(4), _
        ComponentModel.TypeConverter(GetType(AutoDateFieldConverter)), _
        ComponentModel.Description("The field that shows today's date.")> _
    Public Property AutoDateField() As String
        Get
            Return _autoDateField
        End Get
        Set(ByVal Value As String)
            ' Only the choice of field is stored here; this setter does not change the field texts
            ' themselves.
            _autoDateField = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

End Class

''' <summary>
''' The three fields of later page headers. The field named by PageNumbering holds the marker "Auto
''' Page Numbering", which CHeader prints as the page number.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the field options.")> _
Public Class CPageFieldsProperties
    Inherits CFieldsProperties

    ''' <summary>
    ''' Defaults to "Right"; the choices come from PageNumberConverter.
    ''' </summary>
    Private _pageNumbering As String = "Right"

    <PropGridX.DisplayName("Page Numbering"), PropGridX.PropertyOrder(4), _
        ComponentModel.TypeConverter(GetType(PageNumberConverter)), _
        ComponentModel.Description("The field that shows the page number.")> _
    Public Property PageNumbering() As String
        Get
            Return _pageNumbering
        End Get
        Set(ByVal Value As String)
            _pageNumbering = Value
            ' As with the other settings, the new value is in place before DocumentRefresh is
            ' raised.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

End Class

''' <summary>
''' Separator lines of a header or footer.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the line options.")> _
Public Class CLineProperties
    Inherits CPropertiesBase

    ''' <summary>
    ''' Lines are drawn by default, with width "1" and in black.
    ''' </summary>
    Private _lineVisible As String = "Yes"
    ''' <summary>
    ''' Width is text, and the setter stores whatever is typed, with no numeric check here.
    ''' </summary>
    Private _lineWidth As String = "1"
    Private _lineColor As String = MUtilities.GetStringFromColor(Color.Black)

    <PropGridX.DisplayName("Visible"), PropGridX.PropertyOrder(0), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether the lines are drawn.")> _
    Public Property LineVisible() As String
        Get
            Return _lineVisible
        End Get
        Set(ByVal Value As String)
            _lineVisible = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Width"), PropGridX.PropertyOrder(1), _
        ComponentModel.Description("The width of the lines.")> _
    Public Property LineWidth() As String
        Get
            Return _lineWidth
        End Get
        Set(ByVal Value As String)
            _lineWidth = Value
            ' A width change is treated as a refresh, the same as a colour or visibility change.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Color"), PropGridX.PropertyOrder(2), _
        ComponentModel.Editor(GetType(EditorColor), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The colour of the lines.")> _
    Public Property LineColor() As String
        Get
            Return _lineColor
        End Get
        Set(ByVal Value As String)
            _lineColor = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyLineColor() As Color
        Get
            ' Converts the stored colour text to a Color on each read.
            Return MUtilities.GetColorFromString(_lineColor)
        End Get
    End Property

End Class

''' <summary>
''' Header picture. Setting ImagePath to an existing file loads it into Picture and throws if the
''' file is not an image; CHeader falls back to Picture, then to the default image.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the picture options.")> _
Public Class CHeaderPictureProperties
    Inherits CPropertiesBase

    ''' <summary>
    ''' The picture is shown and aligned right by default; _picture stays Nothing until a file is
    ''' loaded or CHeader stores an image.
    ''' </summary>
    Private _pictureVisible As String = "Yes"
    Private _imagePath As String = String.Empty
    Private _picture As Image
    Private _pictureAlign As String = "Right"

    <PropGridX.DisplayName("Visible"), PropGridX.PropertyOrder(0), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether the picture is shown.")> _
    Public Property PictureVisible() As String
        Get
            Return _pictureVisible
        End Get
        Set(ByVal Value As String)
            _pictureVisible = Value
            ' Hiding the picture only refreshes; the loaded _picture is kept, so showing it again
            ' needs no reload.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("File"), PropGridX.PropertyOrder(1), _
        ComponentModel.Editor(GetType(OpenPictureDialog), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The picture file.")> _
    Public Property ImagePath() As String
        Get
            Return _imagePath
        End Get
        Set(ByVal Value As String)
            ' AndAlso skips File.Exists for an empty value. A path to a file that does not exist
            ' is still stored below, but Picture keeps whatever image it already held.
            If Value <> String.Empty AndAlso IO.File.Exists(Value) Then
                ' If the file is not a readable image, the Bitmap constructor throws before
                ' _imagePath changes, so the old path and picture remain and no refresh is raised.
                _picture = New Bitmap(Value)
            End If
            ' Clearing the path to empty leaves _picture as it was, so the last loaded picture is
            ' still there for CHeader.
            _imagePath = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    ''' <summary>
    ''' The loaded picture. CHeader stores into it during layout, so it raises nothing.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public Property Picture() As Image
        Get
            Return _picture
        End Get
        Set(ByVal Value As Image)
            ' A plain store with no event and no LoadingProperties check, so layout code can
            ' assign it without starting another refresh.
            _picture = Value
        End Set
    End Property

    <PropGridX.DisplayName("Align"), PropGridX.PropertyOrder(2), _
        ComponentModel.TypeConverter(GetType(LeftRightConverter)), _
        ComponentModel.Description("The side of the header the picture is placed on.")> _
    Public Property PictureAlign() As String
        Get
            Return _pictureAlign
        End Get
        Set(ByVal Value As String)
            ' Choices come from LeftRightConverter; the default is "Right".
            _pictureAlign = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

End Class

''' <summary>
''' Worksheet title in the first page header.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the title options.")> _
Public Class CTitleProperties
    Inherits CPropertiesBase

    ''' <summary>
    ''' Default title text with an Arial 18 bold font; the text has no length check.
    ''' </summary>
    Private _titleText As String = "Word Search"
    Private _titleFont As String = MUtilities.GetShortStringFromFont(New Font("Arial", 18, FontStyle.Bold))
    Private _titleColor As String = MUtilities.GetStringFromColor(Color.Black)

    <PropGridX.DisplayName("Text"), PropGridX.PropertyOrder(0), _
        ComponentModel.Description("The title of the worksheet.")> _
    Public Property TitleText() As String
        Get
            Return _titleText
        End Get
        Set(ByVal Value As String)
            _titleText = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Font"), PropGridX.PropertyOrder(1), _
        ComponentModel.Editor(GetType(EditorFont), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The font of the title.")> _
    Public Property TitleFont() As String
        Get
            Return _titleFont
        End Get
        Set(ByVal Value As String)
            _titleFont = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyTitleFont() As Font
        Get
            ' Each read builds the Font from the stored short string.
            Return MUtilities.GetFontFromShortString(_titleFont)
        End Get
    End Property

    <PropGridX.DisplayName("Color"), PropGridX.PropertyOrder(2), _
        ComponentModel.Editor(GetType(EditorColor), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The colour of the title.")> _
    Public Property TitleColor() As String
        Get
            Return _titleColor
        End Get
        Set(ByVal Value As String)
            _titleColor = Value
            ' Colour and font edits of the title raise the same refresh as text edits.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyTitleColor() As Color
        Get
            ' Converts the colour text on each read.
            Return MUtilities.GetColorFromString(_titleColor)
        End Get
    End Property

End Class

''' <summary>
''' Quotation or riddle in the first page header, picked through FQuotationSelector.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the quotation options.")> _
Public Class CQuotationProperties
    Inherits CPropertiesBase

    ''' <summary>
    ''' Shown by default, although its text starts empty.
    ''' </summary>
    Private _quotationVisible As String = "Yes"
    Private _quotationText As String = String.Empty
    ''' <summary>
    ''' Italic Arial 10 sets the quotation apart from the regular 10 point instructions and fields.
    ''' </summary>
    Private _quotationFont As String = MUtilities.GetShortStringFromFont(New Font("Arial", 10, FontStyle.Italic))
    Private _quotationColor As String = MUtilities.GetStringFromColor(Color.Black)

    <PropGridX.DisplayName("Visible"), PropGridX.PropertyOrder(0), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether the quotation is shown.")> _
    Public Property QuotationVisible() As String
        Get
            Return _quotationVisible
        End Get
        Set(ByVal Value As String)
            _quotationVisible = Value
            ' Turning the quotation off keeps its text, so it comes back unchanged when shown
            ' again.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Text"), PropGridX.PropertyOrder(1), _
        ComponentModel.Editor(GetType(QuotationSelector), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The quotation or riddle.")> _
    Public Property QuotationText() As String
        Get
            Return _quotationText
        End Get
        Set(ByVal Value As String)
            ' Text chosen through the QuotationSelector editor is stored as given, then a refresh
            ' is raised outside loading.
            _quotationText = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Font"), PropGridX.PropertyOrder(2), _
        ComponentModel.Editor(GetType(EditorFont), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The font of the quotation.")> _
    Public Property QuotationFont() As String
        Get
            Return _quotationFont
        End Get
        Set(ByVal Value As String)
            _quotationFont = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyQuotationFont() As Font
        Get
            ' Builds the italic default, or whatever font was chosen, from the stored string on
            ' each read.
            Return MUtilities.GetFontFromShortString(_quotationFont)
        End Get
    End Property

    <PropGridX.DisplayName("Color"), PropGridX.PropertyOrder(3), _
        ComponentModel.Editor(GetType(EditorColor), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The colour of the quotation.")> _
    Public Property QuotationColor() As String
        Get
            Return _quotationColor
        End Get
        Set(ByVal Value As String)
            _quotationColor = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyQuotationColor() As Color
        Get
            ' Converts the colour text on each read.
            Return MUtilities.GetColorFromString(_quotationColor)
        End Get
    End Property

End Class

''' <summary>
''' Instructions in the first page header, edited through FInstructionsEditor.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the instructions options.")> _
Public Class CInstructionsProperties
    Inherits CPropertiesBase

    Private _instructionsVisible As String = "Yes"
    ''' <summary>
    ''' Default instructions text; like the title and quotation, the instructions are shown from the
    ''' start.
    ''' </summary>
    Private _instructionsText As String = "Find the words of the word bank in the grid and circle them."
    Private _instructionsFont As String = MUtilities.GetShortStringFromFont(New Font("Arial", 10))
    Private _instructionsColor As String = MUtilities.GetStringFromColor(Color.Black)

    <PropGridX.DisplayName("Visible"), PropGridX.PropertyOrder(0), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether the instructions are shown.")> _
    Public Property InstructionsVisible() As String
        Get
            Return _instructionsVisible
        End Get
        Set(ByVal Value As String)
            _instructionsVisible = Value
            ' Hiding the instructions keeps their text for when they are shown again.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Text"), PropGridX.PropertyOrder(1), _
        ComponentModel.Editor(GetType(TextEditor), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The instructions for the worksheet.")> _
    Public Property InstructionsText() As String
        Get
            Return _instructionsText
        End Get
        Set(ByVal Value As String)
            ' Stored as given, then a refresh is raised outside loading, so a file load does not
            ' trigger one refresh per restored setting.
            _instructionsText = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Font"), PropGridX.PropertyOrder(2), _
        ComponentModel.Editor(GetType(EditorFont), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The font of the instructions.")> _
    Public Property InstructionsFont() As String
        Get
            Return _instructionsFont
        End Get
        Set(ByVal Value As String)
            _instructionsFont = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyInstructionsFont() As Font
        Get
            ' Converts on each read, as for the other fonts.
            Return MUtilities.GetFontFromShortString(_instructionsFont)
        End Get
    End Property

    <PropGridX.DisplayName("Color"), PropGridX.PropertyOrder(3), _
        ComponentModel.Editor(GetType(EditorColor), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The colour of the instructions.")> _
    Public Property InstructionsColor() As String
        Get
            Return _instructionsColor
        End Get
        Set(ByVal Value As String)
            _instructionsColor = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyInstructionsColor() As Color
        Get
            ' Converts the colour text on each read.
            Return MUtilities.GetColorFromString(_instructionsColor)
        End Get
    End Property

End Class

#End Region ' Nested property classes
