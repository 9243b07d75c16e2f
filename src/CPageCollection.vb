' Keeps an ordered list of pages built on CollectionBase, looked up by position or by a string
' key. Add stamps each page with its position and, optionally, a key. Key lookups and removals
' scan the list and act on the first page whose key matches. Errors are passed to HandleException
' rather than thrown.
Option Explicit On 
Option Strict On

Public Class CPageCollection
    Inherits CollectionBase

    Private m_strModuleName As String = "CPageCollection"

    Public Sub Add(ByVal Page As CPage)
        Try
            Me.List.Add(Page)
            ' Index is the position at the time of adding, so the third page added gets 2.
            ' Removing a page does not renumber the pages after it.
            Page.Index = Me.Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
    Public Sub Add(ByVal Page As CPage, ByVal strKey As String)
        Try
            Me.List.Add(Page)
            Page.Key = strKey
            Page.Index = Me.Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
    Public Overloads Sub Remove(ByVal index As Integer)
        Try
            ' An out-of-range index shows a message box instead of throwing, and nothing is
            ' removed.
            If index > Count - 1 Or index < 0 Then
                MessageBox.Show("Index not valid!")
            Else
                List.RemoveAt(index)
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
    Public Overloads Sub Remove(ByVal strKey As String)
        Try
            ' VB compares a string with Nothing as if it were empty, so both a Nothing key and an
            ' empty key skip the search.
            If strKey <> Nothing Then
                For Each Page As CPage In Me

                    If Page.Key = strKey Then
                        Dim index As Integer = List.IndexOf(Page)
                        If index > Count - 1 Or index < 0 Then
                            MessageBox.Show("Index not valid!")
                        Else
                            List.RemoveAt(index)
                        End If

                        ' Only the first page with a matching key is removed; the loop ends
                        ' straight after the removal.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As CPage
        Get
            Try
                Return CType(List(index), CPage)
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get

    End Property
    ''' <summary>
    ''' Returns the first page whose key matches; a blank key or no match yields Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal strKey As String) As CPage
        Get
            Try
                If strKey <> Nothing Then
                    For Each Page As CPage In Me

                        If Page.Key = strKey Then
                            Return Page
                        End If
                    Next
                End If
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property

End Class
