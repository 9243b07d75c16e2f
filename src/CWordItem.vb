''' <summary>
''' One word of a word list with its clue. ModifiedWord is the word as placed in the grid (after
''' punctuation and spaces are dealt with). WordNumber is the word's position in the activity's
''' WordList. Selected follows the word's check box; Active marks the words picked for the
''' current layout and Placed those the layout holds.
''' </summary>
Public Class CWordItem
#Region " Properties and Fields "
    Private _strWord As String = String.Empty
    Private _strClue As String = String.Empty
    Private _strModifiedWord As String = String.Empty
    Private _blnSelected As Boolean = False
    Private _blnActive As Boolean = False
    Private _blnPlaced As Boolean = False
    Private _intWordNumber As Integer = 0
    Public Property Word() As String
        Get
            Return _strWord
        End Get
        Set(ByVal Value As String)
            _strWord = Value
        End Set
    End Property
    Public Property Clue() As String
        Get
            Return _strClue
        End Get
        Set(ByVal Value As String)
            _strClue = Value
        End Set
    End Property
    Public Property ModifiedWord() As String
        Get
            Return _strModifiedWord
        End Get
        Set(ByVal Value As String)
            _strModifiedWord = Value
        End Set
    End Property
    Public Property Selected() As Boolean
        Get
            Return _blnSelected
        End Get
        Set(ByVal Value As Boolean)
            _blnSelected = Value
        End Set
    End Property
    Public Property Active() As Boolean
        Get
            Return _blnActive
        End Get
        Set(ByVal Value As Boolean)
            _blnActive = Value
        End Set
    End Property
    Public Property Placed() As Boolean
        Get
            Return _blnPlaced
        End Get
        Set(ByVal Value As Boolean)
            _blnPlaced = Value
        End Set
    End Property
    Public Property WordNumber() As Integer
        Get
            Return _intWordNumber
        End Get
        Set(ByVal Value As Integer)
            _intWordNumber = Value
        End Set
    End Property
#End Region
End Class
