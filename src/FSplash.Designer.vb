Partial Public Class FSplash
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

	Friend WithEvents lblName As System.Windows.Forms.Label
	Friend WithEvents lblLoading As System.Windows.Forms.Label
	'REQUIRED BY THE WINDOWS FORM DESIGNER
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblName = New System.Windows.Forms.Label()
		Me.lblLoading = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'lblName
		'
		Me.lblName.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericSansSerif, 14.0!, System.Drawing.FontStyle.Bold)
		Me.lblName.ForeColor = System.Drawing.Color.DimGray
		Me.lblName.Location = New System.Drawing.Point(10, 30)
		Me.lblName.Name = "lblName"
		Me.lblName.Size = New System.Drawing.Size(380, 40)
		Me.lblName.TabIndex = 0
		Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblLoading
		'
		Me.lblLoading.ForeColor = System.Drawing.Color.DimGray
		Me.lblLoading.Location = New System.Drawing.Point(10, 80)
		Me.lblLoading.Name = "lblLoading"
		Me.lblLoading.Size = New System.Drawing.Size(380, 20)
		Me.lblLoading.TabIndex = 1
		Me.lblLoading.Text = "Loading..."
		Me.lblLoading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'FSplash
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(400, 130)
		Me.Controls.Add(Me.lblLoading)
		Me.Controls.Add(Me.lblName)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Name = "FSplash"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "FSplash"
		Me.ResumeLayout(False)

	End Sub

End Class
