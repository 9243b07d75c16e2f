' Main window of the application: it hosts each open worksheet activity on its own tab, builds the
' DotNetBar menus, standard toolbar and status bar, and sends every menu and toolbar click to one
' handler that dispatches on item name. The tab title doubles as the activity's key in Activities,
' and ActiveActivity is kept pointing at the activity of the selected tab by the selection
' handler, which runs only while AllowTabProcessing is True. Loading, saving and opening go
' through XML worksheet files, and zoom and paging state is pushed both to the active activity and
' to the shared AppSettings. LoadRoutines must run first because it loads settings before the bars
' are built and disables the toolbars; the Closing handler closes tabs and serializes AppSettings
' back to disk.
Option Explicit On 
Option Strict On

Imports System
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Drawing.Printing
Imports Xceed.Grid
Imports Keyoti.RapidSpell

''' <summary>
''' Form that owns the workspace tab control and every toolbar item. Other modules reach it through
''' MStart.Workspace, so its public members are the ones used from outside.
''' </summary>
Friend Class FWorkspace

    ''' <summary>
    ''' Drawing surface created from this form once startup has finished; it is public so other code
    ''' can measure or draw against the form's device.
    ''' </summary>
    Public Graphics As System.Drawing.Graphics
    ''' <summary>
    ''' Progress bar item on the status bar, looked up by name from DotNetBarManager once the bars
    ''' exist; it is Nothing until SetupBars has run.
    ''' </summary>
    Public MyProgressBar As DevComponents.DotNetBar.ProgressBarItem
    ''' <summary>
    ''' Zoom combo on the standard toolbar. Its text is always kept in the form "NN%", and Zoom and
    ''' SaveAppSettings parse it back by trimming the percent sign.
    ''' </summary>
    Private m_cboZoom As DevComponents.DotNetBar.ComboBoxItem
    ''' <summary>
    ''' Close command item, enabled when a tab (the Start Page included) is open and disabled when
    ''' the last tab goes away.
    ''' </summary>
    Public m_btnClose As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' Status label that shows "page/total" for the active activity and is cleared whenever the
    ''' Start Page or no tab is showing.
    ''' </summary>
    Public m_lblStatusPage As DevComponents.DotNetBar.LabelItem
    Private m_lblStatusDate As DevComponents.DotNetBar.LabelItem
    ''' <summary>
    ''' Show Answers item; its Checked state is mirrored into [Global].ShowAnswers, which the
    ''' activities read when redrawing.
    ''' </summary>
    Public m_btnAnswers As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' Large and Small toolbar-size items act as a pair of radio choices: the click handler always
    ''' checks one and unchecks the other, and SaveAppSettings reads only the Large one.
    ''' </summary>
    Public m_btnToolbarButtonsLarge As DevComponents.DotNetBar.ButtonItem
    Public m_btnToolbarButtonsSmall As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' Standard toolbar visibility item; it is created hidden and checked, and is looked up by name
    ''' in SetupBars.
    ''' </summary>
    Public m_btnStandardToolbar As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' The standard toolbar bar itself, taken from DotNetBarManager.Bars by its name "Standard".
    ''' </summary>
    Public m_tbStandard As DevComponents.DotNetBar.Bar
    Private m_btnZoomIn As DevComponents.DotNetBar.ButtonItem
    Private m_btnZoomOut As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' True only while code writes the zoom combo text itself; Zoom returns at once while it is
    ''' set, so a programmatic text change does not re-parse the combo and redraw a second time.
    ''' </summary>
    Private m_blnBlockToolbarEvents As Boolean = False

    ''' <summary>
    ''' Activity shown in the selected tab. It is set when an activity is loaded or its tab is
    ''' selected and cleared when it is closed, and CheckIsDirty, paging, zoom and printing all act
    ''' on it, so it must match the selected tab.
    ''' </summary>
    Private _objActiveActivity As CActivity
    'Property to get or set the activity that is currently viewed.
    Public Property ActiveActivity() As CActivity
        Get
            Return _objActiveActivity
        End Get
        Set(ByVal Value As CActivity)
            _objActiveActivity = Value
        End Set
    End Property

    ''' <summary>
    ''' Open activities keyed by their title, which is also the title of their tab; ActivateActivity
    ''' and SaveActivity find an activity by reading the selected tab's title and looking it up
    ''' here.
    ''' </summary>
    Private _objActivities As New CActivityCollection
    'Property to get the collection of activities
    Public Property Activities() As CActivityCollection
        Get
            Return _objActivities
        End Get
        Set(ByVal Value As CActivityCollection)
            _objActivities = Value
        End Set
    End Property

    ''' <summary>
    ''' Gate for the tab selection handler. It is set False while tabs are added or removed in code
    ''' so that intermediate selections do not try to activate an activity that is not yet in
    ''' Activities or is already gone.
    ''' </summary>
    Private _blnAllowTabProcessing As Boolean = False
    'Property to enable or disable tab processing.
    Public Property AllowTabProcessing() As Boolean
        Get
            Return _blnAllowTabProcessing
        End Get
        Set(ByVal Value As Boolean)
            _blnAllowTabProcessing = Value
        End Set
    End Property

    ''' <summary>
    ''' Public flag with a default of False; nothing in this form reads or sets it after
    ''' construction.
    ''' </summary>
    Private _blnLoadingSavedActivity As Boolean = False
    'Property to indicate if an activity is being loaded from a file.
    Public Property LoadingSavedActivity() As Boolean
        Get
            Return _blnLoadingSavedActivity
        End Get
        Set(ByVal Value As Boolean)
            _blnLoadingSavedActivity = Value
        End Set
    End Property

    ''' <summary>
    ''' Window caption and message box caption, set once in LoadRoutines before the About item's
    ''' text is built from it in SetupBars.
    ''' </summary>
    Private _strApplicationName As String = String.Empty
    'Property to set the name of the application.
    Public Property ApplicationName() As String
        Get
            Return _strApplicationName
        End Get
        Set(ByVal Value As String)
            _strApplicationName = Value
        End Set
    End Property

    ''' <summary>
    ''' Help file name with a leading backslash, so Application.StartupPath &amp; HelpFile forms a
    ''' full path, for example "C:\Prog" becomes "C:\Prog\" followed by the file name.
    ''' </summary>
    Private _strHelpFile As String = "\WordSearchFactory.chm"
    'Property to set the help file
    Public Property HelpFile() As String
        Get
            Return _strHelpFile
        End Get
        Set(ByVal Value As String)
            _strHelpFile = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the designer controls, then assigns the license key of the Xceed grid library that
    ''' this form imports.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Licenser.LicenseKey = "YOUR-XCEED-GRID-LICENSE-KEY"

    End Sub

#Region " Form Events "

    ''' <summary>
    ''' Form load runs the whole startup sequence in LoadRoutines.
    ''' </summary>
    Private Sub frmWorkspace_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadRoutines()

    End Sub

    ''' <summary>
    ''' Startup sequence whose order matters: folders are resolved before files are placed and
    ''' migrated, settings are loaded before the bars are built (SetupBars reads AppSettings.Zoom
    ''' and LargeToolbarIcons) and before the window is sized, and DisableToolbars runs after
    ''' SetupBars because it finds items by name. Tab processing stays off until the bars exist, so
    ''' showing the Start Page at the end goes through the normal selection handler.
    ''' </summary>
    Private Sub LoadRoutines()
        Dim objPrinterSettings As PrinterSettings
        Dim exc1 As Exception
        Try
            '***************************************************************************************************
            'Set hour glass mouse pointer.
            '***************************************************************************************************
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Layout is suspended while bars and window bounds change and resumed only after the
            ' splash screen is closed, so the form lays out once.
            Me.SuspendLayout()

            '***************************************************************************************************
            'Fix any invalid font names.
            '***************************************************************************************************
            CatchFontError()

            '***************************************************************************************************
            'Set the title bar
            '***************************************************************************************************
            _strApplicationName = "Word Search Factory Lite 3"
            Me.Text = _strApplicationName

            '***************************************************************************************************
            'Disable tab processing when setting up workspace.
            '***************************************************************************************************
            AllowTabProcessing = False

            '************************************************************************************
            'Set up printer settings and page margins.
            '************************************************************************************
            objPrinterSettings = New PrinterSettings
            ' Printer fix-up failures are ignored so that a missing or broken printer does not
            ' stop the application from starting.
            Try
                PrintAdjust.FixPrinterSettings(objPrinterSettings)
            Catch exc1
                'Ignore errors.
            End Try

            '***************************************************************************************************
            'Fix any invalid font names.
            '***************************************************************************************************
            CatchFontError()

            '************************************************************************************
            'Get the folder locations. Install Default folders if appropriate.
            '************************************************************************************
            GetFolderPaths("Word Search Factory 3")

            '************************************************************************************
            'Create sub folders in My Documents if they don't exist. Also set up default
            'files.
            '************************************************************************************
            SetupMyDocFolders()

            '************************************************************************************
            'Move files that should be in My Documents to correct location.
            '************************************************************************************
            MoveLegacyDocSettings()

            'Load the application settings.
            GetAppSettings()

            '***************************************************************************************************
            'Check the default fonts.
            '***************************************************************************************************
            CheckDefaultFonts()

            '************************************************************************************
            'Set up the toolbars.
            '************************************************************************************
            SetupBars()

            '************************************************************************************
            'Apply the main window settings.
            '************************************************************************************
            ApplyMainWindowSettings()

            '************************************************************************************
            'Set current date in status bar.
            '************************************************************************************
            m_lblStatusDate.Text = DateTime.Today.ToLongDateString

            '************************************************************************************
            'Disable toolbars.
            '************************************************************************************
            DisableToolbars()

            '************************************************************************************
            'Allow tab processing now that workspace is set up.
            '************************************************************************************
            AllowTabProcessing = True

            '************************************************************************************
            'Chech the printer settings.
            '************************************************************************************
            CheckPrinterSettings()

            '************************************************************************************
            'Disable FPU exceptions.
            '************************************************************************************
            FixFPU()

            '************************************************************************************
            'Show Start Page if indicated in settings.
            '************************************************************************************
            If AppSettings.StartPage Then
                ' An ArithmeticException while building the Start Page is swallowed without a
                ' message; any other exception is reported and startup carries on.
                Try
                    ShowStartPage()
                Catch exc2 As ArithmeticException
                    'Do nothing
                Catch exc3 As Exception
                    HandleException(Me.Name, exc3)
                End Try
            End If

            '************************************************************************************
            'Add application description to status bar.
            '************************************************************************************
            m_lblStatusPage.Text = String.Empty

            '************************************************************************************
            'Disable FPU exceptions.
            '************************************************************************************
            FixFPU()

            '************************************************************************************
            'Set up global graphics.
            '************************************************************************************
            Graphics = Me.CreateGraphics

            'Close Splash Screen
            If Not Splash Is Nothing Then
                Splash.Close()
            End If

            '***************************************************************************************************
            'Show form.
            '***************************************************************************************************
            Me.ResumeLayout()
            ' PauseForEvents(400) runs after layout resumes and before the default cursor comes
            ' back and before any command-line file is opened.
            PauseForEvents(400)


            '***************************************************************************************************
            'Set default mouse pointer.
            '***************************************************************************************************
            Windows.Forms.Cursor.Current = Cursors.Default


            '***************************************************************************************************
            'Open file if opened from Windows Explorer.
            '***************************************************************************************************
            If [Global].OpenWithFilePath <> "" Then
                ' A file path handed to the application at launch is opened only if the file still
                ' exists; otherwise the workspace starts with just the Start Page, if that is
                ' enabled.
                If File.Exists([Global].OpenWithFilePath) Then
                    OpenActivity([Global].OpenWithFilePath)
                End If
            End If

        Catch exc As Exception
            HandleException(Me.Name, exc)
        Finally
            ' Tab processing is switched back on even when a startup step throws, so tab clicks
            ' keep working after a reported error.
            AllowTabProcessing = True
        End Try

    End Sub

    ''' <summary>
    ''' Restores the saved main window bounds and state; any failure is reported and the designer
    ''' size is kept.
    ''' </summary>
    Private Sub ApplyMainWindowSettings()
        Try
            '************************************************************************************
            'Set position of Main Window
            '************************************************************************************
            Me.Height = AppSettings.MainWindow.Height
            Me.Width = AppSettings.MainWindow.Width
            Me.Left = AppSettings.MainWindow.Left
            Me.Top = AppSettings.MainWindow.Top

            ' A saved Maximized or Minimized state both open the window maximized, so the
            ' application never starts minimized; any other value opens it in Normal state.
            If AppSettings.MainWindow.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Maximized
            ElseIf AppSettings.MainWindow.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If
        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Moves settings left under the older per-user ApplicationData folder into
    ''' ApplicationDataFolder and then removes the old folder.
    ''' </summary>
    Private Sub MoveLegacyDocSettings()
        Dim strOldFolder As String
        Dim strOldDocFolder As String
        Try
            '************************************************************************************
            'Migrate files from old application data folder to My Documents folder.
            '************************************************************************************
            strOldFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            ' The old folder path is ApplicationData plus a fixed relative path; when it does not
            ' exist nothing happens.
            strOldDocFolder = strOldFolder & "\Schoolhouse Technologies\Word Search Factory Lite"
            If Directory.Exists(strOldDocFolder) Then
                PlaceFiles(strOldDocFolder, ApplicationDataFolder, ".xml")
                ' The delete is recursive and runs after PlaceFiles for ".xml" files, so any file
                ' of another type left in the old folder is deleted with it.
                Directory.Delete(strOldDocFolder, True)
            End If
        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Prepares the per-user document folders used for data files and worksheets; a folder that
    ''' cannot be created is skipped silently, and other errors are reported.
    ''' </summary>
    Private Sub SetupMyDocFolders()
        Dim strCurrentFolder As String
        Dim strMyDocFolder As String
        Dim strDefault As String
        Dim excIgnore As Exception
        Try
            strDefault = String.Empty
            strMyDocFolder = String.Empty
            strCurrentFolder = String.Empty

            '************************************************************************************
            'Setup Schoolhouse Technologies folder in My Documents folder if it doesn't exist.
            '************************************************************************************
            strCurrentFolder = MyDocumentsFolder & "\Schoolhouse Technologies"
            ' The root folder under My Documents is created first so the subfolders below have a
            ' parent.
            If Directory.Exists(strCurrentFolder) = False Then
                Try
                    Directory.CreateDirectory(strCurrentFolder)
                Catch excIgnore
                    'Ignore
                End Try
            End If

            '************************************************************************************
            'Setup Quotations and Riddles folder in My Documents folder if it doesn't exist.
            '************************************************************************************
            strDefault = Application.StartupPath & "\Quotations and Riddles"
            strMyDocFolder = MyDocumentsFolder & "\Schoolhouse Technologies\Quotations and Riddles"
            ' The install's default folder and the per-user folder are passed to PlaceFiles with
            ' the extension that selects which files belong there; the word lists step below does
            ' the same for ".vwl".
            PlaceFiles(strDefault, strMyDocFolder, ".vqr")

            '************************************************************************************
            'Setup Word Lists folder in My Documents folder if it doesn't exist.
            '************************************************************************************
            strDefault = Application.StartupPath & "\Word Lists"
            strMyDocFolder = MyDocumentsFolder & "\Schoolhouse Technologies\Word Lists"
            PlaceFiles(strDefault, strMyDocFolder, ".vwl")

            '************************************************************************************
            'Setup Worksheets folder in My Documents folder if it doesn't exist.
            '************************************************************************************
            strMyDocFolder = MyDocumentsFolder & "\Schoolhouse Technologies\Worksheets"
            ' The Worksheets folder is only created, with no default files placed in it.
            If Directory.Exists(strMyDocFolder) = False Then
                Try
                    Directory.CreateDirectory(strMyDocFolder)
                Catch excIgnore
                    'Ignore
                End Try
            End If

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Closing handler: closes every tab, asking about unsaved changes, then records the window
    ''' bounds and writes the settings file; a cancel from any save prompt stops the whole close.
    ''' </summary>
    Private Sub FWorkspace_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim i As Integer
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' Cancel starts False and is set True only when CloseActivity reports that the user
            ' cancelled or a save failed.
            e.Cancel = False

            '************************************************************************************
            'Attempt to close all activities.
            '************************************************************************************
            If [Global].BlockWorksheetSettingsSave = False Then
                ' Each pass closes whichever tab is selected, one pass per tab, the Start Page
                ' included. When BlockWorksheetSettingsSave is set, no activity is closed or
                ' prompted for at all.
                For i = 0 To tabWorkspace.TabPages.Count - 1
                    If CloseActivity() Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    PauseForEvents(100)
                Next
            End If

            '************************************************************************************
            'Save application settings.
            '************************************************************************************
            If Me.WindowState = FormWindowState.Normal Then
                ' Bounds are stored only in Normal state, so closing while maximized keeps the
                ' last normal size and position for the next start.
                AppSettings.MainWindow.Height = Me.Height
                AppSettings.MainWindow.Width = Me.Width
                AppSettings.MainWindow.Left = Me.Left
                AppSettings.MainWindow.Top = Me.Top
            End If

            ' When BlockAppSettingsSave is set, the settings file is not rewritten, though the
            ' in-memory bounds above are still updated.
            If [Global].BlockAppSettingsSave = False Then
                SaveAppSettings()
            End If
        Catch exc As Exception
            HandleException(Me.Name, exc)
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Gathers window state, zoom, version and toolbar size into AppSettings and serializes it as
    ''' XML to appsettings.xml in ApplicationDataFolder.
    ''' </summary>
    Private Sub SaveAppSettings()
        Dim intZoom As Integer
        Dim sngZoom As Single
        Dim strXMLFile As String
        Dim strZoom As String
        Try
            ' WindowState is stored as its integer value, which ApplyMainWindowSettings compares
            ' against FormWindowState on the next start.
            AppSettings.MainWindow.WindowState = CInt(Me.WindowState)

            strZoom = m_cboZoom.ComboBoxEx.Text
            ' For example, "80%" becomes 80 and "75.5%" 76. Text that is not a number after the %
            ' is trimmed makes CInt throw, and the outer handler then skips writing the settings
            ' file entirely.
            intZoom = CInt(strZoom.TrimEnd("%"c))
            ' The percentage is scaled to a fraction through Decimal, for example 80 becomes 0.80D
            ' and then 0.8 as a Single.
            sngZoom = Convert.ToSingle(intZoom * 0.01D)
            AppSettings.Zoom = sngZoom

            ' Version text is "Version Major.Minor.Build" from the running assembly, for example
            ' 3.1.20 gives "Version 3.1.20"; the revision number is left out.
            AppSettings.CurrentVersion = "Version " & Reflection.Assembly.GetExecutingAssembly.GetName.Version.Major.ToString & "." & Reflection.Assembly.GetExecutingAssembly.GetName.Version.Minor.ToString & "." & Reflection.Assembly.GetExecutingAssembly.GetName.Version.Build.ToString

            If m_btnToolbarButtonsLarge.Checked = True Then
                AppSettings.LargeToolbarIcons = True
            Else
                AppSettings.LargeToolbarIcons = False
            End If

            ' The settings file always has this fixed name; SetupBars also checks for it to tell a
            ' first run apart.
            strXMLFile = ApplicationDataFolder & "\appsettings.xml"

            ' The writer is created outside the inner Try, so a file that cannot be opened for
            ' writing is reported by the outer handler.
            Dim stmWriter As New StreamWriter(strXMLFile)
            Try
                Dim objSerializer As New XmlSerializer(GetType(CAppSettings))
                objSerializer.Serialize(stmWriter, AppSettings)
            Catch exc As Exception
                'Ignore errors
            End Try
            ' Serialization errors are ignored, but the writer is still closed afterwards.
            stmWriter.Close()

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

#End Region

#Region " Workspace Control events and routines "

    ''' <summary>
    ''' The tab's close button runs the same close logic as the Close command; a cancelled save
    ''' prompt simply leaves the tab open.
    ''' </summary>
    Private Sub tabWorkspace_ClosePressed(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabWorkspace.ClosePressed
        CloseActivity()
    End Sub

    ''' <summary>
    ''' Selection changes are ignored while AllowTabProcessing is False, which the loading and
    ''' unloading code relies on while it adds and removes tabs.
    ''' </summary>
    Private Sub tabWorkspace_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles tabWorkspace.SelectionChanged
        Try
            If AllowTabProcessing = True Then
                SelectionChanged()
            End If
        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the selected tab and returns True only when the close was abandoned (user cancelled
    ''' or the save did not complete). With no tabs, or when the Start Page is closed, it returns
    ''' the Boolean default False.
    ''' </summary>
    Private Function CloseActivity() As Boolean
        Try
            If tabWorkspace.TabPages.Count > 0 Then
                ' The literal title "Start Page" is how every method here recognises the Start
                ' Page tab, so it must match the title set in ShowStartPage.
                If tabWorkspace.TabPages(tabWorkspace.SelectedIndex).Title = "Start Page" Then
                    tabWorkspace.TabPages.Remove(tabWorkspace.TabPages(tabWorkspace.SelectedIndex))
                    If tabWorkspace.TabPages.Count = 0 Then
                        m_btnClose.Enabled = False
                        m_lblStatusPage.Text = String.Empty
                    End If
                Else
                    ' CheckIsDirty asks about ActiveActivity, not the selected tab, so this relies
                    ' on SelectionChanged having made the selected tab's activity active.
                    If CheckIsDirty() = False Then
                        UnloadActivity()
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If
        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Function

    ''' <summary>
    ''' Updates the toolbars and active activity for the tab the user just selected.
    ''' </summary>
    Private Sub SelectionChanged()
        Try
            If tabWorkspace.TabPages.Count > 0 Then
                If tabWorkspace.TabPages(tabWorkspace.SelectedIndex).Title = "Start Page" Then
                    DisableToolbars()
                    ' On the Start Page all worksheet commands are disabled but Close stays
                    ' enabled so the page itself can be closed, and the page counter is blanked.
                    m_btnClose.Enabled = True
                    m_lblStatusPage.Text = String.Empty
                Else
                    ActivateActivity(tabWorkspace.TabPages(tabWorkspace.SelectedIndex).Title)
                End If
            End If
        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Creates an activity, gives it a tab and makes it active. strActivityName must be "Word
    ''' Search". Any other name leaves objActivity as Nothing, and the next call on it throws, which
    ''' HandleException reports, and the toolbars are left as they were.
    ''' </summary>
    Public Sub LoadActivity(ByVal strActivityName As String, Optional ByVal strFilePath As String = "")
        Dim objActivity As CActivity
        Dim tabPage As Crownwood.DotNetMagic.Controls.TabPage
        Try
            If Not strActivityName Is Nothing Then
                '************************************************************************************
                'Disable tab processing while loading the new activity.
                '************************************************************************************
                AllowTabProcessing = False

                '************************************************************************************
                'Get new activity as indicated by the activity name.
                '************************************************************************************
                Select Case strActivityName
                    Case "Word Search"
                        objActivity = New CWordSearchActivity
                    Case Else
                        'Do nothing.
                End Select

                '************************************************************************************
                'Enable toolbar buttons. Setting up activity will enable view and generate buttons.
                '************************************************************************************
                If Not objActivity Is Nothing Then EnableToolbars()

                '************************************************************************************
                'Initiate the activity's properties with default settings if from the menu. 
                'Initiate with the correct values if from a file.
                '************************************************************************************
                If strFilePath.Trim <> String.Empty Then
                    objActivity.Initiate(strFilePath)
                Else
                    objActivity.Initiate()
                End If

                '************************************************************************************
                'Fix unavailable fonts settings 
                '************************************************************************************
                CatchFontError()

                '************************************************************************************
                'Create a new tab page for the workspace.
                '************************************************************************************
                tabPage = New Crownwood.DotNetMagic.Controls.TabPage
                ' Tab name and title are both the activity title, and the same title is the key
                ' under which it is added to Activities, which ActivateActivity depends on.
                tabPage.Name = objActivity.ActivityTitle
                tabPage.Title = objActivity.ActivityTitle
                tabPage.Controls.Add(objActivity.GetDisplay)
                tabPage.TabStop = False
                ' Adding and selecting the tab happen while tab processing is off, because the
                ' activity is put into Activities only after the tab exists and a selection event
                ' now would fail its lookup.
                tabWorkspace.TabPages.Add(tabPage)

                '************************************************************************************
                'Add the activity to the collection and make it the active activity.
                '************************************************************************************
                Activities.Add(objActivity, objActivity.ActivityTitle)
                ' ActiveActivity is set before Generate below, since the generate calls and the
                ' zoom update go through this property.
                ActiveActivity = objActivity

                '************************************************************************************
                'Make the tab control visible if it is not visible.
                '************************************************************************************
                If tabWorkspace.Visible = False Then
                    tabWorkspace.Visible = True
                End If

                '************************************************************************************
                'Make tab selected.
                '************************************************************************************
                tabWorkspace.SelectedTab = tabPage

                '************************************************************************************
                'Generate the page. This is when the paint event occurs.
                '************************************************************************************
                If strFilePath <> "" Then
                    ActiveActivity.GenerateFromFile()
                Else
                    ActiveActivity.GenerateNew()
                End If

                ' The combo shows the activity's own zoom, for example 0.7 becomes "70%";
                ' EnableDisableZoom then greys Zoom In at 100% and Zoom Out at 30%.
                m_cboZoom.ComboBoxEx.Text = CInt(ActiveActivity.Zoom * 100).ToString & "%"

                EnableDisableZoom(ActiveActivity.Zoom)

            End If

        Catch exc As Exception
            HandleException(Me.Name, exc)

        Finally
            ' Tab processing is restored even if loading fails, so a failed load does not leave
            ' tab selection unresponsive.
            AllowTabProcessing = True
        End Try

    End Sub

    ''' <summary>
    ''' Like LoadActivity, but the activity is set up from the wizard's options and, after
    ''' generating, loads the data file the wizard chose. An activity name other than "Word Search"
    ''' leaves objActivity as Nothing, and the first call on it throws into the handler.
    ''' </summary>
    Public Sub LoadActivityFromWizard(ByVal struct As MyStructures.WizardOptions)
        Dim objActivity As CActivity
        Dim tabPage As Crownwood.DotNetMagic.Controls.TabPage
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Nothing happens when the wizard returned no activity name.
            If Not struct.ActivityName Is Nothing Then
                '************************************************************************************
                'Disable tab processing while loading the new activity.
                '************************************************************************************
                AllowTabProcessing = False

                '************************************************************************************
                'Enable toolbar buttons. Setting up activity will enable view and generate buttons.
                '************************************************************************************
                EnableToolbars()

                '************************************************************************************
                'Get new activity as indicated by the activity name.
                '************************************************************************************
                Select Case struct.ActivityName
                    Case "Word Search"
                        objActivity = New CWordSearchActivity
                    Case Else
                        'Do nothing.
                End Select

                '************************************************************************************
                'Initiate the activity's properties with the correct settings from the wizard.
                '************************************************************************************
                objActivity.InitiateFromWizard(struct)

                '************************************************************************************
                'Fix unavailable fonts settings 
                '************************************************************************************
                CatchFontError()

                '************************************************************************************
                'Create a new tab page for the workspace.
                '************************************************************************************
                tabPage = New Crownwood.DotNetMagic.Controls.TabPage
                ' The title becomes both the tab name and title and the Activities key, as in
                ' LoadActivity.
                tabPage.Name = objActivity.ActivityTitle
                tabPage.Title = objActivity.ActivityTitle
                tabPage.Controls.Add(objActivity.GetDisplay)
                tabPage.TabStop = False
                tabWorkspace.TabPages.Add(tabPage)

                '************************************************************************************
                'Add the activity to the collection and make it the active activity.
                '************************************************************************************
                Activities.Add(objActivity, objActivity.ActivityTitle)
                ' The new activity becomes active before generation so the calls below act on it.
                ActiveActivity = objActivity

                '************************************************************************************
                'Make the tab control visible if it is not visible.
                '************************************************************************************
                If tabWorkspace.Visible = False Then
                    tabWorkspace.Visible = True
                End If

                '************************************************************************************
                'Make tab selected.
                '************************************************************************************
                tabWorkspace.SelectedTab = tabPage

                '************************************************************************************
                'Generate the page. This is when the paint event occurs.
                '************************************************************************************
                ActiveActivity.GenerateNew()

                '************************************************************************************
                'Select the data as indidcated by the wizard.
                '************************************************************************************
                ActiveActivity.SelectDataFile(struct.DataFilePath)

                ' The zoom combo and Zoom In/Out buttons are set from the new activity, replacing
                ' any state EnableToolbars took from the previously active activity.
                m_cboZoom.ComboBoxEx.Text = CInt(ActiveActivity.Zoom * 100).ToString & "%"

                EnableDisableZoom(ActiveActivity.Zoom)
            End If

        Catch exc As Exception
            HandleException(Me.Name, exc)

        Finally
            ' Tab processing and the cursor are restored on every path out of the method.
            AllowTabProcessing = True
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Makes the activity whose key is strKey active, enables the toolbars, syncs the zoom combo
    ''' and AppSettings.Zoom with it, refreshes paging controls and redraws it.
    ''' </summary>
    Private Sub ActivateActivity(ByVal strKey As String)
        Try
            ' The check goes through MStart.Workspace, the shared instance of this form, rather
            ' than Me.
            If MStart.Workspace.tabWorkspace.TabPages.Count <> 0 Then
                '************************************************************************************
                'Set active activity.
                '************************************************************************************
                ActiveActivity = Activities.Item(strKey)

                '************************************************************************************
                'Enable toolbars.
                '************************************************************************************
                EnableToolbars()

                '************************************************************************************
                'Set the zoom box to current zoom amount.
                '************************************************************************************
                m_blnBlockToolbarEvents = True
                ' The block flag is raised around the combo text change so Zoom, if reached,
                ' returns without re-parsing and redrawing; the redraw happens once at the end of
                ' this method.
                m_cboZoom.ComboBoxEx.Text = CInt(ActiveActivity.Zoom * 100).ToString & "%"
                ' AppSettings.Zoom follows the activity last shown, so the zoom saved on exit is
                ' the one the user last saw.
                AppSettings.Zoom = ActiveActivity.Zoom
                m_blnBlockToolbarEvents = False
            End If

            ' MenuUpdate and the redraw run even when no tabs are open; with no active activity
            ' they throw into their own or this handler.
            MenuUpdate()

            ActiveActivity.ReDrawPage()

        Catch exc As Exception
            HandleException(Me.Name, exc)

        End Try

    End Sub

    ''' <summary>
    ''' Saves the active activity's settings, closes it, removes and disposes its tab, drops it from
    ''' Activities and then activates whatever tab is left selected.
    ''' </summary>
    Private Sub UnloadActivity()
        Dim strTitle As String
        Dim tabPage As Crownwood.DotNetMagic.Controls.TabPage
        Dim intCurrentIndex As Integer
        Try
            '************************************************************************************
            'Get the title of the activity being closed.
            '************************************************************************************
            strTitle = ActiveActivity.ActivityTitle

            '************************************************************************************
            'Save the activity settings and close the activity..
            '************************************************************************************
            ActiveActivity.SaveActivitySettings()
            ' The activity is asked to save its settings and close before its tab is torn down,
            ' while it is still the active one.
            ActiveActivity.CloseActivity()

            '************************************************************************************
            'Get the selected index.
            '************************************************************************************
            AllowTabProcessing = False
            ' Tab processing is off during removal so the control's own reselection does not
            ' activate another activity while the closing one is still ActiveActivity and still in
            ' Activities.
            Try
                tabPage = tabWorkspace.SelectedTab
                intCurrentIndex = tabWorkspace.SelectedIndex
                tabWorkspace.TabPages.Remove(tabPage)
                tabPage.Dispose()
                If tabWorkspace.TabPages.Count > 0 Then
                    ' When the closed tab was not the first one and a tab exists to the right of
                    ' the index the control selects after removal, the selection moves one tab
                    ' right.
                    If intCurrentIndex > 0 Then
                        If tabWorkspace.TabPages.Count > tabWorkspace.SelectedIndex + 1 Then
                            tabWorkspace.SelectedIndex += 1
                        End If
                    End If
                End If
            Catch exc As Exception
                HandleException(Me.Name, exc)
            End Try
            ' Processing is turned back on before the final activation, which is done explicitly
            ' below rather than through the selection event.
            AllowTabProcessing = True

            ' The title was read at the start, because after this line ActiveActivity can no
            ' longer supply it for the removal from Activities.
            ActiveActivity = Nothing

            Activities.Remove(strTitle)

            ' A full garbage collection is forced after the activity and its tab are released.
            GC.Collect()

            ' Three outcomes: no tabs left disables everything and clears the page label; the
            ' Start Page selected disables the worksheet commands but keeps Close; any other tab
            ' is activated by its title.
            If tabWorkspace.TabPages.Count = 0 Then
                DisableToolbars()
                m_lblStatusPage.Text = String.Empty
            ElseIf tabWorkspace.TabPages(tabWorkspace.SelectedIndex).Title = "Start Page" Then
                DisableToolbars()
                m_btnClose.Enabled = True
                m_lblStatusPage.Text = String.Empty
            Else
                ActivateActivity(tabWorkspace.TabPages(tabWorkspace.SelectedIndex).Title)
            End If

        Catch exc As Exception
            HandleException(Me.Name, exc)

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when closing must stop. A clean activity, no active activity, choosing No or a
    ''' successful save all return the Boolean default False; Cancel, or Yes with a failed save,
    ''' return True.
    ''' </summary>
    Private Function CheckIsDirty() As Boolean
        Dim strActivityTitle As String
        Try
            If Not ActiveActivity Is Nothing Then
                strActivityTitle = ActiveActivity.ActivityTitle
                ' The prompt appears only when the activity reports unsaved changes.
                If ActiveActivity.ActivityIsDirty Then
                    Select Case MessageBox.Show("Do you want to save the changes you made to " & strActivityTitle & "?", ApplicationName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Case DialogResult.Yes
                            ' Yes with a successful save falls through to the False default, so
                            ' the close goes ahead.
                            If SaveActivity() = False Then
                                Return True
                            End If
                        Case DialogResult.No
                            Return False
                        Case DialogResult.Cancel
                            Return True
                    End Select
                End If
            End If

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Function

    ''' <summary>
    ''' Saves the activity of the selected tab to its current file, or through Save As when it has
    ''' no path or the file no longer exists; returns True only when data was written.
    ''' </summary>
    Private Function SaveActivity() As Boolean
        Dim strTitle As String
        Dim objActivity As CActivity

        Try
            ' The activity is found by the selected tab's title, which must equal its key in
            ' Activities.
            strTitle = tabWorkspace.TabPages(tabWorkspace.SelectedIndex).Title
            objActivity = Activities.Item(strTitle)

            ' A never-saved activity goes straight to Save As; if that dialog is cancelled or
            ' fails, the method returns False.
            If objActivity.ActivityFilePath = String.Empty Then
                If SaveActivityAs() Then
                    Return True
                Else
                    Exit Function
                End If
            End If

            ' A path whose file has been deleted or moved is treated like no path, so the user
            ' picks a new location.
            If File.Exists(objActivity.ActivityFilePath) Then
                If objActivity.SaveDataToXML(objActivity.ActivityFilePath, False) Then
                    objActivity.ActivityIsDirty = False
                    ' After a successful write the key is reset to the activity title and copied
                    ' to the tab title so the two stay equal.
                    objActivity.Key = objActivity.ActivityTitle
                    tabWorkspace.TabPages(tabWorkspace.SelectedIndex).Title = objActivity.Key
                    Return True
                End If
            Else
                If SaveActivityAs() = True Then
                    Return True
                End If
            End If

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Function

    ''' <summary>
    ''' Asks for a ".wsw" file name, retitles the activity with the chosen file name and writes it;
    ''' returns False on cancel, empty name or a failed write.
    ''' </summary>
    Private Function SaveActivityAs() As Boolean
        Dim strTitle As String
        Dim objActivity As CActivity
        Dim dlgSaveAs As SaveFileDialog
        Dim strFilePath As String

        Try
            ' As in SaveActivity, the activity is taken from the selected tab's title.
            strTitle = tabWorkspace.TabPages(tabWorkspace.SelectedIndex).Title
            objActivity = Activities.Item(strTitle)
            strFilePath = String.Empty
            dlgSaveAs = New SaveFileDialog
            dlgSaveAs.DefaultExt = ".wsw"
            dlgSaveAs.AddExtension = True
            ' The dialog opens in the worksheets folder from settings.
            dlgSaveAs.InitialDirectory = AppSettings.WorksheetsFolder
            dlgSaveAs.Filter = "Word Search Worksheet (*.wsw)|*.wsw"

            Select Case dlgSaveAs.ShowDialog
                Case DialogResult.OK
                    strFilePath = dlgSaveAs.FileName
                    ' Cancel and an empty file name both leave the activity untouched and return
                    ' False.
                    If strFilePath = String.Empty Then Exit Function
                    ' The extension is appended when missing, ignoring case: "sheet" becomes
                    ' "sheet.wsw" while "sheet.WSW" is kept as is.
                    If Not strFilePath.EndsWith(".wsw", StringComparison.OrdinalIgnoreCase) Then
                        strFilePath = strFilePath & ".wsw"
                    End If
                Case Else
                    Exit Function
            End Select

            ' The dialog is disposed and events are given a short pause before the save begins.
            dlgSaveAs.Dispose()
            PauseForEvents(100)

            ' The path and title change before the write is attempted, so a failed write still
            ' leaves the activity carrying the new path and title.
            objActivity.ActivityFilePath = strFilePath
            ' The title is the bare file name, for example "C:\Docs\sheet.wsw" gives "sheet.wsw",
            ' the same form OpenActivity compares against open tab titles.
            objActivity.ActivityTitle = IO.Path.GetFileName(strFilePath)

            If objActivity.SaveDataToXML(strFilePath, False) Then
                objActivity.ActivityIsDirty = False
                ' On success the key and tab title take the new file name so lookups by tab title
                ' keep finding this activity.
                objActivity.Key = objActivity.ActivityTitle
                tabWorkspace.TabPages(tabWorkspace.SelectedIndex).Title = objActivity.Key
                Return True
            End If


        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Function


    ''' <summary>
    ''' Lets the user pick a ".wsw" file and opens it through OpenActivity; a different extension is
    ''' refused with a message.
    ''' </summary>
    Private Sub OpenActivityDialog()
        Dim dlgOpenFile As OpenFileDialog
        Dim strName As String = ""

        Try
            ' The dialog starts in the worksheets folder from settings and allows only one file.
            dlgOpenFile = New OpenFileDialog
            dlgOpenFile.InitialDirectory = AppSettings.WorksheetsFolder
            dlgOpenFile.DefaultExt = "*.wsw"
            dlgOpenFile.Multiselect = False
            dlgOpenFile.Filter = "Word Search Worksheet (*.wsw)|*.wsw"

            ' Any result other than OK leaves without opening anything.
            If dlgOpenFile.ShowDialog = DialogResult.OK Then
                strName = dlgOpenFile.FileName
                If strName Is Nothing Then
                    Exit Sub
                End If
                ' The extension test ignores case, so "a.WSW" is accepted while "a.txt" is
                ' refused.
                If String.Compare(IO.Path.GetExtension(strName), ".wsw", True) <> 0 Then
                    MessageBox.Show("File must be a word search worksheet file with the extension " & ".wsw" & ".", "Open File", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
            dlgOpenFile.Dispose()
            PauseForEvents(100)
            ' The chosen path is handed to OpenActivity, which does the duplicate and content
            ' checks.
            OpenActivity(strName)

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the worksheet XML, checks the file is not already open and carries an activity name
    ''' from an accepted application, then loads it through LoadActivity.
    ''' </summary>
    Private Sub OpenActivity(ByVal strFilePath As String)
        Dim tabPage As Crownwood.DotNetMagic.Controls.TabPage
        Dim xdocWorksheet As XPath.XPathDocument
        Dim xnavWorksheet As XPath.XPathNavigator
        Dim strActivity As String = ""
        Dim strApplication As String = ""
        Dim strFileDisplay As String = ""
        Dim strVersion As String = ""
        Dim xnidDescendants As XPath.XPathNodeIterator
        Dim xnidChildren As XPath.XPathNodeIterator
        Dim xrsSettings As XmlReaderSettings
        Try
            ' Only the file name is compared, so a file with the same name from another folder is
            ' also refused while a tab with that title is open.
            strFileDisplay = IO.Path.GetFileName(strFilePath)

            '************************************************************************************
            'Check if file is allready open.
            '************************************************************************************
            For Each tabPage In tabWorkspace.TabPages
                If tabPage.Title = strFileDisplay Then
                    MessageBox.Show("A worksheet with that file name is already open.", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            Next

            '************************************************************************************
            'Get file information. First open XML document.
            '************************************************************************************
            Try
                ' DTDs are ignored and no resolver is set, so the reader loads the XML without
                ' fetching external resources.
                xrsSettings = New XmlReaderSettings
                xrsSettings.DtdProcessing = DtdProcessing.Ignore
                xrsSettings.XmlResolver = Nothing
                ' Any failure to read or parse the file shows the damaged-file message and stops
                ' before any tab is created.
                Using xrdWorksheet As XmlReader = XmlReader.Create(strFilePath, xrsSettings)
                    xdocWorksheet = New XPath.XPathDocument(xrdWorksheet)
                End Using

            Catch exc As Exception
                MessageBox.Show("Unable to open worksheet file. The file may be damaged.", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End Try

            ' All three values start empty; each one is filled only if its element appears under
            ' ApplicationInfo.
            xnavWorksheet = xdocWorksheet.CreateNavigator
            strApplication = String.Empty
            strVersion = String.Empty
            strActivity = String.Empty

            '************************************************************************************
            'Get the application information.
            '************************************************************************************
            xnidDescendants = xnavWorksheet.SelectDescendants("ApplicationInfo", "Schoolhouse Technologies", True)
            ' The first ApplicationInfo element in the given namespace is found, the document root
            ' included in the search.
            xnidDescendants.MoveNext()
            ' Only direct child elements are read, and they are matched by name; later duplicates
            ' of a name overwrite earlier ones.
            xnidChildren = xnidDescendants.Current.SelectChildren(XPath.XPathNodeType.Element)
            Do While xnidChildren.MoveNext()
                Select Case xnidChildren.Current.Name
                    Case "Application"
                        strApplication = xnidChildren.Current.Value
                    Case "Version"
                        strVersion = xnidChildren.Current.Value
                    Case "Activity"
                        strActivity = xnidChildren.Current.Value
                End Select
            Loop

            '************************************************************************************
            'Check the application information.
            '************************************************************************************
            If strActivity.Trim = String.Empty Then
                ' A file without an Activity value is rejected as not a worksheet.
                MessageBox.Show("Cannot open file. The file is either not an actual worksheet file or it has been damaged.", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Files whose Application value equals this one literal are refused with a message
            ' instead of being loaded.
            If strApplication = "Word Search Factory Pro" Then
                MessageBox.Show("Worksheets created with Word Search Factory Pro cannot be opened in Word Search Factory Lite.", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '************************************************************************************
            'Open the activity.
            '************************************************************************************
            LoadActivity(strActivity, strFilePath)

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

#End Region

#Region "Toolbar Creation and Control"

    ''' <summary>
    ''' Builds the menu bar, standard toolbar and status bar, then caches the items other methods
    ''' use. Bars are added in the order menu bar, standard toolbar, status bar, and the resize and
    ''' toolbar-size code reach them by those positions 0, 1 and 2.
    ''' </summary>
    Private Sub SetupBars()
        Dim cboZoom As DevComponents.DotNetBar.ComboBoxItem
        Dim btnItem As DevComponents.DotNetBar.ButtonItem
        Dim btnSubItem As DevComponents.DotNetBar.ButtonItem
        Dim labItem As DevComponents.DotNetBar.LabelItem
        Dim m_barMenuBar As DevComponents.DotNetBar.Bar
        Dim m_btnFile As DevComponents.DotNetBar.ButtonItem
        Dim m_btnTools As DevComponents.DotNetBar.ButtonItem
        Dim m_btnHelp As DevComponents.DotNetBar.ButtonItem
        Dim pbItem As DevComponents.DotNetBar.ProgressBarItem
        Dim m_barStandard As DevComponents.DotNetBar.Bar
        Dim m_barStatusBar As DevComponents.DotNetBar.Bar
        Dim m_btnView As DevComponents.DotNetBar.ButtonItem
        Dim m_btnEditors As DevComponents.DotNetBar.ButtonItem
        Dim m_btnSizes As DevComponents.DotNetBar.ButtonItem
        Dim m_btnToolbars As DevComponents.DotNetBar.ButtonItem
        Try
            ' Manager-wide look, image lists and customisation settings are applied before any bar
            ' is added.
            DotNetBarManager.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
            DotNetBarManager.Images = imglstToolBar
            DotNetBarManager.ImagesLarge = imgToolbarLarge
            DotNetBarManager.ShowResetButton = False
            DotNetBarManager.AllowUserBarCustomize = False
            DotNetBarManager.AlwaysShowFullMenus = True
            DotNetBarManager.ShowShortcutKeysInToolTips = True
            '************************************************************************************
            'Set up main menu
            '************************************************************************************
            m_barMenuBar = New DevComponents.DotNetBar.Bar("Menu Bar")
            ' The first bar is marked as the menu bar and docked at the top after it is added to
            ' the manager.
            m_barMenuBar.MenuBar = True
            m_barMenuBar.Stretch = True
            m_barMenuBar.CanCustomize = False
            m_barMenuBar.WrapItemsDock = True
            m_barMenuBar.DisplayMoreItemsOnMenu = True
            DotNetBarManager.Bars.Add(m_barMenuBar)
            ' DockSide is set after the bar is in the manager's Bars collection.
            m_barMenuBar.DockSide = DevComponents.DotNetBar.eDockSide.Top

            '************************************************************************************
            'Set up File menu.
            '************************************************************************************
            m_btnFile = New DevComponents.DotNetBar.ButtonItem("btnFile", "&File")
            ' Each top-level menu is a button item whose SubItems become the drop-down entries.
            m_barMenuBar.Items.Add(m_btnFile)

            'Create button
            btnItem = New DevComponents.DotNetBar.ButtonItem("btnNew", "&New")
            btnItem.Category = "File"
            btnItem.ImageIndex = 0
            m_btnFile.SubItems.Add(btnItem)
            ' A copy of each menu item goes into DotNetBarManager.Items so it can be found by name
            ' later by DisableToolbars, EnableToolbars, MenuUpdate and the lookups at the end of
            ' this method.
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnOpen", "&Open Worksheet")
            btnItem.Category = "File"
            btnItem.ImageIndex = 1
            m_btnFile.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnClose", "&Close")
            btnItem.Category = "File"
            m_btnFile.SubItems.Add(btnItem)
            ' Ctrl+F4 closes the selected tab through the same "btnClose" name the click handler
            ' dispatches on.
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlF4)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnSave", "&Save")
            btnItem.Category = "File"
            btnItem.ImageIndex = 2
            btnItem.BeginGroup = True
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlS)
            m_btnFile.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnSaveAs", "Save &As...")
            btnItem.Category = "File"
            m_btnFile.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnPageSetup", "Page and Printer Set&up...")
            btnItem.Category = "File"
            btnItem.ImageIndex = 4
            btnItem.BeginGroup = True
            m_btnFile.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnPrint", "&Print...")
            btnItem.Category = "File"
            btnItem.ImageIndex = 5
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlP)
            m_btnFile.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnExport", "&Export Page As...")
            btnItem.Category = "File"
            btnItem.ImageIndex = 17
            btnItem.BeginGroup = True
            ' The Export item is created hidden, yet DisableToolbars and EnableToolbars still
            ' toggle it by name.
            btnItem.Visible = False
            m_btnFile.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnExit", "E&xit")
            btnItem.BeginGroup = True
            btnItem.Category = "File"
            m_btnFile.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            '************************************************************************************
            'Set up View menu.
            '************************************************************************************
            m_btnView = New DevComponents.DotNetBar.ButtonItem("btnView", "&View")
            m_barMenuBar.Items.Add(m_btnView)


            btnItem = New DevComponents.DotNetBar.ButtonItem("btnShowAnswers", "Show &Answers")
            btnItem.Category = "View"
            btnItem.ImageIndex = 7
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlA)
            m_btnView.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)


            btnItem = New DevComponents.DotNetBar.ButtonItem("btnZoomIn", "Zoom &In")
            btnItem.Category = "View"
            btnItem.BeginGroup = True
            btnItem.ImageIndex = 12
            m_btnView.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnZoomOut", "Zoom &Out")
            btnItem.Category = "View"
            btnItem.ImageIndex = 13
            m_btnView.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnFirstPage", "&First Page")
            btnItem.Category = "View"
            btnItem.BeginGroup = True
            btnItem.ImageIndex = 8
            m_btnView.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnPreviousPage", "&Previous Page")
            btnItem.Category = "View"
            btnItem.ImageIndex = 9
            m_btnView.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnNextPage", "&Next Page")
            btnItem.Category = "View"
            btnItem.ImageIndex = 10
            m_btnView.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnLastPage", "&Last Page")
            btnItem.Category = "View"
            btnItem.ImageIndex = 11
            m_btnView.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            ' The Toolbar Buttons submenu holds the Small and Large choices, which are kept in
            ' fields rather than looked up by name.
            m_btnSizes = New DevComponents.DotNetBar.ButtonItem("btnToolbarButtonsSize", "&Toolbar Buttons")
            m_btnSizes.Category = "View"
            m_btnSizes.BeginGroup = True
            m_btnView.SubItems.Add(m_btnSizes)

            ' Small and Large have no category or image and no copy in the manager's Items; their
            ' Checked state is set at the end of this method from settings.
            m_btnToolbarButtonsSmall = New DevComponents.DotNetBar.ButtonItem("btnToolbarButtonsSmall", "&Small")
            m_btnSizes.SubItems.Add(m_btnToolbarButtonsSmall)

            m_btnToolbarButtonsLarge = New DevComponents.DotNetBar.ButtonItem("btnToolbarButtonsLarge", "&Large")
            m_btnSizes.SubItems.Add(m_btnToolbarButtonsLarge)


            m_btnToolbars = New DevComponents.DotNetBar.ButtonItem("btnToolbars", "&Toolbars")
            ' The Toolbars submenu and its Standard entry are created hidden, the entry already
            ' checked.
            m_btnToolbars.Visible = False
            m_btnView.SubItems.Add(m_btnToolbars)
            DotNetBarManager.Items.Add(m_btnToolbars.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnStandardToolbar", "&Standard")
            btnItem.Category = "View"
            btnItem.Checked = True
            btnItem.Visible = False
            m_btnToolbars.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)


            '************************************************************************************
            'Set up Tools menu.
            '************************************************************************************
            m_btnTools = New DevComponents.DotNetBar.ButtonItem("btnTools", "&Tools")
            m_barMenuBar.Items.Add(m_btnTools)

            'Create button
            btnItem = New DevComponents.DotNetBar.ButtonItem("btnGenerate", "&Generate")
            btnItem.Category = "Tools"
            btnItem.ImageIndex = 6
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlG)
            m_btnTools.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnWizard", "Word Search Wi&zard")
            btnItem.Category = "Tools"
            btnItem.ImageIndex = 3
            m_btnTools.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            m_btnEditors = New DevComponents.DotNetBar.ButtonItem("btnEditors", "&Editors")
            m_btnEditors.Category = "Tools"
            m_btnEditors.ImageIndex = 16
            m_btnEditors.BeginGroup = True
            m_btnTools.SubItems.Add(m_btnEditors)
            DotNetBarManager.Items.Add(m_btnEditors.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnWordListEditor", "&Word List Editor")
            btnItem.Category = "Tools"
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlW)
            m_btnEditors.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnRiddleEditor", "&Quotation and Riddle Editor")
            btnItem.Category = "Tools"
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlR)
            m_btnEditors.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnEditPicture", "Select &Picture")
            btnItem.ImageIndex = 14
            btnItem.BeginGroup = True
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlI)
            m_btnTools.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnEditQuotationRiddle", "Select &Quotation or Riddle")
            btnItem.ImageIndex = 15
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlQ)
            m_btnTools.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            'Create button
            btnItem = New DevComponents.DotNetBar.ButtonItem("btnCalendar", "&Calendar")
            btnItem.BeginGroup = True
            btnItem.ImageIndex = 18
            m_btnTools.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnOptions", "Pre&ferences...")
            btnItem.Category = "Tools"
            btnItem.BeginGroup = True
            btnItem.Category = "Tools"
            m_btnTools.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            '************************************************************************************
            'Set up Help menu.
            '************************************************************************************
            m_btnHelp = New DevComponents.DotNetBar.ButtonItem("btnHelp", "&Help")
            m_barMenuBar.Items.Add(m_btnHelp)

            'Create button
            btnItem = New DevComponents.DotNetBar.ButtonItem("btnHelpContents", "&Contents...")
            m_btnHelp.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnHelpIndex", "&Index...")
            m_btnHelp.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnHelpSearch", "&Search...")
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.F1)
            m_btnHelp.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnStartPage", "Show Start &Page")
            btnItem.BeginGroup = True
            m_btnHelp.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnOnline", "Schoolhouse Technologies &Online")
            btnItem.BeginGroup = True
            m_btnHelp.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnForums", "Schoolhouse Technologies Community &Forums")
            m_btnHelp.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnAbout", "&About " & ApplicationName & "...")
            btnItem.BeginGroup = True
            m_btnHelp.SubItems.Add(btnItem)
            DotNetBarManager.Items.Add(btnItem.Copy)

            '************************************************************************************
            'Set up Standard Toolbar 
            '************************************************************************************
            m_barStandard = New DevComponents.DotNetBar.Bar("Standard")
            m_barStandard.DockLine = 1
            m_barStandard.CanHide = False
            m_barStandard.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.None
            m_barStandard.Stretch = True
            m_barStandard.WrapItemsDock = True
            m_barStandard.WrapItemsFloat = False
            m_barStandard.CanDockBottom = False
            m_barStandard.CanDockLeft = False
            m_barStandard.CanDockRight = False
            m_barStandard.CanUndock = False
            m_barStandard.CanCustomize = False
            m_barStandard.DisplayMoreItemsOnMenu = True
            m_barStandard.TabStop = False
            ' This is the second bar added, so it is Bars.Item(1), which the toolbar-size and
            ' Editors drop-down code address by that position.
            DotNetBarManager.Bars.Add(m_barStandard)
            m_barStandard.DockSide = DevComponents.DotNetBar.eDockSide.Top

            ' On a first run (no settings file yet) with a working area 800 pixels wide or less,
            ' toolbar icons default to small whatever the loaded defaults say.
            If System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width <= 800 Then
                If Not File.Exists(ApplicationDataFolder & "\appsettings.xml") Then
                    AppSettings.LargeToolbarIcons = False
                End If
            End If

            ' Large images are applied only when set; otherwise the bar keeps its default image
            ' size.
            If AppSettings.LargeToolbarIcons = True Then
                m_barStandard.ImageSize = DevComponents.DotNetBar.eBarImageSize.Large
            End If

            'Create button
            btnItem = New DevComponents.DotNetBar.ButtonItem("btnNew")
            ' Toolbar buttons reuse the menu item names, so a click on either raises the same case
            ' in DotNetBarManager_ItemClick.
            btnItem.ImageIndex = 0
            btnItem.Tooltip = "New"
            btnItem.Text = "&New"
            m_barStandard.Items.Add(btnItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnOpen")
            btnItem.ImageIndex = 1
            btnItem.Tooltip = "Open Worksheet"
            btnItem.Text = "&Open Worksheet"
            m_barStandard.Items.Add(btnItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnSave")
            btnItem.ImageIndex = 2
            btnItem.Tooltip = "Save"
            btnItem.Text = "&Save"
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlS)
            m_barStandard.Items.Add(btnItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnWizard")
            btnItem.ImageIndex = 3
            btnItem.Tooltip = "Word Search Wizard"
            btnItem.Text = "Word Search Wi&zard"
            m_barStandard.Items.Add(btnItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnPageSetup")
            btnItem.ImageIndex = 4
            btnItem.BeginGroup = True
            btnItem.Tooltip = "Page and Printer Setup"
            btnItem.Text = "Page Set&up"
            m_barStandard.Items.Add(btnItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnPrint")
            btnItem.ImageIndex = 5
            btnItem.Tooltip = "Print"
            btnItem.Text = "&Print"
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlP)
            m_barStandard.Items.Add(btnItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnGenerate")
            btnItem.ImageIndex = 6
            btnItem.BeginGroup = True
            btnItem.Tooltip = "Generate"
            btnItem.Text = "&Generate"
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlG)
            m_barStandard.Items.Add(btnItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnShowAnswers")
            btnItem.ImageIndex = 7
            btnItem.Tooltip = "Show Answers"
            btnItem.Text = "Show &Answers"
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlA)
            m_barStandard.Items.Add(btnItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnFirstPage")
            btnItem.ImageIndex = 8
            btnItem.BeginGroup = True
            btnItem.Tooltip = "First Page"
            btnItem.Text = "&First Page"
            m_barStandard.Items.Add(btnItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnPreviousPage")
            btnItem.ImageIndex = 9
            btnItem.Tooltip = "Previous Page"
            btnItem.Text = "&Previous Page"
            m_barStandard.Items.Add(btnItem)

            ' The page counter label sits between Previous and Next; MenuUpdate writes
            ' "current/total" into it, for example "2/5".
            labItem = New DevComponents.DotNetBar.LabelItem("lblPage")
            labItem.Text = ""
            labItem.Width = 30
            labItem.TextAlignment = StringAlignment.Center
            labItem.BackColor = System.Drawing.SystemColors.Window
            labItem.Tooltip = "Current Page"
            ' The copy goes into the manager's Items, and that copy is the one later fetched into
            ' m_lblStatusPage.
            DotNetBarManager.Items.Add(labItem.Copy)
            m_barStandard.Items.Add(labItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnNextPage")
            btnItem.ImageIndex = 10
            btnItem.Tooltip = "Next Page"
            btnItem.Text = "&Next Page"
            m_barStandard.Items.Add(btnItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnLastPage")
            btnItem.ImageIndex = 11
            btnItem.Tooltip = "Last Page"
            btnItem.Text = "&Last Page"
            m_barStandard.Items.Add(btnItem)

            ' The zoom list runs from 30% to 100% in steps of 10, matching the limits used by
            ' ZoomIn, ZoomOut and EnableDisableZoom.
            cboZoom = New DevComponents.DotNetBar.ComboBoxItem("cboZoom")
            cboZoom.Tooltip = "Zoom"
            cboZoom.ComboWidth = 60
            cboZoom.ComboBoxEx.Items.Add("30%")
            cboZoom.ComboBoxEx.Items.Add("40%")
            cboZoom.ComboBoxEx.Items.Add("50%")
            cboZoom.ComboBoxEx.Items.Add("60%")
            cboZoom.ComboBoxEx.Items.Add("70%")
            cboZoom.ComboBoxEx.Items.Add("80%")
            cboZoom.ComboBoxEx.Items.Add("90%")
            cboZoom.ComboBoxEx.Items.Add("100%")
            cboZoom.Text = "Zoom"
            ' Initial combo text comes from the saved zoom, for example 0.6 shows "60%".
            cboZoom.ComboBoxEx.Text = CInt(AppSettings.Zoom * 100).ToString & "%"
            cboZoom.BeginGroup = True
            m_barStandard.Items.Add(cboZoom)
            ' The combo's copy is registered by the name "cboZoom", which DisableToolbars and
            ' EnableToolbars look up.
            DotNetBarManager.Items.Add(cboZoom.Copy)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnZoomIn")
            btnItem.ImageIndex = 12
            btnItem.Tooltip = "Zoom In"
            btnItem.Text = "Zoom &In"
            m_barStandard.Items.Add(btnItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnZoomOut")
            btnItem.ImageIndex = 13
            btnItem.Tooltip = "Zoom Out"
            btnItem.Text = "Zoom &Out"
            m_barStandard.Items.Add(btnItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnEditPicture")
            btnItem.ImageIndex = 14
            btnItem.Tooltip = "Select Picture"
            btnItem.Text = "Select &Picture"
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlI)
            btnItem.BeginGroup = True
            m_barStandard.Items.Add(btnItem)

            btnItem = New DevComponents.DotNetBar.ButtonItem("btnEditQuotationRiddle")
            btnItem.ImageIndex = 15
            btnItem.Tooltip = "Select Quotation or Riddle"
            btnItem.Text = "Select &Quotation or Riddle"
            btnItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlQ)
            m_barStandard.Items.Add(btnItem)

            ' Editors drop-down on the toolbar; clicking it opens its sub-items through the
            ' "btnEditorsToolbar" case in the click handler.
            btnItem = New DevComponents.DotNetBar.ButtonItem("btnEditorsToolbar")
            btnItem.BeginGroup = True
            btnItem.Category = "Tools"
            btnItem.ImageIndex = 16
            btnItem.Tooltip = "Editors"
            btnItem.Text = "&Editors"
            m_barStandard.Items.Add(btnItem)


            ' These sub-items share names with the Tools menu entries, so they open the same
            ' editors.
            btnSubItem = New DevComponents.DotNetBar.ButtonItem("btnWordListEditor")
            btnSubItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlW)
            btnSubItem.Category = "Tools"
            btnSubItem.Text = "&Word List Editor"
            btnItem.SubItems.Add(btnSubItem)

            btnSubItem = New DevComponents.DotNetBar.ButtonItem("btnRiddleEditor")
            btnSubItem.Category = "Tools"
            btnSubItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlR)
            btnSubItem.Text = "&Quotation and Riddle Editor"
            btnItem.SubItems.Add(btnSubItem)


            '************************************************************************************
            'Set up Status Bar
            '************************************************************************************
            m_barStatusBar = New DevComponents.DotNetBar.Bar("StatusBar")
            ' Status bar, the third bar added and so Bars.Item(2) in the resize handler.
            m_barStatusBar.ItemSpacing = 2
            m_barStatusBar.Stretch = True
            m_barStatusBar.DockLine = 1
            m_barStatusBar.LockDockPosition = True
            m_barStatusBar.CanCustomize = False
            m_barStatusBar.WrapItemsDock = True
            m_barStatusBar.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.ResizeHandle
            ' The status bar is docked at the bottom once it is in the manager.
            DotNetBarManager.Bars.Add(m_barStatusBar)
            m_barStatusBar.DockSide = DevComponents.DotNetBar.eDockSide.Bottom

            ' Item 0 of the status bar, a stretching spacer that FWorkspace_Resize hides when the
            ' window is narrow.
            labItem = New DevComponents.DotNetBar.LabelItem("lblSpacer2")
            labItem.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
            labItem.SingleLineColor = System.Drawing.SystemColors.ControlDark
            labItem.Stretch = True
            labItem.Text = ""
            m_barStatusBar.Items.Add(labItem)
            DotNetBarManager.Items.Add(labItem.Copy)

            ' Item 1, the fixed-width date label filled in by LoadRoutines and also hidden on
            ' narrow windows.
            labItem = New DevComponents.DotNetBar.LabelItem("lblDate")
            labItem.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
            labItem.SingleLineColor = System.Drawing.SystemColors.ControlDark
            labItem.Width = 200
            labItem.TextAlignment = StringAlignment.Center
            labItem.Text = "Date"
            m_barStatusBar.Items.Add(labItem)
            DotNetBarManager.Items.Add(labItem.Copy)

            ' Item 2, the progress bar, which is stretched when the first two items are hidden.
            pbItem = New DevComponents.DotNetBar.ProgressBarItem("progressBar")
            pbItem.Width = 300
            pbItem.Height = 18
            m_barStatusBar.Items.Add(pbItem)
            DotNetBarManager.Items.Add(pbItem.Copy)

            '************************************************************************************
            'Set button to read status.
            '************************************************************************************
            m_btnAnswers = CType(DotNetBarManager.Items.Item("btnShowAnswers"), DevComponents.DotNetBar.ButtonItem)
            ' These lookups depend on the names and copies registered above; a renamed item makes
            ' its field Nothing and later uses of it throw.
            m_btnClose = CType(DotNetBarManager.Items.Item("btnClose"), DevComponents.DotNetBar.ButtonItem)
            m_lblStatusDate = CType(DotNetBarManager.Items.Item("lblDate"), DevComponents.DotNetBar.LabelItem)
            m_lblStatusPage = CType(DotNetBarManager.Items.Item("lblPage"), DevComponents.DotNetBar.LabelItem)
            ' GetItem with the second argument True is used for the combo and progress bar items.
            m_cboZoom = CType(DotNetBarManager.GetItem("cboZoom", True), DevComponents.DotNetBar.ComboBoxItem)
            m_btnStandardToolbar = CType(DotNetBarManager.Items.Item("btnStandardToolbar"), DevComponents.DotNetBar.ButtonItem)
            ' The standard toolbar is fetched back by its bar name "Standard".
            m_tbStandard = DotNetBarManager.Bars.Item("Standard")
            m_btnZoomIn = CType(DotNetBarManager.Items.Item("btnZoomIn"), DevComponents.DotNetBar.ButtonItem)
            m_btnZoomOut = CType(DotNetBarManager.Items.Item("btnZoomOut"), DevComponents.DotNetBar.ButtonItem)
            MyProgressBar = CType(DotNetBarManager.GetItem("progressBar", True), DevComponents.DotNetBar.ProgressBarItem)

            '************************************************************************************
            'Set show answers property.
            '************************************************************************************
            If m_btnAnswers.Checked = True Then
                ' ShowAnswers is only ever set True here, from the Show Answers item's initial
                ' Checked state.
                [Global].ShowAnswers = True
            End If

            ' The size choice shown in the menu follows the same setting that sized the standard
            ' toolbar above.
            If AppSettings.LargeToolbarIcons = True Then
                m_btnToolbarButtonsLarge.Checked = True
            Else
                m_btnToolbarButtonsSmall.Checked = True
            End If

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Single click handler for every menu, toolbar and status bar item; it dispatches on the
    ''' item's Name, so menu entries and toolbar buttons with the same name do the same thing.
    ''' </summary>
    Private Sub DotNetBarManager_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DotNetBarManager.ItemClick
        Dim btnItem As DevComponents.DotNetBar.BaseItem

        Try
            '************************************************************************************
            'Handle all new button clicks.
            '************************************************************************************
            btnItem = CType(sender, DevComponents.DotNetBar.BaseItem)

            ' Names not listed fall to Case Else and are ignored.
            Select Case btnItem.Name
                Case "btnNew"
                    NewActivity()
                Case "btnOpen"
                    OpenActivityDialog()
                Case "btnClose"
                    CloseActivity()
                Case "btnSave"
                    SaveActivity()
                Case "btnSaveAs"
                    SaveActivityAs()
                Case "btnPageSetup"
                    PageSetup()
                Case "btnPrint"
                    Print()
                Case "btnExport"
                    ExportImage(ActiveActivity)
                Case "btnExit"
                    Me.Close()
                Case "btnShowAnswers"
                    ' Show Answers toggles its check mark and the global flag together, then
                    ' redraws the active page so answers appear or vanish.
                    If m_btnAnswers.Checked Then
                        m_btnAnswers.Checked = False
                        [Global].ShowAnswers = False
                    Else
                        m_btnAnswers.Checked = True
                        [Global].ShowAnswers = True
                    End If
                    ActiveActivity.ReDrawPage()
                Case "btnZoomIn"
                    ZoomIn()
                Case "btnZoomOut"
                    ZoomOut()
                Case "cboZoom"
                    Zoom()
                Case "btnFirstPage"
                    FirstPage()
                Case "btnPreviousPage"
                    PreviousPage()
                Case "btnNextPage"
                    NextPage()
                Case "btnLastPage"
                    LastPage()
                Case "btnToolbarButtonsSmall"
                    ' Bars.Item(1) is the standard toolbar; the two size items are kept mutually
                    ' exclusive.
                    Me.DotNetBarManager.Bars.Item(1).ImageSize = DevComponents.DotNetBar.eBarImageSize.Default
                    m_btnToolbarButtonsLarge.Checked = False
                    m_btnToolbarButtonsSmall.Checked = True
                Case "btnToolbarButtonsLarge"
                    Me.DotNetBarManager.Bars.Item(1).ImageSize = DevComponents.DotNetBar.eBarImageSize.Large
                    m_btnToolbarButtonsLarge.Checked = True
                    m_btnToolbarButtonsSmall.Checked = False
                Case "btnGenerate"
                    Generate()
                Case "btnWizard"
                    ShowWizard()
                Case "btnEditorsToolbar"
                    ' The Editors toolbar button opens its drop-down instead of running a command.
                    DotNetBarManager.Bars.Item(1).Items("btnEditorsToolbar").Expanded = True
                Case "btnWordListEditor"
                    ShowWordListEditor()
                Case "btnRiddleEditor"
                    RiddleEditor()
                Case "btnCalendar"
                    Calendar()
                Case "btnOptions"
                    OptionsDialog()
                Case "btnHelpContents"
                    ' The three help commands open the same file at its contents, index or search
                    ' view.
                    Help.ShowHelp(Me, Application.StartupPath & HelpFile, HelpNavigator.TableOfContents)
                Case "btnHelpIndex"
                    Help.ShowHelp(Me, Application.StartupPath & HelpFile, HelpNavigator.Index)
                Case "btnHelpSearch"
                    Help.ShowHelp(Me, Application.StartupPath & HelpFile, HelpNavigator.Find, "")
                Case "btnStartPage"
                    ShowStartPage()
                Case "btnOnline"
                    ' Links are handed to OpenBrowser, which shows a message if no browser can be
                    ' started.
                    OpenBrowser("http://www.zallalor.com")
                Case "btnForums"
                    OpenBrowser("http://www.zallalor.com/forums")
                Case "btnAbout"
                    ShowAbout()
                Case "btnEditPicture"
                    EditPicture()
                Case "btnEditQuotationRiddle"
                    EditQuotationRiddle()
                Case Else
                    'Do nothing
            End Select
        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Enables paging buttons from the active activity's current page and writes the page counter.
    ''' With 3 pages, page index 0 disables First and Previous, enables Next and Last and shows
    ''' "1/3"; a single page disables all four and shows "1/1".
    ''' </summary>
    Public Sub MenuUpdate()
        Dim dnbm As DevComponents.DotNetBar.DotNetBarManager
        Try
            dnbm = Me.DotNetBarManager
            ' CurrentPage is zero-based while the label shows it one-based.
            If ActiveActivity.CurrentPage = 0 Then
                dnbm.Items.Item("btnFirstPage").Enabled = False
                dnbm.Items.Item("btnPreviousPage").Enabled = False
            Else
                dnbm.Items.Item("btnFirstPage").Enabled = True
                dnbm.Items.Item("btnPreviousPage").Enabled = True
            End If

            ' Next and Last are disabled on the last page, index Pages.Count - 1.
            If ActiveActivity.CurrentPage = ActiveActivity.Pages.Count - 1 Then
                dnbm.Items.Item("btnNextPage").Enabled = False
                dnbm.Items.Item("btnLastPage").Enabled = False
            Else
                dnbm.Items.Item("btnNextPage").Enabled = True
                dnbm.Items.Item("btnLastPage").Enabled = True
            End If

            ' Alignment is set again each time the counter text changes.
            m_lblStatusPage.Text = (ActiveActivity.CurrentPage + 1).ToString & "/" & ActiveActivity.Pages.Count.ToString
            m_lblStatusPage.TextAlignment = StringAlignment.Center
        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Disables every worksheet command while leaving New, Open, Wizard, editors and help usable,
    ''' used when no worksheet is shown.
    ''' </summary>
    Private Sub DisableToolbars()
        Dim dnbm As DevComponents.DotNetBar.DotNetBarManager
        Try
            dnbm = Me.DotNetBarManager
            ' Items are reached by name through the manager's Items collection, so each name here
            ' must match a copy registered in SetupBars.
            dnbm.Items.Item("btnSave").Enabled = False
            dnbm.Items.Item("btnSaveAs").Enabled = False
            dnbm.Items.Item("btnExport").Enabled = False
            dnbm.Items.Item("btnClose").Enabled = False
            dnbm.Items.Item("btnPageSetup").Enabled = False
            dnbm.Items.Item("btnPrint").Enabled = False
            dnbm.Items.Item("cboZoom").Enabled = False
            dnbm.Items.Item("btnZoomIn").Enabled = False
            dnbm.Items.Item("btnZoomOut").Enabled = False
            dnbm.Items.Item("btnFirstPage").Enabled = False
            dnbm.Items.Item("btnPreviousPage").Enabled = False
            dnbm.Items.Item("btnNextPage").Enabled = False
            dnbm.Items.Item("btnLastPage").Enabled = False
            dnbm.Items.Item("btnGenerate").Enabled = False
            dnbm.Items.Item("btnShowAnswers").Enabled = False
            dnbm.Items.Item("btnEditPicture").Enabled = False
            dnbm.Items.Item("btnEditQuotationRiddle").Enabled = False

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Enables the same worksheet commands DisableToolbars turns off, then lets EnableDisableZoom
    ''' grey Zoom In or Out at the limits; the Zoom In and Zoom Out items are enabled only through
    ''' that step.
    ''' </summary>
    Private Sub EnableToolbars()
        Dim dnbm As DevComponents.DotNetBar.DotNetBarManager
        Try
            dnbm = Me.DotNetBarManager
            dnbm.Items.Item("btnSave").Enabled = True
            dnbm.Items.Item("btnSaveAs").Enabled = True
            dnbm.Items.Item("btnExport").Enabled = True
            dnbm.Items.Item("btnClose").Enabled = True
            dnbm.Items.Item("btnPageSetup").Enabled = True
            dnbm.Items.Item("btnPrint").Enabled = True
            dnbm.Items.Item("cboZoom").Enabled = True
            dnbm.Items.Item("btnFirstPage").Enabled = True
            dnbm.Items.Item("btnPreviousPage").Enabled = True
            dnbm.Items.Item("btnNextPage").Enabled = True
            dnbm.Items.Item("btnLastPage").Enabled = True
            dnbm.Items.Item("btnGenerate").Enabled = True
            dnbm.Items.Item("btnShowAnswers").Enabled = True
            dnbm.Items.Item("btnEditPicture").Enabled = True
            dnbm.Items.Item("btnEditQuotationRiddle").Enabled = True
            ' With no active activity the zoom buttons keep their previous enabled state.
            If Not ActiveActivity Is Nothing Then
                EnableDisableZoom(ActiveActivity.Zoom)
            End If

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

#End Region

#Region " Menu Events "

    ''' <summary>
    ''' Opens a blank word search through the shared workspace instance and then updates the paging
    ''' controls for it.
    ''' </summary>
    Public Sub NewActivity()
        Try
            ' A blank activity is created with default settings because no file path is passed.
            MStart.Workspace.LoadActivity("Word Search")
            MStart.Workspace.MenuUpdate()
        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the page setup for the active activity; the worksheet is regenerated and the paging
    ''' controls refreshed only when PageSetup reports a change.
    ''' </summary>
    Private Sub PageSetup()
        Try
            ' Without an installed printer the dialog is not shown and an information message
            ' explains why.
            If PrinterInstalled() Then
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' Regeneration follows page setup because page size and margins can change the
                ' number of pages.
                If ActiveActivity.PageSetup() Then
                    ActiveActivity.Generate()
                    MenuUpdate()
                End If
            Else
                MessageBox.Show("A printer driver must be installed to modify page settings.", "Page Setup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch exc As Exception
            HandleException(Me.Name, exc)
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Prints the active activity, or shows a message when PrinterInstalled reports no printer.
    ''' </summary>
    Private Sub Print()
        Try
            If PrinterInstalled() Then
                ActiveActivity.Print()
            Else
                MessageBox.Show("Printer cannot be accessed.", "Print", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the zoom typed or picked in the combo: "70%" becomes 0.7, which is stored on the
    ''' active activity and in AppSettings before the page is redrawn.
    ''' </summary>
    Private Sub Zoom()
        Dim intZoom As Integer
        Dim sngZoom As Single
        Dim strZoom As String

        Try
            ' Returns at once while other code is writing the combo text, so its own change is not
            ' parsed and drawn again here.
            If m_blnBlockToolbarEvents Then
                Exit Sub
            End If
            ' With no active activity the combo text is ignored.
            If Not ActiveActivity Is Nothing Then
                strZoom = m_cboZoom.ComboBoxEx.Text
                ' Text that is not a number once the % is trimmed, such as "abc", makes CInt
                ' throw, and the error is reported without changing the zoom.
                intZoom = CInt(strZoom.TrimEnd("%"c))
                ' The Decimal step keeps the scaling exact, for example 90 times 0.01D is 0.90D
                ' before conversion to Single.
                sngZoom = Convert.ToSingle(intZoom * 0.01D)
                ActiveActivity.Zoom = sngZoom
                AppSettings.Zoom = sngZoom
                EnableDisableZoom(sngZoom)
                If Not m_blnBlockToolbarEvents Then
                    ActiveActivity.DrawPage()
                End If
            End If
        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Raises the active activity's zoom by 0.1 while it is below 1.0 and updates the combo,
    ''' AppSettings and button states. From 0.9 the next step gives 1.0, which disables Zoom In; at
    ''' 1.0 nothing changes.
    ''' </summary>
    Private Sub ZoomIn()
        Dim decZoom As Decimal

        Try
            ' The comparison is against 1.0F, so any value under 1.0 still takes one more step
            ' even if it passes 1.0 slightly.
            If ActiveActivity.Zoom < 1.0F Then
                ' The Single is added to 0.1 as a Double before becoming Decimal, so the result
                ' can carry tiny binary digits; the combo shows it rounded by CInt, for example
                ' about 0.9 gives "90%".
                decZoom = CType(ActiveActivity.Zoom + 0.1, Decimal)
                ActiveActivity.Zoom = Convert.ToSingle(decZoom)
                AppSettings.Zoom = Convert.ToSingle(decZoom)
                ' The block flag is raised only around the combo text write so Zoom does not react
                ' to it.
                m_blnBlockToolbarEvents = True
                m_cboZoom.ComboBoxEx.Text = CInt(ActiveActivity.Zoom * 100).ToString & "%"
                m_blnBlockToolbarEvents = False
                ' EnableDisableZoom rounds the Single through Decimal, so a value a hair above 1.0
                ' still counts as 1 and disables Zoom In.
                EnableDisableZoom(ActiveActivity.Zoom)
                If Not m_blnBlockToolbarEvents Then
                    ActiveActivity.DrawPage()
                End If
            End If
        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Lowers the active activity's zoom by 0.1 while it is above 0.3, updating the combo,
    ''' AppSettings and button states. From 0.4 the step gives 0.3, which disables Zoom Out.
    ''' </summary>
    Private Sub ZoomOut()
        Dim decZoom As Decimal

        Try
            ' At 0.3 or less nothing changes, matching the 30% bottom of the combo list.
            If ActiveActivity.Zoom > 0.3F Then
                ' The Single becomes Decimal first, which rounds it to 7 significant digits, so
                ' 0.8F becomes 0.8D and subtracting 0.1D gives exactly 0.7.
                decZoom = CType(ActiveActivity.Zoom, Decimal) - 0.1D
                ActiveActivity.Zoom = Convert.ToSingle(decZoom)
                AppSettings.Zoom = Convert.ToSingle(decZoom)
                m_blnBlockToolbarEvents = True
                m_cboZoom.ComboBoxEx.Text = CInt(ActiveActivity.Zoom * 100).ToString & "%"
                m_blnBlockToolbarEvents = False
                EnableDisableZoom(ActiveActivity.Zoom)
                If Not m_blnBlockToolbarEvents Then
                    ActiveActivity.DrawPage()
                End If
            End If
        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Enables Zoom Out above 30% and Zoom In below 100%; both stay enabled in between, for example
    ''' at 0.6.
    ''' </summary>
    Private Sub EnableDisableZoom(ByVal sngZoom As Single)
        Try
            ' New Decimal(Single) rounds to 7 significant digits, so 0.3F compares as exactly 0.3D
            ' and disables Zoom Out.
            If New Decimal(sngZoom) <= 0.3D Then
                m_btnZoomOut.Enabled = False
            Else
                m_btnZoomOut.Enabled = True
            End If

            ' At 1.0 or above, including a value set to more than 100% through the combo text,
            ' Zoom In is disabled.
            If New Decimal(sngZoom) >= 1D Then
                m_btnZoomIn.Enabled = False
            Else
                m_btnZoomIn.Enabled = True
            End If
        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Jumps to page index 0, refreshes the paging controls and redraws; on the first page it only
    ''' refreshes and redraws.
    ''' </summary>
    Private Sub FirstPage()
        Try
            ' The page is changed only when not already first, but the menu update and redraw run
            ' in every case.
            If ActiveActivity.CurrentPage > 0 Then
                ActiveActivity.CurrentPage = 0
            End If
            MenuUpdate()
            ActiveActivity.DrawPage()

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Steps back one page; on page index 0 the page stays and the controls and drawing are
    ''' refreshed anyway.
    ''' </summary>
    Private Sub PreviousPage()
        Try
            ' The lower bound check keeps CurrentPage from going below 0.
            If ActiveActivity.CurrentPage > 0 Then
                ActiveActivity.CurrentPage = ActiveActivity.CurrentPage - 1
            End If
            MenuUpdate()

            ActiveActivity.DrawPage()

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Steps forward one page while not on the last index; for 3 pages, index 2 stays at 2.
    ''' </summary>
    Private Sub NextPage()
        Try
            ' The upper bound is Pages.Count - 1 because CurrentPage is zero-based.
            If ActiveActivity.CurrentPage < ActiveActivity.Pages.Count - 1 Then
                ActiveActivity.CurrentPage = ActiveActivity.CurrentPage + 1
            End If
            MenuUpdate()
            ActiveActivity.DrawPage()

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Jumps to the last page index, for example index 4 of 5 pages, then refreshes controls and
    ''' redraws.
    ''' </summary>
    Private Sub LastPage()
        Try
            ' Already on the last page, only the refresh and redraw happen.
            If ActiveActivity.CurrentPage < ActiveActivity.Pages.Count - 1 Then
                ActiveActivity.CurrentPage = ActiveActivity.Pages.Count - 1
            End If
            MenuUpdate()
            ActiveActivity.DrawPage()

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Regenerates the active worksheet under a wait cursor.
    ''' </summary>
    Private Sub Generate()
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ActiveActivity.Generate()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the calendar dialog modally; it does not touch the active activity.
    ''' </summary>
    Private Sub Calendar()

        Try
            Dim dlgCalendar As FCalendar

            dlgCalendar = New FCalendar
            dlgCalendar.ShowDialog()

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the word list editor modally after the FPU reset.
    ''' </summary>
    Private Sub ShowWordListEditor()
        Dim dlgWordListEditor As FWordListEditor
        Try
            ' FixFPU is also called twice during startup, here before the editor dialog is built.
            FixFPU()
            dlgWordListEditor = New FWordListEditor
            dlgWordListEditor.ShowDialog()
        Catch exc As Exception
            HandleException(Me.Name, exc)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Opens the quotation and riddle editor modally after the same FPU reset as the word list
    ''' editor.
    ''' </summary>
    Private Sub RiddleEditor()
        Dim dlgQuotationRiddleEditor As FRiddleEditor

        Try
            FixFPU()
            dlgQuotationRiddleEditor = New FRiddleEditor
            dlgQuotationRiddleEditor.ShowDialog()

        Catch exc As Exception
            HandleException(Me.Name, exc)

        End Try

    End Sub

    ''' <summary>
    ''' Shows the preferences dialog modally; nothing is read back from it here.
    ''' </summary>
    Private Sub OptionsDialog()
        Try
            Dim dlgOptions As FOptions

            dlgOptions = New FOptions
            dlgOptions.ShowDialog()

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick an image and assigns it as the first page header picture of the active
    ''' activity.
    ''' </summary>
    Private Sub EditPicture()
        Dim objDialog As OpenFileDialog
        Try
            objDialog = New OpenFileDialog
            ' The picker starts in the clipart folder from settings and lists common bitmap and
            ' metafile formats.
            objDialog.InitialDirectory = AppSettings.ClipartFolder
            objDialog.Filter = "Images Files (*.bmp;*.gif;*.jpg;*.png;*.tif;*.wmf;*.emf)|*.bmp;*.gif;*.jpg;*.png;*.tif;*.tiff;*.wmf;*.emf"
            Select Case objDialog.ShowDialog
                Case DialogResult.Cancel
                Case DialogResult.OK
                    Try
                        ' A file that the header picture cannot accept shows a warning instead of
                        ' going to the general error handler.
                        ActiveActivity.Headers.FirstPageHeader.HeaderPicture.ImagePath = objDialog.FileName
                    Catch exc As Exception
                        MessageBox.Show("Picture file cannot be opened. It may be corrupt or in the wrong format.", MStart.Workspace.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try
            End Select

        Catch exc As Exception
            HandleException(Me.Name, exc)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Shows the quotation selector preloaded with the current first-page quotation and writes the
    ''' chosen text back on OK.
    ''' </summary>
    Private Sub EditQuotationRiddle()
        Dim dlgSelectQuotation As FQuotationSelector

        Try
            dlgSelectQuotation = New FQuotationSelector
            ' The selector's label carries both the current text in and the chosen text out.
            dlgSelectQuotation.LabelSelection.Text = ActiveActivity.Headers.FirstPageHeader.Quotation.QuotationText
            Select Case dlgSelectQuotation.ShowDialog
                Case DialogResult.Cancel
                Case DialogResult.OK
                    ' After the quotation changes, the activity refreshes its property grid so the
                    ' new text shows there.
                    ActiveActivity.Headers.FirstPageHeader.Quotation.QuotationText = dlgSelectQuotation.LabelSelection.Text
                    ActiveActivity.RefreshPropertyGrid()
            End Select

        Catch exc As Exception
            HandleException(Me.Name, exc)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Selects the existing Start Page tab, or creates one and selects it when none is open, so
    ''' there is never more than one.
    ''' </summary>
    Private Sub ShowStartPage()
        Dim blnFound As Boolean
        Dim tabPage As Crownwood.DotNetMagic.Controls.TabPage
        Dim ucStartUp As UStartUp
        Dim ctlWorkspace As Crownwood.DotNetMagic.Controls.TabControl
        Try
            '************************************************************************************
            'Try to find start page and if existing, make current page and exit sub
            '************************************************************************************
            blnFound = False
            ' The search stops at the first tab titled "Start Page".
            For Each tabPage In tabWorkspace.TabPages
                If tabPage.Title = "Start Page" Then
                    blnFound = True
                    ' The tab is selected only if it is not already the selected one.
                    If Not tabWorkspace.SelectedTab.Title = "Start Page" Then
                        tabWorkspace.SelectedTab = tabPage
                    End If
                    Exit For
                End If
            Next

            '************************************************************************************
            'If start page is not open, then create one, add it to the workspace and make it the 
            'current page.
            '************************************************************************************
            If blnFound = False Then

                ' A new Start Page hosts the start-up control filling the tab.
                tabPage = New Crownwood.DotNetMagic.Controls.TabPage
                ucStartUp = New UStartUp
                ' The start-up control's WorksheetWizard event is wired to FireShowWizard, so it
                ' opens the same wizard as the menu.
                AddHandler ucStartUp.WorksheetWizard, AddressOf FireShowWizard
                ucStartUp.Dock = System.Windows.Forms.DockStyle.Fill

                With tabPage
                    .DockPadding.Top = 0
                    .Name = "StartPage"
                    ' This title is the marker all other methods compare against, while the name
                    ' "StartPage" is not checked anywhere here.
                    .Title = "Start Page"
                    .Controls.Add(ucStartUp)
                    .Visible = True
                    .TabStop = False
                End With

                tabWorkspace.TabPages.Add(tabPage)

                ' The control is reached through MStart.Workspace, the shared instance of this
                ' form.
                ctlWorkspace = MStart.Workspace.tabWorkspace
                If ctlWorkspace.Visible = False Then
                    ctlWorkspace.Visible = True
                End If

                '************************************************************************************
                'Select start page and refresh control.
                '************************************************************************************
                ctlWorkspace.TabPages.Item(ctlWorkspace.TabPages.Count - 1).Selected = True
                ' The just-added last tab is selected and the control redrawn; when tab processing
                ' is on, the selection handler then disables the worksheet commands.
                ctlWorkspace.Refresh()
            End If

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Event adapter for the start-up control, forwarding its wizard request to ShowWizard.
    ''' </summary>
    Private Sub FireShowWizard(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowWizard()
    End Sub

    ''' <summary>
    ''' Runs the wizard modally and, on OK, builds a new worksheet from its options; Cancel does
    ''' nothing.
    ''' </summary>
    Public Sub ShowWizard()
        Dim objWizard As FWizard
        Dim result As Windows.Forms.DialogResult

        Try
            objWizard = New FWizard
            result = objWizard.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                ' A short pause follows the dialog before the worksheet is created from the wizard
                ' options.
                PauseForEvents(50)
                LoadActivityFromWizard(objWizard.Options)
            ElseIf result = Windows.Forms.DialogResult.Cancel Then
            End If

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the About dialog modally.
    ''' </summary>
    Private Sub ShowAbout()
        Dim frmAbout As FAbout

        Try
            frmAbout = New FAbout
            frmAbout.ShowDialog()

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Trades status bar space on narrow windows: under 540 pixels wide the spacer and date label
    ''' are hidden and the progress bar stretches; at 540 or more the layout returns.
    ''' </summary>
    Private Sub FWorkspace_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' Resize can fire before SetupBars has added any bars, and this guard skips that case.
            If DotNetBarManager.Bars.Count = 0 Then
                Exit Sub
            End If
            ' The indexes assume the status bar is Bars.Item(2) with items spacer, date and
            ' progress bar in that order, as SetupBars adds them.
            If Me.Width < 540 Then
                DotNetBarManager.Bars.Item(2).Items.Item(0).Visible = False
                DotNetBarManager.Bars.Item(2).Items.Item(1).Visible = False
                DotNetBarManager.Bars.Item(2).Items.Item(2).Stretch = True

            Else
                DotNetBarManager.Bars.Item(2).Items.Item(0).Visible = True
                DotNetBarManager.Bars.Item(2).Items.Item(1).Visible = True
                DotNetBarManager.Bars.Item(2).Items.Item(2).Stretch = False
            End If

        Catch exc As Exception
            HandleException(Me.Name, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Opens a link in the default browser by handing it to Process.Start.
    ''' </summary>
    Private Sub OpenBrowser(ByVal strURL As String)
        Try
            ' Any failure to start the browser shows a warning rather than going through
            ' HandleException.
            System.Diagnostics.Process.Start(strURL)

        Catch exc As Exception
            MessageBox.Show("Internet browser could not be opened.", ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

End Class
