<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class BadWordOptions
    Inherits System.Drawing.Design.UITypeEditor
    Private m_strModuleName As String = "BadWordOptions"
    ' Uses the Event EditValue
    Private edSvc As System.Windows.Forms.Design.IWindowsFormsEditorService

    ' The bad word options editor is shown as a modal dialog, so show it with an ellipsis button.
    Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        ' Any exception goes to HandleException and the value is then passed back as it stands.
        Try
            ' Make sure provider and context are not null (Nothing)
            If Not context Is Nothing AndAlso Not context.Instance Is Nothing AndAlso Not provider Is Nothing Then
                ' Request an edit service from the current context
                edSvc = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
                ' Create the editor form
                Dim frmSel As New FBadWordOptions
                ' Set the current options
                frmSel.txtHidden.Text = Convert.ToString(value)
                ' Show the form
                edSvc.ShowDialog(frmSel)
                ' Return the edited options
                value = frmSel.txtHidden.Text
                frmSel.Dispose()
            End If
            ' When the context or provider is missing, the value comes back untouched. Otherwise
            ' it is whatever txtHidden held when the dialog closed, whichever button closed it.
            Return value
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
            Return value
        End Try
    End Function

    ' Indicate that the editor is shown as a modal dialog
    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Try
            ' Without a context instance the base style is used, which gives no ellipsis button.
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
