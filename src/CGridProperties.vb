''' <summary>
''' Size, shape and square size of the letter grid, with its grid lines as a nested object. Rows,
''' columns and shape rebuild the grid; the square size goes through ChangeSquareSize.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the grid options.")> _
Public Class CGridProperties
    Inherits CPropertiesBase

#Region " Class Properties "

    ''' <summary>
    ''' Row and column counts are kept as text, 15 by 15 by default; the setters keep any text, with
    ''' no range or number check.
    ''' </summary>
    Private _gridRows As String = "15"
    Private _gridColumns As String = "15"
    ''' <summary>
    ''' The default shape is "Rectangle"; the choices come from GridShapeConverter.
    ''' </summary>
    Private _gridShapes As String = "Rectangle"
    ''' <summary>
    ''' Square size is kept as text, "12" by default; its setter converts it with CSng.
    ''' </summary>
    Private _gridSquareSize As String = "12"
    ''' <summary>
    ''' Created along with the grid settings and reached only through a read-only property, so this
    ''' one instance is what the grid expands and what gets saved.
    ''' </summary>
    Private _gridLines As New CGridLinesProperties

    <PropGridX.DisplayName("Rows"), PropGridX.PropertyOrder(0), _
        ComponentModel.Description("The number of rows of letters.")> _
    Public Property GridRows() As String
        Get
            Return _gridRows
        End Get
        Set(ByVal Value As String)
            _gridRows = Value
            ' Rows, columns and shape each ask for a full regeneration. Nothing is raised while
            ' LoadingProperties is True, so a load can set all three before any rebuild.
            If Not LoadingProperties Then FireDocumentGenerate()
        End Set
    End Property

    <PropGridX.DisplayName("Columns"), PropGridX.PropertyOrder(1), _
        ComponentModel.Description("The number of columns of letters.")> _
    Public Property GridColumns() As String
        Get
            Return _gridColumns
        End Get
        Set(ByVal Value As String)
            _gridColumns = Value
            ' Same rule as GridRows: the value is stored first, then the document regenerates
            ' outside loading.
            If Not LoadingProperties Then FireDocumentGenerate()
        End Set
    End Property

    <PropGridX.DisplayName("Shape"), PropGridX.PropertyOrder(2), _
        ComponentModel.TypeConverter(GetType(GridShapeConverter)), _
        ComponentModel.Description("The shape of the grid.")> _
    Public Property GridShapes() As String
        Get
            Return _gridShapes
        End Get
        Set(ByVal Value As String)
            _gridShapes = Value
            ' A shape change regenerates, as a size change does.
            If Not LoadingProperties Then FireDocumentGenerate()
        End Set
    End Property

    ''' <summary>
    ''' Only ChangeSquareSize is raised: its handler sets the fonts and regenerates once.
    ''' </summary>
    <PropGridX.DisplayName("Square Size"), PropGridX.PropertyOrder(3), _
        ComponentModel.TypeConverter(GetType(SquareSizeConverter)), _
        ComponentModel.Description("The size of the grid squares, in points of the letter font.")> _
    Public Property GridSquareSize() As String
        Get
            Return _gridSquareSize
        End Get
        Set(ByVal Value As String)
            _gridSquareSize = Value
            ' CSng parses the text with the current culture, so "12" gives 12.0. Text that is not
            ' a number throws here, after _gridSquareSize already holds it.
            If Not LoadingProperties Then FireChangeSquareSize(CSng(Value))
        End Set
    End Property

    <PropGridX.DisplayName("Grid Lines"), PropGridX.PropertyOrder(4), _
        ComponentModel.Description("Expand to view the grid line options.")> _
    Public ReadOnly Property GridLines() As CGridLinesProperties
        Get
            ' Read-only: edits to line visibility, colour or width go through the nested object's
            ' own setters, which raise DocumentRefresh rather than a regeneration.
            Return _gridLines
        End Get
    End Property

#End Region ' Class Properties

#Region " Class Methods "

    ''' <summary>
    ''' Writes the string settings, then GridLines as one more Property element holding its own,
    ''' in the Name, Type, Value shape that LoadActivitySettings reads.
    ''' </summary>
    Public Sub SavePropertiesEx(ByVal objXMLTextWriter As Xml.XmlTextWriter)
        ' All the work is done by MUtilities.SaveProperties, which is given this object and the
        ' open writer.
        MUtilities.SaveProperties(objXMLTextWriter, Me)
    End Sub

#End Region ' Class Methods

End Class

''' <summary>
''' Grid lines of CGridProperties: "Yes" draws every cell border, "Border Only" only the outer
''' rectangle.
''' </summary>
<ComponentModel.TypeConverter(GetType(OptionsConverter)), ComponentModel.Description("Expand to view the grid line options.")> _
Public Class CGridLinesProperties
    Inherits CPropertiesBase

    ''' <summary>
    ''' The default "Yes" draws every cell border; YesNoExConverter supplies the choices.
    ''' </summary>
    Private _gridLinesVisible As String = "Yes"
    Private _gridLineColor As String = MUtilities.GetStringFromColor(Color.Black)
    ''' <summary>
    ''' Width is text, "1" by default, and is stored without a numeric check.
    ''' </summary>
    Private _gridLineWidth As String = "1"

    <PropGridX.DisplayName("Visible"), PropGridX.PropertyOrder(0), _
        ComponentModel.TypeConverter(GetType(YesNoExConverter)), _
        ComponentModel.Description("Indicates whether grid lines are drawn, or only the border.")> _
    Public Property GridLinesVisible() As String
        Get
            Return _gridLinesVisible
        End Get
        Set(ByVal Value As String)
            _gridLinesVisible = Value
            ' Visibility, colour and width of the grid lines each ask only for a refresh, not a
            ' regeneration.
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <PropGridX.DisplayName("Color"), PropGridX.PropertyOrder(1), _
        ComponentModel.Editor(GetType(EditorColor), GetType(Drawing.Design.UITypeEditor)), _
        ComponentModel.Description("The colour of the grid lines.")> _
    Public Property GridLineColor() As String
        Get
            Return _gridLineColor
        End Get
        Set(ByVal Value As String)
            _gridLineColor = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property MyGridLineColor() As Color
        Get
            ' Converts the colour text to a Color on each read.
            Return MUtilities.GetColorFromString(_gridLineColor)
        End Get
    End Property

    <PropGridX.DisplayName("Width"), PropGridX.PropertyOrder(2), _
        ComponentModel.Description("The width of the grid lines.")> _
    Public Property GridLineWidth() As String
        Get
            Return _gridLineWidth
        End Get
        Set(ByVal Value As String)
            _gridLineWidth = Value
            If Not LoadingProperties Then FireDocumentRefresh()
        End Set
    End Property

End Class
