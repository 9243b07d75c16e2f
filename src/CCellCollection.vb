''' <summary>
''' Keyed list of cells. A cell can sit in two collections (the table and its letter grid); the
''' later Add overwrites its Key and Index, and key lookups use that Index.
''' </summary>
Public Class CCellCollection
    Inherits CollectionBase
#Region " Properties and Fields "
    Private m_strModuleName As String = "CCellCollection"
#End Region
#Region " Methods "
    Public Sub Add(ByVal Cell As CCell)
        Try
            MyBase.List.Add(Cell)
            Cell.Index = Count - 1
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    ''' <summary>
    ''' The key and the new Index are stored on the item itself, replacing those of an earlier Add
    ''' to another collection.
    ''' </summary>
    Public Sub Add(ByVal Cell As CCell, ByVal strKey As String)
        Try
            MyBase.List.Add(Cell)
            Cell.Key = strKey
            Cell.Index = Count - 1
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    ''' <summary>
    ''' An out-of-range index shows a message box instead of throwing.
    ''' </summary>
    Public Sub Remove(ByVal index As Integer)
        Try
            If (index > (Count - 1) Or index < 0) Then
                System.Windows.Forms.MessageBox.Show("Index not valid!")
            Else
                List.RemoveAt(index)
            End If
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the first item with the key, through its stored Index.
    ''' </summary>
    Public Sub Remove(ByVal strKey As String)
        Try
            If strKey <> Nothing Then
                Dim Cell As CCell
                For Each Cell In Me
                    If Cell.Key = strKey Then
                        Remove(Cell.Index)
                        Exit For
                    End If
                Next
            End If
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    ''' <summary>
    ''' After the handler runs for a bad index, the getter returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As CCell
        Get
            Try
                Return CType(List(index), CCell)
            Catch objException As Exception
                MExceptionHandler.HandleException(m_strModuleName, objException)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns the first item with the key, or Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal strKey As String) As CCell
        Get
            Try
                If strKey <> Nothing Then
                    Dim Cell As CCell
                    For Each Cell In Me
                        If Cell.Key = strKey Then
                            Return Cell
                        End If
                    Next
                End If
            Catch objException As Exception
                MExceptionHandler.HandleException(m_strModuleName, objException)
            End Try
        End Get
    End Property
#End Region
End Class
