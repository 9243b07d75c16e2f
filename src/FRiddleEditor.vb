''' <summary>
''' Quotation and Riddle Editor (Tools > Editors, Ctrl+R): opens a .vqr file of the Quotations and
''' Riddles folder, adds, changes and deletes its entries, and saves it.
''' </summary>
''' <remarks>
''' The shared members are the one reader and writer of the .vqr format; FQuotationSelector and
''' CActivity.GetNewQuotation use them too. A .vqr file is written like a .vwl word list: UTF-16
''' XML indented 4, root Quotations in the namespace "Schoolhouse Technologies", one Item per
''' quotation or riddle with one child Text.
''' </remarks>
Partial Public Class FRiddleEditor

#Region "Member Variables"

	' Full path of the file listed in lstItems; empty until a file is opened.
	Private m_strFilePath As String = String.Empty

#End Region

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

#Region "Quotation Files"

	''' <summary>
	''' The folder SetupMyDocFolders fills with the installed .vqr files.
	''' </summary>
	Friend Shared ReadOnly Property QuotationsFolder() As String
		Get
			Return MyDocumentsFolder & "\Schoolhouse Technologies\Quotations and Riddles"
		End Get
	End Property

	''' <summary>
	''' The entries of one .vqr file, in file order.
	''' </summary>
	Friend Shared Function ReadQuotations(ByVal strFilePath As String) As ArrayList
		Dim colItems As New ArrayList
		Dim objDocument As New System.Xml.XmlDocument

		objDocument.Load(strFilePath)
		For Each objNode As System.Xml.XmlNode In objDocument.GetElementsByTagName("Text", "Schoolhouse Technologies")
			colItems.Add(objNode.InnerText)
		Next
		Return colItems

	End Function

	''' <summary>
	''' The entries of every .vqr file in the Quotations and Riddles folder; empty when there are
	''' none.
	''' </summary>
	Friend Shared Function ReadAllQuotations() As ArrayList
		Dim colItems As New ArrayList

		If System.IO.Directory.Exists(QuotationsFolder) Then
			For Each strFilePath As String In System.IO.Directory.GetFiles(QuotationsFolder, "*.vqr")
				colItems.AddRange(ReadQuotations(strFilePath))
			Next
		End If
		Return colItems

	End Function

	''' <summary>
	''' Writes the entries to a .vqr file, replacing it.
	''' </summary>
	Friend Shared Sub WriteQuotations(ByVal strFilePath As String, ByVal colItems As IList)
		Dim xmlWriter As New System.Xml.XmlTextWriter(strFilePath, System.Text.Encoding.Unicode)

		xmlWriter.Formatting = System.Xml.Formatting.Indented
		xmlWriter.Indentation = 4
		xmlWriter.WriteStartDocument()
		xmlWriter.WriteStartElement("Quotations", "Schoolhouse Technologies")
		For Each strText As String In colItems
			xmlWriter.WriteStartElement("Item")
			xmlWriter.WriteElementString("Text", strText)
			xmlWriter.WriteEndElement()
		Next
		xmlWriter.WriteEndElement()
		xmlWriter.WriteEndDocument()
		xmlWriter.Close()

	End Sub

#End Region

#Region "Event Handlers"

	Private Sub FRiddleEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Try
			If System.IO.Directory.Exists(QuotationsFolder) Then
				For Each strFilePath As String In System.IO.Directory.GetFiles(QuotationsFolder, "*.vqr")
					lstFiles.Items.Add(System.IO.Path.GetFileNameWithoutExtension(strFilePath))
				Next
			End If
			If lstFiles.Items.Count > 0 Then
				lstFiles.SelectedIndex = 0
			End If

		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

	Private Sub lstFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFiles.SelectedIndexChanged

		Try
			If lstFiles.SelectedIndex < 0 Then Exit Sub
			m_strFilePath = QuotationsFolder & "\" & lstFiles.Text & ".vqr"
			lstItems.Items.Clear()
			lstItems.Items.AddRange(ReadQuotations(m_strFilePath).ToArray())
			txtText.Text = String.Empty

		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

	Private Sub lstItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstItems.SelectedIndexChanged

		If lstItems.SelectedIndex >= 0 Then
			txtText.Text = CStr(lstItems.SelectedItem)
		End If

	End Sub

	Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click

		If txtText.Text.Trim <> String.Empty Then
			lstItems.SelectedIndex = lstItems.Items.Add(txtText.Text)
		End If

	End Sub

	Private Sub btnChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChange.Click

		If lstItems.SelectedIndex >= 0 And txtText.Text.Trim <> String.Empty Then
			lstItems.Items(lstItems.SelectedIndex) = txtText.Text
		End If

	End Sub

	Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click

		If lstItems.SelectedIndex >= 0 Then
			lstItems.Items.RemoveAt(lstItems.SelectedIndex)
			txtText.Text = String.Empty
		End If

	End Sub

	Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

		Try
			' With no file open (an empty folder) the entries go to a new file.
			If m_strFilePath = String.Empty Then
				System.IO.Directory.CreateDirectory(QuotationsFolder)
				m_strFilePath = QuotationsFolder & "\My Quotations and Riddles.vqr"
				lstFiles.Items.Add(System.IO.Path.GetFileNameWithoutExtension(m_strFilePath))
			End If
			WriteQuotations(m_strFilePath, lstItems.Items)

		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

#End Region

End Class
