''' <summary>
''' Help > About: the program's name and version, taken from the assembly, and OK.
''' </summary>
Partial Public Class FAbout

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	Private Sub FAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Try
			lblName.Text = My.Application.Info.Title
			lblVersion.Text = "Version " & My.Application.Info.Version.ToString

		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

End Class
