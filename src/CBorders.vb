''' <summary>
''' The borders of a table or cell. Cells draw each side that is set while Visible is True; a
''' table draws all four when All is set. Sides start off; the width starts at 1 and counts in
''' layouts even while the borders are hidden.
''' </summary>
Public Class CBorders
#Region " Properties and Fields "
    Private _blnAll As Boolean = False
    Private _blnLeft As Boolean = False
    Private _blnTop As Boolean = False
    Private _blnRight As Boolean = False
    Private _blnBottom As Boolean = False
    Private _blnVisible As Boolean = True
    Private _objColor As Color = Color.Black
    Private _sngWidth As Single = 1
    Public Property All() As Boolean
        Get
            Return _blnAll
        End Get
        Set(ByVal Value As Boolean)
            _blnAll = Value
        End Set
    End Property
    Public Property Left() As Boolean
        Get
            Return _blnLeft
        End Get
        Set(ByVal Value As Boolean)
            _blnLeft = Value
        End Set
    End Property
    Public Property Top() As Boolean
        Get
            Return _blnTop
        End Get
        Set(ByVal Value As Boolean)
            _blnTop = Value
        End Set
    End Property
    Public Property Right() As Boolean
        Get
            Return _blnRight
        End Get
        Set(ByVal Value As Boolean)
            _blnRight = Value
        End Set
    End Property
    Public Property Bottom() As Boolean
        Get
            Return _blnBottom
        End Get
        Set(ByVal Value As Boolean)
            _blnBottom = Value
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
    Public Property Color() As Color
        Get
            Return _objColor
        End Get
        Set(ByVal Value As Color)
            _objColor = Value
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
#End Region
End Class
