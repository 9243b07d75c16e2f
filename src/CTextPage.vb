' Describes a page of text lines with a font, a font color and a rectangle given by left, top,
' width and height, along with lists for text lines and for pages. A page owns its
' CTextLineCollection, and CTextPageCollection holds pages. Both lists give each added item its
' position and an optional key, and find or remove items by position or by the first matching key.
' Position and size getters clamp negative values to 0 on read and keep the stored value.
Imports System.Drawing

Public Class CTextPage
    Inherits CObjectBase
    Private m_strModuleName As String = "CTextPage"
    Private _objTextLines As New CTextLineCollection
    ''' <summary>
    ''' Starts as whatever GetGenericFont(12) returns in the constructor. If that call throws, the
    ''' font stays Nothing.
    ''' </summary>
    Private _objFont As Font
    Private _objFontColor As Color = Color.Black
    ''' <summary>
    ''' These hold the raw stored values, which may be negative, since only the getters clamp.
    ''' </summary>
    Private _sngLeft As Single = 0
    Private _sngTop As Single = 0
    Private _sngWidth As Single = 0
    Private _sngHeight As Single = 0


    Public Property TextLines() As CTextLineCollection
        Get
            Return _objTextLines
        End Get
        Set(ByVal Value As CTextLineCollection)
            _objTextLines = Value
        End Set
    End Property


    Public Property Font() As Font
        Get
            Return _objFont
        End Get
        Set(ByVal Value As Font)
            _objFont = Value
        End Set
    End Property


    Public Property FontColor() As Color
        Get
            Return _objFontColor
        End Get
        Set(ByVal Value As Color)
            _objFontColor = Value
        End Set
    End Property


    Public Property Width() As Single
        Get
            ' Assigning to Width inside its own Get sets the getter's return value and does not
            ' call the setter. After setting Width to -5 the field holds -5 but Width reads 0,
            ' while 7.5 reads back as 7.5.
            If _sngWidth < 0 Then
                Width = 0
            Else
                Width = _sngWidth
            End If
        End Get
        Set(ByVal Value As Single)
            _sngWidth = Value
        End Set
    End Property


    Public Property Height() As Single
        Get
            ' Uses the same clamping as Width: a stored negative height reads as 0.
            If _sngHeight < 0 Then
                Height = 0
            Else
                Height = _sngHeight
            End If
        End Get
        Set(ByVal Value As Single)
            _sngHeight = Value
        End Set
    End Property


    Public Property Left() As Single
        Get
            ' Clamped the same way, so a page set to Left -10 reads as 0 while the field keeps
            ' -10.
            If _sngLeft < 0 Then
                Left = 0
            Else
                Left = _sngLeft
            End If
        End Get
        Set(ByVal Value As Single)
            _sngLeft = Value
        End Set
    End Property


    Public Property Top() As Single
        Get
            If _sngTop < 0 Then
                Top = 0
            Else
                Top = _sngTop
            End If
        End Get
        Set(ByVal Value As Single)
            _sngTop = Value
        End Set
    End Property


    Public Sub New()
        MyBase.New()
        Try
            ' The font is chosen at construction with a size argument of 12. A later assignment to
            ' Font replaces it.
            Font = GetGenericFont(12)
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
End Class


Public Class CTextLineCollection
    Inherits CollectionBase
    Private m_strModuleName As String = "CTextLineCollection"
    Public Sub Add(ByVal TextLine As CTextLine)
        Try
            List.Add(TextLine)
            ' Index records the position only at the time of adding. Removing an earlier line does
            ' not update it, so stored Index values can exceed current positions.
            TextLine.Index = Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Add(ByVal TextLine As CTextLine, ByVal strKey As String)
        Try
            List.Add(TextLine)
            TextLine.Key = strKey
            TextLine.Index = Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Remove(ByVal index As Integer)
        Try
            ' With an empty list, Count - 1 is -1, so any index fails the check and only the
            ' message appears.
            If index > Count - 1 Or index < 0 Then
                MessageBox.Show("Index not valid!")
            Else
                List.RemoveAt(index)
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Remove(ByVal strKey As String)
        Dim objTextLine As CTextLine
        Dim intIndex As Integer
        Try
            ' vbNullString compares equal to both Nothing and an empty string here, so either key
            ' skips the search.
            If strKey <> vbNullString Then
                For Each objTextLine In Me
                    If objTextLine.Key = strKey Then
                        ' Removal goes through the current position of the matching line.
                        intIndex = List.IndexOf(objTextLine)
                        If intIndex > Count - 1 Or intIndex < 0 Then
                            MessageBox.Show("Index not valid!")
                        Else
                            List.RemoveAt(intIndex)
                        End If
                        ' Exit For follows the removal so the For Each never advances over the
                        ' changed list, which would throw.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Default Public ReadOnly Property Item(ByVal index As Integer) As CTextLine
        Get
            Try
                ' A position outside 0 to Count - 1 throws inside List.Item. If HandleException
                ' returns, the result is Nothing.
                Return CType(List.Item(index), CTextLine)
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property


    ''' <summary>
    ''' Returns Nothing when the key is empty, Nothing or not found. With duplicate keys the first
    ''' match wins.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal strKey As String) As CTextLine
        Get
            Dim objTextLine As CTextLine
            Try
                If strKey <> vbNullString Then
                    For Each objTextLine In Me
                        If objTextLine.Key = strKey Then
                            Return objTextLine
                        End If
                    Next
                End If
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property
End Class


Public Class CTextPageCollection
    Inherits CollectionBase
    Private m_strModuleName As String = "CTextPageCollection"
    Public Sub Add(ByVal TextPage As CTextPage)
        Try
            ' Adding a page to a list of four makes Count 5 and gives the page Index 4.
            List.Add(TextPage)
            TextPage.Index = Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Add(ByVal TextPage As CTextPage, ByVal strKey As String)
        Try
            List.Add(TextPage)
            ' Duplicate keys are accepted. Key-based lookups and removals only ever reach the
            ' first of them.
            TextPage.Key = strKey
            TextPage.Index = Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Remove(ByVal index As Integer)
        Try
            ' A rejected position shows a message box and leaves the list unchanged rather than
            ' raising to the caller.
            If index > Count - 1 Or index < 0 Then
                MessageBox.Show("Index not valid!")
            Else
                List.RemoveAt(index)
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Remove(ByVal strKey As String)
        Dim objTextPage As CTextPage
        Dim intIndex As Integer
        Try
            If strKey <> vbNullString Then
                For Each objTextPage In Me
                    If objTextPage.Key = strKey Then
                        intIndex = List.IndexOf(objTextPage)
                        If intIndex > Count - 1 Or intIndex < 0 Then
                            MessageBox.Show("Index not valid!")
                        Else
                            List.RemoveAt(intIndex)
                        End If
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Default Public ReadOnly Property Item(ByVal index As Integer) As CTextPage
        Get
            Try
                Return CType(List.Item(index), CTextPage)
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal strKey As String) As CTextPage
        Get
            Dim objTextPage As CTextPage
            Try
                ' Pages are scanned from the start, and the first with an equal key is returned.
                ' No match, or an empty or Nothing key, gives Nothing.
                If strKey <> vbNullString Then
                    For Each objTextPage In Me
                        If objTextPage.Key = strKey Then
                            Return objTextPage
                        End If
                    Next
                End If
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property
End Class
