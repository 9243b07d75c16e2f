Partial Public Class FQuotationSelector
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

	Friend WithEvents LabelSelection As System.Windows.Forms.Label
	Friend WithEvents lstQuotations As System.Windows.Forms.ListBox
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	'REQUIRED BY THE WINDOWS FORM DESIGNER
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.LabelSelection = New System.Windows.Forms.Label()
		Me.lstQuotations = New System.Windows.Forms.ListBox()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'LabelSelection
		'
		Me.LabelSelection.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LabelSelection.Location = New System.Drawing.Point(8, 8)
		Me.LabelSelection.Name = "LabelSelection"
		Me.LabelSelection.Size = New System.Drawing.Size(464, 56)
		Me.LabelSelection.TabIndex = 0
		'
		'lstQuotations
		'
		Me.lstQuotations.HorizontalScrollbar = True
		Me.lstQuotations.Location = New System.Drawing.Point(8, 72)
		Me.lstQuotations.Name = "lstQuotations"
		Me.lstQuotations.Size = New System.Drawing.Size(464, 212)
		Me.lstQuotations.TabIndex = 1
		'
		'btnOK
		'
		Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOK.Location = New System.Drawing.Point(316, 294)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(75, 23)
		Me.btnOK.TabIndex = 2
		Me.btnOK.Text = "OK"
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(397, 294)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 3
		Me.btnCancel.Text = "Cancel"
		'
		'FQuotationSelector
		'
		Me.AcceptButton = Me.btnOK
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(480, 326)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.lstQuotations)
		Me.Controls.Add(Me.LabelSelection)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FQuotationSelector"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Select Quotation or Riddle"
		Me.ResumeLayout(False)

	End Sub

End Class
