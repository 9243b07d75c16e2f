Partial Public Class FCalendar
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

	Friend WithEvents calMonth As System.Windows.Forms.MonthCalendar
	Friend WithEvents btnClose As System.Windows.Forms.Button
	'REQUIRED BY THE WINDOWS FORM DESIGNER
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.calMonth = New System.Windows.Forms.MonthCalendar()
		Me.btnClose = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'calMonth
		'
		Me.calMonth.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericSansSerif, 8.0!)
		Me.calMonth.Location = New System.Drawing.Point(9, 9)
		Me.calMonth.Name = "calMonth"
		Me.calMonth.TabIndex = 0
		'
		'btnClose
		'
		Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnClose.Location = New System.Drawing.Point(49, 152)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.Size = New System.Drawing.Size(90, 23)
		Me.btnClose.TabIndex = 1
		Me.btnClose.Text = "Close"
		'
		'FCalendar
		'
		Me.AcceptButton = Me.btnClose
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnClose
		Me.ClientSize = New System.Drawing.Size(188, 184)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.calMonth)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FCalendar"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Calendar"
		Me.ResumeLayout(False)

	End Sub

End Class
