''' <summary>
''' Worksheet files: save and open through the workspace's own routines, the defaults file of the
''' next new worksheet, and Preferences. Each test starts its own FWorkspace (needs Xvfb).
''' </summary>
Public Class FilesTests
    Implements IDisposable

    Private m_strFolder As String = TempFolder()
    ''' <summary>
    ''' Kept so Dispose can delete it, because it is written to the real Word Lists folder, outside
    ''' the temp folder.
    ''' </summary>
    Private m_strWordList As String

    Public Sub New()
        ' Lets closing a worksheet write its defaults file, which the Close test needs; Dispose
        ' resets it too.
        [Global].BlockWorksheetSettingsSave = False
    End Sub

    ''' <summary>A new worksheet from the menu, given a word list as the list box does.</summary>
    Private Function NewWorksheet(ByVal w As FWorkspace, ByVal ParamArray strWords() As String) As CWordSearchActivity
        ' SelectDataFile gets only the file name, so the file goes in the Word Lists folder that
        ' the new worksheet's list reads.
        m_strWordList = Path.Combine(AppSettings.WordListsFolder, "files test.vwl")
        ' Each word gets a clue of itself plus "?": "cat" becomes "cat|cat?".
        WriteWordList(m_strWordList, Array.ConvertAll(strWords, Function(s) s & "|" & s & "?"))
        w.NewActivity()
        Dim objActivity = CType(w.ActiveActivity, CWordSearchActivity)
        objActivity.SelectDataFile("files test.vwl")
        Return objActivity
    End Function

    Private Shared Function Letters(ByVal objTable As CTable) As List(Of String)
        Dim lst As New List(Of String)
        For Each objCell As CCell In objTable.Cells
            For Each objLabel As CLabel In objCell.Labels
                ' Text and Blank are joined into one string, so both the letter and its Blank flag
                ' must survive the round trip.
                lst.Add(objLabel.Text & "|" & objLabel.Blank)
            Next
        Next
        Return lst
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CleanUp(m_strWordList, m_strFolder)
        [Global].BlockWorksheetSettingsSave = False
    End Sub

    <Fact>
    Public Sub SaveThenOpen_GivesTheSameWorksheet()
        Dim w = StartWorkspace()
        Dim a = NewWorksheet(w, "cat", "dog", "horse", "zebra", "lion", "mouse")
        a.General.ActivityTextCase = "UPPERCASE"
        a.Grid.GridRows = "12"
        a.Grid.GridLines.GridLinesVisible = "Border Only"
        a.SearchDirections.SearchSEtoNW = "Yes"
        a.Coordinates.CoordinatesVisible = "Yes"
        a.BadWordChecker.BadWordCheck = "No"
        a.Clues.CluesVisible = "Yes"
        a.WordBank.WBBorder.WordBankBorderWidth = "3"
        a.Headers.FirstPageHeader.Title.TitleText = "Round trip"
        a.Footers.SubPageFooter.Fields.Field2 = "later"
        a.DocumentProperties.MarginsLeft = 80
        ' Unchecking "dog" checks that a deselected word and its check state survive saving and
        ' opening.
        a.Display.CheckedListBox.SetItemChecked(1, False)
        Application.DoEvents()
        Dim strFile = Path.Combine(m_strFolder, "round trip.wsw")

        Assert.True(a.SaveDataToXML(strFile, False))
        ' Runs the workspace's private OpenActivity, as File Open does, on the saved file.
        Run("OpenActivity", strFile)

        Dim b = CType(w.ActiveActivity, CWordSearchActivity)
        Assert.NotSame(a, b)
        ' The new tab is titled with the file name.
        Assert.Equal("round trip.wsw", w.tabWorkspace.SelectedTab.Title)
        Assert.Equal(Letters(a.WordSearchTable), Letters(b.WordSearchTable))
        Assert.Equal(a.WordSearchTable.Capsules.Count, b.WordSearchTable.Capsules.Count)
        For i = 0 To a.WordSearchTable.Capsules.Count - 1
            Dim ca As CCapsule = a.WordSearchTable.Capsules(i), cb As CCapsule = b.WordSearchTable.Capsules(i)
            ' Compared by index, so capsule order, end cells and direction must all match.
            Assert.Equal({ca.CellStart, ca.CellEnd, ca.Direction}, {cb.CellStart, cb.CellEnd, cb.Direction})
        Next
        Assert.Equal(a.WordList.Count, b.WordList.Count)
        For i = 0 To a.WordList.Count - 1
            ' Word, clue, Selected and Placed are joined, so one assert covers all four fields of
            ' each entry.
            Assert.Equal(a.WordList(i).Word & a.WordList(i).Clue & a.WordList(i).Selected & a.WordList(i).Placed, b.WordList(i).Word & b.WordList(i).Clue & b.WordList(i).Selected & b.WordList(i).Placed)
            Assert.Equal(a.Display.CheckedListBox.GetItemChecked(i), b.Display.CheckedListBox.GetItemChecked(i))
        Next
        Assert.False(b.Display.CheckedListBox.GetItemChecked(1))
        Assert.Equal("UPPERCASE", b.General.ActivityTextCase)
        Assert.Equal("12", b.Grid.GridRows)
        Assert.Equal("Border Only", b.Grid.GridLines.GridLinesVisible)
        Assert.Equal("Yes", b.SearchDirections.SearchSEtoNW)
        Assert.Equal("Yes", b.Coordinates.CoordinatesVisible)
        Assert.Equal("No", b.BadWordChecker.BadWordCheck)
        Assert.Equal("Yes", b.Clues.CluesVisible)
        Assert.Equal("3", b.WordBank.WBBorder.WordBankBorderWidth)
        Assert.Equal("Round trip", b.Headers.FirstPageHeader.Title.TitleText)
        Assert.Equal("later", b.Footers.SubPageFooter.Fields.Field2)
        Assert.Equal(80, b.DocumentProperties.MarginsLeft)
    End Sub

    <Theory>
    <InlineData("<WordList xmlns=""Schoolhouse Technologies""><Item><Word>cat</Word></Item></WordList>")>
    <InlineData("<Worksheet xmlns=""Schoolhouse Technologies""><ApplicationInfo>")>
    Public Sub Open_NonWorksheetOrBrokenFile_ShowsAMessageAndOpensNothing(ByVal strXml As String)
        Dim w = StartWorkspace()
        Dim intTabs = w.tabWorkspace.TabPages.Count
        Dim strFile = Path.Combine(m_strFolder, "other.wsw")
        File.WriteAllText(strFile, strXml)

        Dim lstMessages As New List(Of String)
        ' Exactly one box is expected, and the timer is stopped right after the open.
        Dim tmr = AnswerMessages("OK", lstMessages)
        Run("OpenActivity", strFile)
        tmr.Dispose()

        Assert.Equal(1, lstMessages.Count)
        Assert.Equal(intTabs, w.tabWorkspace.TabPages.Count)
        ' A failed open adds neither a tab nor an activity.
        Assert.Equal(0, w.Activities.Count)
    End Sub

    ''' <summary>
    ''' Closing a worksheet keeps its settings for the next new one, until Preferences resets the
    ''' worksheet defaults: that deletes the file and no close writes it again.
    ''' </summary>
    <Fact>
    Public Sub Close_KeepsSettingsForNextNew_UntilPreferencesResetsThem()
        Dim w = StartWorkspace()
        w.NewActivity()
        Dim a = CType(w.ActiveActivity, CWordSearchActivity)
        a.Grid.GridRows = "11"
        a.Headers.FirstPageHeader.HeaderVisible = "No"
        ' Marked clean so closing asks nothing and only writes the settings.
        a.ActivityIsDirty = False
        Run("CloseActivity")

        w.NewActivity()
        Dim b = CType(w.ActiveActivity, CWordSearchActivity)
        ' The second new worksheet starts from the settings the closed one left.
        Assert.Equal("11", b.Grid.GridRows)
        Assert.Equal("No", b.Headers.FirstPageHeader.HeaderVisible)

        ' The defaults file is named after the worksheet's activity name, lower-cased, in the
        ' application data folder.
        Dim strDefaults = MUtilities.ApplicationDataFolder & "\" & b.ActivityName.ToLower & ".xml"
        Dim frm As New FOptions
        frm.Show()
        frm.chkWorksheetSettings.Checked = True
        frm.btnOK.PerformClick()
        ' The defaults file is deleted as soon as OK applies the reset.
        Assert.False(File.Exists(strDefaults))
        b.ActivityIsDirty = False
        Run("CloseActivity")
        ' Closing afterwards does not write the file again.
        Assert.False(File.Exists(strDefaults))
    End Sub

    <Fact>
    Public Sub PreferencesScript_GivesTheFillerLetters()
        Dim w = StartWorkspace()
        Dim strScript = AppSettings.LangScript
        Dim frm As New FOptions
        frm.Show()
        ' A two-letter script, so any filler letter must be q or z.
        frm.txtScript.Text = "QZ"
        frm.btnOK.PerformClick()

        Dim a = NewWorksheet(w, "cat", "dog")

        ' Drops the "|Blank" part of each entry and joins the letters of the whole grid.
        Dim strLetters = String.Join("", Letters(a.MyGrid).ConvertAll(Function(s) s.Split("|"c)(0))).ToLower
        ' Restored before the asserts, so a failing assert cannot leave the script changed for
        ' later tests.
        AppSettings.LangScript = strScript
        Assert.Matches("^[catdogqz]+$", strLetters)
        ' At least one filler letter came from the script, not only word letters.
        Assert.Matches("[qz]", strLetters)
    End Sub

End Class
