' Serializable holder for top, bottom, left and right margins as integers, each starting at 0.
' Values are stored exactly as given, with no range or sign check, and nothing here ties them to a
' page or to units.
Option Explicit On 

<System.Serializable()> _
Public Class CMargins
    Private _intTop As Integer = 0
    Private _intBottom As Integer = 0
    Private _intLeft As Integer = 0
    Private _intRight As Integer = 0
    Public Property Top() As Integer
        Get
            Return _intTop
        End Get
        Set(ByVal Value As Integer)
            _intTop = Value
        End Set
    End Property
    Public Property Bottom() As Integer
        Get
            Return _intBottom
        End Get
        Set(ByVal Value As Integer)
            _intBottom = Value
        End Set
    End Property
    Public Property Left() As Integer
        Get
            Return _intLeft
        End Get
        Set(ByVal Value As Integer)
            _intLeft = Value
        End Set
    End Property
    Public Property Right() As Integer
        Get
            Return _intRight
        End Get
        Set(ByVal Value As Integer)
            _intRight = Value
        End Set
    End Property
End Class
