''' <summary>
''' Word List Editor (Tools > Editors, Ctrl+W): opens a .vwl list of the Word Lists folder, adds,
''' changes and deletes its words and clues, and saves it, or saves it as a new list. The file is
''' written in the format the wizard's SaveWordList writes.
''' </summary>
Partial Public Class FWordListEditor

#Region "Member Variables"

	' Full path of the list in the grid; empty for a new list.
	Private m_strFilePath As String = String.Empty

#End Region

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

#Region "Word List Files"

	''' <summary>
	''' Fills the grid with the words and clues of a .vwl file.
	''' </summary>
	Friend Sub OpenWordList(ByVal strFilePath As String)
		Dim colWords As CWordList = CWordList.ReadFile(strFilePath)

		grdWords.Rows.Clear()
		For Each objWordItem As CWordItem In colWords
			grdWords.Rows.Add(objWordItem.Word, objWordItem.Clue)
		Next
		m_strFilePath = strFilePath
		txtName.Text = System.IO.Path.GetFileNameWithoutExtension(strFilePath)

	End Sub

	''' <summary>
	''' Writes the grid to a .vwl file as FWizard.SaveWordList does: rows with a blank word are
	''' left out, Level and Classification are written empty.
	''' </summary>
	Friend Sub SaveWordList(ByVal strFilePath As String)
		Dim xmlWriter As New System.Xml.XmlTextWriter(strFilePath, System.Text.Encoding.Unicode)

		xmlWriter.Formatting = System.Xml.Formatting.Indented
		xmlWriter.Indentation = 4
		xmlWriter.WriteStartDocument()
		xmlWriter.WriteComment("Company Website: http://www.zallalor.com")
		xmlWriter.WriteComment("Company E-mail: support@zallalor.com")
		xmlWriter.WriteComment("Modifying this generated file will probably render it invalid.")
		xmlWriter.WriteStartElement("WordList", "Schoolhouse Technologies")
		For Each objRow As System.Windows.Forms.DataGridViewRow In grdWords.Rows
			If Convert.ToString(objRow.Cells(0).Value).Trim <> String.Empty Then
				xmlWriter.WriteStartElement("Item")
				xmlWriter.WriteElementString("Word", Convert.ToString(objRow.Cells(0).Value))
				xmlWriter.WriteElementString("Level", "")
				xmlWriter.WriteElementString("Classification", "")
				xmlWriter.WriteElementString("Clue", Convert.ToString(objRow.Cells(1).Value))
				xmlWriter.WriteEndElement()
			End If
		Next
		xmlWriter.WriteEndElement()
		xmlWriter.WriteEndDocument()
		xmlWriter.Close()
		m_strFilePath = strFilePath

	End Sub

	''' <summary>
	''' Lists the .vwl files by name and lets every open worksheet list them again.
	''' </summary>
	Private Sub ShowWordLists()

		lstWordLists.Items.Clear()
		If System.IO.Directory.Exists(AppSettings.WordListsFolder) Then
			For Each strFilePath As String In System.IO.Directory.GetFiles(AppSettings.WordListsFolder, "*.vwl")
				lstWordLists.Items.Add(System.IO.Path.GetFileNameWithoutExtension(strFilePath))
			Next
		End If

		For Each objActivity As CActivity In MStart.Workspace.Activities
			objActivity.RefreshDataFiles()
		Next

	End Sub

	Private Sub SaveWordListAs()
		Dim strName As String
		Dim strFilePath As String
		Dim intVersion As Integer

		' A new list never replaces a file: the name is made unique as the wizard does, "name",
		' "name 1", "name 2".
		strName = txtName.Text.Trim
		If strName = String.Empty Then strName = "My Word List"
		System.IO.Directory.CreateDirectory(AppSettings.WordListsFolder)
		strFilePath = AppSettings.WordListsFolder & "\" & strName & ".vwl"
		Do While System.IO.File.Exists(strFilePath)
			intVersion += 1
			strFilePath = AppSettings.WordListsFolder & "\" & strName & " " & intVersion & ".vwl"
		Loop
		SaveWordList(strFilePath)
		ShowWordLists()
		txtName.Text = System.IO.Path.GetFileNameWithoutExtension(strFilePath)

	End Sub

#End Region

#Region "Event Handlers"

	Private Sub FWordListEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Try
			ShowWordLists()
		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

	Private Sub lstWordLists_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstWordLists.SelectedIndexChanged

		Try
			If lstWordLists.SelectedIndex >= 0 Then
				OpenWordList(AppSettings.WordListsFolder & "\" & lstWordLists.Text & ".vwl")
			End If
		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

	Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click

		lstWordLists.ClearSelected()
		grdWords.Rows.Clear()
		m_strFilePath = String.Empty
		txtName.Text = "My Word List"

	End Sub

	Private Sub btnDeleteWord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteWord.Click

		If Not grdWords.CurrentRow Is Nothing AndAlso Not grdWords.CurrentRow.IsNewRow Then
			grdWords.Rows.Remove(grdWords.CurrentRow)
		End If

	End Sub

	Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

		Try
			grdWords.EndEdit()
			' A renamed list is saved under its new name, as a new list is.
			If m_strFilePath = String.Empty OrElse txtName.Text.Trim <> System.IO.Path.GetFileNameWithoutExtension(m_strFilePath) Then
				SaveWordListAs()
			Else
				SaveWordList(m_strFilePath)
				ShowWordLists()
			End If
		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

	Private Sub btnSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAs.Click

		Try
			grdWords.EndEdit()
			SaveWordListAs()
		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

#End Region

End Class
