Partial Public Class FWordListEditor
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

	Friend WithEvents lblWordLists As System.Windows.Forms.Label
	Friend WithEvents lstWordLists As System.Windows.Forms.ListBox
	Friend WithEvents lblName As System.Windows.Forms.Label
	Friend WithEvents txtName As System.Windows.Forms.TextBox
	Friend WithEvents grdWords As System.Windows.Forms.DataGridView
	Friend WithEvents colWord As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents colClue As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents btnNew As System.Windows.Forms.Button
	Friend WithEvents btnDeleteWord As System.Windows.Forms.Button
	Friend WithEvents btnSave As System.Windows.Forms.Button
	Friend WithEvents btnSaveAs As System.Windows.Forms.Button
	Friend WithEvents btnClose As System.Windows.Forms.Button
	'REQUIRED BY THE WINDOWS FORM DESIGNER
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblWordLists = New System.Windows.Forms.Label()
		Me.lstWordLists = New System.Windows.Forms.ListBox()
		Me.lblName = New System.Windows.Forms.Label()
		Me.txtName = New System.Windows.Forms.TextBox()
		Me.grdWords = New System.Windows.Forms.DataGridView()
		Me.colWord = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colClue = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.btnNew = New System.Windows.Forms.Button()
		Me.btnDeleteWord = New System.Windows.Forms.Button()
		Me.btnSave = New System.Windows.Forms.Button()
		Me.btnSaveAs = New System.Windows.Forms.Button()
		Me.btnClose = New System.Windows.Forms.Button()
		CType(Me.grdWords, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'lblWordLists
		'
		Me.lblWordLists.Location = New System.Drawing.Point(8, 8)
		Me.lblWordLists.Name = "lblWordLists"
		Me.lblWordLists.Size = New System.Drawing.Size(160, 16)
		Me.lblWordLists.TabIndex = 0
		Me.lblWordLists.Text = "Word lists:"
		'
		'lstWordLists
		'
		Me.lstWordLists.Location = New System.Drawing.Point(8, 24)
		Me.lstWordLists.Name = "lstWordLists"
		Me.lstWordLists.Size = New System.Drawing.Size(160, 290)
		Me.lstWordLists.Sorted = True
		Me.lstWordLists.TabIndex = 1
		'
		'lblName
		'
		Me.lblName.Location = New System.Drawing.Point(176, 11)
		Me.lblName.Name = "lblName"
		Me.lblName.Size = New System.Drawing.Size(40, 16)
		Me.lblName.TabIndex = 2
		Me.lblName.Text = "Name:"
		'
		'txtName
		'
		Me.txtName.Location = New System.Drawing.Point(220, 8)
		Me.txtName.Name = "txtName"
		Me.txtName.Size = New System.Drawing.Size(356, 20)
		Me.txtName.TabIndex = 3
		Me.txtName.Text = "My Word List"
		'
		'grdWords
		'
		Me.grdWords.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colWord, Me.colClue})
		Me.grdWords.Location = New System.Drawing.Point(176, 36)
		Me.grdWords.Name = "grdWords"
		Me.grdWords.Size = New System.Drawing.Size(400, 278)
		Me.grdWords.TabIndex = 4
		'
		'colWord
		'
		Me.colWord.HeaderText = "Word"
		Me.colWord.Name = "colWord"
		Me.colWord.Width = 120
		'
		'colClue
		'
		Me.colClue.HeaderText = "Clue"
		Me.colClue.Name = "colClue"
		Me.colClue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
		'
		'btnNew
		'
		Me.btnNew.Location = New System.Drawing.Point(8, 324)
		Me.btnNew.Name = "btnNew"
		Me.btnNew.Size = New System.Drawing.Size(90, 23)
		Me.btnNew.TabIndex = 5
		Me.btnNew.Text = "New List"
		'
		'btnDeleteWord
		'
		Me.btnDeleteWord.Location = New System.Drawing.Point(176, 324)
		Me.btnDeleteWord.Name = "btnDeleteWord"
		Me.btnDeleteWord.Size = New System.Drawing.Size(90, 23)
		Me.btnDeleteWord.TabIndex = 6
		Me.btnDeleteWord.Text = "Delete Word"
		'
		'btnSave
		'
		Me.btnSave.Location = New System.Drawing.Point(296, 324)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(90, 23)
		Me.btnSave.TabIndex = 7
		Me.btnSave.Text = "Save"
		'
		'btnSaveAs
		'
		Me.btnSaveAs.Location = New System.Drawing.Point(391, 324)
		Me.btnSaveAs.Name = "btnSaveAs"
		Me.btnSaveAs.Size = New System.Drawing.Size(90, 23)
		Me.btnSaveAs.TabIndex = 8
		Me.btnSaveAs.Text = "Save As New"
		'
		'btnClose
		'
		Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnClose.Location = New System.Drawing.Point(486, 324)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.Size = New System.Drawing.Size(90, 23)
		Me.btnClose.TabIndex = 9
		Me.btnClose.Text = "Close"
		'
		'FWordListEditor
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnClose
		Me.ClientSize = New System.Drawing.Size(584, 356)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.btnSaveAs)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.btnDeleteWord)
		Me.Controls.Add(Me.btnNew)
		Me.Controls.Add(Me.grdWords)
		Me.Controls.Add(Me.txtName)
		Me.Controls.Add(Me.lblName)
		Me.Controls.Add(Me.lstWordLists)
		Me.Controls.Add(Me.lblWordLists)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FWordListEditor"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Word List Editor"
		CType(Me.grdWords, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

End Class
