''' <summary>
''' Select Quotation or Riddle (Tools, Ctrl+Q, and the property grid's QuotationSelector): lists
''' the entries of the .vqr files. The caller presets LabelSelection, picking an entry replaces its
''' text, and the caller reads it back on OK.
''' </summary>
Partial Public Class FQuotationSelector

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		Try
			lstQuotations.Items.AddRange(FRiddleEditor.ReadAllQuotations().ToArray())
		Catch ex As System.Exception
			HandleException(Me.Name, ex)
		End Try

	End Sub

	Private Sub lstQuotations_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstQuotations.SelectedIndexChanged

		If lstQuotations.SelectedIndex >= 0 Then
			LabelSelection.Text = CStr(lstQuotations.SelectedItem)
		End If

	End Sub

End Class
