Partial Public Class FRiddleEditor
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

	Friend WithEvents lblFiles As System.Windows.Forms.Label
	Friend WithEvents lstFiles As System.Windows.Forms.ListBox
	Friend WithEvents lblItems As System.Windows.Forms.Label
	Friend WithEvents lstItems As System.Windows.Forms.ListBox
	Friend WithEvents lblText As System.Windows.Forms.Label
	Friend WithEvents txtText As System.Windows.Forms.TextBox
	Friend WithEvents btnAdd As System.Windows.Forms.Button
	Friend WithEvents btnChange As System.Windows.Forms.Button
	Friend WithEvents btnDelete As System.Windows.Forms.Button
	Friend WithEvents btnSave As System.Windows.Forms.Button
	Friend WithEvents btnClose As System.Windows.Forms.Button
	'REQUIRED BY THE WINDOWS FORM DESIGNER
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblFiles = New System.Windows.Forms.Label()
		Me.lstFiles = New System.Windows.Forms.ListBox()
		Me.lblItems = New System.Windows.Forms.Label()
		Me.lstItems = New System.Windows.Forms.ListBox()
		Me.lblText = New System.Windows.Forms.Label()
		Me.txtText = New System.Windows.Forms.TextBox()
		Me.btnAdd = New System.Windows.Forms.Button()
		Me.btnChange = New System.Windows.Forms.Button()
		Me.btnDelete = New System.Windows.Forms.Button()
		Me.btnSave = New System.Windows.Forms.Button()
		Me.btnClose = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'lblFiles
		'
		Me.lblFiles.Location = New System.Drawing.Point(8, 8)
		Me.lblFiles.Name = "lblFiles"
		Me.lblFiles.Size = New System.Drawing.Size(160, 16)
		Me.lblFiles.TabIndex = 0
		Me.lblFiles.Text = "Files:"
		'
		'lstFiles
		'
		Me.lstFiles.Location = New System.Drawing.Point(8, 24)
		Me.lstFiles.Name = "lstFiles"
		Me.lstFiles.Size = New System.Drawing.Size(160, 264)
		Me.lstFiles.Sorted = True
		Me.lstFiles.TabIndex = 1
		'
		'lblItems
		'
		Me.lblItems.Location = New System.Drawing.Point(176, 8)
		Me.lblItems.Name = "lblItems"
		Me.lblItems.Size = New System.Drawing.Size(400, 16)
		Me.lblItems.TabIndex = 2
		Me.lblItems.Text = "Quotations and riddles:"
		'
		'lstItems
		'
		Me.lstItems.HorizontalScrollbar = True
		Me.lstItems.Location = New System.Drawing.Point(176, 24)
		Me.lstItems.Name = "lstItems"
		Me.lstItems.Size = New System.Drawing.Size(400, 186)
		Me.lstItems.TabIndex = 3
		'
		'lblText
		'
		Me.lblText.Location = New System.Drawing.Point(176, 216)
		Me.lblText.Name = "lblText"
		Me.lblText.Size = New System.Drawing.Size(400, 16)
		Me.lblText.TabIndex = 4
		Me.lblText.Text = "Text:"
		'
		'txtText
		'
		Me.txtText.Location = New System.Drawing.Point(176, 232)
		Me.txtText.Multiline = True
		Me.txtText.Name = "txtText"
		Me.txtText.Size = New System.Drawing.Size(400, 56)
		Me.txtText.TabIndex = 5
		'
		'btnAdd
		'
		Me.btnAdd.Location = New System.Drawing.Point(176, 298)
		Me.btnAdd.Name = "btnAdd"
		Me.btnAdd.Size = New System.Drawing.Size(75, 23)
		Me.btnAdd.TabIndex = 6
		Me.btnAdd.Text = "Add"
		'
		'btnChange
		'
		Me.btnChange.Location = New System.Drawing.Point(257, 298)
		Me.btnChange.Name = "btnChange"
		Me.btnChange.Size = New System.Drawing.Size(75, 23)
		Me.btnChange.TabIndex = 7
		Me.btnChange.Text = "Change"
		'
		'btnDelete
		'
		Me.btnDelete.Location = New System.Drawing.Point(338, 298)
		Me.btnDelete.Name = "btnDelete"
		Me.btnDelete.Size = New System.Drawing.Size(75, 23)
		Me.btnDelete.TabIndex = 8
		Me.btnDelete.Text = "Delete"
		'
		'btnSave
		'
		Me.btnSave.Location = New System.Drawing.Point(420, 298)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(75, 23)
		Me.btnSave.TabIndex = 9
		Me.btnSave.Text = "Save"
		'
		'btnClose
		'
		Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnClose.Location = New System.Drawing.Point(501, 298)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.Size = New System.Drawing.Size(75, 23)
		Me.btnClose.TabIndex = 10
		Me.btnClose.Text = "Close"
		'
		'FRiddleEditor
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnClose
		Me.ClientSize = New System.Drawing.Size(584, 330)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.btnDelete)
		Me.Controls.Add(Me.btnChange)
		Me.Controls.Add(Me.btnAdd)
		Me.Controls.Add(Me.txtText)
		Me.Controls.Add(Me.lblText)
		Me.Controls.Add(Me.lstItems)
		Me.Controls.Add(Me.lblItems)
		Me.Controls.Add(Me.lstFiles)
		Me.Controls.Add(Me.lblFiles)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FRiddleEditor"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Quotation and Riddle Editor"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

End Class
