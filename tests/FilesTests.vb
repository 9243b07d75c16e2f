''' <summary>
''' Worksheet files: save and open through the workspace's own routines, the defaults file of the
''' next new worksheet, and Preferences. Each test starts its own FWorkspace (needs Xvfb).
''' </summary>
Public Class FilesTests
    Implements IDisposable

    Private m_objWorkspace As FWorkspace
    Private m_strFolder As String = Path.Combine(Path.GetTempPath(), "files test " & Guid.NewGuid.ToString("N"))
    Private m_strWordList As String
    Private m_intMessages As Integer

    Private Function StartWorkspace() As FWorkspace
        [Global].BlockWorksheetSettingsSave = False
        MStart.Splash = New FSplash
        MStart.Workspace = New FWorkspace
        m_objWorkspace = MStart.Workspace
        MStart.Splash.Show()
        m_objWorkspace.Show()
        Application.DoEvents()
        Directory.CreateDirectory(m_strFolder)
        Return m_objWorkspace
    End Function

    Private Shared Function Run(ByVal w As FWorkspace, ByVal strName As String, ByVal ParamArray args() As Object) As Object
        Return GetType(FWorkspace).GetMethod(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w, args)
    End Function

    ''' <summary>A new worksheet from the menu, given a word list as the list box does.</summary>
    Private Function NewWorksheet(ByVal w As FWorkspace, ByVal ParamArray strWords() As String) As CWordSearchActivity
        m_strWordList = Path.Combine(AppSettings.WordListsFolder, "files test.vwl")
        Dim objXml As New Text.StringBuilder("<WordList xmlns=""Schoolhouse Technologies"">")
        For Each strWord In strWords
            objXml.Append("<Item><Word>" & strWord & "</Word><Level/><Classification/><Clue>" & strWord & "?</Clue></Item>")
        Next
        File.WriteAllText(m_strWordList, objXml.Append("</WordList>").ToString)
        w.NewActivity()
        Dim objActivity = CType(w.ActiveActivity, CWordSearchActivity)
        objActivity.SelectDataFile("files test.vwl")
        Return objActivity
    End Function

    Private Shared Function Letters(ByVal objTable As CTable) As List(Of String)
        Dim lst As New List(Of String)
        For Each objCell As CCell In objTable.Cells
            For Each objLabel As CLabel In objCell.Labels
                lst.Add(objLabel.Text & "|" & objLabel.Blank)
            Next
        Next
        Return lst
    End Function

    ''' <summary>Message boxes shown meanwhile are closed with OK and counted.</summary>
    Private Function AnswerOK() As Windows.Forms.Timer
        Dim tmr As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms
                                     For Each ctl As Control In frm.Controls
                                         If TypeOf ctl Is Button AndAlso ctl.Text.Replace("&", "") = "OK" AndAlso Not TypeOf frm Is FOptions Then
                                             m_intMessages += 1
                                             CType(ctl, Button).PerformClick()
                                             Return
                                         End If
                                     Next
                                 Next
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_objWorkspace IsNot Nothing AndAlso Not m_objWorkspace.IsDisposed Then m_objWorkspace.Dispose()
        If m_strWordList IsNot Nothing Then File.Delete(m_strWordList)
        If Directory.Exists(m_strFolder) Then Directory.Delete(m_strFolder, True)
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
        a.Display.CheckedListBox.SetItemChecked(1, False)
        Application.DoEvents()
        Dim strFile = Path.Combine(m_strFolder, "round trip.wsw")

        Assert.True(a.SaveDataToXML(strFile, False))
        Run(w, "OpenActivity", strFile)

        Dim b = CType(w.ActiveActivity, CWordSearchActivity)
        Assert.NotSame(a, b)
        Assert.Equal("round trip.wsw", w.tabWorkspace.SelectedTab.Title)
        Assert.Equal(Letters(a.WordSearchTable), Letters(b.WordSearchTable))
        Assert.Equal(a.WordSearchTable.Capsules.Count, b.WordSearchTable.Capsules.Count)
        For i = 0 To a.WordSearchTable.Capsules.Count - 1
            Dim ca As CCapsule = a.WordSearchTable.Capsules(i), cb As CCapsule = b.WordSearchTable.Capsules(i)
            Assert.Equal({ca.CellStart, ca.CellEnd, ca.Direction}, {cb.CellStart, cb.CellEnd, cb.Direction})
        Next
        Assert.Equal(a.WordList.Count, b.WordList.Count)
        For i = 0 To a.WordList.Count - 1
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

        Dim tmr = AnswerOK()
        Run(w, "OpenActivity", strFile)
        tmr.Dispose()

        Assert.Equal(1, m_intMessages)
        Assert.Equal(intTabs, w.tabWorkspace.TabPages.Count)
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
        a.ActivityIsDirty = False
        Run(w, "CloseActivity")

        w.NewActivity()
        Dim b = CType(w.ActiveActivity, CWordSearchActivity)
        Assert.Equal("11", b.Grid.GridRows)
        Assert.Equal("No", b.Headers.FirstPageHeader.HeaderVisible)

        Dim strDefaults = MUtilities.ApplicationDataFolder & "\" & b.ActivityName.ToLower & ".xml"
        Dim frm As New FOptions
        frm.Show()
        frm.chkWorksheetSettings.Checked = True
        frm.btnOK.PerformClick()
        Assert.False(File.Exists(strDefaults))
        b.ActivityIsDirty = False
        Run(w, "CloseActivity")
        Assert.False(File.Exists(strDefaults))
    End Sub

    <Fact>
    Public Sub PreferencesScript_GivesTheFillerLetters()
        Dim w = StartWorkspace()
        Dim frm As New FOptions
        frm.Show()
        frm.txtScript.Text = "QZ"
        frm.btnOK.PerformClick()

        Dim a = NewWorksheet(w, "cat", "dog")

        Dim strLetters = String.Join("", Letters(a.MyGrid).ConvertAll(Function(s) s.Split("|"c)(0))).ToLower
        Assert.Matches("^[catdogqz]+$", strLetters)
        Assert.Matches("[qz]", strLetters)
    End Sub

End Class
