''' <summary>
''' List of tables. CClues adds one per page, so an index is a page number. Add sets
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
#End Region
End Class
