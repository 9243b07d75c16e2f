''' <summary>
''' A table of columns, rows and cells, with the rectangles and answer capsules drawn over it. A
''' page's work area is a table too. Each instance starts with empty collections of its own.
''' </summary>
Public Class CTable
    Inherits CShapeBase
#Region " Properties and Fields "
    Private m_strModuleName As String = "CTable"
    Private _objColumns As New CColumnCollection
    Private _objRows As New CRowCollection
    Private _objCells As New CCellCollection
    Private _objRectangles As New CRectangleCollection
    Private _objCapsules As New CCapsuleCollection
    Private _objBorders As New CBorders
    ''' <summary>
    ''' The height the content really uses, which can be less than Height.
    ''' </summary>
    Private _sngActualHeight As Single = 0
    Public Property Columns() As CColumnCollection
        Get
            Return _objColumns
        End Get
        Set(ByVal Value As CColumnCollection)
            _objColumns = Value
        End Set
    End Property
    Public Property Rows() As CRowCollection
        Get
            Return _objRows
        End Get
        Set(ByVal Value As CRowCollection)
            _objRows = Value
        End Set
    End Property
    Public Property Cells() As CCellCollection
        Get
            Return _objCells
        End Get
        Set(ByVal Value As CCellCollection)
            _objCells = Value
        End Set
    End Property
    Public Property Rectangles() As CRectangleCollection
        Get
            Return _objRectangles
        End Get
        Set(ByVal Value As CRectangleCollection)
            _objRectangles = Value
        End Set
    End Property
    Public Property Capsules() As CCapsuleCollection
        Get
            Return _objCapsules
        End Get
        Set(ByVal Value As CCapsuleCollection)
            _objCapsules = Value
        End Set
    End Property
    Public Property Borders() As CBorders
        Get
            Return _objBorders
        End Get
        Set(ByVal Value As CBorders)
            _objBorders = Value
        End Set
    End Property
    Public Property ActualHeight() As Single
        Get
            Return _sngActualHeight
        End Get
        Set(ByVal Value As Single)
            _sngActualHeight = Value
        End Set
    End Property
#End Region
#Region " Constructor and Destructor "
    Public Sub New()
        MyBase.New()
    End Sub
#End Region
End Class
