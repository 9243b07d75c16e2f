''' <summary>
''' Program-wide flags. [Global] is a class nested in the module, so the same Shared storage is
''' reached both as [Global].X and as MGlobalVariables.Global.X.
''' </summary>
Module MGlobalVariables

    Public Class [Global]
        'Set at start-up by Sub Main.
        Public Shared LiteEdition As Boolean = False
        'The worksheet passed on the command line, opened once the workspace is loaded.
        Public Shared OpenWithFilePath As String = String.Empty
        'Draw the answers on the page.
        Public Shared ShowAnswers As Boolean = False
        'Set by the Preferences resets so the deleted settings are not written again on exit.
        Public Shared BlockAppSettingsSave As Boolean = False
        Public Shared BlockWorksheetSettingsSave As Boolean = False
    End Class

End Module
