''' <summary>
''' Keyed list of answer capsules. Add sets each capsule's Index to its position at that
''' moment.
''' </summary>
Public Class CCapsuleCollection
    Inherits CollectionBase
#Region " Properties and Fields "
    Private m_strModuleName As String = "CCapsuleCollection"
#End Region
#Region " Methods "
    Public Sub Add(ByVal Capsule As CCapsule)
        Try
            MyBase.List.Add(Capsule)
            Capsule.Index = Count - 1
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    ''' <summary>
    ''' The key and the new Index are stored on the item itself, replacing those of an earlier Add
    ''' to another collection.
    ''' </summary>
    Public Sub Add(ByVal Capsule As CCapsule, ByVal strKey As String)
        Try
            MyBase.List.Add(Capsule)
            Capsule.Key = strKey
            Capsule.Index = Count - 1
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
                Dim Capsule As CCapsule
                For Each Capsule In Me
                    If Capsule.Key = strKey Then
                        Remove(Capsule.Index)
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
    Default Public ReadOnly Property Item(ByVal index As Integer) As CCapsule
        Get
            Try
                Return CType(List(index), CCapsule)
            Catch objException As Exception
                MExceptionHandler.HandleException(m_strModuleName, objException)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns the first item with the key, or Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal strKey As String) As CCapsule
        Get
            Try
                If strKey <> Nothing Then
                    Dim Capsule As CCapsule
                    For Each Capsule In Me
                        If Capsule.Key = strKey Then
                            Return Capsule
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
