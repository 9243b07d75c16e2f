Partial Public Class FDiagram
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

	Friend WithEvents picDiagram As System.Windows.Forms.PictureBox
	Friend WithEvents btnClose As System.Windows.Forms.Button
	'REQUIRED BY THE WINDOWS FORM DESIGNER
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.picDiagram = New System.Windows.Forms.PictureBox()
		Me.btnClose = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'picDiagram
		'
		Me.picDiagram.BackColor = System.Drawing.Color.White
		Me.picDiagram.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picDiagram.Location = New System.Drawing.Point(9, 9)
		Me.picDiagram.Name = "picDiagram"
		Me.picDiagram.Size = New System.Drawing.Size(600, 400)
		Me.picDiagram.TabIndex = 0
		Me.picDiagram.TabStop = False
		'
		'btnClose
		'
		Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnClose.Location = New System.Drawing.Point(519, 418)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.Size = New System.Drawing.Size(90, 23)
		Me.btnClose.TabIndex = 1
		Me.btnClose.Text = "Close"
		'
		'FDiagram
		'
		Me.AcceptButton = Me.btnClose
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnClose
		Me.ClientSize = New System.Drawing.Size(618, 450)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.picDiagram)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FDiagram"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "The Big Picture"
		Me.ResumeLayout(False)

	End Sub

End Class
