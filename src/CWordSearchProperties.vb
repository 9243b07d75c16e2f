''' <summary>
''' General settings of a word search: letter font, colour and case, word count and the answer
''' outlines. Values are strings as the grid edits them; the My… getters give the Font and Color.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the general options.")> _
Public Class CWordSearchProperties
    Inherits CPropertiesBase

#Region " Class Properties "

    ''' <summary>
    ''' Every setting is stored as a string so the property grid can edit it as text. The My…
    ''' getters below turn the font and colour strings back into a Font or Color when the document
    ''' needs them.
    ''' </summary>
    Private _activityFont As String = MUtilities.GetShortStringFromFont(New Font("Arial", 12))
    Private _activityTextColor As String = MUtilities.GetStringFromColor(Color.Black)
    Private _activityTextCase As String = "UPPERCASE"
    ''' <summary>
    ''' The word count is kept as text, so "20" here is a string and not a number.
    ''' </summary>
    Private _activityMaximumWords As String = "20"
    ''' <summary>
    ''' "Yes" or "No", the two values YesNoConverter offers for this property in the grid.
    ''' </summary>
    Private _concatenate As String = "Yes"
    Private _answerColor As String = MUtilities.GetStringFromColor(Color.Red)
    Private _answerLineWidth As String = "1"
    ''' <summary>
    ''' The answer outlines default to red capsules drawn with a line width of "1".
    ''' </summary>
    Private _answerStyle As String = "Capsules"

    ''' <summary>
    ''' Font of the grid letters. ChangeSquareSize rewrites its size.
    ''' </summary>
    <PropGridX.DisplayName("Font"), PropGridX.PropertyOrder(0), _
        ComponentModel.Editor(GetType(EditorFont), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The font of the letters in the grid.")> _
    Public Property ActivityFont() As String
        Get
            Return _activityFont
        End Get
        Set(ByVal Value As String)
            _activityFont = Value
            ' While LoadingProperties is set, the setters only store the value. This means
            ' restoring a saved worksheet fires no event for each property. Once loading is over,
            ' a font change asks the document to refresh its drawing rather than regenerate it.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the grid so that only the editable string form, ActivityFont, appears there.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyActivityFont() As Font
        Get
            ' The stored string is parsed again on every read, so a new ActivityFont value takes
            ' effect on the next read without any cached Font to update.
            Return MUtilities.GetFontFromShortString(_activityFont)
        End Get
    End Property

    <PropGridX.DisplayName("Text Color"), PropGridX.PropertyOrder(1), _
        ComponentModel.Editor(GetType(EditorColor), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The colour of the letters in the grid.")> _
    Public Property ActivityTextColor() As String
        Get
            Return _activityTextColor
        End Get
        Set(ByVal Value As String)
            _activityTextColor = Value
            ' A colour change only calls for a refresh, like the font.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyActivityTextColor() As Color
        Get
            Return MUtilities.GetColorFromString(_activityTextColor)
        End Get
    End Property

    ''' <summary>
    ''' The letters keep their original case, so the case can be changed again and again by a
    ''' refresh.
    ''' </summary>
    <PropGridX.DisplayName("Text Case"), PropGridX.PropertyOrder(2), _
        ComponentModel.TypeConverter(GetType(TextCaseConverter)), _
        ComponentModel.Description("The case of the letters in the grid.")> _
    Public Property ActivityTextCase() As String
        Get
            Return _activityTextCase
        End Get
        Set(ByVal Value As String)
            _activityTextCase = Value
            ' A refresh is enough here, since the text case only changes how the letters are
            ' drawn.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Maximum Words"), PropGridX.PropertyOrder(3), _
        ComponentModel.Description("The largest number of words placed in the grid.")> _
    Public Property ActivityMaximumWords() As String
        Get
            Return _activityMaximumWords
        End Get
        Set(ByVal Value As String)
            _activityMaximumWords = Value
            ' This setter fires a generate instead of a refresh because the value limits how many
            ' words are placed, so the grid has to be rebuilt. Any value the user types is kept as
            ' it stands; nothing here checks that it is a number.
            If Not LoadingProperties Then FireDocumentGenerate()
        End Set
    End Property

    <PropGridX.DisplayName("Concatenate Words"), PropGridX.PropertyOrder(4), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether spaces and punctuation are removed from words before they are placed.")> _
    Public Property Concatenate() As String
        Get
            Return _concatenate
        End Get
        Set(ByVal Value As String)
            _concatenate = Value
            ' Removing spaces and punctuation changes the letters that go into the grid, so this
            ' setting also regenerates the layout instead of refreshing it.
            If Not LoadingProperties Then FireDocumentGenerate()
        End Set
    End Property

    <PropGridX.DisplayName("Answer Color"), PropGridX.PropertyOrder(5), _
        ComponentModel.Editor(GetType(EditorColor), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The colour of the answer outlines.")> _
    Public Property AnswerColor() As String
        Get
            Return _answerColor
        End Get
        Set(ByVal Value As String)
            _answerColor = Value
            ' The answer colour, width and style only change how the outlines are drawn over the
            ' letters, so all three fire a refresh.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyAnswerColor() As Color
        Get
            ' Parsed from the stored string on each read, as MyActivityTextColor is.
            Return MUtilities.GetColorFromString(_answerColor)
        End Get
    End Property

    <PropGridX.DisplayName("Answer Line Width"), PropGridX.PropertyOrder(6), _
        ComponentModel.Description("The line width of the answer outlines.")> _
    Public Property AnswerLineWidth() As String
        Get
            Return _answerLineWidth
        End Get
        Set(ByVal Value As String)
            _answerLineWidth = Value
            ' The width is held as text, such as "1"; turning it into a number is left to whoever
            ' reads it.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Answer Style"), PropGridX.PropertyOrder(7), _
        ComponentModel.TypeConverter(GetType(AnswerStyleConverter)), _
        ComponentModel.Description("Indicates whether answers are circled by capsules or crossed by lines.")> _
    Public Property AnswerStyle() As String
        Get
            Return _answerStyle
        End Get
        Set(ByVal Value As String)
            _answerStyle = Value
            ' "Capsules" circles the answers and the other style crosses them with lines, as the
            ' Description states. Either way a refresh redraws them.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

#End Region ' Class Properties

End Class
