''' <summary>
''' Raised by UActivityUI when a word list file has been read: Path is that file.
''' </summary>
Public Class LoadActivityWordListEventArgs
    Inherits System.EventArgs

    Private _strPath As String = String.Empty

    Public Sub New(ByVal strPath As String)
        MyBase.New()
        _strPath = strPath
    End Sub

    Public ReadOnly Property Path() As String
        Get
            Return _strPath
        End Get
    End Property
End Class
