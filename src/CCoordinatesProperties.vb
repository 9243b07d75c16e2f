''' <summary>
''' Row letters and column numbers around the grid. Showing or hiding them adds or removes a table
''' row and column, so that setting rebuilds the grid.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the coordinates options.")> _
Public Class CCoordinatesProperties
    Inherits CPropertiesBase

#Region " Class Properties "

    ''' <summary>
    ''' Held as "Yes" or "No"; the coordinates start hidden.
    ''' </summary>
    Private _coordinatesVisible As String = "No"
    ''' <summary>
    ''' The default is Arial 8 in black, each stored as text through MUtilities.
    ''' </summary>
    Private _coordinatesFont As String = MUtilities.GetShortStringFromFont(New Font("Arial", 8))
    Private _coordinatesColor As String = MUtilities.GetStringFromColor(Color.Black)

    <PropGridX.DisplayName("Visible"), PropGridX.PropertyOrder(0), _
        ComponentModel.TypeConverter(GetType(YesNoConverter)), _
        ComponentModel.Description("Indicates whether row letters and column numbers are shown.")> _
    Public Property CoordinatesVisible() As String
        Get
            Return _coordinatesVisible
        End Get
        Set(ByVal Value As String)
            _coordinatesVisible = Value
            ' This is the only setting here that regenerates; font and colour below only refresh.
            ' While LoadingProperties is True nothing is raised, so a load restores all three
            ' before any rebuild.
            If Not LoadingProperties Then FireDocumentGenerate()
        End Set
    End Property

    ''' <summary>
    ''' ChangeSquareSize sets its size to 70% of the square size.
    ''' </summary>
    <PropGridX.DisplayName("Font"), PropGridX.PropertyOrder(1), _
        ComponentModel.Editor(GetType(EditorFont), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The font of the coordinates.")> _
    Public Property CoordinatesFont() As String
        Get
            ' Returns the short font string, not a Font; MyCoordinatesFont gives the Font.
            Return _coordinatesFont
        End Get
        Set(ByVal Value As String)
            _coordinatesFont = Value
            ' A font edit stores the new short string and asks only for a refresh.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyCoordinatesFont() As Font
        Get
            ' Hidden from the grid; it builds a Font from the stored text on each read.
            Return MUtilities.GetFontFromShortString(_coordinatesFont)
        End Get
    End Property

    <PropGridX.DisplayName("Color"), PropGridX.PropertyOrder(2), _
        ComponentModel.Editor(GetType(EditorColor), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The colour of the coordinates.")> _
    Public Property CoordinatesColor() As String
        Get
            Return _coordinatesColor
        End Get
        Set(ByVal Value As String)
            _coordinatesColor = Value
            ' Colour edits refresh without regenerating.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyCoordinatesColor() As Color
        Get
            ' Converts the colour text on each read.
            Return MUtilities.GetColorFromString(_coordinatesColor)
        End Get
    End Property

#End Region ' Class Properties

End Class
