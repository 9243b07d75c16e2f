''' <summary>
''' Word lists of the Word List Editor reach the worksheet's list of words; quotations of the
''' Quotation and Riddle Editor reach Select Quotation and a new worksheet's header.
''' </summary>
Public Class QuotationTests
    Implements IDisposable

    Private m_strFolder As String = TempFolder()
    Private m_strMyDocuments As String = MUtilities.MyDocumentsFolder

    Public Sub Dispose() Implements IDisposable.Dispose
        MUtilities.MyDocumentsFolder = m_strMyDocuments
        CleanUp(m_strFolder)
    End Sub

    Private Shared Function LoadInWorksheet(ByVal strFolder As String, ByVal strFileName As String) As List(Of String)
        Dim objDisplay As New UActivityUI
        Dim lst As New List(Of String)
        objDisplay.ShowFiles(strFolder)
        objDisplay.SelectDataFile(strFileName)
        For Each objWordItem As CWordItem In objDisplay.WordList
            lst.Add(objWordItem.Word & "|" & objWordItem.Clue)
        Next
        Return lst
    End Function

    <Fact>
    Public Sub EditedWordListLoadsInTheWorksheet()
        Dim strFilePath As String = Path.Combine(m_strFolder, "fruit.vwl")
        Dim frmEditor As New FWordListEditor
        frmEditor.grdWords.Rows.Add("apple", "A red fruit")
        frmEditor.grdWords.Rows.Add("", "A clue without a word")
        frmEditor.grdWords.Rows.Add("river", "")
        frmEditor.SaveWordList(strFilePath)
        Assert.Equal(New String() {"apple|A red fruit", "river|"}, LoadInWorksheet(m_strFolder, "fruit.vwl").ToArray)

        ' Reopened, a word deleted and saved again: the worksheet no longer gets it.
        frmEditor = New FWordListEditor
        frmEditor.OpenWordList(strFilePath)
        frmEditor.grdWords.Rows.RemoveAt(0)
        frmEditor.SaveWordList(strFilePath)
        Assert.Equal(New String() {"river|"}, LoadInWorksheet(m_strFolder, "fruit.vwl").ToArray)

        ' Renamed and saved: written under the new name in the Word Lists folder.
        StartWorkspace()
        MUtilities.MyDocumentsFolder = m_strFolder
        frmEditor.Show()
        frmEditor.txtName.Text = "fresh fruit"
        frmEditor.btnSave.PerformClick()
        Assert.True(File.Exists(Path.Combine(AppSettings.WordListsFolder, "fresh fruit.vwl")))
        frmEditor.Close()
    End Sub

    <Fact>
    Public Sub SavedQuotationIsOfferedAndPutInANewHeader()
        Const strRiddle As String = "What has keys but opens no locks? A piano."
        Dim objActivity As New CWordSearchActivity
        MUtilities.MyDocumentsFolder = m_strFolder

        ' No quotation files: the header keeps its text.
        objActivity.Headers.FirstPageHeader.Quotation.QuotationText = "unchanged"
        objActivity.GetNewQuotation()
        Assert.Equal("unchanged", objActivity.Headers.FirstPageHeader.Quotation.QuotationText)

        Directory.CreateDirectory(FRiddleEditor.QuotationsFolder)
        FRiddleEditor.WriteQuotations(Path.Combine(FRiddleEditor.QuotationsFolder, "riddles.vqr"), New String() {strRiddle})

        Dim frmSelector As New FQuotationSelector
        Assert.Equal(New Object() {strRiddle}, frmSelector.lstQuotations.Items.Cast(Of Object).ToArray)
        frmSelector.lstQuotations.SelectedIndex = 0
        Assert.Equal(strRiddle, frmSelector.LabelSelection.Text)

        objActivity.GetNewQuotation()
        Assert.Equal(strRiddle, objActivity.Headers.FirstPageHeader.Quotation.QuotationText)

        ' Without a property grid context the selector is not shown and the value stays.
        Assert.Equal(strRiddle, New QuotationSelector().EditValue(Nothing, Nothing, strRiddle))
    End Sub

End Class
