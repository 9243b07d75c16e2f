''' <summary>
''' The program settings kept between runs. FWorkspace.SaveAppSettings writes them to
''' appsettings.xml with an XmlSerializer and MUtilities.GetAppSettings reads them back, so every
''' member that must be kept is a public read/write field of a serializable type. The defaults are
''' what a first run uses.
''' </summary>
Public Class CAppSettings

#Region " Settings "

    Public MainWindow As New CMainWindow
    'Page zoom, 0.3 to 1.0.
    Public Zoom As Single = 0.7!
    Public LargeToolbarIcons As Boolean = True
    Public StartPage As Boolean = True
    Public CurrentVersion As String = String.Empty
    'Alphabet and script are stored lower-case; the script supplies the filler letters of the grid.
    Public Alphabet As String = "abcdefghijklmnopqrstuvwxyz"
    Public AlphabetName As String = "English"
    Public LangScript As String = "abcdefghijklmnopqrstuvwxyz"
    Public LangScriptName As String = "English"
    Public CustomAlphabet As String = String.Empty
    Public CustomScript As String = String.Empty
    Public PopTips As New CPopTips
    'Entries are encoded with SimpleCrypt. Left empty here, because the serializer adds the stored
    'entries to this list.
    Public BadWordList As New CWordList

#End Region

#Region " Folders "

    ' The folders SetupMyDocFolders creates under My Documents. They are worked out from
    ' MyDocumentsFolder rather than stored, so the file can never point them elsewhere.
    Public ReadOnly Property WorksheetsFolder() As String
        Get
            Return MyDocumentsFolder & "\Schoolhouse Technologies\Worksheets"
        End Get
    End Property

    Public ReadOnly Property WordListsFolder() As String
        Get
            Return MyDocumentsFolder & "\Schoolhouse Technologies\Word Lists"
        End Get
    End Property

    ' No clipart folder is installed; pictures are looked for in the maker's folder.
    Public ReadOnly Property ClipartFolder() As String
        Get
            Return IO.Path.Combine(MyDocumentsFolder, "Schoolhouse Technologies")
        End Get
    End Property

#End Region

#Region " Nested Classes "

    ''' <summary>
    ''' Bounds of the main window in its normal state; WindowState holds a FormWindowState value.
    ''' </summary>
    Public Class CMainWindow
        Public Height As Integer = 740
        Public Width As Integer = 1000
        Public Left As Integer = 40
        Public Top As Integer = 40
        Public WindowState As Integer = FormWindowState.Normal
    End Class

    ''' <summary>
    ''' True shows the tip; Preferences sets them all back to True.
    ''' </summary>
    Public Class CPopTips
        Public PopTip1 As Boolean = True
        Public PopTip2 As Boolean = True
        Public PopTip3 As Boolean = True
        Public PopTip4 As Boolean = True
    End Class

#End Region

End Class
