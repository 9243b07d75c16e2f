Imports System.ComponentModel.Design

''' <summary>
''' Shows FQuotationSelector modally; the chosen quotation travels as the text of its LabelSelection
''' label.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class QuotationSelector
    Inherits System.Drawing.Design.UITypeEditor
    Private m_strModuleName As String = "QuotationSelector"
    ' Uses the Event EditValue
    Private edSvc As System.Windows.Forms.Design.IWindowsFormsEditorService

    ' The quotation selector is shown as a modal dialog, so show it with an ellipsis button.
    Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Try
            ' Make sure provider and context are not null (Nothing)
            If Not context Is Nothing AndAlso Not context.Instance Is Nothing AndAlso Not provider Is Nothing Then
                ' Request an edit service from the current context
                edSvc = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
                ' Create the selector form
                Dim frmSel As New FQuotationSelector
                ' Set the current selection
                frmSel.LabelSelection.Text = Convert.ToString(value)
                ' Show the form
                Select Case edSvc.ShowDialog(frmSel)
                    Case Windows.Forms.DialogResult.OK
                        ' Return the text from the current selection
                        value = frmSel.LabelSelection.Text
                    ' Only OK replaces the value. Cancel and any other result leave the incoming
                    ' value, so closing the form another way never changes the property.
                    Case Windows.Forms.DialogResult.Cancel
                        ' Do nothing
                End Select
                frmSel.Dispose()
            End If
            ' A missing context or provider returns the value unchanged without showing the form.
            Return value
        Catch ex As Exception
            ' After an exception the value is passed back as it stands.
            HandleException(m_strModuleName, ex)
            Return value
        End Try
    End Function

    ' Indicate that the editor is shown as a modal dialog
    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Try
            If Not context Is Nothing AndAlso Not context.Instance Is Nothing Then
                Return _
                   System.Drawing.Design.UITypeEditorEditStyle.Modal
            Else
                Return MyBase.GetEditStyle(context)
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Function
End Class
