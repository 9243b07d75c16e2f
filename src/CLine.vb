' Describes a drawn line by its two endpoints plus direction, color, width, style and cell width,
' with index and key from CObjectBase. The coordinate getters never return a negative number,
' while the stored values stay as they were set.
Option Explicit On 

Imports System
Imports System.Drawing

Public Class CLine
    Inherits CObjectBase
#Region " Properties and Fields "
    Private _sngX1 As Single = 0
    Private _sngX2 As Single = 0
    Private _sngY1 As Single = 0
    Private _sngY2 As Single = 0
    ''' <summary>
    ''' A plain integer; no set of allowed directions is checked here.
    ''' </summary>
    Private _intDirection As Integer = 0
    Private _objColor As Color = Color.Black
    Private _sngWidth As Single = 1
    ''' <summary>
    ''' Starts at 0, and nothing in this class derives it from the endpoints.
    ''' </summary>
    Private _sngCellWidth As Single = 0
    ''' <summary>
    ''' Free text with "Solid" as the default; any other string is stored without checking.
    ''' </summary>
    Private _style As String = "Solid"
    Public Property X1() As Single
        Get
            ' A negative X1 reads as 0 but is kept as set: storing -5 makes X1 return 0, and
            ' storing 3 afterwards returns 3. Y1, X2 and Y2 behave the same way.
            If _sngX1 < 0 Then
                Return 0
            Else
                Return _sngX1
            End If
        End Get
        Set(ByVal Value As Single)
            _sngX1 = Value
        End Set
    End Property
    Public Property X2() As Single
        Get
            If _sngX2 < 0 Then
                Return 0
            Else
                Return _sngX2
            End If
        End Get
        Set(ByVal Value As Single)
            _sngX2 = Value
        End Set
    End Property
    Public Property Y1() As Single
        Get
            If _sngY1 < 0 Then
                Return 0
            Else
                Return _sngY1
            End If
        End Get
        Set(ByVal Value As Single)
            _sngY1 = Value
        End Set
    End Property
    Public Property Y2() As Single
        Get
            If _sngY2 < 0 Then
                Return 0
            Else
                Return _sngY2
            End If
        End Get
        Set(ByVal Value As Single)
            _sngY2 = Value
        End Set
    End Property
    Public Property Direction() As Integer
        Get
            Return _intDirection
        End Get
        Set(ByVal Value As Integer)
            _intDirection = Value
        End Set
    End Property
    Public Property Color() As Color
        Get
            Return _objColor
        End Get
        Set(ByVal Value As Color)
            _objColor = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the coordinates, Width and CellWidth are returned as stored, negatives included.
    ''' </summary>
    Public Property Width() As Single
        Get
            Return _sngWidth
        End Get
        Set(ByVal Value As Single)
            _sngWidth = Value
        End Set
    End Property
    Public Property Style() As String
        Get
            Return _style
        End Get
        Set(ByVal Value As String)
            _style = Value
        End Set
    End Property
    Public Property CellWidth() As Single
        Get
            Return _sngCellWidth
        End Get
        Set(ByVal Value As Single)
            _sngCellWidth = Value
        End Set
    End Property
#End Region
#Region " Constructor and Destructor "
    Public Sub New()
    End Sub
#End Region
End Class
