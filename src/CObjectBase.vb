' Base for the program's list items, giving each a position Index, a string Key, a Visible flag
' and two free text tags. The collection classes write Index and Key when items are added and
' search on Key. The class is serializable, so subclasses such as CDataItem can be serialized too.
Option Strict On
Option Explicit On 

<System.Serializable()> _
Public Class CObjectBase
#Region " Properties and Fields "
    Private _intIndex As Integer = 0
    Private _strKey As String = ""
    ''' <summary>
    ''' Starts True; nothing in this class acts on it.
    ''' </summary>
    Private _blnVisible As Boolean = True
    ''' <summary>
    ''' Tag1 and Tag2 carry caller-defined text, with no meaning fixed here.
    ''' </summary>
    Private _tag1 As String = String.Empty
    Private _tag2 As String = String.Empty
    ''' <summary>
    ''' Set by the collection Add methods to the item's position when added. Removing an earlier
    ''' item does not renumber it.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Return _intIndex
        End Get
        Set(ByVal Value As Integer)
            _intIndex = Value
        End Set
    End Property
    Public Property Key() As String
        Get
            Return _strKey
        End Get
        Set(ByVal Value As String)
            _strKey = Value
        End Set
    End Property
    Public Property Visible() As Boolean
        Get
            Return _blnVisible
        End Get
        Set(ByVal Value As Boolean)
            _blnVisible = Value
        End Set
    End Property
    Public Property Tag1() As String
        Get
            Return _tag1
        End Get
        Set(ByVal Value As String)
            _tag1 = Value
        End Set
    End Property
    Public Property Tag2() As String
        Get
            Return _tag2
        End Get
        Set(ByVal Value As String)
            _tag2 = Value
        End Set
    End Property
#End Region
End Class
