''' <summary>
''' Keyed list of tables. CClues adds one per page, so an index is a page number. Add sets
''' each table's Index to its position at that moment.
''' </summary>
Public Class CTableCollection
    Inherits CollectionBase
#Region " Properties and Fields "
    Private m_strModuleName As String = "CTableCollection"
#End Region
#Region " Methods "
    Public Sub Add(ByVal Table As CTable)
        Try
            MyBase.List.Add(Table)
            Table.Index = Count - 1
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    ''' <summary>
    ''' The key and the new Index are stored on the item itself, replacing those of an earlier Add
    ''' to another collection.
    ''' </summary>
    Public Sub Add(ByVal Table As CTable, ByVal strKey As String)
        Try
            MyBase.List.Add(Table)
            Table.Key = strKey
            Table.Index = Count - 1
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
                Dim Table As CTable
                For Each Table In Me
                    If Table.Key = strKey Then
                        Remove(Table.Index)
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
    Default Public ReadOnly Property Item(ByVal index As Integer) As CTable
        Get
            Try
                Return CType(List(index), CTable)
            Catch objException As Exception
                MExceptionHandler.HandleException(m_strModuleName, objException)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns the first item with the key, or Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal strKey As String) As CTable
        Get
            Try
                If strKey <> Nothing Then
                    Dim Table As CTable
                    For Each Table In Me
                        If Table.Key = strKey Then
                            Return Table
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
