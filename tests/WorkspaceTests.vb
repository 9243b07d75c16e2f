''' <summary>
''' Main window: tabs and activities, closing, the command-line path and the Exit loop. Each test
''' starts its own FWorkspace as MStart does (splash first, then the workspace, whose Load runs
''' LoadRoutines) and needs an X display (Xvfb).
''' </summary>
Public Class WorkspaceTests
    Implements IDisposable

    Private m_objWorkspace As FWorkspace
    Private m_intPrompts As Integer

    Private Function StartWorkspace() As FWorkspace
        MStart.Splash = New FSplash
        MStart.Workspace = New FWorkspace
        m_objWorkspace = MStart.Workspace
        MStart.Splash.Show()
        m_objWorkspace.Show()
        Application.DoEvents()
        Return m_objWorkspace
    End Function

    ''' <summary>Calls a private routine of the workspace, as its menu items do.</summary>
    Private Shared Function Run(ByVal w As FWorkspace, ByVal strName As String) As Object
        Return GetType(FWorkspace).GetMethod(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w, Nothing)
    End Function

    Private Shared Function Titles(ByVal w As FWorkspace) As List(Of String)
        Dim lst As New List(Of String)
        For Each tab As Crownwood.DotNetMagic.Controls.TabPage In w.tabWorkspace.TabPages
            lst.Add(tab.Title)
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Answers every save prompt (a modal MessageBox) with No, from a timer that ticks inside the
    ''' prompt's own message loop, and counts the prompts.
    ''' </summary>
    Private Function AnswerNo() As Windows.Forms.Timer
        Dim tmr As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms
                                     For Each ctl As Control In frm.Controls
                                         If TypeOf ctl Is Button AndAlso ctl.Text.Replace("&", "") = "No" Then
                                             m_intPrompts += 1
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
    End Sub

    <Fact>
    Public Sub NewTwice_AddsTwoTabsWithActivitiesKeyedByTheirTitles()
        Dim w = StartWorkspace()
        Dim intTabs = w.tabWorkspace.TabPages.Count

        w.NewActivity()
        w.NewActivity()

        Assert.Equal(intTabs + 2, w.tabWorkspace.TabPages.Count)
        Assert.Equal(2, w.Activities.Count)
        Dim lstTitles = Titles(w)
        For Each objActivity As CActivity In w.Activities
            Assert.Contains(objActivity.ActivityTitle, lstTitles)
            Assert.Same(objActivity, w.Activities.Item(objActivity.ActivityTitle))
        Next
        Assert.NotEqual(w.Activities(0).ActivityTitle, w.Activities(1).ActivityTitle)
        Assert.Same(w.Activities(1), w.ActiveActivity)
    End Sub

    <Fact>
    Public Sub Close_RemovesTheSelectedTabAndActivatesItsNeighbour()
        Dim w = StartWorkspace()
        w.NewActivity()
        Dim objFirst = w.ActiveActivity
        w.NewActivity()
        Dim objSecond = w.ActiveActivity
        objSecond.ActivityIsDirty = False

        Run(w, "CloseActivity")

        Assert.DoesNotContain(objSecond.ActivityTitle, Titles(w))
        Assert.Equal(1, w.Activities.Count)
        Assert.Same(objFirst, w.ActiveActivity)
        Assert.Equal(objFirst.ActivityTitle, w.tabWorkspace.SelectedTab.Title)
    End Sub

    <Fact>
    Public Sub CommandLinePath_WithSpaces_IsOpened()
        Dim strFolder = Path.Combine(Path.GetTempPath(), "shell test " & Guid.NewGuid.ToString("N"))
        Dim strFile = Path.Combine(strFolder, "My Sheet.wsw")
        Directory.CreateDirectory(strFolder)
        Dim w = StartWorkspace()
        w.NewActivity()
        Assert.True(w.ActiveActivity.SaveDataToXML(strFile, False))
        w.Dispose()

        ' Main blocks in Application.Run until the workspace closes; a timer closes it once the
        ' file's tab is there (or after about ten seconds).
        Dim lstTitles As New List(Of String)
        Dim intTicks As Integer
        Dim tmr As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub()
                                 intTicks += 1
                                 lstTitles = Titles(MStart.Workspace)
                                 If lstTitles.Contains("My Sheet.wsw") Or intTicks > 50 Then
                                     tmr.Stop()
                                     For Each objActivity As CActivity In MStart.Workspace.Activities
                                         objActivity.ActivityIsDirty = False
                                     Next
                                     MStart.Workspace.Close()
                                 End If
                             End Sub
        MStart.Splash = New FSplash
        MStart.Workspace = New FWorkspace
        m_objWorkspace = MStart.Workspace
        tmr.Start()
        MStart.Main(strFile.Split(" "c))
        tmr.Dispose()
        Directory.Delete(strFolder, True)

        Assert.Contains("My Sheet.wsw", lstTitles)
    End Sub

    <Fact>
    Public Sub Exit_WithStartPageSelected_PromptsForEveryDirtyWorksheet()
        Dim w = StartWorkspace()
        w.NewActivity()
        w.NewActivity()
        For Each objActivity As CActivity In w.Activities
            objActivity.ActivityIsDirty = True
        Next
        Run(w, "ShowStartPage")
        Assert.Equal("Start Page", w.tabWorkspace.SelectedTab.Title)

        Dim tmr = AnswerNo()
        w.Close()
        tmr.Dispose()

        Assert.Equal(2, m_intPrompts)
        Assert.Equal(0, w.Activities.Count)
    End Sub

End Class
