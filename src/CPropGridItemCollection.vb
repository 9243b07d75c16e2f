''' <summary>
''' Keeps an ordered, keyed list of CPropGridItem records, each carrying an index, key, title and
''' expanded flag. Items enter through Add, which stamps Index with the item's position at that
''' moment and can also set Key. They are read back by position or by a linear key search that
''' returns the first match, and they can be removed either way. Remove does not renumber the Index
''' of the items that remain. Exceptions in the collection are passed to
''' MExceptionHandler.HandleException with the module name rather than raised to the caller.
''' </summary>
Public Class CPropGridItem
    Private m_strModuleName As String = "CPropGridItem"
    Private _intIndex As Integer = 0
    Private _strKey As String = String.Empty
    Private _expanded As Boolean = True
    Private _title As String = String.Empty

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

    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal Value As String)
            _title = value
        End Set
    End Property

    Public Property Expanded() As Boolean
        Get
            Return _expanded
        End Get
        Set(ByVal Value As Boolean)
            _expanded = value
        End Set
    End Property
End Class

' Custom Collection Class
Public Class CPropGridItemCollection
    Inherits CollectionBase
    Private m_strModuleName As String = "CPropGridItemCollection"

    Sub Add(ByVal Item As CPropGridItem)
        Try
            MyBase.List.Add(Item)
            ' Index is set after the item is in the list, so Count - 1 is the item's own position;
            ' adding to an empty collection gives Index 0.
            Item.Index = MyBase.Count - 1
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Sub Add(ByVal Item As CPropGridItem, ByVal strKey As String)
        Try
            MyBase.List.Add(Item)
            ' Key is set only after the add succeeds. Duplicate keys are accepted, so key lookup
            ' and key removal reach only the earliest item added with that key.
            Item.Key = strKey
            Item.Index = MyBase.Count - 1
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Sub Remove(ByVal index As Integer)
        Try
            ' An out-of-range position shows a message box instead of raising; with Count 3, only
            ' 0 to 2 are removed.
            If index > MyBase.Count - 1 Or index < 0 Then
                MessageBox.Show("Index not valid!")
            Else
                MyBase.List.RemoveAt(index)
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Sub Remove(ByVal strKey As String)
        Dim intIndex As Integer
        Dim objItem As CPropGridItem
        Try
            ' VB treats a Nothing string as equal to an empty one, so both a Nothing key and an
            ' empty key skip the search and remove nothing.
            If strKey <> Nothing Then
                For Each objItem In MyBase.List
                    If objItem.Key = strKey Then
                        intIndex = MyBase.List.IndexOf(objItem)
                        If intIndex > MyBase.Count - 1 Or intIndex < 0 Then
                            MessageBox.Show("Index not valid!")
                        Else
                            MyBase.List.RemoveAt(intIndex)
                        End If
                        ' Leaving the loop right after RemoveAt stops the enumeration of a list
                        ' that has just changed, and limits removal to one item.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As CPropGridItem
        Get
            Try
                Return CType(MyBase.List.Item(index), CPropGridItem)
            Catch ex As Exception
                ' After the handler runs, the getter ends without a Return and so yields Nothing.
                MExceptionHandler.HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal strKey As String) As CPropGridItem
        Get
            Dim objItem As CPropGridItem

            Try
                ' A Nothing key, an empty key and a key with no match all give Nothing.
                If strKey <> Nothing Then
                    For Each objItem In MyBase.List
                        If objItem.Key = strKey Then
                            Return objItem
                        End If
                    Next
                End If
            Catch ex As Exception
                MExceptionHandler.HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property
End Class
