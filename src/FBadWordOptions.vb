''' <summary>
''' Editor of the Bad Word Checker property (BadWordOptions): turns the check on or off and keeps
''' the list of bad words, AppSettings.BadWordList, whose entries are stored encoded through
''' SimpleCrypt. The check's "Yes"/"No" travels in txtHidden, which the caller reads back whatever
''' the result, so only OK changes it.
''' </summary>
Partial Public Class FBadWordOptions

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	''' <summary>
	''' Replaces AppSettings.BadWordList with the listed words, each encoded through SimpleCrypt.
	''' </summary>
	Friend Sub StoreBadWords()
		Dim objWordItem As CWordItem

		AppSettings.BadWordList.Clear()
		For Each strWord As String In lstWords.Items
			objWordItem = New CWordItem
			objWordItem.Word = SimpleCrypt(strWord)
			AppSettings.BadWordList.Add(objWordItem)
		Next

	End Sub

#Region "Event Handlers"

	Private Sub FBadWordOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Try
			' The caller sets txtHidden after New, so the check box is filled here.
			chkBadWordCheck.Checked = (txtHidden.Text = "Yes")
			For Each objWordItem As CWordItem In AppSettings.BadWordList
				lstWords.Items.Add(SimpleCrypt(objWordItem.Word))
			Next

		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

	Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click

		If txtWord.Text.Trim <> String.Empty Then
			lstWords.Items.Add(txtWord.Text.Trim)
			txtWord.Text = String.Empty
		End If

	End Sub

	Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click

		If lstWords.SelectedIndex >= 0 Then
			lstWords.Items.RemoveAt(lstWords.SelectedIndex)
		End If

	End Sub

	Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

		Try
			If chkBadWordCheck.Checked Then
				txtHidden.Text = "Yes"
			Else
				txtHidden.Text = "No"
			End If
			StoreBadWords()

		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

#End Region

End Class
