<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class TextEditor
    Inherits System.Drawing.Design.UITypeEditor
    Private m_strModuleName As String = "TextEditor"
    ' Uses the Event EditValue
    Private edSvc As System.Windows.Forms.Design.IWindowsFormsEditorService

    ' The instructions editor is shown as a modal dialog, so show it with an ellipsis button.
    Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        ' A null value becomes an empty string through Convert.ToString before the form sees it.
        Try
            ' Make sure provider and context are not null (Nothing)
            If Not context Is Nothing And Not context.Instance Is Nothing And Not provider Is Nothing Then
                ' Request an edit service from the current context
                edSvc = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
                ' Create the editor form
                Dim InstertEdit As New FInstructionsEditor
                ' Set the current instructions
                InstertEdit.Instructions = Convert.ToString(value)
                ' Show the form
                edSvc.ShowDialog(InstertEdit)
                ' Return the edited instructions
                value = InstertEdit.Instructions
            End If
            ' The Instructions property is read back whatever the dialog result, so the form alone
            ' decides whether closing without saving keeps the old text.
            Return value
        Catch ex As Exception
            ' On an exception the function falls through and returns Nothing.
            HandleException(m_strModuleName, ex)
        End Try
    End Function

    ' Indicate that the editor is shown as a modal dialog
    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Try
            If Not context Is Nothing And Not context.Instance Is Nothing Then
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
