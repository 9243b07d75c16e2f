''' <summary>
''' Printing and page setup of a worksheet made as the program makes it (LoadActivity, then a
''' word list picked in the worksheet's list). Mono's print classes want an installed printer even
''' for a preview: the stand-in is stubs/pdf-printer.sh.
''' </summary>
Public Class PrintTests
    Implements IDisposable

    Private m_strFolder As String = TempFolder()

    ''' <summary>A new worksheet whose word list has a long clue for each word, clues shown.</summary>
    Private Function NewWorksheet(ByVal intWords As Integer) As CWordSearchActivity
        Dim objActivity = TestSupport.NewWorksheet(m_strFolder, CluedFruits(intWords))
        objActivity.Clues.CluesVisible = "Yes"
        Return objActivity
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CleanUp(m_strFolder)
    End Sub

    <Fact>
    Public Sub Print_SendsEveryPageOfTheWorksheet()
        Dim objActivity = NewWorksheet(20)
        Assert.True(objActivity.Pages.Count > 1)

        Dim objDocument = objActivity.GetPrintDocument()
        Dim objController As New Printing.PreviewPrintController
        objDocument.PrintController = objController
        objDocument.Print()

        Dim arrPages = objController.GetPreviewPageInfo()
        Assert.Equal(objActivity.Pages.Count, arrPages.Length)
        ' The last page holds clues: ink on it, not a blank sheet.
        Dim objLast = CType(arrPages(arrPages.Length - 1).Image, Bitmap)
        Dim blnInk = False
        For y = 0 To objLast.Height - 1 Step 3
            For x = 0 To objLast.Width - 1 Step 3
                If objLast.GetPixel(x, y).GetBrightness < 0.5 Then blnInk = True
            Next
        Next
        Assert.True(blnInk)
    End Sub

    <Fact>
    Public Sub Landscape_TurnsTheBoundsAndLaysTheGridOutAgain()
        Dim objActivity = NewWorksheet(8)
        Assert.True(objActivity.DocumentProperties.BoundsWidth < objActivity.DocumentProperties.BoundsHeight)
        Dim sngLeft = objActivity.WordSearchTable.Left

        ' What an OK in the page setup dialog does after a switch to landscape.
        Dim objDocument = objActivity.GetPrintDocument()
        objDocument.DefaultPageSettings.Landscape = True
        objActivity.SetPageSettings(objDocument.DefaultPageSettings)
        objActivity.Generate()

        With objActivity.DocumentProperties
            Assert.Equal(.PaperHeight, .BoundsWidth)
            Assert.Equal(.PaperWidth, .BoundsHeight)
            Assert.True(.BoundsWidth > .BoundsHeight)
            Assert.NotEqual(sngLeft, objActivity.WordSearchTable.Left)
            ' Still centred between the margins of the wider page.
            Assert.Equal((.MarginsLeft + .BoundsWidth - .MarginsRight) / 2, objActivity.WordSearchTable.Left + objActivity.WordSearchTable.Width / 2, 0)
        End With
    End Sub

End Class
