' Holds one line of text with its height and top position, on top of the index and key from
' CObjectBase. The Height and Top getters read negative stored values as 0, while the fields keep
' the values set.
Option Explicit On

Public Class CTextLine
    Inherits CObjectBase
#Region " Properties and Fields "
    Private _strText As String = String.Empty
    Private _sngHeight As Single = 0
    Private _sngTop As Single = 0
    Public Property Text() As String
        Get
            Return _strText
        End Get
        Set(ByVal Value As String)
            _strText = Value
        End Set
    End Property
    Public Property Height() As Single
        Get
            ' Setting -2 makes Height return 0; the stored -2 remains until the property is set
            ' again.
            If _sngHeight < 0 Then
                Return 0
            Else
                Return _sngHeight
            End If
        End Get
        Set(ByVal Value As Single)
            _sngHeight = Value
        End Set
    End Property
    Public Property Top() As Single
        Get
            If _sngTop < 0 Then
                Return 0
            Else
                Return _sngTop
            End If
        End Get
        Set(ByVal Value As Single)
            _sngTop = Value
        End Set
    End Property
#End Region
End Class
