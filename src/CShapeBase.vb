''' <summary>
''' Base of every placed shape (columns, rows, cells, labels, pages, pictures, rectangles, sections
''' and tables): position and size in page units (1/100 inch), a fill colour and an alignment.
''' Index, Key and Visible come from CObjectBase.
''' </summary>
<System.Serializable()> _
Public Class CShapeBase
    Inherits CObjectBase
#Region " Properties and Fields "
    Private _sngLeft As Single = 0
    Private _sngTop As Single = 0
    Private _sngWidth As Single = 0
    Private _sngHeight As Single = 0
    ''' <summary>
    ''' Transparent by default, so a filled shape shows what lies under it.
    ''' </summary>
    Private _objBackColor As Color = Color.Transparent
    ''' <summary>
    ''' 0 is left, 1 is right. Only pictures use it.
    ''' </summary>
    Private _intAlign As Integer = 0
    Public Property Left() As Single
        Get
            Return _sngLeft
        End Get
        Set(ByVal Value As Single)
            _sngLeft = Value
        End Set
    End Property
    Public Property Top() As Single
        Get
            Return _sngTop
        End Get
        Set(ByVal Value As Single)
            _sngTop = Value
        End Set
    End Property
    Public Property Width() As Single
        Get
            Return _sngWidth
        End Get
        Set(ByVal Value As Single)
            _sngWidth = Value
        End Set
    End Property
    Public Property Height() As Single
        Get
            Return _sngHeight
        End Get
        Set(ByVal Value As Single)
            _sngHeight = Value
        End Set
    End Property
    Public Property BackColor() As Color
        Get
            Return _objBackColor
        End Get
        Set(ByVal Value As Color)
            _objBackColor = Value
        End Set
    End Property
    Public Property Align() As Integer
        Get
            Return _intAlign
        End Get
        Set(ByVal Value As Integer)
            _intAlign = Value
        End Set
    End Property
#End Region
#Region " Constructor and Destructor "
    Public Sub New()
    End Sub
#End Region
End Class
