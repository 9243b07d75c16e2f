''' <summary>
''' List of answer capsules. Add sets each capsule's Index to its position at that
''' moment.
''' </summary>
Public Class CCapsuleCollection
    Inherits CollectionBase
#Region " Properties and Fields "
    ''' <summary>
    ''' Keeps answer capsules in a typed list over CollectionBase and sends any failure to
    ''' MExceptionHandler under this module's name.
    ''' </summary>
    Private m_strModuleName As String = "CCapsuleCollection"
#End Region
#Region " Methods "
    Public Sub Add(ByVal Capsule As CCapsule)
        Try
            MyBase.List.Add(Capsule)
            ' Count already includes the new capsule, so the first Add gives Index 0.
            Capsule.Index = Count - 1
        Catch objException As Exception
            MExceptionHandler.HandleException(m_strModuleName, objException)
        End Try
    End Sub
    Default Public ReadOnly Property Item(ByVal index As Integer) As CCapsule
        Get
            Try
                Return CType(List(index), CCapsule)
            Catch objException As Exception
                ' If the handler returns, Get ends without a Return, so a bad index yields
                ' Nothing.
                MExceptionHandler.HandleException(m_strModuleName, objException)
            End Try
        End Get
    End Property
#End Region
End Class
