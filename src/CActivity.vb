Imports System
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Printing
Imports Xceed.Grid

''' <summary>
''' Base of every worksheet activity: identity, pages and their headers and footers, zoom,
''' document (paper) settings, and the overridable steps FWorkspace calls. Subclasses build and
''' draw the content of the pages.
''' SaveSpecificProperties writes every public property through reflection, so none of these may
''' be Nothing or indexed; Browsable(False) keeps them out of the property grid.
''' </summary>
Public Class CActivity

#Region "Member Variables"

    ''' <summary>
    ''' Name passed to MExceptionHandler by this class's exception handlers, so a report shows which
    ''' class it came from.
    ''' </summary>
    Private m_strModuleName As String = "CActivity"
    ''' <summary>
    ''' Position in CActivityCollection, written by its Add as Count - 1 right after the activity is
    ''' appended.
    ''' </summary>
    Private _intIndex As Integer = 0
    Private _strKey As String = String.Empty
    Private _strActivityName As String = String.Empty
    Private _strActivityTitle As String = String.Empty
    Private _strActivityType As String = String.Empty
    Private _strActivityFilePath As String = String.Empty
    ''' <summary>
    ''' Set by PageSetup once the user accepts new paper settings.
    ''' </summary>
    Private _blnActivityIsDirty As Boolean = False
    Private _blnLoadingProperties As Boolean = False
    ''' <summary>
    ''' Default 0.5: at 100 pixels per inch for zoom 1, a Letter page 850 units wide previews 425
    ''' pixels wide.
    ''' </summary>
    Private _sngZoom As Single = 0.5
    Private _intCurrentPage As Integer = 0
    ''' <summary>
    ''' Created once and afterwards only cleared and refilled (SetupDocument, CloseActivity), so the
    ''' ReadOnly Pages property returns the same collection for the activity's whole life.
    ''' </summary>
    Private _objPages As New CPageCollection
    Private _objDocumentProperties As New CDocumentProperties
    ''' <summary>
    ''' New subscribes to the settings objects inside Headers and Footers; loading settings fills
    ''' those objects in place rather than replacing them, so the subscriptions stay attached.
    ''' </summary>
    Private _objHeaders As New CHeaders
    Private _objFooters As New CFooters
    ''' <summary>
    ''' Disposed and set to Nothing by CloseActivity.
    ''' </summary>
    Private _objPageGraphics As Graphics
    ''' <summary>
    ''' Index of the next page PrintDocumentPage prints; PrintDocumentBegin sets it back to 0 for
    ''' each print job.
    ''' </summary>
    Private _intPrintPage As Integer = 0

#End Region

#Region "Properties"

    <System.ComponentModel.Browsable(False)> Public Property Index() As Integer
        Get
            Return _intIndex
        End Get
        Set(ByVal Value As Integer)
            _intIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' The key in the workspace's activity collection, which is the ActivityTitle and the tab's
    ''' Title.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property Key() As String
        Get
            Return _strKey
        End Get
        Set(ByVal Value As String)
            _strKey = Value
        End Set
    End Property

    ''' <summary>
    ''' The kind of activity, "Word Search": written to files as Activity and names the defaults
    ''' file.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property ActivityName() As String
        Get
            Return _strActivityName
        End Get
        Set(ByVal Value As String)
            _strActivityName = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property ActivityTitle() As String
        Get
            Return _strActivityTitle
        End Get
        Set(ByVal Value As String)
            _strActivityTitle = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property ActivityType() As String
        Get
            Return _strActivityType
        End Get
        Set(ByVal Value As String)
            _strActivityType = Value
        End Set
    End Property

    ''' <summary>
    ''' Empty until the activity is saved to or opened from a file.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property ActivityFilePath() As String
        Get
            Return _strActivityFilePath
        End Get
        Set(ByVal Value As String)
            _strActivityFilePath = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property ActivityIsDirty() As Boolean
        Get
            Return _blnActivityIsDirty
        End Get
        Set(ByVal Value As Boolean)
            _blnActivityIsDirty = Value
        End Set
    End Property

    ''' <summary>
    ''' While True the DocumentGenerate, DocumentRefresh and CheckBadWords handlers do nothing, so
    ''' settings can be loaded or laid out without rebuilding the worksheet each time.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property LoadingProperties() As Boolean
        Get
            Return _blnLoadingProperties
        End Get
        Set(ByVal Value As Boolean)
            _blnLoadingProperties = Value
        End Set
    End Property

    ''' <summary>
    ''' Preview scale; 1 draws a page at 100 pixels per inch.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property Zoom() As Single
        Get
            Return _sngZoom
        End Get
        Set(ByVal Value As Single)
            _sngZoom = Value
        End Set
    End Property

    ''' <summary>
    ''' The page shown, 0-based.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Property CurrentPage() As Integer
        Get
            Return _intCurrentPage
        End Get
        Set(ByVal Value As Integer)
            _intCurrentPage = Value
        End Set
    End Property

    ''' <summary>
    ''' The pages of the worksheet; an index is a page number.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property Pages() As CPageCollection
        Get
            Return _objPages
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> Public ReadOnly Property DocumentProperties() As CDocumentProperties
        Get
            Return _objDocumentProperties
        End Get
    End Property

    ''' <summary>
    ''' Unlike the hidden properties above, Headers and Footers appear in the property grid, as
    ''' Header and Footer at places 7 and 8 of the order that PropertyGridLayout keeps.
    ''' </summary>
    <PropGridX.DisplayName("Header"), PropGridX.PropertyOrder(7)> _
    Public ReadOnly Property Headers() As CHeaders
        Get
            Return _objHeaders
        End Get
    End Property

    <PropGridX.DisplayName("Footer"), PropGridX.PropertyOrder(8)> _
    Public ReadOnly Property Footers() As CFooters
        Get
            Return _objFooters
        End Get
    End Property

    ''' <summary>
    ''' The preview bitmap's Graphics, kept by DrawPage for ReDrawPage.
    ''' </summary>
    Protected Property PageGraphics() As Graphics
        Get
            Return _objPageGraphics
        End Get
        Set(ByVal Value As Graphics)
            _objPageGraphics = Value
        End Set
    End Property

#End Region

#Region "Initialization"

    ''' <summary>
    ''' A change to a header or footer setting lays the pages out again.
    ''' </summary>
    Public Sub New()
        ' Field initializers run before this body, so Headers and Footers already hold their
        ' settings objects here; each handler goes to DocumentRefresh, which returns at once while
        ' LoadingProperties is set or no page exists.
        Try
            AddHandler Headers.FirstPageHeader.DocumentRefresh, AddressOf DocumentRefresh
            AddHandler Headers.SubPageHeader.DocumentRefresh, AddressOf DocumentRefresh
            AddHandler Footers.FirstPageFooter.DocumentRefresh, AddressOf DocumentRefresh
            AddHandler Footers.SubPageFooter.DocumentRefresh, AddressOf DocumentRefresh
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Empty hooks: the base does nothing, so these steps only have an effect when a subclass
    ''' overrides them.
    ''' </summary>
    Public Overridable Sub Initiate()
    End Sub

    Public Overridable Sub Initiate(ByVal strFilePath As String)
    End Sub

    Public Overridable Sub InitiateFromWizard(ByVal struct As MyStructures.WizardOptions)
    End Sub

    Public Overridable Sub SelectDataFile(ByVal name As String)
    End Sub

#End Region

#Region "Generation and Drawing"

    ''' <summary>
    ''' Generation hooks are empty here as well; DocumentGenerate, DocumentRefresh and CheckBadWords
    ''' call Generate, Refresh and BadWordCheck only when the activity has pages and is not loading.
    ''' </summary>
    Public Overridable Sub GenerateNew()
    End Sub

    Public Overridable Sub GenerateFromFile()
    End Sub

    Public Overridable Sub Generate()
    End Sub

    Public Overridable Sub Refresh()
    End Sub

    Public Overridable Sub BadWordCheck()
    End Sub

    ''' <summary>
    ''' Receives the page number rather than the page, with the same offsets, zoom and shared
    ''' StringFormat that PageDraw passes to the header and footer; an override scales its own
    ''' coordinates by sngZoom and subtracts the offsets, as CClues.Draw does.
    ''' </summary>
    Public Overridable Sub Draw(ByVal intPageNumber As Integer, ByVal objGraphics As Graphics, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer, ByVal sngZoom As Single, ByVal objStringFormat As StringFormat)
    End Sub

    Public Overridable Sub DrawPage()
    End Sub

    Public Overridable Sub ReDrawPage()
    End Sub

    ''' <summary>
    ''' The base returns Nothing; a control or grid only comes from a subclass that overrides these.
    ''' </summary>
    Public Overridable Function GetDisplay() As System.Windows.Forms.UserControl
        Return Nothing
    End Function

    Public Overridable Function GetPropertyGrid() As System.Windows.Forms.PropertyGrid
        Return Nothing
    End Function

    Public Overridable Sub RefreshPropertyGrid()
    End Sub

    Public Overridable Sub RefreshDataFiles()
    End Sub

    ''' <summary>
    ''' Keeps the grid in the order the activity's converter gives (PropertyOrder).
    ''' </summary>
    Public Sub PropertyGridLayout(ByVal objPropertyGrid As System.Windows.Forms.PropertyGrid)
        Try
            objPropertyGrid.PropertySort = System.Windows.Forms.PropertySort.NoSort
            objPropertyGrid.Refresh()
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a page inside the margins with its header (first-page settings on page 0, later-page
    ''' settings after) and footer, and returns its work area: the page width, from 10 under the
    ''' header to 10 above the footer. The header writes back into its settings (the auto date), so
    ''' LoadingProperties is held meanwhile to keep that from laying the pages out again.
    ''' </summary>
    Public Function AddNewPage() As CTable
        Dim objPage As CPage
        ' The caller's LoadingProperties value, restored in Finally, so a caller that had already
        ' set the flag still has it set after this returns.
        Dim blnLoading As Boolean = LoadingProperties
        Try
            ' The page number is the count before adding, so pages are numbered 0, 1, 2 in the
            ' order they are added, which matches their index in Pages.
            objPage = New CPage(Pages.Count)
            With DocumentProperties
                objPage.Left = .MarginsLeft
                objPage.Top = .MarginsTop
                ' With the default Letter bounds of 850 by 1100 and 100 on each margin, the page
                ' is Left 100, Top 100, Width 650, Height 900, and the footer is placed against y
                ' = 1000.
                objPage.Width = .BoundsWidth - .MarginsLeft - .MarginsRight
                objPage.Height = .BoundsHeight - .MarginsTop - .MarginsBottom
            End With

            LoadingProperties = True
            ' Pages.Count is read before this page is added, so 0 means this is the first page.
            If Pages.Count = 0 Then
                objPage.Header.UpdatePrimary(objPage.Left, objPage.Top, objPage.Width, Headers.FirstPageHeader)
                objPage.Footer.Update(objPage.Left, objPage.Top + objPage.Height, objPage.Width, Footers.FirstPageFooter)
            Else
                objPage.Header.UpdateAdditional(objPage.Left, objPage.Top, objPage.Width, Headers.SubPageHeader)
                objPage.Footer.Update(objPage.Left, objPage.Top + objPage.Height, objPage.Width, Footers.SubPageFooter)
            End If

            objPage.WorkArea.Left = objPage.Left
            objPage.WorkArea.Width = objPage.Width
            ' 10-unit gaps separate the content from the header and footer: a header ending at 150
            ' and a footer starting at 950 give a work area from 160 to 940, height 780.
            objPage.WorkArea.Top = objPage.Header.Top + objPage.Header.Height + 10
            objPage.WorkArea.Height = objPage.Footer.Top - 10 - objPage.WorkArea.Top

            ' Added only once its work area is complete; on an exception the page is not added and
            ' the function returns Nothing.
            Pages.Add(objPage)
            Return objPage.WorkArea
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        Finally
            LoadingProperties = blnLoading
        End Try
    End Function

    ''' <summary>
    ''' Starts the pages again from one empty first page; the layout adds the pages it needs.
    ''' </summary>
    Public Sub SetupDocument()
        Try
            ' Clearing first drops every page of the previous layout, so the header and footer
            ' settings are applied afresh to the new first page.
            Pages.Clear()
            AddNewPage()
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Draws one page: white paper first when blnClear is set (the preview bitmap is reused, so
    ''' answers switched off disappear), then header, footer and the activity's content.
    ''' </summary>
    Public Sub PageDraw(ByVal objPage As CPage, ByVal objGraphics As Graphics, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer, ByVal sngZoom As Single, ByVal blnClear As Boolean)
        Dim objStringFormat As StringFormat
        Try
            objGraphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            If blnClear Then
                ' The rectangle is the whole paper at this zoom, shifted by the offsets to line up
                ' with content drawn at (x * zoom) - offset; at zoom 0.5 a Letter page covers 425
                ' by 550 pixels.
                objGraphics.FillRectangle(Brushes.White, -intLeftOffSet, -intTopOffSet, DocumentProperties.BoundsWidth * sngZoom, DocumentProperties.BoundsHeight * sngZoom)
            End If
            ' One StringFormat is shared by header, footer and content drawing and is disposed
            ' after all three; a drawer that needs an alignment sets it, as CClues.Draw does for
            ' each label.
            objStringFormat = New StringFormat
            objPage.Header.Draw(objGraphics, intLeftOffSet, intTopOffSet, sngZoom, objStringFormat)
            objPage.Footer.Draw(objGraphics, intLeftOffSet, intTopOffSet, sngZoom, objStringFormat)
            ' Content is drawn last, so where it overlaps the header or footer it lies on top.
            Draw(objPage.PageNumber, objGraphics, intLeftOffSet, intTopOffSet, sngZoom, objStringFormat)
            objStringFormat.Dispose()
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

#End Region

#Region "Property Events"

    ''' <summary>
    ''' The property handlers are quiet while settings load and before the first page exists (the
    ''' activity is not yet the workspace's active one then).
    ''' </summary>
    Public Sub DocumentGenerate(ByVal sender As Object, ByVal e As DocumentGenerateEventArgs)
        ' Pages.Count = 0 also covers a closed activity, since CloseActivity clears the pages.
        If LoadingProperties Or Pages.Count = 0 Then Exit Sub
        Generate()
    End Sub

    Public Sub DocumentRefresh(ByVal sender As Object, ByVal e As DocumentRefreshEventArgs)
        If LoadingProperties Or Pages.Count = 0 Then Exit Sub
        Refresh()
    End Sub

    Public Sub CheckBadWords(ByVal sender As Object, ByVal e As CheckBadWordsEventArgs)
        If LoadingProperties Or Pages.Count = 0 Then Exit Sub
        BadWordCheck()
    End Sub

#End Region

#Region "Files and Printing"

    ''' <summary>
    ''' SaveDataToXML calls this after CommonSettings while the Worksheet root is still open, so
    ''' whatever an override writes lands inside the root; blnSaveSettingsOnly is passed on
    ''' unchanged.
    ''' </summary>
    Public Overridable Sub SaveSpecificProperties(ByVal objXMLTextWriter As System.Xml.XmlTextWriter, ByVal blnSaveSettingsOnly As Boolean)
    End Sub

    ''' <summary>
    ''' Writes the worksheet, or with blnSaveSettingsOnly only its settings, as UTF-16 XML: a root in
    ''' the namespace every reader searches (its children inherit it), ApplicationInfo, the common
    ''' settings that LoadCommonActivitySettings reads back, then the activity's own part. Returns
    ''' False when the file cannot be written, the disk-full error that SaveSpecificProperties
    ''' passes up included.
    ''' </summary>
    Public Function SaveDataToXML(ByVal strFilePath As String, ByVal blnSaveSettingsOnly As Boolean) As Boolean
        Dim objXMLTextWriter As System.Xml.XmlTextWriter = Nothing
        Try
            ' Encoding.Unicode is UTF-16; this constructor creates the file at strFilePath or
            ' overwrites an existing one.
            objXMLTextWriter = New System.Xml.XmlTextWriter(strFilePath, System.Text.Encoding.Unicode)
            objXMLTextWriter.Formatting = System.Xml.Formatting.Indented
            objXMLTextWriter.Indentation = 4
            objXMLTextWriter.WriteStartDocument()
            ' The same namespace string is used by LoadCommonActivitySettings and LoadProperties
            ' to find CommonSettings and Property; changing it here alone would leave saved
            ' settings unreadable to them.
            objXMLTextWriter.WriteStartElement("Worksheet", "Schoolhouse Technologies")

            objXMLTextWriter.WriteStartElement("ApplicationInfo")
            objXMLTextWriter.WriteElementString("Application", MStart.Workspace.ApplicationName)
            ' Version of the running assembly, so each file records which build of the program
            ' wrote it.
            objXMLTextWriter.WriteElementString("Version", Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString)
            objXMLTextWriter.WriteElementString("Activity", ActivityName)
            objXMLTextWriter.WriteEndElement()

            ' Paper and margins, headers and footers: one Property element each, in the shape of
            ' MUtilities.SaveProperties.
            objXMLTextWriter.WriteStartElement("CommonSettings")
            SaveCommonProperties(objXMLTextWriter, "DocumentProperties", DocumentProperties)
            SaveCommonProperties(objXMLTextWriter, "FirstPageHeader", Headers.FirstPageHeader)
            SaveCommonProperties(objXMLTextWriter, "SubPageHeader", Headers.SubPageHeader)
            SaveCommonProperties(objXMLTextWriter, "FirstPageFooter", Footers.FirstPageFooter)
            SaveCommonProperties(objXMLTextWriter, "SubPageFooter", Footers.SubPageFooter)
            objXMLTextWriter.WriteEndElement()

            SaveSpecificProperties(objXMLTextWriter, blnSaveSettingsOnly)

            objXMLTextWriter.WriteEndElement()
            objXMLTextWriter.WriteEndDocument()
            ' A Return inside Try still runs Finally, so the writer is closed and the file flushed
            ' before True reaches the caller.
            Return True
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
            Return False
        Finally
            ' Closing also runs after a failure, so the file is not left open, though its partial
            ' content remains.
            If Not objXMLTextWriter Is Nothing Then objXMLTextWriter.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes one Property element: Name is the key LoadCommonActivitySettings switches on, Type is
    ''' the runtime class name, and MUtilities.SaveProperties adds the settings themselves;
    ''' LoadProperties expects them as Property children holding a Name and either a Value or
    ''' further Property children.
    ''' </summary>
    Private Sub SaveCommonProperties(ByVal objXMLTextWriter As System.Xml.XmlTextWriter, ByVal strName As String, ByVal objProperties As Object)
        objXMLTextWriter.WriteStartElement("Property")
        objXMLTextWriter.WriteElementString("Name", strName)
        objXMLTextWriter.WriteElementString("Type", objProperties.GetType.Name)
        MUtilities.SaveProperties(objXMLTextWriter, objProperties)
        objXMLTextWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Keeps this worksheet's settings as the defaults of the next new one, unless a reset in
    ''' Preferences blocks that until the program restarts.
    ''' </summary>
    Public Sub SaveActivitySettings()
        Try
            ' BlockWorksheetSettingsSave is global, so one reset stops the save for every
            ' activity.
            If [Global].BlockWorksheetSettingsSave Then Exit Sub
            ' With ActivityName "Word Search" the file is "word search.xml" in the application
            ' data folder; only settings are written, and a False result from SaveDataToXML has
            ' already been reported there.
            SaveDataToXML(MUtilities.ApplicationDataFolder & "\" & ActivityName.ToLower & ".xml", True)
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads back the common settings SaveDataToXML writes. A missing or unreadable file or section
    ''' leaves the current settings; a stored value a property rejects is skipped.
    ''' </summary>
    Public Sub LoadCommonActivitySettings(ByVal strFilePath As String)
        Dim blnLoading As Boolean = LoadingProperties
        Dim objXPathDoc As System.Xml.XPath.XPathDocument
        Dim objXPathSearchList As System.Xml.XPath.XPathNodeIterator
        Dim objXPathNodeIter As System.Xml.XPath.XPathNodeIterator
        Try
            ' With no defaults file yet, the values from the field initializers stay in use.
            If Not IO.File.Exists(strFilePath) Then Exit Sub
            Dim objReaderSettings As New System.Xml.XmlReaderSettings
            ' DTDs are ignored and XmlResolver is Nothing, so the reader fetches no outside
            ' documents and reads only this file.
            objReaderSettings.DtdProcessing = System.Xml.DtdProcessing.Ignore
            objReaderSettings.XmlResolver = Nothing
            Using objReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(strFilePath, objReaderSettings)
                objXPathDoc = New System.Xml.XPath.XPathDocument(objReader)
            End Using

            ' matchSelf True lets the root itself match; only the first CommonSettings found is
            ' used.
            objXPathSearchList = objXPathDoc.CreateNavigator.SelectDescendants("CommonSettings", "Schoolhouse Technologies", True)
            If Not objXPathSearchList.MoveNext Then Exit Sub

            ' Set only once a CommonSettings section is found and restored in Finally, so any
            ' DocumentGenerate, DocumentRefresh or CheckBadWords event raised while values are set
            ' reaches handlers that return at once.
            LoadingProperties = True
            objXPathNodeIter = objXPathSearchList.Current.SelectChildren("Property", "Schoolhouse Technologies")
            Do While objXPathNodeIter.MoveNext
                ' Name is found by local-name, so it matches with or without the namespace. A
                ' Property without a Name makes .Value fail on Nothing, and the outer Catch then
                ' ends the loop, keeping whatever was loaded before it; unknown names are passed
                ' over.
                Select Case objXPathNodeIter.Current.SelectSingleNode("*[local-name()='Name']").Value
                    Case "DocumentProperties"
                        LoadProperties(objXPathNodeIter.Current, DocumentProperties)
                    Case "FirstPageHeader"
                        LoadProperties(objXPathNodeIter.Current, Headers.FirstPageHeader)
                    Case "SubPageHeader"
                        LoadProperties(objXPathNodeIter.Current, Headers.SubPageHeader)
                    Case "FirstPageFooter"
                        LoadProperties(objXPathNodeIter.Current, Footers.FirstPageFooter)
                    Case "SubPageFooter"
                        LoadProperties(objXPathNodeIter.Current, Footers.SubPageFooter)
                End Select
            Loop
        Catch ex As Exception
            ' A missing or unreadable file keeps the current settings; FWorkspace.OpenActivity reports
            ' a file it cannot open.
        Finally
            LoadingProperties = blnLoading
        End Try
    End Sub

    ''' <summary>
    ''' Sets each property of objProperties named by a Property child of objNode: from its Value,
    ''' or, for a property class, from its own Property children.
    ''' </summary>
    Private Sub LoadProperties(ByVal objNode As System.Xml.XPath.XPathNavigator, ByVal objProperties As Object)
        Dim objProperty As Reflection.PropertyInfo
        Dim objValue As System.Xml.XPath.XPathNavigator
        ' Only direct Property children are read here; nested settings objects are handled by the
        ' recursive call below.
        Dim objXPathNodeIter As System.Xml.XPath.XPathNodeIterator = objNode.SelectChildren("Property", "Schoolhouse Technologies")
        Do While objXPathNodeIter.MoveNext
            Try
                ' GetProperty looks up the public property by its exact name; a name the class
                ' does not have gives Nothing, and the entry is passed over.
                objProperty = objProperties.GetType.GetProperty(objXPathNodeIter.Current.SelectSingleNode("*[local-name()='Name']").Value)
                objValue = objXPathNodeIter.Current.SelectSingleNode("*[local-name()='Value']")
                If objProperty Is Nothing Then
                ElseIf objValue Is Nothing Then
                    ' No Value child marks a nested settings object: the existing instance is
                    ' fetched and filled in place rather than replaced, so references to it
                    ' elsewhere stay valid.
                    LoadProperties(objXPathNodeIter.Current, objProperty.GetValue(objProperties, Nothing))
                ElseIf objProperty.CanWrite Then
                    ' InvariantCulture parses with a dot as the decimal separator whatever the
                    ' machine's culture, so "12.5" becomes 12.5. Read-only properties that have a
                    ' Value are left alone, and a failed conversion or setter is caught for that
                    ' entry only, so the next Property is still read.
                    objProperty.SetValue(objProperties, Convert.ChangeType(objValue.Value, objProperty.PropertyType, Globalization.CultureInfo.InvariantCulture), Nothing)
                End If
            Catch ex As Exception
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Puts a quotation or riddle picked at random from the .vqr files into the first page's
    ''' header; with no files or entries the header keeps its text.
    ''' </summary>
    Public Sub GetNewQuotation()
        Dim colQuotations As ArrayList
        Try
            ' ReadAllQuotations returns the entries as an ArrayList; an empty list leaves the
            ' header unchanged.
            colQuotations = FRiddleEditor.ReadAllQuotations()
            If colQuotations.Count > 0 Then
                ' Rnd() lies in [0, 1), so Int(Rnd() * Count) runs from 0 to Count - 1: with 5
                ' entries, Rnd() = 0.93 gives index 4.
                Headers.FirstPageHeader.Quotation.QuotationText = CStr(colQuotations(CInt(Int(Rnd() * colQuotations.Count))))
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fits the page to the printer. A worksheet never fitted (no PrinterName) takes the default
    ''' printer's paper; one whose settings came from a file keeps its printer and paper while they
    ''' are there. Orientation and margins stay, the margins raised to the printer's hard margins.
    ''' Without a printer nothing changes, so the Letter defaults stand.
    ''' </summary>
    Public Sub GetPrintSettings()
        Dim objPageSettings As PageSettings
        Try
            ' Without a printer the printing classes cannot supply paper, so DocumentProperties
            ' keeps the values it has.
            If Not MUtilities.PrinterInstalled() Then Exit Sub
            ' GetPrintDocument has already applied the stored printer, paper, source, orientation
            ' and margins, so objPageSettings starts from them.
            objPageSettings = GetPrintDocument().DefaultPageSettings
            ' OrElse skips FindPaperSize when PrinterName is empty; both a never-fitted worksheet
            ' and a paper this printer lacks fall back to the printer's default paper.
            If DocumentProperties.PrinterName = String.Empty OrElse FindPaperSize(objPageSettings.PrinterSettings) Is Nothing Then
                objPageSettings.PaperSize = objPageSettings.PrinterSettings.DefaultPageSettings.PaperSize
            End If
            With objPageSettings
                ' Margins takes left, right, top, bottom. A stored left margin of 100 with
                ' HardMarginX 25 stays 100, while a stored 10 becomes 25; HardMarginX bounds both
                ' sides and HardMarginY the top and bottom.
                .Margins = New Margins(Math.Max(.Margins.Left, CInt(.HardMarginX)), Math.Max(.Margins.Right, CInt(.HardMarginX)), _
                    Math.Max(.Margins.Top, CInt(.HardMarginY)), Math.Max(.Margins.Bottom, CInt(.HardMarginY)))
            End With
            ' Writing back also sets PrinterName, so later calls treat the worksheet as fitted.
            SetPageSettings(objPageSettings)
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the page setup dialog on the worksheet's page settings; on OK they become the
    ''' worksheet's and True is returned, so the caller lays the pages out again.
    ''' </summary>
    Public Function PageSetup() As Boolean
        Dim objDocument As PrintDocument
        Dim dlgPageSetup As New PageSetupDialog
        Try
            ' The dialog edits objDocument.DefaultPageSettings in place, and SetPageSettings
            ' copies them back only on OK, so Cancel leaves DocumentProperties untouched.
            objDocument = GetPrintDocument()
            dlgPageSetup.Document = objDocument
            If dlgPageSetup.ShowDialog = DialogResult.OK Then
                SetPageSettings(objDocument.DefaultPageSettings)
                ActivityIsDirty = True
                Return True
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Shows the print dialog and prints every page as the preview draws it, answers included
    ''' when they are shown.
    ''' </summary>
    Public Sub Print()
        Dim objDocument As PrintDocument
        Dim dlgPrint As New PrintDialog
        Try
            ' A fresh document each time carries the current settings and the two print handlers.
            objDocument = GetPrintDocument()
            dlgPrint.Document = objDocument
            If dlgPrint.ShowDialog = DialogResult.OK Then
                ' Print raises BeginPrint once, then PrintPage again and again until a handler
                ' leaves HasMorePages False.
                objDocument.Print()
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' A print document on the worksheet's printer (the default one if it is gone), paper, paper
    ''' source, orientation and margins, that prints all of the pages.
    ''' </summary>
    Friend Function GetPrintDocument() As PrintDocument
        Dim objDocument As New PrintDocument
        Dim objPaperSize As PaperSize
        Dim objPaperSource As PaperSource
        With DocumentProperties
            ' An empty PrinterName leaves the new document on the system's default printer; a
            ' stored name that is no longer valid is replaced with new PrinterSettings, which also
            ' means the default printer.
            If .PrinterName <> String.Empty Then
                objDocument.PrinterSettings.PrinterName = .PrinterName
                If Not objDocument.PrinterSettings.IsValid Then objDocument.PrinterSettings = New PrinterSettings
            End If
            objDocument.DocumentName = ActivityTitle
            ' A printer lacking the stored paper gets a custom PaperSize built from the stored
            ' name and size, for example "Letter" at 850 by 1100.
            objPaperSize = FindPaperSize(objDocument.PrinterSettings)
            If objPaperSize Is Nothing Then objPaperSize = New PaperSize(.PaperName, .PaperWidth, .PaperHeight)
            objDocument.DefaultPageSettings.PaperSize = objPaperSize
            ' The paper source is matched by name: with no match the printer's default source
            ' stays, and if several sources share the name the last one wins.
            For Each objPaperSource In objDocument.PrinterSettings.PaperSources
                If objPaperSource.SourceName = .PaperSource Then objDocument.DefaultPageSettings.PaperSource = objPaperSource
            Next
            objDocument.DefaultPageSettings.Landscape = .Landscape
            ' Same hundredths of an inch as DocumentProperties, in the order left, right, top,
            ' bottom.
            objDocument.DefaultPageSettings.Margins = New Margins(.MarginsLeft, .MarginsRight, .MarginsTop, .MarginsBottom)
        End With
        ' The handlers belong to this new document only, and each document returned prints this
        ' activity's pages.
        AddHandler objDocument.BeginPrint, AddressOf PrintDocumentBegin
        AddHandler objDocument.PrintPage, AddressOf PrintDocumentPage
        Return objDocument
    End Function

    ''' <summary>
    ''' The printer's paper of the worksheet's paper name or size, or Nothing.
    ''' </summary>
    Private Function FindPaperSize(ByVal objPrinterSettings As PrinterSettings) As PaperSize
        Dim objPaperSize As PaperSize
        ' The first paper in the printer's list that matches wins, matching on name or on both
        ' width and height, so a paper of the same size under another name is still found.
        For Each objPaperSize In objPrinterSettings.PaperSizes
            If objPaperSize.PaperName = DocumentProperties.PaperName Or (objPaperSize.Width = DocumentProperties.PaperWidth And objPaperSize.Height = DocumentProperties.PaperHeight) Then
                Return objPaperSize
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Under Mono the CUPS landscape option turns every page after the first (measured), so there
    ''' the paper is given turned, in portrait, instead.
    ''' </summary>
    Private Sub PrintDocumentBegin(ByVal sender As Object, ByVal e As PrintEventArgs)
        ' sender is the PrintDocument that GetPrintDocument built, and its DefaultPageSettings
        ' feed each page of the job.
        Dim objPageSettings As PageSettings = CType(sender, PrintDocument).DefaultPageSettings
        ' Reset before any page, so each job starts at page 0 even after an earlier job.
        _intPrintPage = 0
        ' Type.GetType("Mono.Runtime") is not Nothing only under Mono, so the swap happens only
        ' there and only for landscape.
        If objPageSettings.Landscape And Not Type.GetType("Mono.Runtime") Is Nothing Then
            ' Letter 850 by 1100 becomes a portrait paper 1100 by 850 under the same name.
            objPageSettings.PaperSize = New PaperSize(objPageSettings.PaperSize.PaperName, objPageSettings.PaperSize.Height, objPageSettings.PaperSize.Width)
            objPageSettings.Landscape = False
        End If
    End Sub

    ''' <summary>
    ''' A page is drawn as the preview draws it, at zoom 3 into a picture that then covers the
    ''' paper (printer units are hundredths of an inch, so that is 300 dots an inch): Mono's printer
    ''' graphics put text in the wrong place and size, pictures in the right one. The printer's
    ''' origin lies at its hard margins, which are taken off.
    ''' </summary>
    Private Sub PrintDocumentPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim objBitmap As Bitmap
        Try
            ' Bounds times 3: a Letter portrait page becomes a 2550 by 3300 pixel bitmap, and
            ' landscape becomes 3300 by 2550.
            objBitmap = New Bitmap(DocumentProperties.BoundsWidth * 3, DocumentProperties.BoundsHeight * 3)
            Using objGraphics As Graphics = Graphics.FromImage(objBitmap)
                ' Offsets 0 and zoom 3 draw the whole page into the bitmap, and blnClear fills it
                ' white first, since a new bitmap starts transparent.
                PageDraw(Pages.Item(_intPrintPage), objGraphics, 0, 0, 3, True)
            End Using
            ' DrawImage scales the bitmap down to the bounds in printer units, so 2550 pixels over
            ' 850 hundredths of an inch is 300 per inch; subtracting the hard margins moves the
            ' image so that its origin is the paper's corner.
            e.Graphics.DrawImage(objBitmap, -e.PageSettings.HardMarginX, -e.PageSettings.HardMarginY, DocumentProperties.BoundsWidth, DocumentProperties.BoundsHeight)
            objBitmap.Dispose()
            ' On an exception these lines are skipped and HasMorePages keeps its default False, so
            ' printing ends after the failing page.
            _intPrintPage += 1
            e.HasMorePages = _intPrintPage < Pages.Count
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Takes printer, paper, orientation and margins into DocumentProperties; the bounds are the
    ''' paper in its orientation.
    ''' </summary>
    Friend Sub SetPageSettings(ByVal objPageSettings As PageSettings)
        With DocumentProperties
            ' This is the value GetPrintSettings tests to tell whether the worksheet has been
            ' fitted to a printer.
            .PrinterName = objPageSettings.PrinterSettings.PrinterName
            .PaperName = objPageSettings.PaperSize.PaperName
            .PaperWidth = objPageSettings.PaperSize.Width
            .PaperHeight = objPageSettings.PaperSize.Height
            .PaperSource = objPageSettings.PaperSource.SourceName
            .Landscape = objPageSettings.Landscape
            ' Letter 850 by 1100 in landscape gives bounds of 1100 by 850, and AddNewPage and
            ' PageDraw lay out and clear within these bounds.
            .BoundsWidth = If(.Landscape, .PaperHeight, .PaperWidth)
            .BoundsHeight = If(.Landscape, .PaperWidth, .PaperHeight)
            ' Margins are taken as given; raising them to the hard margins happens in
            ' GetPrintSettings, not here.
            .MarginsLeft = objPageSettings.Margins.Left
            .MarginsRight = objPageSettings.Margins.Right
            .MarginsTop = objPageSettings.Margins.Top
            .MarginsBottom = objPageSettings.Margins.Bottom
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Lets go of the pages and the preview's Graphics.
    ''' </summary>
    Public Overridable Sub CloseActivity()
        Try
            ' With no pages, DocumentGenerate, DocumentRefresh and CheckBadWords return at once
            ' until pages are added again.
            Pages.Clear()
            If Not PageGraphics Is Nothing Then PageGraphics.Dispose()
            ' Set to Nothing after disposing, so a second call does not dispose the same Graphics
            ' twice.
            PageGraphics = Nothing
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

End Class

''' <summary>
''' Keeps the open activities in order and finds them by position or by Key; each activity carries
''' its own position and key, which are written here when it is added.
''' </summary>
Public Class CActivityCollection
    Inherits CollectionBase

    Private m_strModuleName As String = "CActivityCollection"

    Public Sub Add(ByVal Activity As CActivity)

        Try

            List.Add(Activity)
            ' Index is set after List.Add, so Count - 1 is the new item's position: the third
            ' activity added gets 2. This overload leaves Key as the activity already has it.
            Activity.Index = Count - 1

        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try

    End Sub

    Public Sub Add(ByVal Activity As CActivity, ByVal strKey As String)

        Try

            List.Add(Activity)
            Activity.Key = strKey
            Activity.Index = Count - 1

        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try

    End Sub

    Public Sub Remove(ByVal index As Integer)

        Try
            ' An out-of-range position is refused with a message box rather than an exception.
            If index > Count - 1 Or index < 0 Then
                System.Windows.Forms.MessageBox.Show("Index not valid!")
            Else
                List.RemoveAt(index)
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try

    End Sub

    Public Sub Remove(ByVal strKey As String)

        Dim intIndex As Integer

        Try
            ' VB compares Nothing and "" as equal, so an empty or Nothing key is skipped and
            ' nothing is removed.
            If strKey <> vbNullString Then
                For intIndex = 0 To Count - 1
                    If Me.Item(intIndex).Key = strKey Then
                        ' Only the first activity with the key is removed; Return ends the loop at
                        ' once, while Count still reflects the list before the removal.
                        Remove(intIndex)
                        Return
                    End If
                Next
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try

    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As CActivity
        Get
            Try
                ' An index out of range throws inside List; the error is reported and the property
                ' returns Nothing.
                Return DirectCast(List(index), CActivity)
            Catch ex As Exception
                MExceptionHandler.HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal strKey As String) As CActivity
        Get

            Dim objCurrent As CActivity

            Try
                ' The first activity whose Key equals strKey is returned; an empty key or no match
                ' falls through and gives Nothing.
                If strKey <> vbNullString Then
                    For Each objCurrent In Me
                        If objCurrent.Key = strKey Then
                            Return objCurrent
                        End If
                    Next
                End If
            Catch ex As Exception
                MExceptionHandler.HandleException(m_strModuleName, ex)
            End Try

        End Get
    End Property

End Class

''' <summary>
''' Lays a word list out as numbered clues in two columns, starting part-way down page StartingPage
''' and spilling onto new pages through Parent.AddNewPage. Build makes one two-label cell per word,
''' FormatClues sizes the cells, ProcessClues places them into one CTable per page indexed by page
''' number, and Draw reads that table for the page asked for.
''' </summary>
Public Class CClues

#Region "INITIATE"

    Private m_strModuleName As String = "CClues"
    ''' <summary>
    ''' One cell per word, each holding two labels: the number at index 0 and the clue text at index
    ''' 1; ProcessClues adds these same cell objects to the table columns.
    ''' </summary>
    Private _cells As New CCellCollection
    Private _column2Cells As New CCellCollection
    ''' <summary>
    ''' One table per page, indexed by page number; tables for pages before StartingPage stay empty,
    ''' so Draw finds nothing there.
    ''' </summary>
    Private _tables As New CTableCollection
    Private _sngWidth As Single = 0
    Private _sngLeft As Single = 0
    ''' <summary>
    ''' Where clues may begin on the starting page and how much height remains below that point;
    ''' ProcessClues keeps 15 units of it as a gap.
    ''' </summary>
    Private _startPageTop As Single = 0
    Private _startPageHeight As Single = 0
    Private _font As Font
    Private _color As Color
    ''' <summary>
    ''' False makes Draw skip everything while the layout is kept.
    ''' </summary>
    Private _visible As Boolean
    Private _objParent As CActivity
    ''' <summary>
    ''' The page on which clues start; ProcessClues raises it by one when not even the first clue
    ''' fits there.
    ''' </summary>
    Private _intStartingPage As Integer = 0

#End Region

#Region "Public Properties"

    Public Property Parent() As CActivity
        Get
            Return _objParent
        End Get
        Set(ByVal Value As CActivity)
            _objParent = Value
        End Set
    End Property

    Public Property Cells() As CCellCollection
        Get
            Return _cells
        End Get
        Set(ByVal Value As CCellCollection)
            _cells = Value
        End Set
    End Property

    Public Property Column2Cells() As CCellCollection
        Get
            Return _column2Cells
        End Get
        Set(ByVal Value As CCellCollection)
            _column2Cells = Value
        End Set
    End Property

    Public Property Tables() As CTableCollection
        Get
            Return _tables
        End Get
        Set(ByVal Value As CTableCollection)
            _tables = Value
        End Set
    End Property

    Public Property Width() As Single
        Get
            Return _sngWidth
        End Get
        Set(ByVal Value As Single)
            _sngWidth = Value
        End Set
    End Property

    Public Property Left() As Single
        Get
            Return _sngLeft
        End Get
        Set(ByVal Value As Single)
            _sngLeft = Value
        End Set
    End Property

    Public Property StartPageTop() As Single
        Get
            Return _startPageTop
        End Get
        Set(ByVal Value As Single)
            _startPageTop = Value
        End Set
    End Property

    Public Property StartPageHeight() As Single
        Get
            Return _startPageHeight
        End Get
        Set(ByVal Value As Single)
            _startPageHeight = Value
        End Set
    End Property

    Public Property Font() As Font
        Get
            Return _font
        End Get
        Set(ByVal Value As Font)
            _font = Value
        End Set
    End Property

    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal Value As Color)
            _color = Value
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal Value As Boolean)
            _visible = Value
        End Set
    End Property

    Public Property StartingPage() As Integer
        Get
            Return _intStartingPage
        End Get
        Set(ByVal Value As Integer)
            _intStartingPage = Value
        End Set
    End Property

#End Region

    Public Sub Build(ByVal objParent As CActivity, ByVal objWordList As CWordList, ByVal blnVisible As Boolean, ByVal objFont As Font, ByVal objColor As Color, ByVal sngWidth As Single, _
                     ByVal sngLeft As Single, ByVal sngStartPageTop As Single, ByVal sngStartPageHeight As Single, ByVal intStartingPage As Integer)

        Dim intRows, intCurrent As Integer
        Dim objCell As CCell
        Dim objLabel As CLabel
        Dim objLabels As CLabelCollection

        Try
            Parent = objParent
            Visible = blnVisible
            Font = objFont
            Color = objColor
            Width = sngWidth
            Left = sngLeft
            StartPageTop = sngStartPageTop
            StartPageHeight = sngStartPageHeight
            StartingPage = intStartingPage

            ' Only Cells is cleared here; ProcessClues clears and rebuilds Tables.
            Cells.Clear()

            intRows = MUtilities.EvenDistribution(objWordList.Count, 2)

            intCurrent = 0

            objLabels = New CLabelCollection

            For intCurrent = 0 To objWordList.Count - 1
                objCell = New CCell
                objLabel = New CLabel
                objLabel.DrawInRectangle = False
                ' A provisional number; ProcessClues numbers every cell again once all of them are
                ' placed.
                objLabel.Text = (intCurrent + 1) & ". "
                objCell.Labels.Add(objLabel)
                objLabel = New CLabel
                ' DrawInRectangle makes Draw wrap the text within the label's box; the number
                ' label is drawn from a point instead.
                objLabel.DrawInRectangle = True
                ' A word without a clue shows the word itself.
                If objWordList(intCurrent).Clue = String.Empty Then
                    objLabel.Text = objWordList(intCurrent).Word
                Else
                    objLabel.Text = objWordList(intCurrent).Clue
                End If

                objCell.Labels.Add(objLabel)
                Cells.Add(objCell)
            Next intCurrent

            ' FormatClues has to run first, because ProcessClues packs cells by the heights it
            ' sets.
            FormatClues()
            ProcessClues()

        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try

    End Sub

    Private Sub FormatClues()

        Dim intCurrent As Integer
        Dim objCell As CCell
        Dim LabelNumber As CLabel
        Dim LabelText As CLabel

        Try
            intCurrent = 0

            For Each objCell In Cells
                ' Half the area less a 15-unit gutter: with Width 650 a cell is 310 wide, the same
                ' width ProcessClues later gives it from a 325-wide column.
                objCell.Width = (Width / 2) - 15
                objCell.Left = Left
                LabelNumber = objCell.Labels(0)
                LabelNumber.Font = Font
                LabelNumber.FontColor = Color
                LabelNumber.Left = objCell.Left
                ' The width of "999" in the clue font reserves room for up to three digits while
                ' the height of the text label is measured.
                LabelNumber.Width = MUtilities.GetStringWidth("999", Font)
                LabelText = objCell.Labels(1)
                LabelText.Font = Font
                LabelText.FontColor = Color
                LabelText.Left = objCell.Labels(0).Left + objCell.Labels(0).Width
                ' The text label gets the rest of the cell: with a 310-wide cell and a 20-wide
                ' number it is 290.
                LabelText.Width = CInt(objCell.Width - objCell.Labels(0).Width)
                ' The height of the wrapped text at that width plus 4 units of padding; the cell
                ' takes the same height.
                LabelText.Height = MUtilities.GetLabelHeight(LabelText) + 4
                objCell.Height = LabelText.Height
                intCurrent += 1
            Next
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try

    End Sub

    Private Sub ProcessClues()

        Dim intCurrent, intRows, intCurrentTable, intCount, intClueCount, intColumnClueCount, intColumnIndex, intColumnCount As Integer
        Dim blnTwoColumn As Boolean
        Dim objCell As CCell
        Dim objColumn As CColumn
        Dim objRow As CCell
        Dim objLabel As CLabel
        Dim objTable, objNewTable As CTable
        Dim sngCurrentTop, sngCurrentHeightLeft, sngCurrentTotalHeight, sngCurrentLeft, sngStringWidth, sngMaxColumnHeight As Single

        Try

            intCurrent = 0
            sngCurrentTop = 0
            sngCurrentTotalHeight = 0
            sngCurrentLeft = 0
            intColumnCount = 0
            blnTwoColumn = False
            intColumnIndex = 0
            intCurrentTable = 0
            intClueCount = 0
            intColumnClueCount = 0

            Tables.Clear()

            ' Tables 0 to StartingPage are created so that a table's index equals its page number:
            ' with StartingPage 1 there are two, and the first stays empty.
            For intCurrent = 0 To StartingPage
                objTable = New CTable
                Tables.Add(objTable)
            Next

            intCurrentTable = StartingPage

            'the 1st table already exists, add columns to it
            objTable = Tables(intCurrentTable)
            objTable.Width = Width
            ' 15 units come off the height and go onto the top as a gap: with StartPageTop 400 and
            ' StartPageHeight 500 the table starts at 415 with height 485.
            objTable.Height = StartPageHeight - 15
            objTable.Left = Left
            objTable.Top = StartPageTop + 15

            ' Two columns, each half the table wide: with Width 650 the right one starts at Left +
            ' 325.
            objColumn = New CColumn
            objColumn.Left = objTable.Left
            objColumn.Width = objTable.Width / 2
            objTable.Columns.Add(objColumn)
            objColumn = New CColumn
            objColumn.Left = objTable.Left + objTable.Width / 2
            objColumn.Width = objTable.Width / 2
            objTable.Columns.Add(objColumn)
            sngCurrentTop = objTable.Top
            sngCurrentHeightLeft = objTable.Height
            intCount = Cells.Count


            ' If the first clue cannot fit below the start position, all clues begin on a fresh
            ' page and StartingPage moves to it; the new table's index equals the page AddNewPage
            ' creates when the parent had StartingPage + 1 pages beforehand.
            If intCount > 0 AndAlso sngCurrentHeightLeft < Cells(0).Height Then
                StartingPage += 1
                ' AddNewPage returns the work area of the page it appends, and the table copies
                ' its position and size.
                objNewTable = Parent.AddNewPage
                objTable = New CTable
                objTable.Width = objNewTable.Width
                objTable.Left = objNewTable.Left
                objTable.Top = objNewTable.Top
                objTable.Height = objNewTable.Height

                objColumn = New CColumn
                objColumn.Left = objTable.Left
                objColumn.Width = objTable.Width / 2
                objTable.Columns.Add(objColumn)
                objColumn = New CColumn
                objColumn.Left = objTable.Left + objTable.Width / 2
                objColumn.Width = objTable.Width / 2
                objTable.Columns.Add(objColumn)
                sngCurrentTotalHeight += objTable.Height
                sngCurrentTop = objTable.Top
                sngCurrentHeightLeft = objTable.Height
                Tables.Add(objTable)
            End If

            ' The height left in the current column, reset to the full table height at each change
            ' of column or page.
            sngCurrentHeightLeft = objTable.Height
            ' intRows is how many clues the left column takes before the rest go right: with
            ' intRows 5 and ten clues that fit, clues 1 to 5 go left and 6 to 10 go right.
            intRows = MUtilities.EvenDistribution(intCount, 2)
            intColumnIndex = 0
            intColumnClueCount = 0

            ' intColumnIndex is 0 for the left column and 1 for the right. Clues fill the
            ' left column until intRows of them are placed or the height runs out, then fill the
            ' right column from the table top. When the right column is also full, a new page
            ' starts.
            For Each objCell In Cells
                ' The fit test runs before placing: a clue that does not fit moves to the right
                ' column or, if it is already there, to a new page, and after that one move it is
                ' placed without another test.
                If sngCurrentHeightLeft < objCell.Height Then
                    If intColumnIndex = 0 Then
                        intColumnIndex = 1
                        sngCurrentTop = objTable.Top
                        sngCurrentHeightLeft = objTable.Height
                    Else
                        objNewTable = Parent.AddNewPage
                        objTable = New CTable
                        objTable.Width = objNewTable.Width
                        objTable.Left = objNewTable.Left
                        objTable.Top = objNewTable.Top
                        objTable.Height = objNewTable.Height
                        objColumn = New CColumn
                        objColumn.Left = objTable.Left
                        objColumn.Width = objTable.Width / 2
                        objTable.Columns.Add(objColumn)
                        objColumn = New CColumn
                        objColumn.Left = objTable.Left + objTable.Width / 2
                        objColumn.Width = objTable.Width / 2
                        objTable.Columns.Add(objColumn)
                        sngCurrentTop = objTable.Top
                        sngCurrentHeightLeft = objTable.Height
                        Tables.Add(objTable)
                        intColumnIndex = 0
                        ' On a new page the split is worked out again for the clues still to
                        ' place, so each page divides its own remainder between two columns.
                        intRows = MUtilities.EvenDistribution(intCount - intClueCount, 2)
                        intColumnClueCount = 0
                    End If
                End If
                ' Every label of the cell shares the cell's top; their left edges are set at the
                ' end.
                objCell.Top = sngCurrentTop

                For Each objLabel In objCell.Labels
                    objLabel.Top = sngCurrentTop
                Next
                ' The cell object itself goes into the column, the same instance that Cells holds.
                objTable.Columns(intColumnIndex).Cells.Add(objCell)
                sngCurrentTop = objCell.Top + objCell.Height
                objTable.Columns(intColumnIndex).Height += objCell.Height
                sngCurrentHeightLeft -= objCell.Height
                intClueCount += 1
                intColumnClueCount += 1
                ' Reaching intRows switches columns only from the left one; in the right column
                ' clues keep coming until the height runs out.
                If intColumnClueCount = intRows Then
                    If intColumnIndex = 0 Then
                        intColumnIndex = 1
                        sngCurrentTop = objTable.Top
                        sngCurrentHeightLeft = objTable.Height
                    End If
                End If
            Next

            ' ActualHeight is the taller column of each table: a left column of 120 and a right
            ' one of 100 give 120, and tables with no columns keep 0.
            For Each objTable In Tables
                sngMaxColumnHeight = 0
                For Each objColumn In objTable.Columns
                    If objColumn.Height > sngMaxColumnHeight Then
                        sngMaxColumnHeight = objColumn.Height
                    End If
                Next
                objTable.ActualHeight = sngMaxColumnHeight
            Next

            ' Numbers follow the placed order, down the left column and then down the right, page
            ' by page.
            intCurrent = 1
            For Each objTable In Tables
                For Each objColumn In objTable.Columns
                    For Each objCell In objColumn.Cells
                        objCell.Labels(0).Text = intCurrent & ". "
                        intCurrent += 1
                    Next
                Next
            Next

            ' The widest possible number sets the alignment: "100." once there are more than 99
            ' clues, otherwise "99.".
            If intCount > 99 Then
                sngStringWidth = MUtilities.GetStringWidth("100.", Font)
            Else
                sngStringWidth = MUtilities.GetStringWidth("99.", Font)
            End If

            For Each objTable In Tables
                For Each objColumn In objTable.Columns
                    For Each objCell In objColumn.Cells
                        ' Cells now take their column's width less the 15-unit gutter, and the
                        ' column's left edge.
                        objCell.Width = objColumn.Width - 15
                        objCell.Left = objColumn.Left
                        objCell.Labels(0).Width = MUtilities.GetStringWidth(objCell.Labels(0).Text, objCell.Labels(0).Font)
                        ' Right-aligns each number so that it ends at cell.Left + sngStringWidth:
                        ' if "99." is 18 wide and "7. " is 12, the 7 starts 6 units in.
                        objCell.Labels(0).Left = objCell.Left + sngStringWidth - objCell.Labels(0).Width
                        ' Because every number ends at the same x, every clue text starts at
                        ' cell.Left + sngStringWidth + 3.
                        objCell.Labels(1).Left = objCell.Labels(0).Left + objCell.Labels(0).Width + 3
                    Next
                Next
            Next

        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try

    End Sub

    Public Sub Draw(ByVal intPageNumber As Integer, ByVal objGraphics As Graphics, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer, ByVal sngZoom As Single, _
                    ByVal objStringFormat As StringFormat)

        Dim objCell As CCell
        Dim objColumn As CColumn
        Dim objFont As Font
        Dim objLabel As CLabel
        Dim Pen As Pen
        Dim objSolidBrush As SolidBrush
        Dim rectImage As Rectangle
        Dim rectBoundingBox As RectangleF
        Dim sngLeft, sngTop, sngWidth, sngHeight As Single
        Dim sngFontSize, sngActualWidth As Single

        Try

            ' Only the table of page intPageNumber is drawn; a page past the last table, or one
            ' before StartingPage whose table has no columns, draws nothing.
            If Visible Then
                If intPageNumber < Tables.Count Then
                    For Each objColumn In Tables(intPageNumber).Columns
                        For Each objCell In objColumn.Cells
                            For Each objLabel In objCell.Labels
                                ' Layout units are scaled by zoom and then the offsets are
                                ' subtracted: a label at 200 drawn at zoom 0.5 with offset 0 lands
                                ' at 100.
                                sngLeft = (objLabel.Left * sngZoom) - intLeftOffSet
                                sngTop = (objLabel.Top * sngZoom) - intTopOffSet
                                sngWidth = (objLabel.Width * sngZoom)
                                sngHeight = objLabel.Height * sngZoom
                                rectBoundingBox = New RectangleF(sngLeft, sngTop, sngWidth, sngHeight)

                                ' The font size scales with zoom too, so 10 points at zoom 3
                                ' becomes 30; the Font and brush made for each label are disposed
                                ' right after it is drawn.
                                objFont = New Font(objLabel.Font.Name, (objLabel.Font.Size * sngZoom), objLabel.Font.Style)
                                objStringFormat.LineAlignment = objLabel.Format.LineAlignment
                                objStringFormat.Alignment = objLabel.Format.Alignment
                                objSolidBrush = New SolidBrush(objLabel.FontColor)

                                ' Text labels wrap inside their box, while number labels are drawn
                                ' from their top-left point with no width limit.
                                If objLabel.DrawInRectangle Then
                                    objGraphics.DrawString(objLabel.Text, objFont, objSolidBrush, rectBoundingBox, objStringFormat)
                                Else
                                    objGraphics.DrawString(objLabel.Text, objFont, objSolidBrush, sngLeft, sngTop, objStringFormat)
                                End If
                                objFont.Dispose()
                                objSolidBrush.Dispose()
                            Next
                        Next
                    Next
                End If
            End If

        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try

    End Sub

End Class

''' <summary>
''' The paper, printer and margin settings of a worksheet, in the hundredths of an inch that
''' System.Drawing.Printing uses, with defaults of Letter (8.5 by 11 inches) and 1-inch margins.
''' SetPageSettings fills it from printer settings, GetPrintDocument turns it back into print
''' settings, and it is saved and loaded as the DocumentProperties entry of CommonSettings.
''' </summary>
Public Class CDocumentProperties
    Inherits CPropertiesBase

    Private m_strModuleName As String = "CDocumentProperties"
    ''' <summary>
    ''' Empty until SetPageSettings records a printer; GetPrintSettings and GetPrintDocument treat
    ''' empty as no printer chosen.
    ''' </summary>
    Private _printerName As String = String.Empty
    ''' <summary>
    ''' A source name, compared against the names in the printer's PaperSources by GetPrintDocument.
    ''' </summary>
    Private _paperSource As String = String.Empty
    ''' <summary>
    ''' FindPaperSize uses both the name and the size to find the printer's paper.
    ''' </summary>
    Private _paperName As String = "Letter"
    Private _paperWidth As Integer = 850
    Private _paperHeight As Integer = 1100
    Private _landscape As Boolean = False
    ''' <summary>
    ''' Bounds are the paper as laid out: the paper size in portrait and swapped in landscape, and
    ''' the area within which AddNewPage, PageDraw and printing work.
    ''' </summary>
    Private _boundsWidth As Integer = 850
    Private _boundsHeight As Integer = 1100
    ''' <summary>
    ''' Margins inside the bounds; AddNewPage subtracts them to get the page rectangle.
    ''' </summary>
    Private _marginsLeft As Integer = 100
    Private _marginsRight As Integer = 100
    Private _marginsTop As Integer = 100
    Private _marginsBottom As Integer = 100

    <System.ComponentModel.Browsable(False)> Public Property PrinterName() As String
        Get
            Return _printerName
        End Get
        Set(ByVal Value As String)
            _printerName = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property PaperName() As String
        Get
            Return _paperName
        End Get
        Set(ByVal Value As String)
            _paperName = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property PaperSource() As String
        Get
            Return _paperSource
        End Get
        Set(ByVal Value As String)
            _paperSource = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property PaperWidth() As Integer
        Get
            Return _paperWidth
        End Get
        Set(ByVal Value As Integer)
            _paperWidth = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property PaperHeight() As Integer
        Get
            Return _paperHeight
        End Get
        Set(ByVal Value As Integer)
            _paperHeight = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property Landscape() As Boolean
        Get
            Return _landscape
        End Get
        Set(ByVal Value As Boolean)
            _landscape = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property BoundsWidth() As Integer
        Get
            Return _boundsWidth
        End Get
        Set(ByVal Value As Integer)
            _boundsWidth = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property BoundsHeight() As Integer
        Get
            Return _boundsHeight
        End Get
        Set(ByVal Value As Integer)
            _boundsHeight = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property MarginsLeft() As Integer
        Get
            Return _marginsLeft
        End Get
        Set(ByVal Value As Integer)
            _marginsLeft = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property MarginsRight() As Integer
        Get
            Return _marginsRight
        End Get
        Set(ByVal Value As Integer)
            _marginsRight = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property MarginsTop() As Integer
        Get
            Return _marginsTop
        End Get
        Set(ByVal Value As Integer)
            _marginsTop = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property MarginsBottom() As Integer
        Get
            Return _marginsBottom
        End Get
        Set(ByVal Value As Integer)
            _marginsBottom = Value
        End Set
    End Property

End Class
