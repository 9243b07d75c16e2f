''' <summary>
''' List of cells. A cell can sit in two collections (the table and its letter grid); the
''' later Add overwrites its Key and Index.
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
#End Region
End Class
