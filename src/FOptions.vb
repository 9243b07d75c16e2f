' Shows an options dialog that loads the alphabet, script and start-page values from AppSettings
' into its controls, lets the preset combos refill the text boxes, and writes the values back when
' OK is pressed. A shared flag, mblnBlockClickEvents, keeps the combo handlers from rewriting the
' text boxes while the load step fills them. On OK the dialog can also delete stored XML settings
' files and set [Global] flags that block saving those settings. The tip reset acts on AppSettings
' at once, whichever button later closes the dialog.
Option Strict On
Option Explicit On 

Imports System

Partial Public Class FOptions

	Private WithEvents helpLabel As System.Windows.Forms.Label = New System.Windows.Forms.Label()

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	''' <summary>
	''' Set to True only during FOptions_Load; both SelectedIndexChanged handlers exit early while
	''' it is set.
	''' </summary>
	Private mblnBlockClickEvents As Boolean


	Private Sub FOptions_Load( _
   ByVal sender As Object, _
   ByVal e As System.EventArgs) Handles MyBase.Load

		Try
			' Setting the combo Text below can raise SelectedIndexChanged; with the flag set, the
			' handlers leave txtAlphabet and txtScript holding the stored values rather than a
			' preset string.
			mblnBlockClickEvents = True

			With cboAlphabet
				.Items.Add("English")
				.Items.Add("French")
				.Items.Add("Spanish")
				.Items.Add("German")
				.Items.Add("Italian")
				.Items.Add("Danish")
				.Items.Add("Swedish")
				.Items.Add("Portuguese")
				.Items.Add("Dutch")
				.Items.Add("Finnish")
				.Items.Add("Custom")
				.Text = AppSettings.AlphabetName
			End With

			' Loaded after the combo, so the stored and possibly edited alphabet is what shows,
			' even when it differs from the named preset.
			txtAlphabet.Text = AppSettings.Alphabet

			With cboScript
				.Items.Add("English")
				.Items.Add("French")
				.Items.Add("Spanish")
				.Items.Add("German")
				.Items.Add("Italian")
				.Items.Add("Danish")
				.Items.Add("Swedish")
				.Items.Add("Portuguese")
				.Items.Add("Dutch")
				.Items.Add("Finnish")
				.Items.Add("Custom")
				.Text = AppSettings.LangScriptName
			End With

			txtScript.Text = AppSettings.LangScript
			chkStartPage.Checked = AppSettings.StartPage

			' This line is skipped if loading throws, and the flag then stays True, so the combo
			' handlers do nothing for the rest of the dialog's life.
			mblnBlockClickEvents = False

		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

	Private Sub btnOK_Click( _
	 ByVal sender As Object, _
	 ByVal e As System.EventArgs) Handles btnOK.Click

		Try
			Workspace.Cursor = System.Windows.Forms.Cursors.WaitCursor

			' Whitespace-only text counts as empty here, but the value stored below is not
			' trimmed.
			If txtAlphabet.Text.Trim() = String.Empty Then
				MessageBox.Show("Alphabet cannot be empty.", Workspace.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Exit Sub
			End If

			' An empty script exits here before the alphabet is stored, and the dialog stays open.
			If txtScript.Text.Trim() <> String.Empty Then
				' Values are stored lowercased, so typing "ABC" saves "abc"; the combo names are
				' stored as shown.
				AppSettings.Alphabet = txtAlphabet.Text.ToLower()
				AppSettings.AlphabetName = cboAlphabet.Text
				AppSettings.LangScript = txtScript.Text.ToLower()
				AppSettings.LangScriptName = cboScript.Text
			Else
				MessageBox.Show("Script cannot be empty.", Workspace.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Exit Sub
			End If

			' Only a "Custom" selection updates the saved custom text, which the
			' SelectedIndexChanged handler restores when Custom is picked again. A preset choice
			' leaves the earlier custom text intact.
			If cboAlphabet.Text = "Custom" Then
				AppSettings.CustomAlphabet = txtAlphabet.Text.ToLower()
			End If

			If cboScript.Text = "Custom" Then
				AppSettings.CustomScript = txtScript.Text.ToLower()
			End If

			AppSettings.StartPage = chkStartPage.Checked

			'Perform Reset of Defaults, if any.
			Dim strPath As String = String.Empty
			' The file is removed now, and BlockAppSettingsSave is set so that the settings held
			' in memory are not written back over the deletion.
			If chkApplicationSettings.Checked = True Then
				strPath = ApplicationDataFolder & "\appsettings.xml"
				If System.IO.File.Exists(strPath) Then
					System.IO.File.Delete(strPath)
				End If
				[Global].BlockAppSettingsSave = True
			End If

			If chkWorksheetSettings.Checked = True Then

				Dim MyDir As New System.IO.DirectoryInfo(ApplicationDataFolder)
				Dim MyFiles() As System.IO.FileInfo

				Try
					' If the folder cannot be listed, the sub returns without closing the dialog
					' or setting BlockWorksheetSettingsSave. The alphabet and script values set
					' above stay stored, and the Finally block still restores the cursor.
					MyFiles = MyDir.GetFiles
				Catch Ex As System.Exception
					Exit Sub
				End Try

				Try
					For Each MyFile As System.IO.FileInfo In MyFiles
						' Deletes every .xml file in the data folder except appsettings.xml and
						' globalformatting.xml.
						If MyFile.Extension = ".xml" And MyFile.Name <> "appsettings.xml" And MyFile.Name <> "globalformatting.xml" Then
							MyFile.Delete()
						End If
					Next
				Catch ex As System.Exception
					HandleException(Me.Name, ex)
				End Try
				' Set even if a deletion threw, because the inner Catch only reports the error.
				[Global].BlockWorksheetSettingsSave = True
			End If

			' Reached only after all checks pass, so any early Exit Sub keeps the dialog open.
			Me.Close()

		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		Finally
			' Runs on every exit path, including the Exit Sub returns inside the Try.
			Workspace.Cursor = System.Windows.Forms.Cursors.Default
		End Try

	End Sub

	Private Sub btnCancel_Click( _
	 ByVal sender As Object, _
	 ByVal e As System.EventArgs) Handles btnCancel.Click

		' Discards edits made in the controls. Only btnTipsReset_Click has already written to
		' AppSettings.
		Me.Close()

	End Sub

	Private Sub btnHelp_Click( _
	 ByVal sender As Object, _
	 ByVal e As System.EventArgs) Handles btnHelp.Click

		Try
			' No separator is inserted between StartupPath and Workspace.HelpFile.
			Help.ShowHelp(Me, Application.StartupPath & Workspace.HelpFile, HelpNavigator.Topic, "/Options.htm")
		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

	Private Sub cboAlphabet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAlphabet.SelectedIndexChanged

		Try
			If mblnBlockClickEvents = True Then
				Exit Sub
			End If

			' Picking a preset replaces the alphabet text with that language's letters, and
			' "Custom" brings back the last saved custom alphabet. Text that matches no case
			' leaves the box unchanged.
			Select Case cboAlphabet.Text
				Case "English"
					txtAlphabet.Text = "abcdefghijklmnopqrstuvwxyz"
				Case "French"
					txtAlphabet.Text = "abcdefghijklmnopqrstuvwxyz"
				Case "Spanish"
					txtAlphabet.Text = "abcdefghijklmnñopqrstuvwxyz"
				Case "German"
					txtAlphabet.Text = "abcdefghijklmnopqrstuvwxyz"
				Case "Italian"
					txtAlphabet.Text = "abcdefghilmnopqrstuvz"
				Case "Danish"
					txtAlphabet.Text = "abcdefghijklmnopqrstuvwxyzæøå"
				Case "Swedish"
					txtAlphabet.Text = "abcdefghijklmnopqrstuvwxyzåäö"
				Case "Portuguese"
					txtAlphabet.Text = "abcdefghijlmnopqrstuvxz"
				Case "Dutch"
					txtAlphabet.Text = "abcdefghijklmnopqrstuvwxyz"
				Case "Finnish"
					txtAlphabet.Text = "abcdefghijklmnopqrstuvwxyzåäö"
				Case "Custom"
					txtAlphabet.Text = AppSettings.CustomAlphabet
			End Select

		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

	Private Sub cboScript_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboScript.SelectedIndexChanged

		Try
			If mblnBlockClickEvents = True Then
				Exit Sub
			End If

			' Uses the same mapping as the alphabet handler, but these strings include accented
			' letters, so a language's script can be longer than its alphabet.
			Select Case cboScript.Text
				Case "English"
					txtScript.Text = "abcdefghijklmnopqrstuvwxyz"
				Case "French"
					txtScript.Text = "aàâbcçdeéêëèfghïiîjklmnoôœpqrstuùûvwxyz"
				Case "Spanish"
					txtScript.Text = "aábcdeéfghiíjklmnñoópqrstuúüvwxyz"
				Case "German"
					txtScript.Text = "abcdefghijklmnopqrstuvwxyzäöüß"
				Case "Italian"
					txtScript.Text = "aàbcdeèéfghiìîíjklmnoòópqrstuùúvwxyz"
				Case "Danish"
					txtScript.Text = "abcdefghijklmnopqrstuvwxyzæøå"
				Case "Swedish"
					txtScript.Text = "abcdefghijklmnopqrstuvwxyzåäö"
				Case "Portuguese"
					txtScript.Text = "aàáâãbcçdeéêfghiíjklmnoòóôõpqrstuúûüvwxyz"
				Case "Dutch"
					txtScript.Text = "aàáäâbcdeéêëèfghiìîíïjklmnoòóôöpqrstuùúüûvwxyz"
				Case "Finnish"
					txtScript.Text = "abcdefghijklmnopqrstuvwxyzåäö"
				Case "Custom"
					txtScript.Text = AppSettings.CustomScript
			End Select

		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

	Private Sub btnTipsReset_Click( _
	 ByVal sender As System.Object, _
	 ByVal e As System.EventArgs) Handles btnTipsReset.Click

		Try
			' Sets all four tip flags back to True immediately, before OK or Cancel is chosen.
			With AppSettings.PopTips

				.PopTip1 = True
				.PopTip2 = True
				.PopTip3 = True
				.PopTip4 = True
			End With

		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

End Class
