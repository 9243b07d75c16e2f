Imports System.ComponentModel.Design
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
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
            If Not context Is Nothing AndAlso Not context.Instance Is Nothing AndAlso Not provider Is Nothing Then
                ' Request an edit service from the current context
                edSvc = CType(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
                ' Create the editor form
                Dim frmEditor As New FInstructionsEditor
                ' Set the current instructions
                frmEditor.Instructions = Convert.ToString(value)
                ' Show the form
                edSvc.ShowDialog(frmEditor)
                ' Return the edited instructions
                value = frmEditor.Instructions
                frmEditor.Dispose()
            End If
            ' The Instructions property is read back whatever the dialog result, so the form alone
            ' decides whether closing without saving keeps the old text.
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

<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class EditorFont
    Inherits System.Drawing.Design.UITypeEditor
    Private m_strModuleName As String = "EditorFont"
    ''' <summary>
    ''' Created on first edit and then reused, so later edits through this editor instance share one
    ''' FontDialog.
    ''' </summary>
    Private editor As FontDialog

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        If editor Is Nothing Then
            editor = New FontDialog
        End If
        Dim strFont As String = CType(value, String)
        ' These settings limit the dialog to existing non-vector fonts, with no simulated styles,
        ' effects, colour or script choice.
        editor.AllowVectorFonts = False
        editor.AllowSimulations = False
        editor.FontMustExist = True
        editor.ShowEffects = False
        editor.ShowColor = False
        editor.AllowScriptChange = False
        ' Create a new font from the specified string
        editor.Font = MUtilities.GetFontFromShortString(strFont)
        ' The dialog result is not checked; the string is rebuilt from editor.Font either way.
        ' With no Try block here, conversion errors reach the grid.
        editor.ShowDialog()
        ' Set the String Value to the selected font string
        strFont = MUtilities.GetShortStringFromFont(editor.Font)
        Return strFont
    End Function
End Class

<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class EditorColor
    Inherits System.Drawing.Design.UITypeEditor
    Private m_strModuleName As String = "EditorColor"
    ''' <summary>
    ''' Same lazy, reused dialog as in EditorFont.
    ''' </summary>
    Private editor As ColorDialog

    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Try
            If editor Is Nothing Then
                editor = New ColorDialog
            End If
            Dim strColor As String = CType(value, String)
            ' Convert the string value to a color 
            editor.Color = MUtilities.GetColorFromString(strColor)
            editor.ShowDialog()
            ' Convert the selected color to a string value for the property
            strColor = MUtilities.GetStringFromColor(editor.Color)
            Return strColor
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Function

    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Because GetPaintValueSupported returns True, the grid calls this to draw a colour swatch in
    ''' e.Bounds beside the text.
    ''' </summary>
    Public Overrides Sub PaintValue(ByVal e As System.Drawing.Design.PaintValueEventArgs)
        Try
            'Draw a color filled rectangle for the value
            Dim color As Color = MUtilities.GetColorFromString(CType(e.Value, String))
            Dim brush As SolidBrush = New SolidBrush(color)
            e.Graphics.FillRectangle(brush, e.Bounds)
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
End Class
