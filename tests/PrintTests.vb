''' <summary>
''' Printing and page setup of a worksheet made as the program makes it (LoadActivity, then a
''' word list picked in the worksheet's list). Mono's print classes want an installed printer even
''' for a preview: the stand-in is stubs/pdf-printer.sh.
''' </summary>
Public Class PrintTests
    Implements IDisposable

    Private m_objWorkspace As FWorkspace
    Private m_strFolder As String = Path.Combine(Path.GetTempPath(), "print " & Guid.NewGuid.ToString("N"))

    Private Shared ReadOnly Words As String() = {"apple", "banana", "cherry", "grape", "lemon", "mango", "peach", "plum", "kiwi", "lime", "pear", "fig", "date", "melon", "olive", "guava", "papaya", "quince", "berry", "prune"}

    ''' <summary>A new worksheet whose word list has a long clue for each word.</summary>
    Private Function NewWorksheet(ByVal intWords As Integer) As CWordSearchActivity
        MStart.Splash = New FSplash
        MStart.Workspace = New FWorkspace
        m_objWorkspace = MStart.Workspace
        MStart.Splash.Show()
        m_objWorkspace.Show()
        Application.DoEvents()
        m_objWorkspace.LoadActivity("Word Search")
        Dim objActivity = CType(m_objWorkspace.ActiveActivity, CWordSearchActivity)

        Directory.CreateDirectory(m_strFolder)
        Using w As New Xml.XmlTextWriter(Path.Combine(m_strFolder, "list.vwl"), Text.Encoding.Unicode)
            w.WriteStartElement("WordList", "Schoolhouse Technologies")
            For i = 0 To intWords - 1
                w.WriteStartElement("Item")
                w.WriteElementString("Word", Words(i))
                w.WriteElementString("Clue", "a clue long enough to wrap over several lines of the column it is set in, so that many of them need more room than one page has")
                w.WriteEndElement()
            Next
            w.WriteEndElement()
        End Using
        objActivity.Display.ShowFiles(m_strFolder)
        objActivity.SelectDataFile("list.vwl")
        objActivity.Clues.CluesVisible = "Yes"
        Return objActivity
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_objWorkspace IsNot Nothing AndAlso Not m_objWorkspace.IsDisposed Then
            For Each objActivity As CActivity In m_objWorkspace.Activities
                objActivity.ActivityIsDirty = False
            Next
            m_objWorkspace.Dispose()
        End If
        If Directory.Exists(m_strFolder) Then Directory.Delete(m_strFolder, True)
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
