''' <summary>
''' Reports errors that the program catches and then carries on from. It is called from Sub Main,
''' from property getters and while drawing, so it must never throw.
''' </summary>
Module MExceptionHandler

#Region " Public Methods "

    ''' <summary>
    ''' Writes the module name and the exception to standard error. When a form is open, a message
    ''' box naming the module and the message is also shown; before any form exists (Sub Main)
    ''' and in unattended runs without forms, standard error is the only report.
    ''' </summary>
    Public Sub HandleException(ByVal moduleName As String, ByVal ex As Exception)
        Try
            Console.Error.WriteLine("Error in " & moduleName & ": " & ex.ToString)
            If Application.OpenForms.Count > 0 Then
                MessageBox.Show("An error occurred in " & moduleName & "." & Environment.NewLine & Environment.NewLine & ex.Message, _
                    "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch exIgnore As Exception
            'Reporting must never fail the caller.
        End Try
    End Sub

#End Region

End Module
