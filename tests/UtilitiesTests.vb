''' <summary>
''' Rules of the shared modules that the layout, the property grid and the settings rest on.
''' </summary>
Public Class UtilitiesTests

    <Fact>
    Public Sub EvenDistributionRoundsUp()
        ' 9 words in 4 columns need 3 rows; 8 fit in 2.
        Assert.Equal(3, MUtilities.EvenDistribution(9, 4))
        ' 9 / 4 = 2.25 rounds up to 3 rows, while 8 / 4 = 2 divides exactly and gets no extra row.
        Assert.Equal(2, MUtilities.EvenDistribution(8, 4))
    End Sub

    <Fact>
    Public Sub NumericOrderKeepsEveryWordForTheWordBank()
        ' The numbers go in unsorted and must come out as integers in order, so 10 follows 7
        ' instead of coming before 2 as it would in text order.
        Dim lstNumbers As New ListBox
        For Each intNumber As Integer In New Integer() {10, 2, 7}
            lstNumbers.Items.Add(intNumber)
        Next
        Dim intOrder() As Integer = MUtilities.GetNumericOrder(lstNumbers)
        ' CWordBank.Build reads 0 To UBound - 1.
        Dim lstRead As New List(Of Integer)
        ' Reading stops one short of UBound, so the three expected values mean GetNumericOrder
        ' returns four elements here, and the word bank never reads the last one.
        For i As Integer = 0 To UBound(intOrder) - 1
            lstRead.Add(intOrder(i))
        Next
        Assert.Equal(New Integer() {2, 7, 10}, lstRead.ToArray)
    End Sub

    <Fact>
    Public Sub FontStringsRoundTrip()
        ' A fractional size and two combined style flags check that the short string keeps the
        ' decimals and the whole flag set.
        Dim objFont As New Font(FontFamily.GenericSansSerif, 12.5!, FontStyle.Bold Or FontStyle.Italic)
        Dim strFont As String = MUtilities.GetShortStringFromFont(objFont)
        Dim objBack As Font = MUtilities.GetFontFromShortString(strFont)
        Assert.Equal(objFont.Name, objBack.Name)
        Assert.Equal(12.5!, objBack.Size)
        Assert.Equal(FontStyle.Bold Or FontStyle.Italic, objBack.Style)
        ' Loading a saved string keeps it as it is.
        Assert.Equal(strFont, MUtilities.GetShortFontString(strFont))
    End Sub

    <Fact>
    Public Sub ColorStringsRoundTrip()
        For Each objColor As Color In New Color() {Color.Red, Color.FromArgb(10, 20, 30), Color.FromArgb(128, 10, 20, 30)}
            Dim strColor As String = MUtilities.GetStringFromColor(objColor)
            ' Colors are compared by ToArgb because Color equality also compares whether a color
            ' is named, so Color.Red would differ from the same value read back; the third color
            ' checks that alpha survives.
            Assert.Equal(objColor.ToArgb, MUtilities.GetColorFromString(strColor).ToArgb)
            Assert.Equal(strColor, MUtilities.GetShortColorString(strColor))
        Next
    End Sub

    <Fact>
    Public Sub TextCaseFollowsTheConverterValues()
        Assert.Equal("abc", MUtilities.GetTextCase("aBc", "lowercase"))
        Assert.Equal("ABC", MUtilities.GetTextCase("aBc", "UPPERCASE"))
        Assert.Equal("aBc", MUtilities.GetTextCase("aBc", "Original Case"))
    End Sub

    <Fact>
    Public Sub KeyedCollectionsFindAndRemoveByKeyAfterAnEarlierRemoval()
        ' The collections are held as Object, so Add, Remove, Item and Count bind late and one
        ' loop drives all twelve types.
        For Each objCollection As Object In New Object() {New CColumnCollection, New CLabelCollection, New CLineCollection, New CDataCollection, New CPageCollection, New CChangeAllCollection, New CRectangleCollection, New CRowCollection, New CSectionCollection, New CSentenceCollection, New CTextLineCollection, New CTextPageCollection}
            ' The element type comes from the Integer-indexed Item property, so each collection is
            ' filled with the type it hands back.
            Dim tItem As Type = objCollection.GetType.GetProperty("Item", {GetType(Integer)}).PropertyType
            Dim arrKeys = {"a", "b", "c"}
            ' Activator.CreateInstance needs a public parameterless constructor; CPage items are
            ' built with New CPage(0) instead.
            Dim arrItems = arrKeys.Select(Function(strKey) If(tItem Is GetType(CPage), New CPage(0), Activator.CreateInstance(tItem))).ToArray
            For i = 0 To 2
                objCollection.Add(arrItems(i), arrKeys(i))
            Next
            ' Removing by index shifts b and c down one place; finding c by key afterwards shows
            ' that key lookup does not depend on positions from before the removal.
            objCollection.Remove(0)
            Assert.Same(arrItems(2), objCollection.Item("c"))
            objCollection.Remove("b")
            Assert.Equal(1, objCollection.Count)
            Assert.Same(arrItems(2), objCollection.Item(0))
        Next
    End Sub

    <Fact>
    Public Sub LettersForNumbersGoPastZ()
        Assert.Equal("A", MUtilities.GetLetterForNumber(1, True))
        Assert.Equal("Z", MUtilities.GetLetterForNumber(26, True))
        ' 27 is one past Z and gives two letters; False gives lower case where True gives upper
        ' case.
        Assert.Equal("aa", MUtilities.GetLetterForNumber(27, False))
    End Sub

    <Fact>
    Public Sub SavedSettingsAreReadBack()
        WithSettingsFolder(
            Sub(strFile)
                ' Each value set here, including the nested window, tip and word-list members, is
                ' asserted again after the reload.
                MUtilities.AppSettings = New CAppSettings
                MUtilities.AppSettings.Zoom = 0.5!
                MUtilities.AppSettings.StartPage = False
                MUtilities.AppSettings.MainWindow.Width = 777
                MUtilities.AppSettings.LangScript = "xyz"
                MUtilities.AppSettings.PopTips.PopTip2 = False
                MUtilities.AppSettings.BadWordList.Add(New CWordItem With {.Word = "abc"})
                ' As FWorkspace.SaveAppSettings writes it.
                Dim stmWriter As New StreamWriter(strFile)
                Dim objSerializer As New Xml.Serialization.XmlSerializer(GetType(CAppSettings))
                objSerializer.Serialize(stmWriter, MUtilities.AppSettings)
                stmWriter.Close()

                ' Swapping in a fresh object before the read means that the asserted values can
                ' only come from the file.
                MUtilities.AppSettings = New CAppSettings
                MUtilities.GetAppSettings()
                With MUtilities.AppSettings
                    Assert.Equal(0.5!, .Zoom)
                    Assert.False(.StartPage)
                    Assert.Equal(777, .MainWindow.Width)
                    Assert.Equal("xyz", .LangScript)
                    Assert.False(.PopTips.PopTip2)
                    Assert.Equal(1, .BadWordList.Count)
                    Assert.Equal("abc", .BadWordList(0).Word)
                End With
            End Sub)
    End Sub

    <Fact>
    Public Sub BrokenOrEmptySettingsGiveDefaults()
        WithSettingsFolder(
            Sub(strFile)
                For Each strContent As String In New String() {"<CAppSettings><Zoom>abc", ""}
                    File.WriteAllText(strFile, strContent)
                    ' Starting from Nothing checks that GetAppSettings leaves an object in place
                    ' even when reading fails, since the asserts dereference it.
                    MUtilities.AppSettings = Nothing
                    MUtilities.GetAppSettings()
                    Assert.Equal(New CAppSettings().Zoom, MUtilities.AppSettings.Zoom)
                    Assert.True(MUtilities.AppSettings.StartPage)
                    Assert.NotEmpty(MUtilities.AppSettings.LangScript)
                Next
            End Sub)
    End Sub

    ''' <summary>
    ''' Points ApplicationDataFolder at a new temporary folder for the test and restores the
    ''' module state afterwards. The test gets the path of appsettings.xml.
    ''' </summary>
    Private Sub WithSettingsFolder(ByVal test As Action(Of String))
        ' The old folder is kept so that the Finally block can restore it even when an assertion
        ' in the test throws.
        Dim strOldFolder As String = MUtilities.ApplicationDataFolder
        Dim strFolder As String = TempFolder()
        Try
            MUtilities.ApplicationDataFolder = strFolder
            test(strFolder & "\appsettings.xml")
        Finally
            MUtilities.ApplicationDataFolder = strOldFolder
            ' A fresh settings object keeps this test's values out of later tests; the temporary
            ' folder is then deleted recursively.
            MUtilities.AppSettings = New CAppSettings
            Directory.Delete(strFolder, True)
        End Try
    End Sub

End Class
