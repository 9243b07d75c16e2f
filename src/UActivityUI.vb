''' <summary>
''' The worksheet's view: the page preview in a scrolling panel, the property grid, the word list
''' files of the word lists folder and the words of the loaded list with their check boxes. A
''' user's click on a file reads it and raises LoadActivityWordList; checking or unchecking a
''' word builds the worksheet again with the checked words.
''' </summary>
Public Class UActivityUI

#Region "Member Variables"

    Private m_strModuleName As String = "UActivityUI"
    ''' <summary>
    ''' The folder ShowFiles listed last; RefreshFiles and SelectDataFile use it.
    ''' </summary>
    Private m_strFolder As String = String.Empty
    ''' <summary>
    ''' The words of the file loaded last, in the order and number of CheckedListBox's items.
    ''' </summary>
    Public WordList As New CWordList
    ''' <summary>
    ''' While True, the lists' click and check handlers do nothing, so filling them from code
    ''' loads and generates nothing.
    ''' </summary>
    Public BlockClickEvents As Boolean = False

    Public Event LoadActivityWordList(ByVal sender As Object, ByVal e As LoadActivityWordListEventArgs)

#End Region

#Region "Methods"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Lists the word list files (*.vwl) of the folder by name, without the extension.
    ''' </summary>
    Public Sub ShowFiles(ByVal strFolder As String)
        Try
            m_strFolder = strFolder
            lstWordLists.Items.Clear()
            For Each strFile As String In System.IO.Directory.GetFiles(strFolder, "*.vwl")
                lstWordLists.Items.Add(System.IO.Path.GetFileNameWithoutExtension(strFile))
            Next
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the last folder again and keeps the selected name selected.
    ''' </summary>
    Public Sub RefreshFiles()
        Dim objSelected As Object
        Dim blnBlock As Boolean = BlockClickEvents
        Try
            objSelected = lstWordLists.SelectedItem
            BlockClickEvents = True
            If m_strFolder <> String.Empty Then ShowFiles(m_strFolder)
            If Not objSelected Is Nothing Then lstWordLists.SelectedItem = objSelected
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        Finally
            BlockClickEvents = blnBlock
        End Try
    End Sub

    ''' <summary>
    ''' Selects and loads a file of the listed folder, given by its file name ("name.vwl"). Nothing
    ''' (a list the wizard failed to save) does nothing.
    ''' </summary>
    Public Sub SelectDataFile(ByVal strFileName As String)
        Dim strName As String
        Try
            If strFileName Is Nothing OrElse strFileName.Trim = String.Empty Then Exit Sub
            strName = System.IO.Path.GetFileNameWithoutExtension(strFileName)
            ' A list the wizard has just saved is not listed yet.
            If Not lstWordLists.Items.Contains(strName) Then RefreshFiles()
            BlockClickEvents = True
            lstWordLists.SelectedItem = strName
            BlockClickEvents = False
            LoadWordListFile(System.IO.Path.Combine(m_strFolder, strName & ".vwl"))
        Catch ex As Exception
            BlockClickEvents = False
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a word list file into WordList and the checked list, every word checked and
    ''' Selected, then raises LoadActivityWordList with the file's path.
    ''' </summary>
    Private Sub LoadWordListFile(ByVal strFilePath As String)
        Dim intCount As Integer = 0
        Try
            WordList = CWordList.ReadFile(strFilePath)

            BlockClickEvents = True
            CheckedListBox.BeginUpdate()
            CheckedListBox.Items.Clear()
            For Each objWordItem As CWordItem In WordList
                objWordItem.WordNumber = intCount
                objWordItem.Selected = True
                intCount += 1
                CheckedListBox.Items.Add(intCount.ToString & ". " & objWordItem.Word, True)
            Next
            CheckedListBox.EndUpdate()
            BlockClickEvents = False

            RaiseEvent LoadActivityWordList(Me, New LoadActivityWordListEventArgs(strFilePath))
        Catch ex As Exception
            BlockClickEvents = False
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads on the user's click only: code that sets the selection (opening a worksheet file)
    ''' must not replace its words.
    ''' </summary>
    Private Sub lstWordLists_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstWordLists.Click
        Try
            If BlockClickEvents Or lstWordLists.SelectedItem Is Nothing Then Exit Sub
            LoadWordListFile(System.IO.Path.Combine(m_strFolder, lstWordLists.SelectedItem.ToString & ".vwl"))
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' ItemCheck comes before the check changes, so the worksheet is generated once the change
    ''' has been made. Generate reads the checks back into the activity's word list.
    ''' </summary>
    Private Sub CheckedListBox_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedListBox.ItemCheck
        Try
            If BlockClickEvents Then Exit Sub
            If e.Index < WordList.Count Then WordList(e.Index).Selected = (e.NewValue = System.Windows.Forms.CheckState.Checked)
            BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf GenerateActivity))
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This view belongs to the activity of the selected tab, which is the active one.
    ''' </summary>
    Private Sub GenerateActivity()
        Try
            If Not MStart.Workspace.ActiveActivity Is Nothing Then MStart.Workspace.ActiveActivity.Generate()
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

#End Region

End Class
