''' <summary>
''' The Word Search Wizard, driven as a user drives it: FWizard is shown modally as ShowWizard shows
''' it, a timer clicks through its pages inside the dialog's loop, and another answers every message
''' box with Yes and records its caption. The workspace's LoadActivityFromWizard then builds the
''' worksheet from the returned Options. Needs Xvfb.
''' </summary>
Public Class WizardTests
    Implements IDisposable

    ''' <summary>
    ''' Captions of the message boxes answered during the run, in the order they appeared.
    ''' </summary>
    Private m_lstMessages As New List(Of String)
    ''' <summary>
    ''' One entry per Press, such as "4+" for page index 4 with Next enabled.
    ''' </summary>
    Private m_lstPages As New List(Of String)
    ''' <summary>
    ''' A new name for each test instance; Dispose deletes every word list whose name starts with
    ''' it.
    ''' </summary>
    Private m_strName As String = "wizard test " & Guid.NewGuid.ToString("N").Substring(0, 8)

    ''' <summary>
    ''' Shows the wizard modally and runs the steps once from a timer inside its loop. A step that
    ''' throws cancels the wizard; the exception is thrown again once ShowDialog has returned.
    ''' </summary>
    Private Function RunWizard(ByVal wiz As FWizard, ByVal steps As Action) As DialogResult
        Dim objError As Exception = Nothing
        ' A Windows Forms timer ticks on the UI thread through the modal dialog's message loop,
        ' which lets the steps run while ShowDialog blocks.
        Dim tmrSteps As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler tmrSteps.Tick, Sub()
                                      ' Stopping first keeps the steps to a single run, even
                                      ' though Press pumps messages through DoEvents while they
                                      ' are running.
                                      tmrSteps.Stop()
                                      Try
                                          steps()
                                      Catch ex As Exception
                                          objError = ex
                                      End Try
                                      ' If the steps left the wizard open, closing it lets
                                      ' ShowDialog return, so the test cannot hang on the modal
                                      ' loop.
                                      If wiz.DialogResult = DialogResult.None Then wiz.Close()
                                  End Sub
        Dim tmrMessages = AnswerMessages("Yes", m_lstMessages)
        tmrSteps.Start()
        Dim result = wiz.ShowDialog()
        tmrMessages.Stop()
        ' The captured exception is wrapped and thrown on the calling thread, so xUnit reports the
        ' failing step.
        If objError IsNot Nothing Then Throw New Exception("Wizard step failed", objError)
        Return result
    End Function

    Private Shared Function Wizard(ByVal wiz As FWizard) As Crownwood.DotNetMagic.Controls.WizardControl
        ' Reads the non-public WizardControl property declared on WizardDialog; GetValue needs wiz
        ' to be a WizardDialog.
        Return CType(GetType(Crownwood.DotNetMagic.Forms.WizardDialog).GetProperty("WizardControl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(wiz), Crownwood.DotNetMagic.Controls.WizardControl)
    End Function

    ''' <summary>Clicks the wizard button with that caption; a disabled button ignores the click.</summary>
    Private Sub Click(ByVal ctlParent As Control, ByVal strText As String)
        For Each ctl As Control In ctlParent.Controls
            ' Mnemonic ampersands are removed and arrows and spaces trimmed, so "< Back" and "Next
            ' >" match "Back" and "Next"; every matching button in the tree is clicked.
            If TypeOf ctl Is Button AndAlso ctl.Text.Replace("&", "").Trim("<"c, ">"c, " "c) = strText Then CType(ctl, Button).PerformClick()
            Click(ctl, strText)
        Next
    End Sub

    ''' <summary>Clicks a button, then records the page shown and whether Next is enabled, e.g. "2-".</summary>
    Private Sub Press(ByVal wiz As FWizard, ByVal strText As String)
        Click(Wizard(wiz).TrailerPanel, strText)
        ' DoEvents lets the page change finish before the selected page and the Next state are
        ' read.
        Application.DoEvents()
        m_lstPages.Add(Wizard(wiz).SelectedIndex & If(Wizard(wiz).NextButton.Enabled, "+", "-"))
    End Sub

    Private Shared Function Words(ByVal objList As CWordList) As List(Of String)
        Dim lst As New List(Of String)
        For Each objWord As CWordItem In objList
            ' Upper-casing and an ordinal sort make the comparison ignore letter case and
            ' placement order.
            lst.Add(objWord.Word.ToUpper)
        Next
        lst.Sort(StringComparer.Ordinal)
        Return lst
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The upper-case list is added by its full path, so it is removed even where the name
        ' pattern's case does not match it.
        CleanUp(Directory.GetFiles(AppSettings.WordListsFolder, m_strName & "*.vwl").Concat({Path.Combine(AppSettings.WordListsFolder, m_strName.ToUpper & ".vwl")}).ToArray)
    End Sub

    <Fact>
    Public Sub NewList_IsSavedAndBecomesTheWorksheetWithTitleAndWordBank()
        Dim w = StartWorkspace()
        ' A list whose name differs only in letter case is kept: the new list gets the next number.
        Dim strExisting = Path.Combine(AppSettings.WordListsFolder, m_strName.ToUpper & ".vwl")
        WriteWordList(strExisting, {"lemon"})
        ' Kept to prove that the older list with the same name is left untouched.
        Dim strOld = File.ReadAllText(strExisting)
        Dim wiz As New FWizard

        Dim result = RunWizard(wiz, Sub()
                                        Press(wiz, "Next")
                                        wiz.optCreateWordList.Checked = True
                                        Press(wiz, "Next")
                                        wiz.txtWordListName.Text = m_strName
                                        wiz.grdWordList.Rows.Add("APPLE", "A red fruit")
                                        wiz.grdWordList.Rows.Add("BANANA", "A yellow fruit")
                                        wiz.grdWordList.Rows.Add("CHERRY", "A small red fruit")
                                        wiz.grdWordList.Rows.Add("GRAPE", "Grows in bunches")
                                        wiz.grdWordList.CurrentCell = wiz.grdWordList.Rows(2).Cells(0)
                                        ' OnKeyUp is protected, so it is invoked through
                                        ' reflection; Delete on the CHERRY row raises the "Delete
                                        ' Row(s)" prompt, which is answered Yes and removes that
                                        ' row.
                                        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(wiz.grdWordList, {New KeyEventArgs(Keys.Delete)})
                                        Press(wiz, "Next")
                                        wiz.txtWorksheetTitle.Text = "My Test"
                                        ' A ticked word bank becomes ShowWordBank = 1 in the
                                        ' Options.
                                        wiz.chkWordBank.Checked = True
                                        Press(wiz, "Next")
                                        Press(wiz, "Finish")
                                    End Sub)

        Assert.Equal(DialogResult.OK, result)
        Assert.Equal({"Delete Row(s)"}, m_lstMessages)
        ' The path is only a file name; WordListsFolder is joined to it when it is loaded below.
        Assert.Equal(m_strName & " 1.vwl", wiz.Options.DataFilePath)
        Assert.Equal(strOld, File.ReadAllText(strExisting))
        Assert.Equal("Word Search", wiz.Options.ActivityName)
        Assert.Equal("My Test", wiz.Options.WorksheetTitle)
        Assert.Equal(1, wiz.Options.ShowWordBank)
        Dim doc As New Xml.XmlDocument
        doc.Load(Path.Combine(AppSettings.WordListsFolder, wiz.Options.DataFilePath))
        Assert.Equal("Schoolhouse Technologies", doc.DocumentElement.NamespaceURI)
        Dim lstItems As New List(Of String)
        For Each objItem As Xml.XmlNode In doc.DocumentElement.ChildNodes
            ' Each item element holds a Word and a Clue child, written in grid order without the
            ' deleted row.
            lstItems.Add(objItem("Word").InnerText & "|" & objItem("Clue").InnerText)
        Next
        Assert.Equal({"APPLE|A red fruit", "BANANA|A yellow fruit", "GRAPE|Grows in bunches"}, lstItems)

        w.LoadActivityFromWizard(wiz.Options)

        Dim objActivity = CType(w.ActiveActivity, CWordSearchActivity)
        Dim lstWords As New List(Of String) From {"APPLE", "BANANA", "GRAPE"}
        Assert.Equal("My Test", objActivity.Headers.FirstPageHeader.Title.TitleText)
        Assert.Equal(lstWords, Words(objActivity.PlacedWordList))
        ' One capsule for each of the three placed words.
        Assert.Equal(3, objActivity.WordSearchTable.Capsules.Count)
        Assert.True(objActivity.MyWordBank.Visible)
        Dim lstBank As New List(Of String)
        For Each objRow As CRow In objActivity.MyWordBank.Table.Rows
            For Each objLabel As CLabel In objRow.Labels
                lstBank.Add(objLabel.Text.ToUpper)
            Next
        Next
        lstBank.Sort(StringComparer.Ordinal)
        Assert.Equal(lstWords, lstBank)
        ' The display selects the saved list by its name without the extension.
        Assert.Equal(m_strName & " 1", objActivity.Display.lstWordLists.SelectedItem)
    End Sub

    <Fact>
    Public Sub ExistingList_BecomesTheWorksheetsWords()
        Dim w = StartWorkspace()
        WriteWordList(Path.Combine(AppSettings.WordListsFolder, m_strName & ".vwl"), {"lemon", "mango"})
        Dim wiz As New FWizard

        Dim result = RunWizard(wiz, Sub()
                                        Press(wiz, "Next")
                                        wiz.optSelectWordList.Checked = True
                                        Press(wiz, "Next")
                                        ' The list is selected by its name without the .vwl
                                        ' extension.
                                        wiz.lstWordListFiles.SelectedItem = m_strName
                                        Press(wiz, "Next")
                                        ' The title page is passed without ticking the word bank,
                                        ' so ShowWordBank stays 0.
                                        Press(wiz, "Next")
                                        Press(wiz, "Finish")
                                    End Sub)

        Assert.Equal(DialogResult.OK, result)
        Assert.Empty(m_lstMessages)
        Assert.Equal(m_strName & ".vwl", wiz.Options.DataFilePath)
        Assert.Equal(0, wiz.Options.ShowWordBank)
        w.LoadActivityFromWizard(wiz.Options)
        Dim objActivity = CType(w.ActiveActivity, CWordSearchActivity)
        Assert.Equal({"LEMON", "MANGO"}, Words(objActivity.PlacedWordList))
        Assert.False(objActivity.MyWordBank.Visible)
    End Sub

    ''' <summary>
    ''' Next waits for each page's choice; Back returns the way the user came; Finish with a list that
    ''' can't be saved reports it and stays; Cancel asks and then returns Cancel with no list written.
    ''' </summary>
    <Fact>
    Public Sub Navigation_NextWaitsForTheChoiceBackSkipsTheOtherPageCancelAsks()
        StartWorkspace()
        Dim wiz As New FWizard
        ' A second answerer for message boxes that offer OK; both timers record into the same
        ' caption list.
        AnswerMessages("OK", m_lstMessages)

        Dim result = RunWizard(wiz, Sub()
                                        Press(wiz, "Next")
                                        Press(wiz, "Next")
                                        wiz.optSelectWordList.Checked = True
                                        Press(wiz, "Next")
                                        Press(wiz, "Next")
                                        Press(wiz, "Back")
                                        wiz.optCreateWordList.Checked = True
                                        Press(wiz, "Next")
                                        wiz.grdWordList.Rows.Add("PLUM", "")
                                        Press(wiz, "Next")
                                        Press(wiz, "Back")
                                        ' The slash makes a name that can't be saved; Finish then
                                        ' shows an "Error" box and stays on page 5.
                                        wiz.txtWordListName.Text = m_strName & "/plum"
                                        Press(wiz, "Next")
                                        Press(wiz, "Next")
                                        Press(wiz, "Finish")
                                        Press(wiz, "Cancel")
                                    End Sub)

        ' Traced: Next reaches page 1 with no choice yet; the second Next is ignored; Select goes
        ' to page 3, which waits for a list; Back returns to 1; Create goes to 2, which waits for
        ' a word; PLUM enables Next to page 4; Back returns to 2, skipping 3; then 4, 5, and
        ' Finish and Cancel both stay on 5.
        Assert.Equal({"1-", "1-", "3-", "3-", "1+", "2-", "4+", "2+", "4+", "5+", "5+", "5+"}, m_lstPages)
        Assert.Equal(DialogResult.Cancel, result)
        Assert.Equal({"Error", "Word Search Worksheet Wizard"}, m_lstMessages)
        ' A cancelled wizard leaves Options unfilled.
        Assert.Null(wiz.Options.ActivityName)
        Assert.Empty(Directory.GetFiles(AppSettings.WordListsFolder, m_strName & "*.vwl"))
    End Sub

End Class
