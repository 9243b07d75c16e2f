''' <summary>
''' The clue list printed under the grid.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the clues options.")> _
Public Class CCluesPropertiesA
    Inherits CPropertiesBase

#Region " Class Properties "

    ''' <summary>
    ''' Visibility is held as the text "Yes" or "No", the values YesNoConverter offers; the clues
    ''' start hidden.
    ''' </summary>
    Private _cluesVisible As String = "No"
    ''' <summary>
    ''' Font and colour are kept as strings built by MUtilities, so the settings stay plain text;
    ''' the default font is Arial 10.
    ''' </summary>
    Private _cluesFont As String = MUtilities.GetShortStringFromFont(New Font("Arial", 10))
    Private _cluesColor As String = MUtilities.GetStringFromColor(Color.Black)

    ''' <summary>
    ''' Showing or hiding the clues moves the word bank and may change the page count, so it
    ''' regenerates.
    ''' </summary>
    <PropGridX.DisplayName("Visible"), PropGridX.PropertyOrder(0), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether the clues are shown.")> _
    Public Property CluesVisible() As String
        Get
            Return _cluesVisible
        End Get
        Set(ByVal Value As String)
            _cluesVisible = Value
            ' The value is stored before the event is raised, so a handler reading CluesVisible
            ' already sees the new setting; while LoadingProperties is True only the store
            ' happens.
            If Not LoadingProperties Then FireDocumentGenerate()
        End Set
    End Property

    <PropGridX.DisplayName("Font"), PropGridX.PropertyOrder(1), _
        ComponentModel.Editor(GetType(EditorFont), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The font of the clues.")> _
    Public Property CluesFont() As String
        Get
            Return _cluesFont
        End Get
        Set(ByVal Value As String)
            _cluesFont = Value
            ' A font change raises only a refresh, not the regeneration that the visibility
            ' setting asks for.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyCluesFont() As Font
        Get
            ' Hidden from the grid by Browsable(False); it turns the stored string into a Font on
            ' each read, so drawing code gets a Font while the grid edits text.
            Return MUtilities.GetFontFromShortString(_cluesFont)
        End Get
    End Property

    <PropGridX.DisplayName("Color"), PropGridX.PropertyOrder(2), _
        ComponentModel.Editor(GetType(EditorColor), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The colour of the clues.")> _
    Public Property CluesColor() As String
        Get
            Return _cluesColor
        End Get
        Set(ByVal Value As String)
            _cluesColor = Value
            ' Colour edits, like font edits, only refresh.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyCluesColor() As Color
        Get
            ' Converts the stored colour string to a Color on each read.
            Return MUtilities.GetColorFromString(_cluesColor)
        End Get
    End Property

#End Region ' Class Properties

End Class
