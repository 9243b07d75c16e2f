''' <summary>
''' Main window: tabs and activities, closing, the command-line path and the Exit loop. Each test
''' starts its own FWorkspace as MStart does (splash first, then the workspace, whose Load runs
''' LoadRoutines) and needs an X display (Xvfb).
''' </summary>
Public Class WorkspaceTests
    Implements IDisposable

    ''' <summary>
    ''' Tab titles in tab order, the Start Page's included.
    ''' </summary>
    Private Shared Function Titles(ByVal w As FWorkspace) As List(Of String)
        Dim lst As New List(Of String)
        For Each tab As Crownwood.DotNetMagic.Controls.TabPage In w.tabWorkspace.TabPages
            lst.Add(tab.Title)
        Next
        Return lst
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CleanUp()
    End Sub

    <Fact>
    Public Sub NewTwice_AddsTwoTabsWithActivitiesKeyedByTheirTitles()
        Dim w = StartWorkspace()
        ' Tabs that exist at start, such as the Start Page, are counted so only the added ones are
        ' checked.
        Dim intTabs = w.tabWorkspace.TabPages.Count

        w.NewActivity()
        w.NewActivity()

        Assert.Equal(intTabs + 2, w.tabWorkspace.TabPages.Count)
        Assert.Equal(2, w.Activities.Count)
        Dim lstTitles = Titles(w)
        For Each objActivity As CActivity In w.Activities
            Assert.Contains(objActivity.ActivityTitle, lstTitles)
            ' Activities are keyed by their titles, so looking up a title returns that same
            ' activity.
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
        ' A clean activity closes without a save prompt.
        objSecond.ActivityIsDirty = False

        Run("CloseActivity")

        Assert.DoesNotContain(objSecond.ActivityTitle, Titles(w))
        Assert.Equal(1, w.Activities.Count)
        Assert.Same(objFirst, w.ActiveActivity)
        Assert.Equal(objFirst.ActivityTitle, w.tabWorkspace.SelectedTab.Title)
    End Sub

    <Fact>
    Public Sub CommandLinePath_WithSpaces_IsOpened()
        Dim strFolder = TempFolder()
        Dim strFile = Path.Combine(strFolder, "My Sheet.wsw")
        Dim w = StartWorkspace()
        w.NewActivity()
        Assert.True(w.ActiveActivity.SaveDataToXML(strFile, False))
        ' Only the workspace that Main shows should be left open.
        w.Dispose()

        ' Main blocks in Application.Run until the workspace closes; a timer closes it once the
        ' file's tab is there (or after about ten seconds).
        Dim lstTitles As New List(Of String)
        Dim intTicks As Integer
        Dim tmr As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub()
                                 intTicks += 1
                                 ' MStart.Workspace is read on each tick because Main shows the
                                 ' instance set below.
                                 lstTitles = Titles(MStart.Workspace)
                                 ' 50 ticks of 200 ms give the ten-second limit.
                                 If lstTitles.Contains("My Sheet.wsw") Or intTicks > 50 Then
                                     tmr.Stop()
                                     For Each objActivity As CActivity In MStart.Workspace.Activities
                                         ' Clearing dirty flags lets Close finish without a save
                                         ' prompt.
                                         objActivity.ActivityIsDirty = False
                                     Next
                                     MStart.Workspace.Close()
                                 End If
                             End Sub
        MStart.Splash = New FSplash
        MStart.Workspace = New FWorkspace
        tmr.Start()
        ' Splitting on the space gives two arguments, "…My" and "Sheet.wsw", so Main must join
        ' them back into one path to open the file.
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
        Run("ShowStartPage")
        Assert.Equal("Start Page", w.tabWorkspace.SelectedTab.Title)

        ' Every save prompt (a modal MessageBox) is answered with No.
        Dim lstPrompts As New List(Of String)
        Dim tmr = AnswerMessages("No", lstPrompts)
        w.Close()
        tmr.Dispose()

        ' One prompt for each of the two dirty worksheets; answering No closes both without
        ' saving.
        Assert.Equal(2, lstPrompts.Count)
        Assert.Equal(0, w.Activities.Count)
    End Sub

End Class
