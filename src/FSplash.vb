''' <summary>
''' Splash window. MStart shows it before the workspace runs, and FWorkspace.LoadRoutines closes
''' it once the main window is set up. Nothing here may throw: MStart creates it in a field
''' initializer.
''' </summary>
Partial Public Class FSplash

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	''' <summary>
	''' The name is drawn on the form itself: MStart.Main refreshes the splash before any message
	''' loop runs, and only the form's own surface gets painted then, not child controls.
	''' </summary>
	Private Sub FSplash_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		Dim fmtCenter As New StringFormat
		fmtCenter.Alignment = StringAlignment.Center
		fmtCenter.LineAlignment = StringAlignment.Center
		e.Graphics.DrawString(My.Application.Info.Title & vbCrLf & vbCrLf & "Loading...", Me.Font, Brushes.DimGray, New RectangleF(0, 0, Me.ClientSize.Width, Me.ClientSize.Height), fmtCenter)
	End Sub

End Class
