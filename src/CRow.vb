''' <summary>
''' Groups a row's labels, cells and a picture under one shape, and CRowCollection keeps such rows
''' in order. Each row creates its own empty label and cell collections and a hidden CPicture when
''' it is constructed. These are shared between rows only if a caller assigns one through a setter
''' or the field. Rows enter the collection through Add, which records the position and an optional
''' key. They are found or removed later by position or by the first matching key.
''' </summary>
Public Class CRow
    Inherits CShapeBase
    Private m_strModuleName As String = "CRow"
    Private _objLabels As New CLabelCollection
    Private _objCells As New CCellCollection
    ''' <summary>
    ''' A public field, so callers may replace it outright. The default instance starts hidden, as
    ''' CPicture's constructor sets Visible to False.
    ''' </summary>
    Public Picture As New CPicture

    Public Property Labels() As CLabelCollection
        Get
            Return _objLabels
        End Get
        Set(ByVal Value As CLabelCollection)
            _objLabels = Value
        End Set
    End Property


    Public Property Cells() As CCellCollection
        Get
            Return _objCells
        End Get
        Set(ByVal Value As CCellCollection)
            _objCells = Value
        End Set
    End Property


    Public Sub New()
        MyBase.New()
    End Sub
End Class


Public Class CRowCollection
    Inherits CollectionBase
    Private m_strModuleName As String = "CRowCollection"
    Public Sub Add(ByVal Row As CRow)
        Try
            List.Add(Row)
            Row.Index = Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Add(ByVal Row As CRow, ByVal strKey As String)
        Try
            List.Add(Row)
            Row.Key = strKey
            Row.Index = Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Public Sub Remove(ByVal index As Integer)
        Try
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
        Dim objRow As CRow
        Dim intIndex As Integer
        Try
            ' Nothing compares equal to vbNullString in Visual Basic string comparison, so both a
            ' Nothing key and an empty key skip the search and remove nothing.
            If strKey <> vbNullString Then
                For Each objRow In Me
                    If objRow.Key = strKey Then
                        intIndex = List.IndexOf(objRow)
                        If intIndex > Count - 1 Or intIndex < 0 Then
                            MessageBox.Show("Index not valid!")
                        Else
                            List.RemoveAt(intIndex)
                        End If
                        ' Exit For keeps the enumeration from continuing over the list that
                        ' RemoveAt just changed.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub


    Default Public ReadOnly Property Item(ByVal index As Integer) As CRow
        Get
            Try
                ' An invalid position throws inside List.Item. If HandleException returns, the
                ' getter falls through and the result is Nothing.
                Return CType(List.Item(index), CRow)
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property


    Default Public ReadOnly Property Item(ByVal strKey As String) As CRow
        Get
            Dim objRow As CRow
            Try
                If strKey <> vbNullString Then
                    For Each objRow In Me
                        If objRow.Key = strKey Then
                            Return objRow
                        End If
                    Next
                End If
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property
End Class
