' Runs a step-by-step dialog that gathers a word list and worksheet settings for a word search,
' then fills the public Options value when Finish is clicked. The user either picks an existing
' list file from the word lists folder or types words and clues into a grid, which is saved as a
' new XML file with a unique name. The Back and Next overrides jump past whichever list page the
' chosen option does not use. Page-enter code restores each page's Next button state from flags
' that the control event handlers set. Errors go to MExceptionHandler and the dialog keeps
' running.
#Region " Imports "

Imports System.ComponentModel
Imports Crownwood.DotNetMagic.Controls
Imports Xceed.Grid
Imports System.Text
Imports System.Xml

#End Region
Partial Public Class FWizard
    Inherits Crownwood.DotNetMagic.Forms.WizardDialog

#Region " Public Members "

    ''' <summary>
    ''' Filled only by OnFinishClick, and DataFilePath receives a file name with its extension, not
    ''' a folder path.
    ''' </summary>
    Public Options As MyStructures.WizardOptions

#End Region
#Region " Private Members "

    Private m_blnBackClick As Boolean
    ''' <summary>
    ''' Set just before Close in OnFinishClick so that FWizard_Closing skips the cancel
    ''' confirmation.
    ''' </summary>
    Private m_blnFinished As Boolean

    ''' <summary>
    ''' These flags record whether a page has had the input its Next button needs; the control
    ''' handlers set them and OnWizardPageEnter reads them, so revisiting a page keeps Next enabled.
    ''' </summary>
    Private m_blnDoneWordListCreate As Boolean
    Private m_blnDoneWordListSelect As Boolean
    Private m_blnDoneWordListOptions As Boolean

#End Region
#Region " Public Properties "

    Private _wordListFile As String = String.Empty
    Public Property WordListFile() As String
        Get
            Return _wordListFile
        End Get
        Set(ByVal Value As String)
            _wordListFile = Value
        End Set
    End Property
    Private _showWordBank As Boolean = True
    Public Property ShowWordBank() As Boolean
        Get
            Return _showWordBank
        End Get
        Set(ByVal Value As Boolean)
            _showWordBank = Value
        End Set
    End Property
    Private _worksheetTitle As String = String.Empty
    Public Property WorksheetTitle() As String
        Get
            Return _worksheetTitle
        End Get
        Set(ByVal Value As String)
            _worksheetTitle = Value
        End Set
    End Property

#End Region
#Region " Constructor "

    Public Sub New()
        MyBase.New()
        'REQUIRED FOR WINDOWS FORM DESIGNER
        InitializeComponent()
    End Sub

#End Region
#Region " Event Handlers "

    Private Sub FWizard_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Try

            ' Titles get a larger bold face; every other part of the wizard uses the same regular
            ' size.
            Me.Font = MUtilities.GetSafeFont("Verdana", 8.25!, FontStyle.Regular)
            WizardControl.SubTitleFont = MUtilities.GetSafeFont("Verdana", 8.25!, FontStyle.Regular)
            WizardControl.TitleFont = MUtilities.GetSafeFont("Verdana", 9.75!, FontStyle.Bold)
            WizardControl.Font = MUtilities.GetSafeFont("Verdana", 8.25!, FontStyle.Regular)
            Welcome.Font = MUtilities.GetSafeFont("Verdana", 8.25!, FontStyle.Regular)
            WordListSelect.Font = MUtilities.GetSafeFont("Verdana", 8.25!, FontStyle.Regular)
            WordListCreate.Font = MUtilities.GetSafeFont("Verdana", 8.25!, FontStyle.Regular)
            WordListOptions.Font = MUtilities.GetSafeFont("Verdana", 8.25!, FontStyle.Regular)
            WordBank.Font = MUtilities.GetSafeFont("Verdana", 8.25!, FontStyle.Regular)
            Finish.Font = MUtilities.GetSafeFont("Verdana", 8.25!, FontStyle.Regular)

            ' The list is filled only when the folder exists; otherwise it stays empty and the
            ' select page has nothing to pick.
            If IO.Directory.Exists(MUtilities.AppSettings.WordListsFolder) Then
                ShowFiles(MUtilities.AppSettings.WordListsFolder, lstWordListFiles, ".vwl")
            End If

            'Select the Next button
            WizardControl.NextButton.Select()

        Catch ex As Exception
            'Let's try go on
            MExceptionHandler.HandleException(Me.Name, ex)
        End Try

    End Sub
    Protected Overrides Sub OnWizardPageEnter(ByVal wp As Crownwood.DotNetMagic.Controls.WizardPage, ByVal wc As Crownwood.DotNetMagic.Controls.WizardControl)
        ' Called when we enter one of the Wizard pages
        Try
            ' Pages are matched by Name, so a page whose name matches no case gets no title or
            ' button setup.
            Select Case wp.Name
                Case "Welcome"
                    wc.Title = "Welcome to the Word Search Factory Wizard"
                    wp.SubTitle = "This wizard creates a word search worksheet."
                    wc.ShowNextButton = Crownwood.DotNetMagic.Controls.Status.Yes
                    wc.EnableNextButton = Crownwood.DotNetMagic.Controls.Status.Yes
                    wc.ShowFinishButton = Crownwood.DotNetMagic.Controls.Status.No
                Case "WordListOptions"
                    wc.Title = "Word List"
                    wp.SubTitle = "You can select to use a pre-existing word list or to create a new word list."

                    wc.ShowNextButton = Crownwood.DotNetMagic.Controls.Status.Yes

                    ' On the first visit Next stays disabled until an option is chosen; the flag
                    ' keeps it enabled on later visits.
                    If (Not m_blnDoneWordListOptions) Then
                        wc.EnableNextButton = Crownwood.DotNetMagic.Controls.Status.No
                    Else
                        wc.EnableNextButton = Crownwood.DotNetMagic.Controls.Status.Yes
                    End If

                    wc.ShowFinishButton = Crownwood.DotNetMagic.Controls.Status.No
                Case "WordListCreate"
                    wc.Title = "Word List Creation"
                    wp.SubTitle = "You can add words and clues to create a word list for your word search."
                    wc.ShowNextButton = Crownwood.DotNetMagic.Controls.Status.Yes
                    If (Not m_blnDoneWordListCreate) Then
                        wc.EnableNextButton = Crownwood.DotNetMagic.Controls.Status.No
                    Else
                        wc.EnableNextButton = Crownwood.DotNetMagic.Controls.Status.Yes
                    End If
                    wc.ShowFinishButton = Crownwood.DotNetMagic.Controls.Status.No

                    ' Get the word list name
                    txtWordListName.Focus()
                    ' Focusing and selecting all the text lets typing replace the current name
                    ' outright.
                    txtWordListName.SelectionStart = 0
                    txtWordListName.SelectionLength = txtWordListName.Text.Length

                Case "WordListSelect"
                    wc.Title = "Word List Selection"
                    wp.SubTitle = "You can select the word list for your word search."
                    wc.ShowNextButton = Crownwood.DotNetMagic.Controls.Status.Yes
                    If (Not m_blnDoneWordListSelect) Then
                        wc.EnableNextButton = Crownwood.DotNetMagic.Controls.Status.No
                    Else
                        wc.EnableNextButton = Crownwood.DotNetMagic.Controls.Status.Yes
                    End If
                    wc.ShowFinishButton = Crownwood.DotNetMagic.Controls.Status.No

                ' EnableNextButton is not set here, so Next keeps whatever enabled state it
                ' already had.
                Case "WordBank"
                    wc.Title = "Options"
                    wp.SubTitle = "You can select to add a title and word bank to your word search."
                    wc.ShowNextButton = Crownwood.DotNetMagic.Controls.Status.Yes
                    wc.ShowFinishButton = Crownwood.DotNetMagic.Controls.Status.No

                    ' Get the worksheet title
                    txtWorksheetTitle.Focus()
                    txtWorksheetTitle.SelectionStart = 0
                    txtWorksheetTitle.SelectionLength = txtWorksheetTitle.Text.Length

                ' Only this page hides Next and shows Finish; every other case shows Next again,
                ' so stepping Back from here restores it.
                Case "Finish"
                    wc.Title = "Finish"
                    wp.SubTitle = "Click Finish to generate your word search."
                    wc.ShowFinishButton = Crownwood.DotNetMagic.Controls.Status.Yes
                    wc.ShowNextButton = Crownwood.DotNetMagic.Controls.Status.No
            End Select
        Catch ex As Exception
            MExceptionHandler.HandleException(Me.Name, ex)
        End Try
    End Sub
    Protected Overrides Sub OnBackClick(ByVal sender As Object, ByVal e As CancelEventArgs)
        Try
            ' Called when the Back button is clicked
            Select Case WizardControl.SelectedIndex
                ' Setting e.Cancel stops the default one-step move, and the index is then set
                ' directly. Back at index 3 goes to 1, skipping 2. Back at index 4 goes to 2 when
                ' the create option is checked; otherwise the default step lands on 3.
                Case 0
                Case 1
                Case 2
                Case 3
                    e.Cancel = True
                    WizardControl.SelectedIndex = 1
                Case 4
                    If (optCreateWordList.Checked) Then
                        e.Cancel = True
                        WizardControl.SelectedIndex = 2
                    End If
                Case 5
            End Select
        Catch ex As Exception
            MExceptionHandler.HandleException(Me.Name, ex)
        End Try
    End Sub
    Protected Overrides Sub OnNextClick(ByVal sender As Object, ByVal e As CancelEventArgs)
        Try
            'Called when the Next button is clicked
            Select Case WizardControl.SelectedIndex
                ' Next at index 1 with the select option jumps to 3; with the create option the
                ' default step goes to 2. Next at index 2 always jumps to 4, so indexes 2 and 3
                ' are never both visited on one pass.
                Case 0
                Case 1
                    If (optSelectWordList.Checked = True) Then
                        e.Cancel = True
                        WizardControl.SelectedIndex = 3
                    End If
                Case 2
                    e.Cancel = True
                    WizardControl.SelectedIndex = 4
                Case 3
                Case 4
                Case 5
            End Select
        Catch ex As Exception
            MExceptionHandler.HandleException(Me.Name, ex)
        End Try
    End Sub
    Protected Overrides Sub OnFinishClick(ByVal sender As Object, ByVal e As EventArgs)
        Try

            ' The Exit Sub below still runs Finally, so the cursor is reset on every path.
            Cursor.Current = Cursors.WaitCursor

            ' Called when the Finish button is clicked
            If (optSelectWordList.Checked) Then
                ' List items hold names with the extension removed by GetFileNames, so the
                ' extension is added back here.
                Options.DataFilePath = lstWordListFiles.SelectedItem & ".vwl"
            Else
                ' SaveWordList returns the new unique file name, or Nothing when writing fails.
                Options.DataFilePath = SaveWordList(txtWordListName.Text.Trim)
                ' A list that could not be saved keeps the wizard open, so the name can be changed.
                If Options.DataFilePath Is Nothing Then Exit Sub
            End If

            'Always defined
            Options.ActivityName = "Word Search"

            Options.WorksheetTitle = txtWorksheetTitle.Text

            If (chkWordBank.Checked = False) Then
                ' The word bank choice is stored as 0 or 1 rather than as a Boolean.
                Options.ShowWordBank = 0
            Else
                Options.ShowWordBank = 1
            End If

            ' Set before Close so that a caller using ShowDialog sees OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK

            ' Must precede Close, because Close raises Closing, which would otherwise ask whether
            ' to cancel.
            m_blnFinished = True

            Close()

        Catch ex As Exception
            MExceptionHandler.HandleException(Me.Name, ex)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves both option buttons; any change of either one enables Next and marks the
    ''' options page as done.
    ''' </summary>
    Private Sub WordListOptions_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optCreateWordList.CheckedChanged, optSelectWordList.CheckedChanged
        WizardControl.EnableNextButton = Crownwood.DotNetMagic.Controls.Status.Yes
        m_blnDoneWordListOptions = True
    End Sub
    ''' <summary>
    ''' Picking any file enables Next and marks the select page as done.
    ''' </summary>
    Private Sub lstWordListFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstWordListFiles.SelectedIndexChanged
        WizardControl.EnableNextButton = Crownwood.DotNetMagic.Controls.Status.Yes
        m_blnDoneWordListSelect = True
    End Sub
    Private Sub grdWordList_FirstVisibleRowChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdWordList.FirstVisibleRowChanged
        ' Next is enabled only once the grid holds at least one data row.
        If (grdWordList.DataRows.Count > 0) Then
            WizardControl.EnableNextButton = Crownwood.DotNetMagic.Controls.Status.Yes
            m_blnDoneWordListCreate = True
        End If
    End Sub
    Private Sub grdWordList_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles grdWordList.KeyUp
        Try
            ' Only the Delete key is acted on; all other keys are ignored.
            Select Case (e.KeyCode)
                Case Keys.Delete
                    DeleteSelectedRows()
                Case Else
            End Select
        Catch ex As Exception
            MExceptionHandler.HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub
    Private Sub FWizard_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' This runs for every close that does not come from Finish, including Cancel and the
        ' title-bar button; answering No keeps the wizard open.
        If (Not m_blnFinished) Then

            Dim result As DialogResult

            result = MessageBox.Show("Are you sure you want to cancel the wizard?", "Word Search Worksheet Wizard", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If (result = Windows.Forms.DialogResult.No) Then
                e.Cancel = True
            End If
        End If
    End Sub

#End Region
#Region " Private Procedures "

    ''' <summary>
    ''' Rebuilds the listbox from scratch, so earlier entries never linger; a Nothing or empty
    ''' result from GetFileNames leaves it empty.
    ''' </summary>
    Private Sub ShowFiles(ByVal strDirectory As String, ByVal lstFiles As System.Windows.Forms.ListBox, ByVal strExtension As String)
        Dim intLoop As Integer
        Dim strFiles() As String

        Try

            Cursor = Cursors.WaitCursor

            lstFiles.Items.Clear()

            strFiles = GetFileNames(strDirectory, strExtension)

            If (Not strFiles Is Nothing) Then
                If (strFiles.Length > 0) Then
                    For intLoop = 0 To strFiles.Length - 1
                        lstFiles.Items.Add(strFiles(intLoop))
                    Next
                End If
            End If

        Catch ex As Exception
            MExceptionHandler.HandleException(Me.Name, ex)
        Finally
            Cursor = Cursors.Default

        End Try
    End Sub
    ''' <summary>
    ''' Writes the grid rows as XML to a uniquely named file in the word lists folder and returns
    ''' the file name with its extension, such as "Animals.vwl". It returns Nothing when any step
    ''' throws, because the Catch reaches the end of the function without a Return.
    ''' </summary>
    Private Function SaveWordList(ByVal strFileName As String) As String

        Dim xmlWriter As XmlTextWriter
        Dim strValue As String
        Dim strWordListsFolder As String = String.Empty
        Dim strFilePath As String
        Dim row As Xceed.Grid.DataRow

        Try

            If (IO.Directory.Exists(MUtilities.AppSettings.WordListsFolder)) Then
                strWordListsFolder = MUtilities.AppSettings.WordListsFolder
            Else
                ' If creating the folder fails, the error is ignored; the XmlTextWriter
                ' constructor then throws and the outer Catch handles it.
                Try
                    strWordListsFolder = MUtilities.AppSettings.WordListsFolder
                    System.IO.Directory.CreateDirectory(strWordListsFolder)
                Catch eIO As Exception
                    'we tried to create the path, so if we fail we will ignore for now
                End Try
            End If

            ' A blank name falls back to "My Word List"; if that name is taken, GetFileName turns
            ' it into "My Word List 1.vwl".
            If strFileName.Trim = String.Empty Then
                strFileName = "My Word List"
            End If

            strFileName = GetFileName(strWordListsFolder, strFileName, ".vwl")
            ' The folder and name are joined with a backslash, but only the name is returned to
            ' the caller.
            strFilePath = strWordListsFolder & "\" & strFileName

            ' Get an new XML file to use
            xmlWriter = New XmlTextWriter(strFilePath, Encoding.Unicode)

            ' 4 spaces for indentation, the xmlWriter also contains an Indentation property
            xmlWriter.Formatting = Formatting.Indented
            xmlWriter.Indentation = 4

            ' Create a root element
            xmlWriter.WriteStartDocument()
            xmlWriter.WriteComment("Company Website: http://www.zallalor.com")
            xmlWriter.WriteComment("Company E-mail: support@zallalor.com")
            xmlWriter.WriteComment("Modifying this generated file will probably render it invalid.")
            ' The root element is written with a namespace argument, so readers of the file must
            ' look for the same namespace.
            xmlWriter.WriteStartElement("WordList", "Schoolhouse Technologies")

            ' Write the terms to the file.
            For Each row In Me.grdWordList.DataRows

                Try
                    ' A cell whose Value is Nothing throws on ToString; the Catch turns that into
                    ' an empty word, and the row is then skipped.
                    strValue = row.Cells(0).Value.ToString
                Catch
                    strValue = String.Empty
                End Try

                ' Rows with a blank word are dropped entirely, even if a clue was typed.
                If Not (strValue.Trim = String.Empty) Then
                    xmlWriter.WriteStartElement("Item")
                    Try
                        xmlWriter.WriteElementString("Word", strValue)
                    Catch
                        xmlWriter.WriteElementString("Word", "")
                    End Try
                    ' Level and Classification are always written empty, so every Item has the
                    ' same four children in the same order.
                    xmlWriter.WriteElementString("Level", "")
                    xmlWriter.WriteElementString("Classification", "")
                    Try
                        ' A missing clue cell value gives an empty Clue element instead of
                        ' aborting the save.
                        xmlWriter.WriteElementString("Clue", row.Cells(1).Value.ToString)
                    Catch
                        xmlWriter.WriteElementString("Clue", "")
                    End Try
                    xmlWriter.WriteEndElement()
                End If
            Next
            ' Closes the WordList root opened before the loop.
            xmlWriter.WriteEndElement()

            xmlWriter.WriteEndDocument()
            ' Write the XML to file and close the writer.
            xmlWriter.Flush()
            xmlWriter.Close()
            xmlWriter = Nothing

            Return strFileName

        Catch ex As Exception
            MExceptionHandler.HandleException(Me.Name, ex)
        Finally

        End Try

    End Function
    ''' <summary>
    ''' Returns the names of the files in strDirectory whose extension equals strExtension, with the
    ''' extension removed. It returns Nothing when no file matches, because the array is never
    ''' dimensioned, and also when the listing fails.
    ''' </summary>
    Private Function GetFileNames(ByVal strDirectory As String, ByVal strExtension As String) As String()

        Dim oDir As IO.DirectoryInfo
        Dim oFiles() As IO.FileInfo
        Dim oFile As IO.FileInfo
        Dim strFileNames() As String
        Dim intArrayCount As Integer

        Try

            oDir = New IO.DirectoryInfo(strDirectory)

            Try
                ' If GetFiles throws, oFiles stays Nothing; the For Each below then throws too,
                ' and the outer Catch leads to a Nothing result.
                oFiles = oDir.GetFiles()
            Catch ex As Exception
                MExceptionHandler.HandleException(Me.Name, ex)
            End Try

            ' Loop through and build an array of file names;
            ' excludes the file extension, e.g. ".txt"

            For Each oFile In oFiles
                If (oFile.Extension = strExtension) Then
                    ' The array grows by one slot per match, so two matches fill indexes 0 and 1.
                    ReDim Preserve strFileNames(intArrayCount)

                    ' Drops the last four characters, which fits a four-character extension such
                    ' as ".vwl": "Animals.vwl" becomes "Animals".
                    strFileNames(intArrayCount) = oFile.Name.Substring(0, oFile.Name.Length - 4)

                    intArrayCount = intArrayCount + 1
                End If
            Next
            Return (strFileNames)
        Catch ex As Exception
            MExceptionHandler.HandleException(Me.Name, ex)
        Finally

        End Try

    End Function
    ''' <summary>
    ''' Returns the suggested name if it is unused; otherwise it appends the lowest free number. The
    ''' extension is added in both cases. The comparison ignores case, and the result is Nothing on
    ''' an exception.
    ''' </summary>
    Private Function GetFileName(ByVal strDirectory As String, ByVal strSuggestedName As String, ByVal strExtension As String) As String

        Dim intLoop As Integer
        Dim strFileNames() As String
        Dim strFileName As String = String.Empty
        Dim strFile As String
        Dim intVersion As Integer

        Try
            ' Let's get the file names array, so we can determine
            ' if the suggested name is already used. 
            strFileNames = GetFileNames(strDirectory, strExtension)

            strFile = String.Empty
            strFileName = strSuggestedName.Trim

            If Not (strFileNames Is Nothing) Then

                If (strFileNames.Length > 0) Then

                    For intLoop = 0 To strFileNames.Length - 1

                        strFile = strFileNames(intLoop)

                        If String.Compare(strFileName, strFile, True) = 0 Then

                            ' For example, with "Animals" and "Animals 1" already present,
                            ' "Animals" becomes "Animals 1", the rescan finds that too, and the
                            ' result is "Animals 2.vwl".
                            intVersion = intVersion + 1

                            strFileName = strSuggestedName.Trim & " " & intVersion

                            ' Setting -1 makes Next bring the loop back to 0, so each new
                            ' candidate is checked against every existing name.
                            intLoop = -1

                        End If
                    Next
                End If
            End If

            strFileName = strFileName & strExtension

            Return strFileName

        Catch ex As Exception
            MExceptionHandler.HandleException(Me.Name, ex)
        End Try

    End Function
    ''' <summary>
    ''' Asks one confirmation for all selected grid rows, then removes them.
    ''' </summary>
    Private Sub DeleteSelectedRows()

        Dim result As DialogResult

        Try
            ' No selected row
            If (Me.grdWordList.SelectedRows.Count > 0) Then

                ' Confirm that the user wants to delete the selected rows.
                result = MessageBox.Show("Are you sure you want to delete the selected row?",
                                         "Delete Row(s)",
                                         MessageBoxButtons.YesNo,
                                         MessageBoxIcon.Warning)

                ' Delete the rows
                If (result = Windows.Forms.DialogResult.Yes) Then
                    ' Always removes the first selected row; the loop ends only because each
                    ' Remove takes the row out of SelectedRows.
                    While (Me.grdWordList.SelectedRows.Count > 0)
                        Me.grdWordList.SelectedRows(0).Remove()
                    End While
                End If
            End If

        Catch ex As Exception
            ' Display message
            MExceptionHandler.HandleException(Me.Name, ex)
        End Try
    End Sub

#End Region


End Class
