Partial Public Class FBadWordOptions
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents txtHidden As System.Windows.Forms.TextBox
	Friend WithEvents chkBadWordCheck As System.Windows.Forms.CheckBox
	Friend WithEvents lblWords As System.Windows.Forms.Label
	Friend WithEvents lstWords As System.Windows.Forms.ListBox
	Friend WithEvents txtWord As System.Windows.Forms.TextBox
	Friend WithEvents btnAdd As System.Windows.Forms.Button
	Friend WithEvents btnRemove As System.Windows.Forms.Button
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	'REQUIRED BY THE WINDOWS FORM DESIGNER
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.txtHidden = New System.Windows.Forms.TextBox()
		Me.chkBadWordCheck = New System.Windows.Forms.CheckBox()
		Me.lblWords = New System.Windows.Forms.Label()
		Me.lstWords = New System.Windows.Forms.ListBox()
		Me.txtWord = New System.Windows.Forms.TextBox()
		Me.btnAdd = New System.Windows.Forms.Button()
		Me.btnRemove = New System.Windows.Forms.Button()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'txtHidden
		'
		Me.txtHidden.Location = New System.Drawing.Point(8, 212)
		Me.txtHidden.Name = "txtHidden"
		Me.txtHidden.Size = New System.Drawing.Size(40, 20)
		Me.txtHidden.TabIndex = 9
		Me.txtHidden.Visible = False
		'
		'chkBadWordCheck
		'
		Me.chkBadWordCheck.Location = New System.Drawing.Point(8, 8)
		Me.chkBadWordCheck.Name = "chkBadWordCheck"
		Me.chkBadWordCheck.Size = New System.Drawing.Size(300, 20)
		Me.chkBadWordCheck.TabIndex = 0
		Me.chkBadWordCheck.Text = "Check the worksheet for bad words"
		'
		'lblWords
		'
		Me.lblWords.Location = New System.Drawing.Point(8, 36)
		Me.lblWords.Name = "lblWords"
		Me.lblWords.Size = New System.Drawing.Size(200, 16)
		Me.lblWords.TabIndex = 1
		Me.lblWords.Text = "Bad words:"
		'
		'lstWords
		'
		Me.lstWords.Location = New System.Drawing.Point(8, 52)
		Me.lstWords.Name = "lstWords"
		Me.lstWords.Size = New System.Drawing.Size(200, 147)
		Me.lstWords.Sorted = True
		Me.lstWords.TabIndex = 2
		'
		'txtWord
		'
		Me.txtWord.Location = New System.Drawing.Point(216, 52)
		Me.txtWord.Name = "txtWord"
		Me.txtWord.Size = New System.Drawing.Size(120, 20)
		Me.txtWord.TabIndex = 3
		'
		'btnAdd
		'
		Me.btnAdd.Location = New System.Drawing.Point(216, 78)
		Me.btnAdd.Name = "btnAdd"
		Me.btnAdd.Size = New System.Drawing.Size(120, 23)
		Me.btnAdd.TabIndex = 4
		Me.btnAdd.Text = "Add"
		'
		'btnRemove
		'
		Me.btnRemove.Location = New System.Drawing.Point(216, 106)
		Me.btnRemove.Name = "btnRemove"
		Me.btnRemove.Size = New System.Drawing.Size(120, 23)
		Me.btnRemove.TabIndex = 5
		Me.btnRemove.Text = "Remove"
		'
		'btnOK
		'
		Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOK.Location = New System.Drawing.Point(180, 210)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(75, 23)
		Me.btnOK.TabIndex = 6
		Me.btnOK.Text = "OK"
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(261, 210)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 7
		Me.btnCancel.Text = "Cancel"
		'
		'FBadWordOptions
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(344, 242)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.btnRemove)
		Me.Controls.Add(Me.btnAdd)
		Me.Controls.Add(Me.txtWord)
		Me.Controls.Add(Me.lstWords)
		Me.Controls.Add(Me.lblWords)
		Me.Controls.Add(Me.chkBadWordCheck)
		Me.Controls.Add(Me.txtHidden)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FBadWordOptions"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Bad Word Checker"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

End Class
