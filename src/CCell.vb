''' <summary>
''' One cell of a table: its grid column and row, its labels (empty at creation; callers add
''' their own), borders, and its index in the table it was first made for (BaseIndex).
''' </summary>
Public Class CCell
    Inherits CShapeBase
#Region " Properties and Fields "
    Private m_strModuleName As String = "CCell"
    Private _objLabels As New CLabelCollection
    Private _objBorders As New CBorders
    Private _intColNumber As Integer = 0
    Private _intRowNumber As Integer = 0
    Private _intBaseIndex As Integer = 0
    Private _blnBlank As Boolean = False
    Public Property Labels() As CLabelCollection
        Get
            Return _objLabels
        End Get
        Set(ByVal Value As CLabelCollection)
            _objLabels = Value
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
    Public Property ColNumber() As Integer
        Get
            Return _intColNumber
        End Get
        Set(ByVal Value As Integer)
            _intColNumber = Value
        End Set
    End Property
    Public Property RowNumber() As Integer
        Get
            Return _intRowNumber
        End Get
        Set(ByVal Value As Integer)
            _intRowNumber = Value
        End Set
    End Property
    Public Property BaseIndex() As Integer
        Get
            Return _intBaseIndex
        End Get
        Set(ByVal Value As Integer)
            _intBaseIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' Marked by the grid shapes; placement and layout read the label's Blank instead.
    ''' </summary>
    Public Property Blank() As Boolean
        Get
            Return _blnBlank
        End Get
        Set(ByVal Value As Boolean)
            _blnBlank = Value
        End Set
    End Property
#End Region
#Region " Constructor and Destructor "
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal intColNumber As Integer, ByVal intRowNumber As Integer)
        MyBase.New()
        ColNumber = intColNumber
        RowNumber = intRowNumber
    End Sub
#End Region
End Class
