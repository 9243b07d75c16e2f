<System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Public Class OpenPictureDialog
    Inherits System.Windows.Forms.Design.FileNameEditor
    Private m_strModuleName As String = "OpenPictureDialog"

    Protected Overloads Overrides Sub InitializeDialog(ByVal openFileDialog As OpenFileDialog)
        Try
            With openFileDialog
                ' The description names seven extensions, but the pattern also accepts .jpeg and
                ' .tiff, nine in all.
                .Filter = "Image Files (*.bmp;*.gif;*.jpg;*.png;*.tif;*.wmf;*.emf)|*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.tif;*.tiff;*.wmf;*.emf"
                .InitialDirectory = MUtilities.AppSettings.ClipartFolder
            End With
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the dialog set up by InitializeDialog and returns the chosen file, or the old value on
    ''' Cancel. Mono's FileNameEditor.EditValue only throws NotImplementedException.
    ''' </summary>
    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Using objDialog As New OpenFileDialog
            InitializeDialog(objDialog)
            If objDialog.ShowDialog() = DialogResult.OK Then Return objDialog.FileName
        End Using
        Return value
    End Function
End Class
