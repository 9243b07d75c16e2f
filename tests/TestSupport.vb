''' <summary>
''' What the test classes share: the workspace started as MStart starts it (found afterwards in
''' MStart.Workspace), a timer that answers message boxes, word list files written as the wizard
''' writes them, temporary folders and the cleanup after a test.
''' </summary>
Friend Module TestSupport

    Friend ReadOnly FruitWords As String() = {"apple", "banana", "cherry", "grape", "lemon", "mango", "peach", "plum", "kiwi", "lime", "pear", "fig", "date", "melon", "olive", "guava", "papaya", "quince", "berry", "prune"}

    Private m_lstTimers As New List(Of Windows.Forms.Timer)

    ''' <summary>The first words of FruitWords as "word|clue", each with a clue that wraps over several lines.</summary>
    Friend Function CluedFruits(ByVal intWords As Integer) As String()
        Return FruitWords.Take(intWords).Select(Function(s) s & "|a clue long enough to wrap over four or five lines of the half-page column it is set in, so that twenty of them take more room than the page has left under the grid").ToArray
    End Function

    ''' <summary>A new folder in the temporary folder, with a space in its name.</summary>
    Friend Function TempFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "word search test " & Guid.NewGuid.ToString("N"))).FullName
    End Function

    ''' <summary>Starts a workspace as MStart does: the splash first, then the workspace, whose Load runs LoadRoutines.</summary>
    Friend Function StartWorkspace() As FWorkspace
        MStart.Splash = New FSplash
        MStart.Workspace = New FWorkspace
        MStart.Splash.Show()
        MStart.Workspace.Show()
        Application.DoEvents()
        Return MStart.Workspace
    End Function

    ''' <summary>
    ''' A new worksheet from LoadActivity in a started workspace, with a word list file holding the
    ''' words ("word" or "word|clue") picked in the worksheet's list (the wizard's SelectDataFile path).
    ''' </summary>
    Friend Function NewWorksheet(ByVal strFolder As String, ByVal ParamArray arrWords() As String) As CWordSearchActivity
        StartWorkspace().LoadActivity("Word Search")
        Dim objActivity = CType(MStart.Workspace.ActiveActivity, CWordSearchActivity)
        WriteWordList(Path.Combine(strFolder, "list.vwl"), arrWords)
        objActivity.Display.ShowFiles(strFolder)
        objActivity.SelectDataFile("list.vwl")
        Return objActivity
    End Function

    ''' <summary>Writes a word list file ("word" or "word|clue" items) as the wizard does.</summary>
    Friend Sub WriteWordList(ByVal strPath As String, ByVal arrWords() As String)
        Directory.CreateDirectory(Path.GetDirectoryName(strPath))
        Using w As New Xml.XmlTextWriter(strPath, Text.Encoding.Unicode)
            w.Formatting = Xml.Formatting.Indented
            w.Indentation = 4
            w.WriteStartDocument()
            w.WriteStartElement("WordList", "Schoolhouse Technologies")
            For Each strItem In arrWords
                w.WriteStartElement("Item")
                w.WriteElementString("Word", strItem.Split("|"c)(0))
                w.WriteElementString("Level", "")
                w.WriteElementString("Classification", "")
                w.WriteElementString("Clue", If(strItem.Contains("|"), strItem.Split("|"c)(1), ""))
                w.WriteEndElement()
            Next
            w.WriteEndElement()
            w.WriteEndDocument()
        End Using
    End Sub

    ''' <summary>Calls a private routine of the started workspace, as its menu items do.</summary>
    Friend Function Run(ByVal strName As String, ByVal ParamArray args() As Object) As Object
        Return GetType(FWorkspace).GetMethod(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(MStart.Workspace, args)
    End Function

    Friend Function Letters(ByVal objActivity As CWordSearchActivity) As String
        Dim strLetters = ""
        For Each objCell As CCell In objActivity.MyGrid.Cells
            strLetters &= objCell.Labels(0).Text
        Next
        Return strLetters
    End Function

    ''' <summary>
    ''' A started timer that answers every modal message box with the button of that caption, from
    ''' inside the box's own loop, and adds the box's caption to lstCaptions and its text (not a
    ''' control: read from the form's field) to lstTexts. CleanUp disposes it.
    ''' </summary>
    Friend Function AnswerMessages(ByVal strButton As String, ByVal lstCaptions As List(Of String), Optional ByVal lstTexts As List(Of String) = Nothing) As Windows.Forms.Timer
        Dim tmr As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms
                                     For Each ctl As Control In frm.Controls
                                         If frm.Modal AndAlso TypeOf ctl Is Button AndAlso ctl.Text.Replace("&", "") = strButton Then
                                             lstCaptions.Add(frm.Text)
                                             If lstTexts IsNot Nothing Then lstTexts.Add(CStr(frm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm)))
                                             CType(ctl, Button).PerformClick()
                                             Return
                                         End If
                                     Next
                                 Next
                             End Sub
        m_lstTimers.Add(tmr)
        tmr.Start()
        Return tmr
    End Function

    ''' <summary>
    ''' After a test: disposes the message timers, disposes the started workspace with its worksheets
    ''' marked clean, and deletes the given folders and files.
    ''' </summary>
    Friend Sub CleanUp(ByVal ParamArray arrPaths() As String)
        m_lstTimers.ForEach(Sub(tmr) tmr.Dispose())
        m_lstTimers.Clear()
        If MStart.Workspace IsNot Nothing AndAlso Not MStart.Workspace.IsDisposed Then
            For Each objActivity As CActivity In MStart.Workspace.Activities
                objActivity.ActivityIsDirty = False
            Next
            MStart.Workspace.Dispose()
        End If
        For Each strPath In arrPaths
            If Directory.Exists(strPath) Then Directory.Delete(strPath, True) Else If File.Exists(strPath) Then File.Delete(strPath)
        Next
    End Sub

End Module
