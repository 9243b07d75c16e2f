Namespace MyEventArgs

    ''' <summary>
    ''' Carries the new grid square size, in points, from CGridProperties.GridSquareSize to the
    ''' activity's ChangeSquareSize handler, which uses it as the letter font size.
    ''' </summary>
    Public Class ChangeSquareSizeEventArgs
        Inherits System.EventArgs

        Public Size As Single

        Public Sub New(ByVal sngSize As Single)
            MyBase.New()
            Size = sngSize
        End Sub
    End Class

    ''' <summary>
    ''' Names the property grid item that a property class asks to have selected.
    ''' </summary>
    Public Class SelectGridItemEventArgs
        Inherits System.EventArgs

        Public GridItemName As String

        Public Sub New(ByVal strName As String)
            MyBase.New()
            GridItemName = strName
        End Sub
    End Class

    ''' <summary>
    ''' Raised by FBuyNow when a web page should be opened in the browser.
    ''' </summary>
    Public Class OpenBrowswerEventArgs
        Inherits System.EventArgs
    End Class

End Namespace
