''' <summary>
''' The word search engine, reached as the program reaches it: the workspace started as MStart
''' does, a new worksheet from LoadActivity, and a word list file picked in the worksheet's list
''' (the wizard's SelectDataFile path). A timer answers any message box with OK and records it, so
''' an error report or an "unplaced words" box fails a test instead of blocking it.
''' </summary>
Public Class EngineTests
    Implements IDisposable

    ''' <summary>
    ''' Holds the caption of every message box that the timer answers. Tests assert that it is
    ''' empty, so any error report or "unplaced words" box raised while building or rebuilding the
    ''' worksheet fails the test.
    ''' </summary>
    Private m_lstMessages As New List(Of String)
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own folder for the word
    ''' list file, and Dispose deletes it through CleanUp.
    ''' </summary>
    Private m_strFolder As String = TempFolder()

    ''' <summary>
    ''' Apple through plum. Test 142 relies on index 1 being banana and index 4 being lemon.
    ''' </summary>
    Private Shared ReadOnly Fruits As String() = FruitWords.Take(8).ToArray

    ''' <summary>A new worksheet in a started workspace, picking a word list file with the words ("word" or "word|clue").</summary>
    Private Function NewWorksheet(ByVal ParamArray arrWords() As String) As CWordSearchActivity
        ' The timer stays in TestSupport's list until CleanUp, so it keeps answering boxes for the
        ' whole test, not only while the worksheet is made.
        AnswerMessages("OK", m_lstMessages)
        Return TestSupport.NewWorksheet(m_strFolder, arrWords)
    End Function

    ''' <summary>
    ''' The letters of the table from the capsule's start cell to its end cell, lower case; checks
    ''' that the capsule's Direction is the way it runs.
    ''' </summary>
    Private Shared Function ReadCapsule(ByVal objActivity As CWordSearchActivity, ByVal objCapsule As CCapsule) As String
        Dim objCells = objActivity.WordSearchTable.Cells
        Dim intColumns = objActivity.WordSearchTable.Columns.Count
        ' Cells is a flat row-major list, so a cell's index is row × column count + column.
        Dim objStart = objCells(objCapsule.CellStart), objEnd = objCells(objCapsule.CellEnd)
        ' Unit steps from the start cell to the end cell, each -1, 0 or 1.
        Dim intDC = Math.Sign(objEnd.ColNumber - objStart.ColNumber), intDR = Math.Sign(objEnd.RowNumber - objStart.RowNumber)
        ' The number of steps is the larger span, because a diagonal run spans rows and columns
        ' equally; a run from (row 2, col 3) to (row 2, col 7) is 4 steps and 5 letters.
        Dim intLength = Math.Max(Math.Abs(objEnd.ColNumber - objStart.ColNumber), Math.Abs(objEnd.RowNumber - objStart.RowNumber))
        ' The two arrays map Direction 0–7 to a column and row step: 0 is (0, 1), straight down, 6
        ' is (1, 0), rightward, and 3 is (-1, -1), up and left.
        Dim arrDC() As Integer = {0, -1, -1, -1, 0, 1, 1, 1}, arrDR() As Integer = {1, 1, 0, -1, -1, -1, 0, 1}
        ' A one-letter capsule has both signs zero, so there is no direction to check.
        If intLength > 0 Then
            Assert.Equal(arrDC(objCapsule.Direction), intDC)
            Assert.Equal(arrDR(objCapsule.Direction), intDR)
        End If
        Dim strRead = ""
        For i = 0 To intLength
            ' With 15 columns, a start at row 2, col 3, read rightward at i = 2, gives index 2·15
            ' + 3 + 2 = 35.
            strRead &= objCells((objStart.RowNumber + i * intDR) * intColumns + objStart.ColNumber + i * intDC).Labels(0).Text
        Next
        ' Lower case keeps the comparison independent of the worksheet's text case setting.
        Return strRead.ToLower
    End Function

    Private Shared Function Sorted(ByVal objWords As IEnumerable(Of String)) As List(Of String)
        Dim lst As New List(Of String)(objWords)
        ' An ordinal sort gives a fixed order, so two lists holding the same words compare equal
        ' whatever order they came in.
        lst.Sort(StringComparer.Ordinal)
        Return lst
    End Function

    Private Shared Function PlacedWords(ByVal objActivity As CWordSearchActivity) As List(Of String)
        Dim lst As New List(Of String)
        For Each objWord As CWordItem In objActivity.PlacedWordList
            lst.Add(objWord.Word)
        Next
        Return Sorted(lst)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ShowAnswers is shared, so it is reset to stop answer drawing leaking into the next test.
        [Global].ShowAnswers = False
        ' Also disposes the workspace that NewWorksheet started.
        CleanUp(m_strFolder)
    End Sub

    <Fact>
    Public Sub PickedList_HidesEveryWordAlongItsCapsuleInTheEnabledDirections()
        Dim objActivity = NewWorksheet(Fruits)

        Dim lstRead As New List(Of String)
        For Each objCapsule As CCapsule In objActivity.WordSearchTable.Capsules
            ' Only W→E (6) and N→S (0) are enabled by default.
            Assert.Contains(objCapsule.Direction, {0, 6})
            lstRead.Add(ReadCapsule(objActivity, objCapsule))
        Next

        ' Reading along every capsule gives back exactly the word list, so each word is hidden
        ' once, on its own capsule.
        Assert.Equal(Sorted(Fruits), Sorted(lstRead))
        Assert.Equal(Sorted(Fruits), PlacedWords(objActivity))
        Assert.Empty(m_lstMessages)
    End Sub

    <Fact>
    Public Sub GenerateAgain_GivesANewArrangement()
        Dim objActivity = NewWorksheet(Fruits)
        Dim strBefore = Letters(objActivity)

        ' Same words, new random fill. The comparison covers the whole grid, filler letters
        ' included.
        Run("Generate")

        Assert.NotEqual(strBefore, Letters(objActivity))
        Assert.Equal(Sorted(Fruits), PlacedWords(objActivity))
    End Sub

    <Fact>
    Public Sub UncheckedWords_AreLeftOutOfTheRebuiltWorksheet()
        Dim objActivity = NewWorksheet(Fruits)

        objActivity.Display.CheckedListBox.SetItemChecked(1, False)
        objActivity.Display.CheckedListBox.SetItemChecked(4, False)
        ' Lets the list box's check handling and the rebuild run before anything is read.
        Application.DoEvents()

        Assert.Equal(Sorted({"apple", "cherry", "grape", "mango", "peach", "plum"}), PlacedWords(objActivity))
        Assert.Equal(6, objActivity.WordSearchTable.Capsules.Count)
        Assert.Empty(m_lstMessages)

        ' With every word unchecked no word is active, and no error is shown.
        For i = 0 To Fruits.Length - 1
            objActivity.Display.CheckedListBox.SetItemChecked(i, False)
            Application.DoEvents()
        Next
        Assert.DoesNotContain(objActivity.WordList.Cast(Of CWordItem), Function(objWord) objWord.Active)
        Assert.Empty(m_lstMessages)
    End Sub

    <Fact>
    Public Sub LeadingPunctuationAndSpaces_AreStrippedWhenConcatenated()
        Dim objActivity = NewWorksheet("'tis", " ice cream", "a-b-c")

        Dim lstRead As New List(Of String)
        For Each objCapsule As CCapsule In objActivity.WordSearchTable.Capsules
            lstRead.Add(ReadCapsule(objActivity, objCapsule))
        Next

        Assert.Equal(Sorted({"abc", "icecream", "tis"}), Sorted(lstRead))
    End Sub

    <Fact>
    Public Sub WordBank_HoldsEveryPlacedWordInEachOrder()
        Dim objActivity = NewWorksheet(Fruits)

        For Each strOrder In {"Original", "Alphabetical", "Random"}
            objActivity.WordBank.WordBankWordOrder = strOrder

            Dim lstBank As New List(Of String)
            For Each objRow As CRow In objActivity.MyWordBank.Table.Rows
                For Each objLabel As CLabel In objRow.Labels
                    lstBank.Add(objLabel.Text.ToLower)
                Next
            Next
            ' The lists are sorted, so only membership is checked: every placed word appears
            ' exactly once in the bank, whatever the order.
            Assert.Equal(PlacedWords(objActivity), Sorted(lstBank))
        Next
        Assert.Empty(m_lstMessages)
    End Sub

    <Fact>
    Public Sub ClueListThatDoesNotFit_GoesOnNewPagesThatCanBeShown()
        Dim objActivity = NewWorksheet(CluedFruits(20))
        ' Clues are hidden at first, so everything fits on one page.
        Assert.Equal(1, objActivity.Pages.Count)

        objActivity.Clues.CluesVisible = "Yes"

        Assert.True(objActivity.MyClues.Tables.Count > 1)
        Assert.True(objActivity.Pages.Count >= objActivity.MyClues.Tables.Count)
        Dim intClues = 0
        For Each objTable As CTable In objActivity.MyClues.Tables
            For Each objColumn As CColumn In objTable.Columns
                ' Counting cells across all columns of all clue tables shows that the 20 clues are
                ' split over the tables, none lost or repeated.
                intClues += objColumn.Cells.Count
            Next
        Next
        Assert.Equal(20, intClues)
        Run("LastPage")
        ' Pages are numbered from zero.
        Assert.Equal(objActivity.Pages.Count - 1, objActivity.CurrentPage)
        Assert.Empty(m_lstMessages)
    End Sub

    <Fact>
    Public Sub ShowAnswers_DrawsTheCapsulesAndOffAgainRemovesThem()
        Dim objActivity = NewWorksheet(Fruits)
        ' Samples every second pixel each way and counts strongly red ones.
        Dim CountRedPixels = Function() As Integer
                         Dim objBitmap = CType(objActivity.Display.picPage.Image, Bitmap)
                         Dim intCount = 0
                         For x = 0 To objBitmap.Width - 1 Step 2
                             For y = 0 To objBitmap.Height - 1 Step 2
                                 Dim c = objBitmap.GetPixel(x, y)
                                 If c.R > 180 And c.G < 100 And c.B < 100 Then intCount += 1
                             Next
                         Next
                         Return intCount
                     End Function
        Assert.Equal(0, CountRedPixels())

        [Global].ShowAnswers = True
        ' Setting the global alone does not redraw; ReDrawPage is what brings the capsules in or
        ' out of the page image.
        objActivity.ReDrawPage()
        Assert.True(CountRedPixels() > 0)

        [Global].ShowAnswers = False
        objActivity.ReDrawPage()
        Assert.Equal(0, CountRedPixels())
    End Sub

End Class
