''' <summary>
''' The worksheet's property classes as the property grid drives them: a new worksheet from
''' LoadActivity in a started workspace, with a word list file picked in its list. A timer answers
''' any message box with OK, so a report cannot block a test.
''' </summary>
Public Class PropertiesTests
    Implements IDisposable

    Private m_strFolder As String = TempFolder()

    Private Function NewWorksheet() As CWordSearchActivity
        AnswerMessages("OK", New List(Of String))
        Return TestSupport.NewWorksheet(m_strFolder, FruitWords.Take(6).ToArray)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CleanUp(m_strFolder)
    End Sub

    <Fact>
    Public Sub GeneratingProperties_RebuildTheGrid()
        Dim objActivity = NewWorksheet()

        objActivity.Grid.GridRows = "10"
        objActivity.Grid.GridColumns = "12"
        Assert.Equal(10, objActivity.MyGrid.Rows.Count)
        Assert.Equal(12, objActivity.MyGrid.Columns.Count)

        ' The square size sets the letter font, and the coordinates font to 70 % of it.
        objActivity.Grid.GridSquareSize = "20"
        Assert.Equal(20.0F, objActivity.General.MyActivityFont.Size)
        Assert.Equal(14.0F, objActivity.Coordinates.MyCoordinatesFont.Size)
        Assert.Equal(10, objActivity.MyGrid.Rows.Count)
    End Sub

    <Fact>
    Public Sub RefreshingProperties_ChangeThePageAndKeepTheArrangement()
        Dim objActivity = NewWorksheet()
        Dim strLetters = Letters(objActivity)
        Assert.NotEqual(0, objActivity.WordSearchTable.Capsules.Count)
        objActivity.ActivityIsDirty = False

        objActivity.General.AnswerColor = MUtilities.GetStringFromColor(Color.Blue)
        objActivity.Headers.FirstPageHeader.Title.TitleText = "Fruit"

        For Each objCapsule As CCapsule In objActivity.WordSearchTable.Capsules
            Assert.Equal(Color.Blue.ToArgb, objCapsule.Color.ToArgb)
        Next
        Assert.Equal("Fruit", objActivity.Pages(0).Header.Labels(4).Text)
        Assert.True(objActivity.Pages(0).Header.Picture.Visible)

        ' A picture picked in the folder the picture dialogs open in, named as the dialog names it.
        Dim strPicture = MUtilities.AppSettings.ClipartFolder & "/header picture.png"
        Using objBitmap As New Bitmap(7, 5), objStream = File.Create(strPicture)
            objBitmap.Save(objStream, Imaging.ImageFormat.Png)
        End Using
        Try
            objActivity.Headers.FirstPageHeader.HeaderPicture.ImagePath = strPicture
        Finally
            File.Delete(strPicture)
        End Try
        Assert.Equal(7, objActivity.Headers.FirstPageHeader.HeaderPicture.Picture.Width)
        Assert.Equal(strLetters, Letters(objActivity))
        Assert.True(objActivity.ActivityIsDirty)
    End Sub

    <Fact>
    Public Sub WhileLoadingProperties_SettersChangeNothingOnThePage()
        Dim objActivity = NewWorksheet()
        Dim strLetters = Letters(objActivity)
        objActivity.ActivityIsDirty = False

        objActivity.LoadingProperties = True
        objActivity.Grid.GridRows = "8"
        objActivity.Grid.GridSquareSize = "20"
        objActivity.Headers.FirstPageHeader.Title.TitleText = "Fruit"
        objActivity.LoadingProperties = False

        Assert.Equal(strLetters, Letters(objActivity))
        Assert.Equal(15, objActivity.MyGrid.Rows.Count)
        Assert.NotEqual("Fruit", objActivity.Pages(0).Header.Labels(4).Text)
        Assert.False(objActivity.ActivityIsDirty)
    End Sub

End Class
