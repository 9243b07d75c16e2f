' Lays out a word list as a bordered grid of text labels on a page and draws it, and manages which
' words of an activity are chosen, active and placed. CWordBank2.Build turns a CWordList into
' CTable columns, rows and CLabel cells, and Draw paints those labels scaled by zoom onto a
' Graphics. GetRequiredSpace repeats Build's height calculation so a caller can reserve space
' first. CWordListActivity fills WordList from its UActivityUI, then LoadWorkingWordList picks a
' limited, optionally shuffled subset, and DrawPage prepares the bitmap that ReDrawPage later
' draws into again. CWordList is the shared collection type and also reads word list files.
Imports System.IO

Public Class CWordBank2

''' <summary>
''' Passed to HandleException by every Catch in this class to identify where the error came from.
''' </summary>
Dim m_strModuleName As String = "CWordBank2"

#Region " Member Variables "
''' <summary>
''' Build clears and refills this table on every call, and Draw and GetRequiredSpace read its
''' borders and geometry.
''' </summary>
Private _table As CTable = New CTable
Private _visible As Boolean = False
''' <summary>
''' Draw paints only when this equals the page number it is asked to draw; Build sets it from
''' intPage.
''' </summary>
Private _pageNumber As Integer = 0
#End Region

#Region " Properties "
Public Property Table() As CTable
    Get
        Return _table
    End Get
    Set(ByVal Value As CTable)
        _table = Value
    End Set
End Property
Public Property PageNumber() As Integer
    Get
        Return _pageNumber
    End Get
    Set(ByVal Value As Integer)
        _pageNumber = Value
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
#End Region

#Region "Methods"
''' <summary>
''' Lays the words out column by column inside a table at the given left, top and width. Words are
''' recased, put in the requested order and numbered if wanted, and the table height follows from
''' the font's line height. String flags are compared exactly: bordervisible and numbered must be
''' "Yes", and wordorder must be "Alphabetical", "Original" or "Random". textcase is lowercased
''' first, so "UpperCase" also matches.
''' </summary>
Public Sub Build(ByVal sngLeft As Single, ByVal sngWidth As Single, ByVal sngTop As Single, ByVal objWordList As CWordList, ByVal intPage As Integer, ByVal bordercolor As Color, ByVal borderwidth As Single, ByVal bordervisible As String, ByVal textcase As String, ByVal wordorder As String, ByVal objFont As Font, ByVal intNumberOfColumns As Integer, ByVal objColor As Color, ByVal numbered As String)
    Try
        Dim intRow As Integer
        Dim intColumn As Integer
        Dim intNumberOfRows As Integer
        Dim intWordCount As Integer
        Dim objColumn As CColumn
        Dim objRow As CRow
        Dim objLabel As CLabel
        Dim objCell As CCell
        Dim objWordListBox As ListBox
        Dim objWordItem As CWordItem
        Dim sngColumnWidth As Single '- The WIDTH variable of the CColumn control
        Dim sngTableHeight As Single '- The HEIGHT variable of the CTable to the CRow control
        Dim sngTableWidth As Single '- The WIDTH variable of the CTable to the CColumn control
        Dim sngTableTop As Single '- The TOP variable of the CTable to the CRow control
        Dim sngTableLeft As Single '- The LEFT variable of the CTable to the CColumn control
        Dim strCase As String
        Dim strListItem As String
        Dim intRandomListing() As Integer
        Dim intTempx As Integer
        Dim objRandomGenerator As CRandomGenerator
        Dim objRandomListBox As ListBox
        Dim sngLabelHeight As Single

            ' -------------------------------------------------------
            ' -- End Variable Declarations
            ' -------------------------------------------------------

            ' -------------------------------------------------------
            ' -- Set Variables
            ' -------------------------------------------------------
            intTempx = 0
            PageNumber = intPage
            ' The table is emptied before the early exit, so a hidden or empty list leaves no
            ' stale rows or labels from an earlier build.
            Table.Columns.Clear()
            Table.Rows.Clear()
            Table.Cells.Clear()

            If objWordList.Count = 0 Or Visible = False Then
                Exit Sub
            End If

            ' A ListBox is used only as a string list here, because setting its Sorted property
            ' gives the alphabetical order. Case is applied before sorting, so the sort runs on
            ' the recased text.
            objWordListBox = New ListBox
            strCase = textcase.ToLower
            strListItem = String.Empty
            For Each objWordItem In objWordList
                Select Case strCase
                    Case Is = "lowercase"
                        strListItem = objWordItem.Word.ToLower()
                    Case Is = "uppercase"
                        strListItem = objWordItem.Word.ToUpper()
                    Case Is = "originalcase", "original case"
                        strListItem = objWordItem.Word
                End Select
                objWordListBox.Items.Add(strListItem)
            Next

            ' Any other wordorder value leaves the words in the order of objWordList.
            Select Case wordorder
                Case Is = "Alphabetical"
                    objWordListBox.Sorted = True
                Case Is = "Original"
                    'do nothing
                Case Is = "Random"
                    objRandomGenerator = New CRandomGenerator
                    ' The array has one slot per word. Each value RandomNumbers leaves in it is
                    ' then used as an index into the items, so every value must fall in
                    ' 0..Count-1.
                    ReDim intRandomListing(objWordListBox.Items.Count - 1)
                    objRandomGenerator.RandomNumbers(intRandomListing)
                    objRandomListBox = New ListBox
                    For intTempx = 0 To objWordListBox.Items.Count - 1
                        objRandomListBox.Items.Add(objWordListBox.Items(intRandomListing(intTempx)))
                    Next
                    objWordListBox.Items.Clear()
                    objWordListBox.Items.AddRange(objRandomListBox.Items)
            End Select

            ' -------------------------------------------------------
            ' -- Build Borders
            ' -------------------------------------------------------

            If bordervisible = "Yes" Then
                ' When borders are hidden, Table.Borders.Width is still subtracted in the layout
                ' below, so whatever value it holds still shifts positions and height.
                Table.Borders.All = True
                Table.Borders.Color = bordercolor
                Table.Borders.Width = borderwidth
            Else
                Table.Borders.All = False
            End If

            ' -------------------------------------------------------
            ' -- Determine Height
            ' -------------------------------------------------------
            sngLabelHeight = GetSingleLineStringHeight("SomeText", objFont)

            ' If one column fewer would still hold every word at this row count, a column is
            ' dropped and the rows are recomputed. For example, if EvenDistribution gives 3 rows
            ' for 7 words in 4 columns, then 3 * 3 = 9 >= 7, so the layout becomes 3 columns.
            intNumberOfRows = EvenDistribution(objWordList.Count, intNumberOfColumns)
            If intNumberOfRows * (intNumberOfColumns - 1) >= objWordList.Count Then
                intNumberOfColumns = intNumberOfColumns - 1
                intNumberOfRows = EvenDistribution(objWordList.Count, intNumberOfColumns)
            End If

            ' -------------------------------------------------------
            ' -- Build the parent table 
            ' -------------------------------------------------------
            Table.Left = sngLeft
            Table.Width = sngWidth
            Table.Top = sngTop
            ' Each row is one text line plus 1 unit, plus a border on top and bottom. With a line
            ' height of 15, 4 rows and a border of 2, the height is 16 * 4 + 2 * 2 = 68.
            Table.Height = ((sngLabelHeight + 1) * intNumberOfRows) + (Table.Borders.Width * 2)

            ' -------------------------------------------------------
            ' -- Build the column structure and assign properties
            ' -------------------------------------------------------
            intRow = 0
            intColumn = 0

            sngTableLeft = Table.Left + Table.Borders.Width
            ' The inner width is split evenly. For example, a width of 500 with a border of 2 and
            ' 3 columns gives (500 - 4) / 3 = about 165.3 per column.
            sngColumnWidth = ((Table.Width - (Table.Borders.Width * 2)) / intNumberOfColumns)

            sngTableTop = Table.Top + Table.Borders.Width
            sngTableHeight = Table.Height - (Table.Borders.Width * 2)

            ' Columns span the full inner height and sit side by side, each starting where the
            ' previous one ended.
            For intColumn = 0 To intNumberOfColumns - 1
                objColumn = New CColumn()
                objColumn.Top = sngTableTop
                objColumn.Height = sngTableHeight
                objColumn.Width = sngColumnWidth
                objColumn.Left = sngTableLeft
                sngTableLeft = sngTableLeft + sngColumnWidth
                Table.Columns.Add(objColumn)
            Next

            ' -------------------------------------------------------
            ' -- Build the row structure and assign properties
            ' -------------------------------------------------------
            sngTableLeft = Table.Left + Table.Borders.Width
            sngTableWidth = Table.Width - (Table.Borders.Width * 2)

            sngTableTop = Table.Top + Table.Borders.Width
            ' Rows stack downward from just inside the top border, and each row's Top is the
            ' previous row's Top plus its height.
            For intRow = 0 To intNumberOfRows - 1
                objRow = New CRow()
                objRow.Width = sngTableWidth
                objRow.Left = sngTableLeft
                objRow.Top = sngTableTop
                objRow.Height = sngLabelHeight + 1
                sngTableTop = objRow.Top + objRow.Height
                Table.Rows.Add(objRow)
            Next

            ' -------------------------------------------------------
            ' -- Place the words in the cells
            ' -------------------------------------------------------
            intWordCount = 0
            ' Words fill the grid column-major: down every row of the first column, then the next
            ' column. intWordCount keeps running across columns, so word 4 of a 3-row grid lands
            ' at the top of column 2. Cells after the last word get no label.
            For Each objColumn In Table.Columns
                For intRow = 0 To Table.Rows.Count - 1
                    objRow = Table.Rows.Item(intRow)
                    If intWordCount < objWordList.Count Then
                        If numbered = "Yes" Then
                            strListItem = (intWordCount + 1).ToString() & ". " & CStr(objWordListBox.Items(intWordCount))
                        Else
                            strListItem = CStr(objWordListBox.Items(intWordCount))
                        End If
                        ' A blank word that would land in a row whose Index is 0 is consumed
                        ' without a label. Decrementing intRow makes the For loop retry the same
                        ' row with the next word. When numbered is "Yes" the text always contains
                        ' the number, so this never triggers.
                        If objRow.Index = 0 And strListItem.Trim() = String.Empty Then
                            intWordCount = intWordCount + 1
                            intRow = intRow - 1
                            GoTo SkipRow
                        End If
                        objLabel = New CLabel
                        objLabel.Top = objRow.Top
                        objLabel.Height = objRow.Height
                        objLabel.Width = objColumn.Width
                        objLabel.Left = objColumn.Left
                        objLabel.Font = objFont
                        objLabel.FontColor = objColor
                        objLabel.Text = strListItem
                        intWordCount = intWordCount + 1
                        objRow.Labels.Add(objLabel)
                    End If
' Jump target for the blank-word case, so it reaches Next without adding a label.
SkipRow:
                Next
            Next

    Catch exError As Exception
        HandleException(m_strModuleName, exError)
    End Try
End Sub

''' <summary>
''' Reproduces Build's row and column count and its height formula without building anything, and
''' stores the result in Table.Height as well as returning it. It reads the current
''' Table.Borders.Width, so the result matches Build only when the same border width is already set.
''' </summary>
Public Function GetRequiredSpace(ByVal sngWidth As Single, ByVal objWordList As CWordList, ByVal textcase As String, ByVal objFont As Font, ByVal intNumberOfColumns As Integer) As Single
    Dim intWordCount As Integer = 0
    Dim intNumberOfRows As Integer
    Dim sngLabelHeight As Single

    Try
        sngLabelHeight = GetSingleLineStringHeight("SomeText", objFont)

        intNumberOfRows = EvenDistribution(objWordList.Count, intNumberOfColumns)
        If intNumberOfRows * (intNumberOfColumns - 1) >= objWordList.Count Then
            intNumberOfColumns = intNumberOfColumns - 1
            intNumberOfRows = EvenDistribution(objWordList.Count, intNumberOfColumns)
        End If

        Table.Height = ((sngLabelHeight + 1) * intNumberOfRows) + (Table.Borders.Width * 2)

        Return Table.Height
    Catch exError As Exception
        HandleException(m_strModuleName, exError)
    End Try

End Function

''' <summary>
''' Paints the labels that Build laid out, and the border rectangle when borders are on. It does
''' nothing unless the bank is visible and its PageNumber matches intPageNumber.
''' </summary>
Public Sub Draw(ByVal intPageNumber As Integer, ByVal objGraphics As Graphics, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer, ByVal sngZoom As Single)
    Dim objRow As CRow
    Dim objLabel As CLabel
    Dim objRectF As RectangleF
    Dim objPen As Pen
    Dim objFont As Font
    Dim objBrush As SolidBrush
    Dim objStringFormat As StringFormat
    Dim sngBorderWidth As Single
    Dim sngHeight As Single
    Dim sngLeft As Single
    Dim sngTop As Single
    Dim sngWidth As Single
    Dim objRectangle As Rectangle

    Try
        If Visible = True Then
            objStringFormat = New StringFormat
            If PageNumber = intPageNumber Then
                ' --------------------------------
                ' -- Check for font error
                ' --------------------------------
                CatchFontError()

                ' --------------------------------
                ' -- Build the Table
                ' --------------------------------
                If Table.Borders.All = True Then
                    ' Coordinates are in layout units and are scaled by zoom before the view
                    ' offset is subtracted. For example, Left 100 at zoom 0.5 with offset 10 is
                    ' drawn at 50 - 10 = 40.
                    sngBorderWidth = (Table.Borders.Width * sngZoom)
                    sngLeft = (Table.Left * sngZoom) - intLeftOffSet
                    sngTop = (Table.Top * sngZoom) - intTopOffSet
                    sngWidth = (Table.Width * sngZoom)
                    sngHeight = (Table.Height * sngZoom)
                    ' The rectangle is converted to whole pixels, and the pen width is scaled by
                    ' the same zoom.
                    objRectangle = New Rectangle(CType(sngLeft, Integer), CType(sngTop, Integer), CType(sngWidth, Integer), CType(sngHeight, Integer))
                    objPen = New Pen(Table.Borders.Color, sngBorderWidth)
                    objGraphics.DrawRectangle(objPen, objRectangle)
                    objPen.Dispose()
                End If

                For Each objRow In Table.Rows
                    For Each objLabel In objRow.Labels
                        sngLeft = (objLabel.Left * sngZoom) - intLeftOffSet
                        sngTop = (objLabel.Top * sngZoom) - intTopOffSet
                        sngWidth = (objLabel.Width * sngZoom)
                        sngHeight = (objLabel.Height * sngZoom)

                        ' A fresh font at the zoomed point size is made for each label and
                        ' disposed right after drawing, so text scales with the page. Only the
                        ' label's top-left corner positions the text; its width and height are not
                        ' used to clip it.
                        objFont = New Font(objLabel.Font.Name, objLabel.Font.Size * sngZoom, objLabel.Font.Style)
                        objBrush = New SolidBrush(objLabel.FontColor)
                        objGraphics.DrawString(objLabel.Text, objFont, objBrush, sngLeft, sngTop)
                        objFont.Dispose()
                        objBrush.Dispose()
                    Next
                Next

            End If
            objStringFormat.Dispose()
        End If

    Catch exError As Exception
        HandleException(m_strModuleName, exError)
    End Try
End Sub

#End Region

End Class

''' <summary>
''' An activity whose words come from a word list chosen in its UActivityUI. WordList holds every
''' word in file order, with WordNumber equal to its position, and the other lists are copies
''' derived from it.
''' </summary>
Public Class CWordListActivity
    Inherits CActivity

   Dim m_strModuleName As String = "CWordListActivity"

#Region "Member Variables"
    ''' <summary>
    ''' The user control returned by GetDisplay; the constructor docks it to fill its parent.
    ''' </summary>
    Public Display As UActivityUI = New UActivityUI
    Public WordList As CWordList = New CWordList          'All of the words assigned to this activity
    Public WorkingWordList As CWordList = New CWordList   'All words that are active and will be used again
    Public PlacedWordList As CWordList = New CWordList    'All of the placed words in the grid
    Public UnplacedWordList As CWordList = New CWordList  'List of all the words not placed due to the grid filling up 
    'Word List variables
    Public WordListFilePath As String = String.Empty
#End Region

#Region "Methods"
    ''' <summary>
    ''' Wires the display's LoadActivityWordList event to LoadWordList, so choosing a list in the UI
    ''' replaces WordList and regenerates the activity.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ActivityType = "WordList"
        Display.Dock = DockStyle.Fill
        AddHandler Display.LoadActivityWordList, AddressOf LoadWordList
    End Sub

    Public Overrides Sub GenerateNew()

    End Sub

    Public Overrides Function GetDisplay() As System.Windows.Forms.UserControl
        Return Display
    End Function

    Public Overrides Function GetPropertyGrid() As System.Windows.Forms.PropertyGrid
        Return Display.PropertyGrid
    End Function

    Public Overrides Sub RefreshPropertyGrid()

        Try
            Display.PropertyGrid.Refresh()

        Catch exError As Exception
            HandleException(m_strModuleName, exError)
        End Try

    End Sub

    ''' <summary>
    ''' The base returns 0; derived activities override it to cap how many selected words
    ''' LoadWorkingWordList keeps.
    ''' </summary>
    Public Overridable Function GetMaximumWords() As Integer

    End Function

    ''' <summary>
    ''' The base returns False, so LoadWorkingWordList keeps the chosen words in list order unless a
    ''' derived class overrides this.
    ''' </summary>
    Public Overridable Function IsRandomized() As Boolean

    End Function

    Public Overrides Sub RefreshDataFiles()

        Try
            Display.RefreshFiles()
        Catch exError As Exception
            HandleException(m_strModuleName, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Lists the word list files only if the configured folder exists, so a missing folder leaves
    ''' the file list as it was.
    ''' </summary>
    Public Sub ShowWordLists()

        Try
            If Directory.Exists(AppSettings.WordListsFolder) = True Then
                Display.ShowFiles(AppSettings.WordListsFolder)
            End If

        Catch exError As Exception
            HandleException(m_strModuleName, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Reflects WordList in the UI: it selects the list's file name, then adds each word to the
    ''' checked list as "n. word" and checks it if it is Selected.
    ''' </summary>
    Public Sub ShowWordList()
        Dim intTempx As Integer
        Dim objWordItem As CWordItem
        Dim strName As String

        Try
            ' -----------------------------------------------
            ' If there is a worklist for this activity then show it
            ' -----------------------------------------------
            If WordList.Count > 0 Then
                Try
                    ' Only the file name without its extension is selected, matching how the list
                    ' box names files. Any failure here is ignored, so the words are still shown.
                    If WordListFilePath.Trim() <> String.Empty Then
                        Display.lstWordLists.SelectedItem = Path.GetFileNameWithoutExtension(WordListFilePath)
                    End If
                Catch exError As Exception
                End Try

                strName = String.Empty

                Display.BlockClickEvents = True

                ' Items are checked by index intTempx, which matches each new item's position only
                ' when the checked list was empty before this loop.
                For Each objWordItem In WordList
                    strName = (intTempx + 1).ToString() & ". " & objWordItem.Word
                    Display.CheckedListBox.Items.Add(strName)
                    If objWordItem.Selected = True Then
                        Display.CheckedListBox.SetItemChecked(intTempx, True)
                    End If
                    intTempx = intTempx + 1
                Next
                Display.BlockClickEvents = False

            End If

        Catch exError As Exception
            HandleException(m_strModuleName, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds WordList from the display's loaded list when the UI raises LoadActivityWordList,
    ''' then calls Generate. It copies one word per entry in the checked list.
    ''' </summary>
    Public Sub LoadWordList(ByVal sender As Object, ByVal e As LoadActivityWordListEventArgs)
        Dim intCount As Integer
        Dim objWordItem As CWordItem

        Try
            intCount = 0
            WordListFilePath = e.Path
            WordList.Clear()
            With Display
                For intCount = 0 To .CheckedListBox.Items.Count - 1
                    objWordItem = New CWordItem
                    ' WordNumber is set to the word's position in WordList; LoadWorkingWordList
                    ' relies on this to index back into WordList.
                    objWordItem.WordNumber = intCount
                    ' Assumes Display.WordList has at least as many entries as the checked list,
                    ' in the same order.
                    objWordItem.Word = .WordList.Item(intCount).Word
                    objWordItem.Clue = .WordList.Item(intCount).Clue
                    objWordItem.Selected = .WordList.Item(intCount).Selected
                    WordList.Add(objWordItem)
                Next
            End With
            Generate()

        Catch exError As Exception
            HandleException(m_strModuleName, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Copies each item's checked state into WordList(i).Selected by position, so the checked list
    ''' and WordList must share order, and WordList must be at least as long.
    ''' </summary>
    Public Sub UpdateWordList()
        Dim intTempx As Integer
        Dim intTempy As Integer
        Dim intMaximumWords As Integer
        Dim bolSelected As Boolean

        Try
            'Set variables
            intTempx = 0
            intTempy = 0
            intMaximumWords = GetMaximumWords()
            bolSelected = False
            intTempy = Display.CheckedListBox.Items.Count

            For intTempx = 0 To intTempy - 1
                bolSelected = Display.CheckedListBox.GetItemChecked(intTempx)
                WordList(intTempx).Selected = bolSelected
            Next

        Catch exError As Exception
            HandleException(m_strModuleName, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds WorkingWordList from the words of WordList currently marked Active. It copies their
    ''' number, word, clue and flags.
    ''' </summary>
    Public Sub GetWorkingWordList()
        Dim intTempx As Integer
        Dim objWordItem As CWordItem

        Try
            intTempx = 0
            WorkingWordList.Clear()

            For intTempx = 0 To WordList.Count - 1
                If WordList(intTempx).Active = True Then
                    objWordItem = New CWordItem
                    objWordItem.WordNumber = WordList(intTempx).WordNumber
                    objWordItem.Word = WordList(intTempx).Word
                    objWordItem.Clue = WordList(intTempx).Clue
                    ' A word with no clue uses the word itself as its clue, so every working item
                    ' has clue text.
                    If objWordItem.Clue.Trim() = String.Empty Then
                        objWordItem.Clue = objWordItem.Word
                    End If
                    objWordItem.Active = WordList(intTempx).Active
                    objWordItem.Placed = WordList(intTempx).Placed
                    WorkingWordList.Add(objWordItem)
                End If
            Next
        Catch exError As Exception
            HandleException(m_strModuleName, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the words the activity will use. Selected words are copied to a temporary list, a
    ''' random order over them is drawn, and at most GetMaximumWords of them are kept, sorted back
    ''' into list order unless IsRandomized is True. The result fills WorkingWordList, and only
    ''' those words stay Active in WordList.
    ''' </summary>
    Public Sub LoadWorkingWordList()
        Dim intTempx As Integer
        Dim intMaximumWords As Integer
        Dim intRandomListing() As Integer
        Dim intTempy As Integer
        Dim objTempWordList As CWordList
        Dim intSelectedNumbers() As Integer = {}
        Dim objRandomGenerator As CRandomGenerator
        Dim objWordItem As CWordItem

        Try
           
            ' -----------------------------------------------
            '- Set Variables
            ' -----------------------------------------------
            intTempx = 0
            intTempy = 0
            intMaximumWords = GetMaximumWords()

            ' -----------------------------------------------
            ' Clear out the old working list
            ' -----------------------------------------------
            WorkingWordList.Clear()

            ' -----------------------------------------------
            '- Ensure that a word list exists
            ' -----------------------------------------------
            If WordList.Count < 1 Then
                ' An empty WordList leaves WorkingWordList empty and the Active flags untouched.
                Exit Sub
            End If

            ' -----------------------------------------------
            '- Randomize the list of selected words
            ' -----------------------------------------------
            objTempWordList = New CWordList
            ' The temporary list holds only Selected words, so indices from here on refer to it,
            ' and WordNumber carries each word's position in WordList.
            For intTempx = 0 To WordList.Count - 1
                If WordList(intTempx).Selected = True Then
                    objWordItem = New CWordItem
                    objWordItem.WordNumber = WordList(intTempx).WordNumber
                    objWordItem.Word = WordList(intTempx).Word
                    objWordItem.Clue = WordList(intTempx).Clue
                    objTempWordList.Add(objWordItem)
                End If
            Next
            objRandomGenerator = New CRandomGenerator
            ' With no selected word this array has no elements, so the loops below run zero times
            ' and every word in WordList ends inactive.
            ReDim intRandomListing(objTempWordList.Count - 1)
            objRandomGenerator.RandomNumbers(intRandomListing)

            ' -----------------------------------------------
            ' Figure out how many words we will end up using
            ' -----------------------------------------------
            intTempy = 0
            ' Copies random indices until the cap is reached. With 10 selected words and a maximum
            ' of 4, indices 0 to 3 are kept and the loop exits. A maximum of 0 or less still keeps
            ' the first index, because the check comes after the copy.
            For intTempx = 0 To UBound(intRandomListing)
                ReDim Preserve intSelectedNumbers(intTempx)
                intSelectedNumbers(intTempx) = intRandomListing(intTempx)
                If intTempx + 1 >= intMaximumWords Then
                    Exit For
                End If
            Next

            ' -----------------------------------------------
            '- Sort items if they need to be in a special order
            ' -----------------------------------------------
            If IsRandomized() = False Then
                ' Sorting the indices restores list order among the chosen words; for example,
                ' picks {7, 2, 5} become {2, 5, 7}.
                Array.Sort(intSelectedNumbers)
            End If

            For intTempx = 0 To UBound(intSelectedNumbers)
                objWordItem = New CWordItem
                objWordItem.WordNumber = objTempWordList.Item(intSelectedNumbers(intTempx)).WordNumber
                objWordItem.Word = objTempWordList.Item(intSelectedNumbers(intTempx)).Word
                objWordItem.Clue = objTempWordList.Item(intSelectedNumbers(intTempx)).Clue
                If objWordItem.Clue.Trim() = String.Empty Then
                    objWordItem.Clue = objWordItem.Word
                End If
                objWordItem.Active = True
                ' Working items are marked Placed here, but the matching WordList entries only
                ' have Active changed below.
                objWordItem.Placed = True
                WorkingWordList.Add(objWordItem)
            Next

            ' Every word is cleared first, so after the next loop exactly the chosen words are
            ' Active.
            For Each objWordItem In WordList
                objWordItem.Active = False
            Next
            For Each objWordItem In WorkingWordList
                ' Works only while each WordNumber equals its word's index in WordList, as
                ' LoadWordList assigns.
                WordList.Item(objWordItem.WordNumber).Active = True
            Next

        Catch exError As Exception
            HandleException(m_strModuleName, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds PlacedWordList from the words of WordList whose Placed flag is set, copying word,
    ''' clue and number only.
    ''' </summary>
    Public Sub LoadPlacedWordList()
        Dim intTempx As Integer
        Dim objWordItem As CWordItem
        Dim objWordItem2 As CWordItem

        Try
            intTempx = 0
            PlacedWordList.Clear()
            If WordList.Count > 0 Then
                For Each objWordItem In WordList
                    If objWordItem.Placed = True Then
                        objWordItem2 = New CWordItem
                        objWordItem2.Word = objWordItem.Word
                        objWordItem2.Clue = objWordItem.Clue
                        objWordItem2.WordNumber = objWordItem.WordNumber
                        PlacedWordList.Add(objWordItem2)
                    End If
                Next
            End If
            intTempx = PlacedWordList.Count
        Catch exError As Exception
            HandleException(m_strModuleName, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Drops all word lists and the display, then lets the base class close. Any later call that
    ''' reads these lists or Display will find Nothing, so this must be the last call on the
    ''' activity.
    ''' </summary>
    Public Overrides Sub CloseActivity()

        Try
            ' -----------------------------------------------
            '- Properties
            ' -----------------------------------------------
            WordList = Nothing            'All of the words assigned to this activity
            WorkingWordList = Nothing     'All words that are active and will be used again
            PlacedWordList = Nothing      'All of the placed words in the grid
            UnplacedWordList = Nothing    'List of all the words not placed due to the grid filling up 
            'Word List variables
            WordListFilePath = Nothing

            ' -----------------------------------------------
            '- Remove the Display control from memory
            ' -----------------------------------------------
            Display.Dispose()
            Display = Nothing

            MyBase.CloseActivity()
        Catch exError As Exception
            HandleException(m_strModuleName, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new page bitmap sized to the document bounds times zoom, and draws the current
    ''' page into it. Bounds below 200 fall back to 850 by 1100, and a zoom below 0.3 becomes 0.5.
    ''' </summary>
    Public Overrides Sub DrawPage()
        Try

            CatchFontError()
            If DocumentProperties.BoundsWidth < 200 Then DocumentProperties.BoundsWidth = 850
            If DocumentProperties.BoundsHeight < 200 Then DocumentProperties.BoundsHeight = 1100
            If Zoom < 0.3 Then Zoom = 0.5
            ' With the defaults at zoom 0.5, the picture box becomes 425 by 550 pixels.
            Display.picPage.Width = CType(DocumentProperties.BoundsWidth * Zoom, Integer)
            Display.picPage.Height = CType(DocumentProperties.BoundsHeight * Zoom, Integer)
            ' The previous bitmap and its Graphics are let go once the new bitmap is shown.
            If Not PageGraphics Is Nothing Then PageGraphics.Dispose()
            ' The old image is kept aside and disposed only after the new bitmap is assigned, so
            ' the picture box never holds a disposed image.
            Dim objOldImage As Image = Display.picPage.Image
            ' 32 bits a pixel: under Mono a 24-bit bitmap drawn into after it is first shown keeps
            ' showing that first state.
            Display.picPage.Image = New Bitmap(Display.picPage.Width, Display.picPage.Height, Imaging.PixelFormat.Format32bppRgb)
            If Not objOldImage Is Nothing Then objOldImage.Dispose()
            ' PageGraphics stays open after this call, and ReDrawPage draws into it later.
            PageGraphics = Graphics.FromImage(Display.picPage.Image)
            ' Clamps CurrentPage to the last page, so a page count that shrank since the last draw
            ' does not index past the end.
            If CurrentPage > Pages.Count - 1 Then
                CurrentPage = Pages.Count - 1
            End If
            PageDraw(Pages.Item(CurrentPage), PageGraphics, 0, 0, Zoom, True)
            Display.picPage.Visible = True
            Display.picPage.Refresh()

        Catch exError As Exception
            HandleException(m_strModuleName, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the current page again into the existing PageGraphics without resizing or replacing
    ''' the bitmap, so DrawPage must have run first to create it.
    ''' </summary>
    Public Overrides Sub ReDrawPage()
        Try
            If CurrentPage > Pages.Count - 1 Then
                CurrentPage = Pages.Count - 1
            End If
            PageDraw(Pages.Item(CurrentPage), PageGraphics, 0, 0, Zoom, True)
            Display.picPage.Refresh()
        Catch exError As Exception
            HandleException(m_strModuleName, exError)
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' A list of words (CWordItem). The settings serialize one as their bad word list, so it keeps a
''' public constructor, Add and an Integer indexer for XmlSerializer.
''' </summary>
Public Class CWordList
    Inherits CollectionBase

    Private m_strModuleName As String = "CWordList"

    ''' <summary>
    ''' The words and clues of a word list file (.vwl: root WordList, one Item per word with Word,
    ''' Level, Classification and Clue), in file order.
    ''' </summary>
    Friend Shared Function ReadFile(ByVal strFilePath As String) As CWordList
        ' Reads the file with XPath rather than XmlSerializer. It takes every Item element at any
        ' depth in the namespace passed to SelectDescendants, in document order. Errors are not
        ' caught here, so they reach the caller.
        Dim colWords As New CWordList
        Dim objWordItem As CWordItem
        Dim objItems As System.Xml.XPath.XPathNodeIterator
        Dim objChildren As System.Xml.XPath.XPathNodeIterator

        objItems = New System.Xml.XPath.XPathDocument(strFilePath).CreateNavigator.SelectDescendants("Item", "Schoolhouse Technologies", False)
        Do While objItems.MoveNext
            objWordItem = New CWordItem
            objChildren = objItems.Current.SelectChildren(System.Xml.XPath.XPathNodeType.Element)
            Do While objChildren.MoveNext
                ' Only the Word and Clue children are read, and other children are ignored. An
                ' Item missing either keeps CWordItem's default for it, and WordNumber is not set.
                Select Case objChildren.Current.Name
                    Case "Word"
                        objWordItem.Word = objChildren.Current.Value
                    Case "Clue"
                        objWordItem.Clue = objChildren.Current.Value
                End Select
            Loop
            colWords.Add(objWordItem)
        Loop
        Return colWords
    End Function

    Public Sub Add(ByVal objWordItem As CWordItem)
        Try
            List.Add(objWordItem)
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Public Sub Remove(ByVal index As Integer)
        Try
            ' A bad index shows a message box and removes nothing, instead of throwing to the
            ' caller.
            If index > Count - 1 Or index < 0 Then
                System.Windows.Forms.MessageBox.Show("Index not valid!")
            Else
                List.RemoveAt(index)
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As CWordItem
        Get
            Try
                ' If the index is out of range or the element is not a CWordItem, the exception
                ' goes to the handler and the getter returns Nothing.
                Return DirectCast(List(index), CWordItem)
            Catch ex As Exception
                MExceptionHandler.HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property

End Class
