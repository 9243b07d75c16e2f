Friend Module MStart

#Region "Member Variables"

    '
    '   Module name for error logging.
    '
    Private m_strModuleName As String = "Start"

    '
    '   Splash form
    '
    Friend Splash As New FSplash

#End Region

#Region "Properties"

    '
    '   The main workspace form.
    '
    Public WithEvents Workspace As New FWorkspace

#End Region

#Region "Public Methods"

    '
    '   Entry point for the application.
    '
    '
    <STAThread()>
    Public Sub Main(args() As String)
        Try
            ' Show the Form
            [Global].LiteEdition = True
            Splash.Show()
            ' No message loop runs yet, so this forces the splash to paint now.
            Splash.Refresh()

            Dim realArg As String
            Dim arg As String

            ' Change the cursor to an hourglass while we are
            'starting up the main form.
            Cursor.Current = Cursors.WaitCursor
            Cursor.Show()

            ' If there is an argument then the app was started by
            'the user's opening a file
            arg = ""
            realArg = ""
            ' Arguments are rejoined with single spaces, so a path split at its spaces is rebuilt;
            ' the space added after the last argument is dropped below.
            For Each arg In args
                realArg = realArg & arg & " "
            Next
            ' With no arguments, or only blank ones, OpenWithFilePath is left unset.
            If realArg.Trim <> "" Then [Global].OpenWithFilePath = realArg.Remove(realArg.Length - 1)

            ' Start the application.
            Try
                ' Blocks until the workspace closes.
                Application.Run(Workspace)
            Catch ex As System.TypeInitializationException
                MExceptionHandler.HandleException(m_strModuleName, ex)
            End Try

        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)

        Finally
            ' Change the cursor back.
            Cursor.Current = Cursors.Default

        End Try

    End Sub

#End Region

End Module
