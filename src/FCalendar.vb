''' <summary>
''' Tools > Calendar: a month calendar to look at, and Close. Nothing is returned to the caller.
''' </summary>
Partial Public Class FCalendar

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

End Class
