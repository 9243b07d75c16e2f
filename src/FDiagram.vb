''' <summary>
''' Start Page "The Big Picture": an overview picture (a blank placeholder) and Close.
''' </summary>
Partial Public Class FDiagram

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

End Class
