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

		lblName.Text = My.Application.Info.Title

	End Sub

End Class
