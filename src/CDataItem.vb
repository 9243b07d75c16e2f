' Holds one data record as three string fields, ItemA to ItemC, on top of the index, key,
' visibility and tags from CObjectBase. The setters store any value given, including Nothing.
Option Explicit On 

''' <summary>
''' Serialization needs this attribute on each class in the inheritance chain, and CObjectBase
''' carries it as well.
''' </summary>
<System.Serializable()> _
Public Class CDataItem
    Inherits CObjectBase
#Region " Properties and Fields "
    Private _strItemA As String = String.Empty
    Private _strItemB As String = String.Empty
    Private _strItemC As String = String.Empty
    Public Property ItemA() As String
        Get
            Return _strItemA
        End Get
        Set(ByVal Value As String)
            _strItemA = Value
        End Set
    End Property
    Public Property ItemB() As String
        Get
            Return _strItemB
        End Get
        Set(ByVal Value As String)
            _strItemB = Value
        End Set
    End Property
    Public Property ItemC() As String
        Get
            Return _strItemC
        End Get
        Set(ByVal Value As String)
            _strItemC = Value
        End Set
    End Property
#End Region
#Region " Constructor and Destructor "
    Public Sub New()
    End Sub
#End Region
End Class
