''' <summary>
''' Shape that carries a replaceable Image and starts hidden, because the constructor sets Visible
''' to False.
''' </summary>
Public Class CPicture
    Inherits CShapeBase
    Private _objImage As Image

    Public Property Image() As Image
        Get
            Return _objImage
        End Get
        Set(ByVal Value As Image)
            _objImage = Value
        End Set
    End Property


    Public Sub New()
        MyBase.New()
        Visible = False
    End Sub
End Class
