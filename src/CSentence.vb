''' <summary>
''' Holds one sentence as its text, a modified text kept beside it and a number, and
''' CSentenceCollection stores such sentences in order. Both types are marked serializable. The
''' collection records each added sentence's position in Index, along with an optional key.
''' Retrieval and removal work either by position or by the first sentence whose key matches, and
''' errors go to HandleException rather than to the caller.
''' </summary>
<Serializable()> _
Public Class CSentence
    Inherits CObjectBase
    ''' <summary>
    ''' Text and ModifiedText both start as empty strings and Number at 0. This class never derives
    ''' either text from the other.
    ''' </summary>
    Private _strText As String = String.Empty
    Private _strModifiedText As String = String.Empty
    Private _intNumber As Integer = 0

    Public Property Text() As String
        Get
            Return _strText
        End Get
        Set(ByVal Value As String)
            _strText = Value
        End Set
    End Property


    Public Property ModifiedText() As String
        Get
            Return _strModifiedText
        End Get
        Set(ByVal Value As String)
            _strModifiedText = Value
        End Set
    End Property


    Public Property Number() As Integer
        Get
            Return _intNumber
        End Get
        Set(ByVal Value As Integer)
            _intNumber = Value
        End Set
    End Property


    Public Sub New()
        MyBase.New()
    End Sub
End Class


<Serializable()> _
Public Class CSentenceCollection
    Inherits CollectionBase
    Private m_strModuleName As String = "CSentenceCollection"
    Public Sub Add(ByVal Sentence As CSentence)
        Try
            List.Add(Sentence)
            Sentence.Index = Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Add(ByVal Sentence As CSentence, ByVal strKey As String)
        Try
            List.Add(Sentence)
            ' Key is set after the add, so if List.Add throws, for example on Nothing, no key or
            ' index is written.
            Sentence.Key = strKey
            Sentence.Index = Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Remove(ByVal index As Integer)
        Try
            ' A bad position produces a message box, not an exception, so callers cannot tell from
            ' the call that nothing was removed.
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
        Dim objSentence As CSentence
        Dim intIndex As Integer
        Try
            ' A Nothing or empty key removes nothing. With duplicate keys the first match is
            ' removed, at its current position.
            If strKey <> vbNullString Then
                For Each objSentence In Me
                    If objSentence.Key = strKey Then
                        intIndex = List.IndexOf(objSentence)
                        If intIndex > Count - 1 Or intIndex < 0 Then
                            MessageBox.Show("Index not valid!")
                        Else
                            List.RemoveAt(intIndex)
                        End If
                        ' Stopping here avoids moving the enumerator on after RemoveAt changed the
                        ' list, which would throw.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Default Public ReadOnly Property Item(ByVal index As Integer) As CSentence
        Get
            Try
                Return CType(List.Item(index), CSentence)
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property


    Default Public ReadOnly Property Item(ByVal strKey As String) As CSentence
        Get
            Dim objSentence As CSentence
            Try
                ' With duplicate keys, the earliest added sentence still present is returned. If
                ' none matches, the getter ends without Return and yields Nothing.
                If strKey <> vbNullString Then
                    For Each objSentence In Me
                        If objSentence.Key = strKey Then
                            Return objSentence
                        End If
                    Next
                End If
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property
End Class
