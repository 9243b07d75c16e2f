Imports System.Drawing.Drawing2D
Imports System.Drawing.Design
Imports System.Drawing.Printing
Imports DevComponents.DotNetBar
Imports PropGridX
Imports System.IO
Imports System.Xml.Serialization
Imports System.Drawing.Text
Imports System.Text.RegularExpressions
Imports System.Xml

''' <summary>
''' Word search worksheet: builds the letter grid from the word list, lays out coordinates, clues
''' and word bank, draws the page, and saves and loads its state as XML.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(PropGridX.PropertiesDeluxeTypeConverter))> _
Public Class CWordSearchActivity
    Inherits CWordListActivity

#Region "Structures"

    Public Structure Capsule
        Dim Line1Start As PointF
        Dim Line1End As PointF
    End Structure

#End Region

#Region "Activity Global Declarations"

    Private m_strModuleName As String = "CWordSearchActivity"
    Public WordSearchArea As New CTable
    Public MyClues As New CClues
    Public MyWordBank As New CWordBank
    ''' <summary>
    ''' The printed table: letter grid plus, when coordinates are shown, a left column of row labels
    ''' and a bottom row of column numbers. Its cells are indexed row by row.
    ''' </summary>
    Public WordSearchTable As New CTable
    Public BadWordList As New CWordList
    ''' <summary>
    ''' Letter cells only. These are the same CCell objects held in WordSearchTable, not copies, so
    ''' blanking a MyGrid cell or writing into its label changes the printed table directly.
    ''' </summary>
    Public MyGrid As New CTable
    ''' <summary>
    ''' Eight columns, one per search direction. Each holds rows that are lines of MyGrid labels
    ''' read in that direction. Built by SetGridOverlay, read by word placement and BadWordCheck.
    ''' </summary>
    Public GridOverlay As New CTable
    ''' <summary>
    ''' Shared across instances and never lowered; new activities are titled from it, so the third
    ''' one opened is "Word Search 3".
    ''' </summary>
    Private Shared ActivityCount As Integer = 0

    'Declare Variables and Objects for this Activity 
    Public DrawCapsule As Capsule

#End Region

#Region "Properties Declarations"

    ' Initialize property variables
    Private _general As New CWordSearchProperties
    ''' <summary>
    ''' SaveSpecificProperties picks how to save each of these by its type name. Renaming a property
    ''' class sends it to the Case Else branch.
    ''' </summary>
    Private _grid As New CGridProperties
    Private _coordinates As New CCoordinatesProperties
    Private _searchDirections As New CSearchDirectionProperties
    Private _badWordChecker As New CBadWordCheckProperties
    Private _clues As New CCluesPropertiesA
    Private _wordbank As New CWordBankPropertiesA

    <DisplayName("General"), PropertyOrder(0)> _
    Public Property General() As CWordSearchProperties
        Get
            Return _general
        End Get
        Set(ByVal Value As CWordSearchProperties)
            _general = Value
        End Set
    End Property

    <PropertyOrder(1), DisplayName("Search Directions")> _
     Public Property SearchDirections() As CSearchDirectionProperties
        Get
            Return _searchDirections
        End Get
        Set(ByVal Value As CSearchDirectionProperties)
            _searchDirections = Value
        End Set
    End Property

    <PropertyOrder(2), DisplayName("Grid")> _
    Public Property Grid() As CGridProperties
        Get
            Return _grid
        End Get
        Set(ByVal Value As CGridProperties)
            _grid = Value
        End Set
    End Property

    <PropertyOrder(3), DisplayName("Coordinates")> _
     Public Property Coordinates() As CCoordinatesProperties
        Get
            Return _coordinates
        End Get
        Set(ByVal Value As CCoordinatesProperties)
            _coordinates = Value
        End Set
    End Property

    <PropertyOrder(4), DisplayName("Bad Word Checker")> _
     Public Property BadWordChecker() As CBadWordCheckProperties
        Get
            Return _badWordChecker
        End Get
        Set(ByVal Value As CBadWordCheckProperties)
            _badWordChecker = Value
        End Set
    End Property

    <PropertyOrder(5), DisplayName("Clues")> _
     Public Property Clues() As CCluesPropertiesA
        Get
            Return _clues
        End Get
        Set(ByVal Value As CCluesPropertiesA)
            _clues = Value
        End Set
    End Property

    <PropertyOrder(6), DisplayName("Word Bank")> _
     Public Property WordBank() As CWordBankPropertiesA
        Get
            Return _wordbank
        End Get
        Set(ByVal Value As CWordBankPropertiesA)
            _wordbank = Value
        End Set
    End Property

#End Region

#Region "Initialization"

    ''' <summary>
    ''' Each new instance raises the shared ActivityCount and becomes the property grid's selected
    ''' object.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Try
            ActivityCount += 1
            Me.ActivityName = "Word Search"
            Display.PropertyGrid.SelectedObject = Me

            'Add handles to handle property class events from here instead of adding handles in the class
            AddHandler General.DocumentRefresh, AddressOf DocumentRefresh
            ' The handlers are bound to the property objects that exist now. An object later
            ' assigned through one of the setters above starts with none of these handlers.
            AddHandler General.DocumentGenerate, AddressOf DocumentGenerate
            AddHandler Grid.DocumentRefresh, AddressOf DocumentRefresh
            AddHandler Grid.DocumentGenerate, AddressOf DocumentGenerate
            AddHandler Grid.ChangeSquareSize, AddressOf ChangeSquareSize
            AddHandler Grid.GridLines.DocumentRefresh, AddressOf DocumentRefresh
            AddHandler Grid.GridLines.DocumentGenerate, AddressOf DocumentGenerate
            AddHandler Coordinates.DocumentRefresh, AddressOf DocumentRefresh
            AddHandler Coordinates.DocumentGenerate, AddressOf DocumentGenerate
            AddHandler SearchDirections.DocumentGenerate, AddressOf DocumentGenerate
            AddHandler Clues.DocumentGenerate, AddressOf DocumentGenerate
            AddHandler Clues.DocumentRefresh, AddressOf DocumentRefresh
            AddHandler WordBank.DocumentRefresh, AddressOf DocumentRefresh
            AddHandler WordBank.DocumentGenerate, AddressOf DocumentGenerate
            AddHandler WordBank.WBBorder.DocumentRefresh, AddressOf DocumentRefresh
            AddHandler WordBank.WBBorder.DocumentGenerate, AddressOf DocumentGenerate
            ' BadWordChecker only raises CheckBadWords; its settings never regenerate or refresh
            ' the page.
            AddHandler BadWordChecker.CheckBadWords, AddressOf CheckBadWords
        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        End Try
    End Sub

    ''' <summary>
    ''' New activity: takes only the settings from the defaults file, not its word list.
    ''' </summary>
    Public Overrides Sub Initiate()
        Try
            Dim strActivitySettingsPath As String = MUtilities.ApplicationDataFolder & "\" & ActivityName.ToLower & ".xml"
            ActivityTitle = Me.ActivityName & " " & ActivityCount

            ' Passing True stops LoadActivitySettings before the word list and word list path.
            If File.Exists(strActivitySettingsPath) Then
                ' Load default activity settings
                LoadActivitySettings(strActivitySettingsPath, True)
            End If

            GetNewQuotation()
            GetPrintSettings()
            ShowWordLists()
        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a saved activity file: the title is the file name, and settings plus word list come
    ''' from the file.
    ''' </summary>
    Public Overrides Sub Initiate(ByVal strFilePath As String)
        Try
            ActivityFilePath = strFilePath
            ActivityTitle = Path.GetFileName(strFilePath)

            LoadActivitySettings(strFilePath, False)
            GetPrintSettings()
            ShowWordLists()
            ShowWordList()

        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        End Try
    End Sub

    ''' <summary>
    ''' New activity from the wizard: defaults file first, then the wizard's title and word bank
    ''' choice on top.
    ''' </summary>
    Public Overrides Sub InitiateFromWizard(struct As ZallaLor.WordSearchFactoryLite.MyStructures.WizardOptions)
        Try
            Dim strActivitySettingsPath As String = String.Empty
            strActivitySettingsPath = MUtilities.ApplicationDataFolder & "\" & ActivityName.ToLower & ".xml"

            ' Load default activity settings
            If File.Exists(strActivitySettingsPath) Then
                ' Unlike Initiate, this passes False, so a word list stored in the defaults file
                ' is loaded as well.
                LoadActivitySettings(strActivitySettingsPath, False)
            End If

            ActivityTitle = Me.ActivityName & " " & ActivityCount

            ' Keeps handlers that test LoadingProperties from reacting to the wizard's
            ' assignments.
            LoadingProperties = True
            Headers.FirstPageHeader.Title.TitleText = struct.WorksheetTitle

            Select Case struct.ShowWordBank
                Case 0
                    WordBank.WordBankVisible = "No"
                Case 1
                    WordBank.WordBankVisible = "Yes"
                ' Choice 2 leaves the word bank setting from the defaults file.
                Case 2
            End Select
            LoadingProperties = False

            GetNewQuotation()
            GetPrintSettings()
            ShowWordLists()
        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        End Try
    End Sub

    Public Overrides Sub SelectDataFile(name As String)
        Display.SelectDataFile(name)
    End Sub

#End Region

#Region "Activity Generation Functions"

    ''' <summary>
    ''' Shows an empty page without building any grid.
    ''' </summary>
    Public Overrides Sub GenerateNew()
        Try
            Cursor.Current = Cursors.WaitCursor
            Call AddNewPage()
            PropertyGridLayout(Display.PropertyGrid)

            Zoom = AppSettings.Zoom
            DrawPage()
            Workspace.MenuUpdate()

        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds a saved activity: the table comes from the settings and the letters and capsules
    ''' come from the file. Nothing is placed again.
    ''' </summary>
    Public Overrides Sub GenerateFromFile()
        Try
            Cursor.Current = Cursors.WaitCursor
            Cursor.Show()

            Workspace.MyProgressBar.Minimum = 1
            ' Same 117 maximum as Generate, but this path takes only about 10 steps before the bar
            ' jumps to the end.
            Workspace.MyProgressBar.Maximum = 117
            Workspace.MyProgressBar.Value = 1

            'set the property grid to show properties
            PropertyGridLayout(Display.PropertyGrid)

            AddNewPage()
            IncrementProgressBar(1) '***2

            Zoom = AppSettings.Zoom
            IncrementProgressBar(1) '***3

            'Get word list for activity
            GetWorkingWordList()

            'Determine if an activity can be drawn based on the word list.
            If WorkingWordList.Count > 0 Then

                If CountSearchDirections() > 0 Then
                    IncrementProgressBar(1)

                    'Create any objects required to generate the activity
                    CreateActivityElements()
                    IncrementProgressBar(1)

                    ' Load the stored grid letters and capsules.
                    GetActivityData()
                    IncrementProgressBar(1)

                    ' The overlay lines read the loaded letters, for the bad word check below.
                    SetGridOverlay()

                    'If SortOrder is equal to solution word search order
                    'then sort the PlacedWordList by placement of words in
                    'word search
                    LoadPlacedWordList()
                    IncrementProgressBar(1)

                    'Set the formatting properties for the Activity
                    GetFormattingProperties()
                    IncrementProgressBar(1)

                    ' ActivityLayout recomputes capsule X/Y from CellStart and CellEnd, replacing
                    ' the points read from the file.
                    ActivityLayout()
                End If
            End If

            IncrementProgressBar(1)

            DrawPage()

            IncrementProgressBar(1)

            Workspace.MenuUpdate()
            Workspace.MyProgressBar.Value = Workspace.MyProgressBar.Maximum
            Workspace.Update()
            Workspace.MyProgressBar.Value = 0
            Workspace.Update()

            ShowUnplacedWords()

            'check for bad words
            BadWordCheck()

        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        Finally
            Workspace.MyProgressBar.Value = 0
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new random layout from the current word list and settings, then reports unplaced
    ''' words and bad words.
    ''' </summary>
    Public Overrides Sub Generate()
        Try
            Cursor.Current = Cursors.WaitCursor
            Cursor.Show()

            Workspace.MyProgressBar.Minimum = 1
            ' A full Generate reaches at most 113 of 117: seven fixed steps, 100 or 101 from
            ' GenerateActivityData and five after it. The bar is then set to 117 and cleared.
            Workspace.MyProgressBar.Maximum = 117
            Workspace.MyProgressBar.Value = 1

            'Clear Pages from the page layout
            Pages.Clear()

            Call AddNewPage()

            IncrementProgressBar(1) '***2
            'Get words from the user's word list or database
            UpdateWordList()
            IncrementProgressBar(1) '***3

            'Get words to be placed in a word search
            LoadWorkingWordList()

            'Determine if an activity can be drawn based on the word list.
            If WorkingWordList.Count > 0 Then

                ' With no direction enabled, nothing is built and an empty page is drawn; the same
                ' happens for an empty word list.
                If CountSearchDirections() > 0 Then
                    IncrementProgressBar(1)

                    'Create any objects required to generate the activity
                    CreateActivityElements()
                    IncrementProgressBar(1)

                    'Create the initial grid shapes
                    GridShapes()
                    IncrementProgressBar(1)

                    'Set up the grid overlay
                    SetGridOverlay()
                    IncrementProgressBar(1)

                    ' Place the words in the grid and generate the activity format.
                    GenerateActivityData()
                    IncrementProgressBar(1)

                    'If SortOrder is equal to solution word search order
                    'then sort the PlacedWordList by placement of words in
                    'word search
                    LoadPlacedWordList()
                    IncrementProgressBar(1)

                    'Set the formatting properties for the Activity
                    GetFormattingProperties()
                    IncrementProgressBar(1)

                    ActivityLayout()
                End If
            End If

            IncrementProgressBar(1)

            DrawPage()

            IncrementProgressBar(1)

            Workspace.MenuUpdate()
            Workspace.MyProgressBar.Value = Workspace.MyProgressBar.Maximum
            Workspace.Update()
            Workspace.MyProgressBar.Value = 0
            Workspace.Update()

            ' Runs after DrawPage, so the new layout is on screen behind the message box.
            ShowUnplacedWords()

            'check for bad words
            BadWordCheck()
            ' A fresh layout marks the activity changed; loading from a file leaves
            ' ActivityIsDirty as it is.
            ActivityIsDirty = True

        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        Finally
            Workspace.MyProgressBar.Value = 0
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Re-lays out and redraws with the current letters. Nothing is placed again, so formatting
    ''' changes keep the layout.
    ''' </summary>
    Public Overrides Sub Refresh()
        Try
            Cursor.Current = Cursors.WaitCursor
            Cursor.Show()

            Workspace.MyProgressBar.Minimum = 1
            ' Six steps: one at the start, one after setup, two for formatting and layout, and two
            ' at the end.
            Workspace.MyProgressBar.Maximum = 6
            Workspace.MyProgressBar.Value = 1

            'Set up Pages and WorkAreas for current pages
            SetupDocument()

            IncrementProgressBar(1) '***2
            ' With no words there is nothing to format or lay out, and only the page is redrawn.
            If WorkingWordList.Count > 0 Then
                'Set the formatting properties for the Activity
                GetFormattingProperties()
                IncrementProgressBar(1) '***3

                ' GetFormattingProperties has just reset every label's text, alignment and
                ' DrawInRectangle. ActivityLayout must come after it so it can put back the
                ' coordinate labels and the near-aligned column numbers.
                ActivityLayout()
                IncrementProgressBar(1) '***4
            End If

            DrawPage()

            IncrementProgressBar(1) '***5
            Workspace.MenuUpdate()
            IncrementProgressBar(1) '***6

            Workspace.MyProgressBar.Value = Workspace.MyProgressBar.Maximum
            Workspace.Update()
            Workspace.MyProgressBar.Value = 0
            Workspace.Update()

            ActivityIsDirty = True

        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        Finally
            Workspace.MyProgressBar.Value = 0
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A step that would pass the bar's Maximum raises, and the handler catches it.
    ''' </summary>
    Private Sub IncrementProgressBar(ByVal intIncrement As Integer)
        ' Increment the progress bar.
        Try
            Workspace.MyProgressBar.Value += intIncrement
            Workspace.Update()
        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        End Try
    End Sub

    ''' <summary>
    ''' A non-numeric ActivityMaximumWords goes to the handler, and the function then returns 0.
    ''' </summary>
    Public Overrides Function GetMaximumWords() As Integer
        Try
            Return Integer.Parse(General.ActivityMaximumWords)
        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        End Try
    End Function

    ''' <summary>
    ''' Always True: every Generate makes a new random layout.
    ''' </summary>
    Public Overrides Function IsRandomized() As Boolean
        Try
            Return True
        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        End Try
    End Function

    ''' <summary>
    ''' Counts the enabled directions; only the exact string "Yes" counts. Callers build nothing
    ''' when it returns 0.
    ''' </summary>
    Private Function CountSearchDirections() As Integer
        Try
            Dim intCount As Integer = 0

            If SearchDirections.SearchEtoW = "Yes" Then
                intCount += 1
            End If

            If SearchDirections.SearchNEtoSW = "Yes" Then
                intCount += 1
            End If

            If SearchDirections.SearchNtoS = "Yes" Then
                intCount += 1
            End If

            If SearchDirections.SearchNWtoSE = "Yes" Then
                intCount += 1
            End If

            If SearchDirections.SearchSEtoNW = "Yes" Then
                intCount += 1
            End If

            If SearchDirections.SearchStoN = "Yes" Then
                intCount += 1
            End If

            If SearchDirections.SearchSWtoNE = "Yes" Then
                intCount += 1
            End If

            If SearchDirections.SearchWtoE = "Yes" Then
                intCount += 1
            End If

            Return intCount

        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds WordSearchTable (letters plus optional coordinates) and MyGrid (letters only,
    ''' sharing the same cells) from the grid row and column settings.
    ''' </summary>
    Public Sub CreateActivityElements()
        Try
            Dim i As Integer = Nothing 'counter for first loop
            Dim intCoordinateCount As Integer = Nothing 'coordinate counter
            Dim intTotalCells As Integer = Nothing 'total cells after all the column/row intersections are created
            Dim intTotalRows As Integer = Nothing 'number of rows being created
            Dim intTotalColumns As Integer = Nothing 'number of columns being created
            Dim intGridCount As Integer 'grid counter
            Dim objColumn As CColumn 'dummy variable to create new column
            Dim objCell As CCell 'dummy variable to create new cell. Will be used to copy old cell to keep attributes
            Dim objLabel As CLabel 'dummy variable to create new label
            Dim objCellCount As CCell 'dummy value used to search word column or row to see if it will fit in word
            Dim objLine As CLine 'dummy variable to create new line
            Dim objPage As CPage
            Dim objRectangle As CRectangle
            Dim objRow As CRow 'dummy variable to create new row
            Dim sngGridWidth As Single = Nothing
            Dim sngGridLeft As Single = Nothing
            Dim sngLineControl As Single = Nothing
            Dim sngColumnWidth As Single = Nothing
            Dim sngRowHeight As Single = Nothing
            Dim blnCoordinatesVisible As Boolean = Nothing

            ' Coordinates add one table column on the left for row labels and one row at the
            ' bottom for column numbers.
            If Coordinates.CoordinatesVisible = "Yes" Then
                blnCoordinatesVisible = True
                intTotalRows = CInt(Grid.GridRows) + 1
                intTotalColumns = CInt(Grid.GridColumns) + 1
            Else
                intTotalRows = CInt(Grid.GridRows)
                intTotalColumns = CInt(Grid.GridColumns)
            End If

            intTotalCells = intTotalRows * intTotalColumns

            'Clear the columns and rows for the word search table
            Me.WordSearchTable.Columns.Clear()
            Me.WordSearchTable.Rows.Clear()
            Me.WordSearchTable.Cells.Clear()
            Me.WordSearchTable.Rectangles.Clear()

            'Create the colunms for the word search table
            'A column is not added to the collection. A column is only 
            'added as a placeholder when it intersects a row object.
            For i = 0 To intTotalColumns - 1
                'create the column
                objColumn = New CColumn
                'add the column to the the word search table columns collection
                WordSearchTable.Columns.Add(objColumn)
            Next i

            'Create the rows for the word search table. new rows are intersected 
            'by columns and at the intersection point a cell is created
            For i = 0 To intTotalRows - 1
                'Create a new row object and add it to the word search table 
                objRow = New CRow
                WordSearchTable.Rows.Add(objRow)
            Next i

            'Adds a cell to the intersection of the row and column and set the 
            'coordinate value
            For Each objRow In WordSearchTable.Rows
                ' Cells go in row by row, so cell index = row × column count + column.
                ' GetActivityData and SaveSpecificProperties rely on this order for CellN.
                For Each objColumn In WordSearchTable.Columns
                    'Create a cell
                    objCell = New CCell(objColumn.Index, objRow.Index)

                    objLabel = New CLabel
                    objCell.Labels.Add(objLabel)

                    'make sure the cell is not added to the key columns
                    WordSearchTable.Cells.Add(objCell, "coordinate")
                    'Increment the counter by one
                    intCoordinateCount += 1
                Next
                'Increment the counter by one
                intCoordinateCount += 1
            Next

            'Clear the columns and rows for the grid table
            MyGrid.Columns.Clear()
            MyGrid.Rows.Clear()
            MyGrid.Cells.Clear()

            'Create the colunms for the grid table
            If blnCoordinatesVisible Then
                For i = 0 To intTotalColumns - 2
                    'create the column
                    objColumn = New CColumn
                    'add the column to the the grid table columns collection
                    MyGrid.Columns.Add(objColumn)
                Next i
            Else
                For i = 0 To intTotalColumns - 1
                    'create the column
                    objColumn = New CColumn
                    'add the column to the the grid table columns collection
                    MyGrid.Columns.Add(objColumn)
                Next i
            End If

            'Create the rows for the grid table
            If blnCoordinatesVisible Then
                For i = 0 To intTotalRows - 2
                    'Create a new row object and add it to the word search table 
                    objRow = New CRow
                    MyGrid.Rows.Add(objRow)
                Next i
            Else
                For i = 0 To intTotalRows - 1
                    'Create a new row object and add it to the word search table 
                    objRow = New CRow
                    MyGrid.Rows.Add(objRow)
                Next i
            End If

            If blnCoordinatesVisible Then
                'skip the coordinate column at the start of the first row
                intGridCount = 1

                'Add a cell to the proper intersection of the row and column
                For Each objRow In MyGrid.Rows
                    ' With coordinates shown, the grid starts at table index 1 and skips one more
                    ' index at each row end, which is the next row's label cell. Example for 3×3
                    ' letters (table 4×4): grid cells are 1,2,3, 5,6,7, 9,10,11. The bottom number
                    ' row (12–15) is never taken.
                    For Each objColumn In MyGrid.Columns
                        ' MyGrid takes the existing WordSearchTable cell itself, so both tables
                        ' hold one shared set of letter cells.
                        objCell = WordSearchTable.Cells(intGridCount)
                        ' BaseIndex is the cell's index in WordSearchTable. Capsules record it for
                        ' their ends, and ActivityLayout uses it to find the cell centres.
                        objCell.BaseIndex = intGridCount
                        MyGrid.Cells.Add(objCell, "grid")
                        intGridCount += 1
                    Next
                    'Increment the counter by one
                    intGridCount += 1
                Next
            Else
                ' Without coordinates, grid and table indexes are the same.
                intGridCount = 0

                'Add a cell to the proper intersection of the row and column
                For Each objRow In MyGrid.Rows
                    For Each objColumn In MyGrid.Columns
                        objCell = WordSearchTable.Cells(intGridCount)
                        objCell.BaseIndex = intGridCount
                        MyGrid.Cells.Add(objCell, "grid")
                        intGridCount += 1
                    Next
                Next
            End If

            ' adds a rectangle around the table
            objRectangle = New CRectangle
            ' ActivityLayout and GetFormattingProperties expect this rectangle at Rectangles(0).
            WordSearchTable.Rectangles.Add(objRectangle)

        Catch exc As Exception
            MExceptionHandler.HandleException(m_strModuleName, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Marks cells blank for the chosen shape. Blank cells get no letters and no borders.
    ''' </summary>
    Private Sub GridShapes()
        Try
            Dim i, j, k As Integer
            Dim DisplayCoordinates As Boolean = False
            Dim intOffset As Integer = 0
            Dim intGridCols As Integer = 0
            Dim intGridRows As Integer = 0
            Dim intColMargin As Integer = 0
            Dim intRowMargin As Integer = 0
            Dim cellA As CCell
            Dim intTopLeftRow As Integer = 0
            Dim intTopLeftCol As Integer = 0
            Dim intTopRightCol As Integer = 0
            Dim intBottomLeftRow As Integer = 0
            Dim intBottomRightRow As Integer = 0
            Dim intBottomRightCol As Integer = 0
            Dim intTopRightRow As Integer = 0
            Dim intBottomLeftCol As Integer = 0
            Dim intRand As Integer = 0
            Dim intLoopBreak As Integer = 0
            Dim sngRandom As Single = Nothing

            If Coordinates.CoordinatesVisible = "Yes" Then
                DisplayCoordinates = True
                ' intOffset shifts only column bounds; see the Frame note.
                intOffset = 1
            End If

            If Grid.GridShapes = "Frame" Then
                ' Keeps a frame N\3 cells thick on each side and blanks the middle. Example: 15
                ' columns gives 15 − 5×2 = 5 blank columns with margin 5, so columns 5–9 are
                ' blanked (6–10 with coordinates). Rows work the same way.
                intGridCols = MyGrid.Columns.Count - (MyGrid.Columns.Count \ 3) * 2
                intGridRows = MyGrid.Rows.Count - (MyGrid.Rows.Count \ 3) * 2
                ' ColNumber counts WordSearchTable columns, so with coordinates shown every letter
                ' column is shifted right by one and intOffset is added. Rows need no shift
                ' because the coordinate row is at the bottom.
                intColMargin = ((MyGrid.Columns.Count - intGridCols) \ 2) + intOffset
                intRowMargin = (MyGrid.Rows.Count - intGridRows) \ 2

                'blank out the grid based on margins
                For Each cellA In MyGrid.Cells
                    ' Both the label and the cell are marked, since placement tests the label and
                    ' layout tests the label too.
                    If cellA.ColNumber >= intColMargin And cellA.ColNumber < intColMargin + intGridCols Then
                        If cellA.RowNumber >= intRowMargin And cellA.RowNumber < intRowMargin + intGridRows Then
                            cellA.Labels(0).Blank = True
                            cellA.Blank = True
                        End If
                    End If
                Next
            End If


            ' Splits the grid into four quarters and blanks the hole that CalculateHole sets in
            ' each.
            If Grid.GridShapes = "Holes" Then
                Dim topLeft As New CGridSection
                Dim topRight As New CGridSection
                Dim bottomLeft As New CGridSection
                Dim bottomRight As New CGridSection


                ' The left and top halves get the floor half. Example: 15 columns give 7 (0–6) and
                ' 8 (7–14).
                topLeft.NumberOfCols = MyGrid.Columns.Count \ 2
                topRight.NumberOfCols = MyGrid.Columns.Count - topLeft.NumberOfCols
                bottomLeft.NumberOfCols = topLeft.NumberOfCols
                bottomRight.NumberOfCols = topRight.NumberOfCols

                topLeft.NumberOfRows = MyGrid.Rows.Count \ 2
                topRight.NumberOfRows = topLeft.NumberOfRows
                bottomLeft.NumberOfRows = MyGrid.Rows.Count - topLeft.NumberOfRows
                bottomRight.NumberOfRows = bottomLeft.NumberOfRows

                ' Column bounds carry the coordinate offset; row bounds do not.
                topLeft.FirstCol = 0 + intOffset
                topLeft.LastCol = topLeft.NumberOfCols - 1 + intOffset
                topRight.FirstCol = topLeft.LastCol + 1
                topRight.LastCol = MyGrid.Columns.Count - 1 + intOffset
                bottomLeft.FirstCol = topLeft.FirstCol
                bottomLeft.LastCol = topLeft.LastCol
                bottomRight.FirstCol = topRight.FirstCol
                bottomRight.LastCol = topRight.LastCol

                topLeft.FirstRow = 0
                topLeft.LastRow = topLeft.NumberOfRows - 1
                bottomLeft.FirstRow = topLeft.LastRow + 1
                bottomLeft.LastRow = MyGrid.Rows.Count - 1
                topRight.FirstRow = 0
                topRight.LastRow = topLeft.LastRow
                bottomRight.FirstRow = bottomLeft.FirstRow
                bottomRight.LastRow = bottomLeft.LastRow

                topLeft.CalculateHole()
                topRight.CalculateHole()
                bottomLeft.CalculateHole()
                bottomRight.CalculateHole()

                'blank out the hole calculated for each quarter of the grid
                For Each cellA In MyGrid.Cells
                    ' BlankColEnd and BlankRowEnd are exclusive limits.
                    If cellA.ColNumber >= topLeft.FirstBlankCol And cellA.ColNumber < topLeft.BlankColEnd And cellA.RowNumber >= topLeft.FirstBlankRow And cellA.RowNumber < topLeft.BlankRowEnd Then
                        cellA.Labels(0).Blank = True
                        cellA.Blank = True
                    ElseIf cellA.ColNumber >= topRight.FirstBlankCol And cellA.ColNumber < topRight.BlankColEnd And cellA.RowNumber >= topRight.FirstBlankRow And cellA.RowNumber < topRight.BlankRowEnd Then
                        cellA.Labels(0).Blank = True
                        cellA.Blank = True
                    ElseIf cellA.ColNumber >= bottomLeft.FirstBlankCol And cellA.ColNumber < bottomLeft.BlankColEnd And cellA.RowNumber >= bottomLeft.FirstBlankRow And cellA.RowNumber < bottomLeft.BlankRowEnd Then
                        cellA.Labels(0).Blank = True
                        cellA.Blank = True
                    ElseIf cellA.ColNumber >= bottomRight.FirstBlankCol And cellA.ColNumber < bottomRight.BlankColEnd And cellA.RowNumber >= bottomRight.FirstBlankRow And cellA.RowNumber < bottomRight.BlankRowEnd Then
                        cellA.Labels(0).Blank = True
                        cellA.Blank = True
                    End If
                Next
            End If

            ' Blanks one quarter-sized block in a corner chosen by two coin flips, leaving an L
            ' shape.
            If Grid.GridShapes = "LShape" Then
                ' Example: 15 columns blank 7, either columns 0–6 or 8–14. With odd counts, the
                ' middle line is never blanked.
                intGridCols = MyGrid.Columns.Count \ 2
                intGridRows = MyGrid.Rows.Count \ 2

                'get new random number
                intRand = CInt(Int(2 * Rnd()))

                ' Int(2 × Rnd) gives only 0 or 1.
                If intRand = 0 Then ' floor the value
                    intColMargin = 0 + intOffset
                Else ' ceiling the value
                    intColMargin = MyGrid.Columns.Count - intGridCols + intOffset
                End If

                'get new random number
                intRand = CInt(Int(2 * Rnd()))

                If intRand = 0 Then ' floor the value
                    intRowMargin = 0
                Else ' ceiling the value
                    intRowMargin = MyGrid.Rows.Count - intGridRows
                End If

                'blank out the grid based on margins
                For Each cellA In MyGrid.Cells
                    If cellA.ColNumber >= intColMargin And cellA.ColNumber < intColMargin + intGridCols Then
                        If cellA.RowNumber >= intRowMargin And cellA.RowNumber < intRowMargin + intGridRows Then
                            cellA.Labels(0).Blank = True
                            cellA.Blank = True
                        End If
                    End If
                Next
            End If

        Catch exc As Exception
            MExceptionHandler.HandleException(m_strModuleName, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes and places the table, cells, coordinate labels, border rectangle and capsules on page
    ''' 0, then adds clues and word bank. Must follow GetFormattingProperties.
    ''' </summary>
    Public Sub ActivityLayout()
        Try
            Dim i As Integer = Nothing
            Dim intPage As Integer = Nothing
            Dim intCurrentPage As Integer = Nothing
            Dim intRowLetterNumber As Integer = Nothing

            ' An object representing a rectangle for a word search.
            Dim objCapsule As CCapsule
            Dim objCell As CCell 'dummy variable to create new cell. Will be used to copy old cell to keep attributes
            Dim objColumn As CColumn
            Dim objLabel As CLabel 'dummy variable to create new label
            Dim objLine As CLine 'dummy variable to create new line
            Dim objPage As CPage
            Dim objRow As CRow 'dummy variable to create new row
            Dim objTable As CTable
            Dim sngAvailableWidth As Single = Nothing
            Dim sngSquareSize As Single
            Dim sngAvailableHeight As Single = Nothing
            Dim sngCurrentLeft As Single = Nothing
            Dim sngCurrentTop As Single = Nothing
            Dim sngColumnCount As Single = Nothing
            Dim sngRowCount As Single = Nothing
            Dim intColumnNumber As Integer
            Dim sngStringWidth As Single = 0
            Dim sngStringHeight As Single = 0
            Dim intLastRow As Integer = 0
            Dim intCount As Integer = 0
            Dim sngCoordinateFontSize As Single = 0

            'Get Worksheet area (all the space less the margins and headers, footers
            objTable = Pages(0).WorkArea

            'Get number of rows
            sngRowCount = WordSearchTable.Rows.Count
            sngColumnCount = WordSearchTable.Columns.Count
            ' Index of the last table row, which is the coordinate number row when coordinates are
            ' shown.
            intLastRow = CInt(sngRowCount - 1)

            'get the cell size based on the grid square size
            sngSquareSize = CSng(CSng(Grid.GridSquareSize) * 2.2)

            'determine the square size of cells based on the width of the desired 
            'word search size
            sngAvailableWidth = objTable.Width / sngColumnCount
            ' Capped so the whole table fits. Example: a 500-wide area with 16 columns allows
            ' 31.25, so a 22 square is kept.
            If sngSquareSize > sngAvailableWidth Then sngSquareSize = sngAvailableWidth

            'determine the height of the desired word search size
            sngAvailableHeight = objTable.Height / sngRowCount
            If sngSquareSize > sngAvailableHeight Then sngSquareSize = sngAvailableHeight

            'assign the width of the search area to the grid size
            WordSearchTable.Width = sngColumnCount * sngSquareSize
            'position the grid in the center of the work area.
            WordSearchTable.Left = objTable.Left + ((objTable.Width - WordSearchTable.Width) / 2)
            ' Top-aligned in the work area; only the horizontal position is centred.
            WordSearchTable.Top = objTable.Top
            'assign the rectangle area height adjust factor
            WordSearchTable.Height = sngRowCount * sngSquareSize

            'set the current left equal to the beginning of the word search area
            'This will be adjusted in the next step
            sngCurrentLeft = WordSearchTable.Left

            'adjust the column width based on the available space
            For Each objColumn In WordSearchTable.Columns
                'get left edge for current column
                objColumn.Left = sngCurrentLeft
                'get top edge for current column
                objColumn.Top = WordSearchTable.Top
                'get the column width
                objColumn.Width = sngSquareSize
                'get the column height
                objColumn.Height = WordSearchTable.Height
                'adjust left edge of next column
                sngCurrentLeft = objColumn.Left + objColumn.Width
            Next

            'set the current top equal to the beginning of the word search area
            'This will be adjusted in the next step
            sngCurrentTop = WordSearchTable.Top

            'adjust the top of each row based on the available space
            For Each objRow In WordSearchTable.Rows
                'get the left edge of the row
                objRow.Left = WordSearchTable.Left
                'get the width of the row
                objRow.Width = WordSearchTable.Width
                'get the height of the column
                objRow.Height = sngSquareSize
                'get the top of the row
                objRow.Top = sngCurrentTop
                'get the top of the next row
                sngCurrentTop = objRow.Top + objRow.Height
            Next

            'adjust the font size of the coordinates
            sngCoordinateFontSize = sngSquareSize

            'set the location of rows and columns in the word search table based on the table grid
            For Each objCell In WordSearchTable.Cells

                'set cell left and width
                objCell.Left = WordSearchTable.Columns(objCell.ColNumber).Left
                objCell.Width = WordSearchTable.Columns(objCell.ColNumber).Width
                objCell.Height = WordSearchTable.Rows(objCell.RowNumber).Height
                objCell.Top = WordSearchTable.Rows(objCell.RowNumber).Top

                ' Blank shape cells get no borders, so the shape shows as a gap in the grid lines.
                If objCell.Labels(0).Blank Then
                Else
                    objCell.Borders.Right = True
                    objCell.Borders.Bottom = True
                    objCell.Borders.Left = True
                    objCell.Borders.Top = True
                End If

                objCell.Labels(0).Left = objCell.Left
                objCell.Labels(0).Width = objCell.Width
                objCell.Labels(0).Height = objCell.Height
                objCell.Labels(0).Top = objCell.Top
            Next

            'assign the row and column headers and adjust the left and top, width and height parameters
            If Coordinates.CoordinatesVisible = "Yes" Then
                ' Assign the cell text and adjust the left and top, width and height parameters.
                intRowLetterNumber = WordSearchTable.Rows.Count - 1
                ' Row labels count down from the top: row 0 gets GetLetterForNumber(rows − 1), and
                ' the last letter row gets GetLetterForNumber(1). Column numbers in the bottom row
                ' run 1, 2, … from column 1. The bottom-left corner gets neither.
                intColumnNumber = 1

                For Each objCell In WordSearchTable.Cells
                    ' If the cell column is equal to zero
                    If objCell.ColNumber = 0 Then
                        objCell.Borders.Left = False
                        objCell.Borders.Top = False
                        objCell.Borders.Bottom = False
                        objCell.Borders.Right = False
                        'skip the last row: its column 0 cell is the blank bottom-left corner
                        If objCell.RowNumber <> intLastRow Then
                            objCell.Labels(0).Text = MUtilities.GetLetterForNumber(intRowLetterNumber, True)
                            intRowLetterNumber -= 1
                        End If
                    End If

                    ' If the cell row is the last row.
                    If objCell.RowNumber = intLastRow Then
                        objCell.Borders.Left = False
                        objCell.Borders.Top = False
                        objCell.Borders.Bottom = False
                        objCell.Borders.Right = False

                        'skip column 0: the blank bottom-left corner
                        If objCell.ColNumber <> 0 Then
                            ' Number the bottom row from the left, moving right.
                            objCell.Labels(0).Text = intColumnNumber.ToString
                            intColumnNumber += 1
                            ' Numbers are drawn at a point, not in the cell rectangle, so they are
                            ' centred by hand from the measured string size. Draw uses
                            ' Labels(0).Left/Top for labels with DrawInRectangle False.
                            objCell.Labels(0).Format.Alignment = StringAlignment.Near
                            objCell.Labels(0).Format.LineAlignment = StringAlignment.Near
                            'Set the label width and height
                            sngStringWidth = MUtilities.GetStringWidth(objCell.Labels(0).Text, objCell.Labels(0).Font)
                            sngStringHeight = MUtilities.GetSingleLineStringHeight(objCell.Labels(0).Text, objCell.Labels(0).Font)
                            'after getting width and height, set label alignment to center
                            objCell.Labels(0).Left = (objCell.Left + (objCell.Width / 2)) - (sngStringWidth / 2)
                            objCell.Labels(0).Top = objCell.Top + (objCell.Height / 2) - (sngStringHeight / 2)
                            'force a redraw
                            objCell.Labels(0).DrawInRectangle = False
                        End If
                    End If
                Next
            End If

            If Coordinates.CoordinatesVisible = "Yes" Then
                ' With coordinates, the border rectangle leaves out the label column on the left
                ' and the number row at the bottom. Rows(0).Height works here because all rows are
                ' the same height.
                WordSearchTable.Rectangles(0).Width = WordSearchTable.Width - WordSearchTable.Columns(0).Width
                WordSearchTable.Rectangles(0).Height = WordSearchTable.Height - WordSearchTable.Rows(0).Height
                WordSearchTable.Rectangles(0).Left = WordSearchTable.Columns(1).Left
                WordSearchTable.Rectangles(0).Top = WordSearchTable.Top
            Else
                WordSearchTable.Rectangles(0).Width = WordSearchTable.Width
                WordSearchTable.Rectangles(0).Height = WordSearchTable.Height
                WordSearchTable.Rectangles(0).Left = WordSearchTable.Left
                WordSearchTable.Rectangles(0).Top = WordSearchTable.Top
            End If

            ' Set the capsules positions based on the cell coordinates.
            For Each objCapsule In WordSearchTable.Capsules
                ' Capsule ends are the centres of their start and end cells, found by
                ' WordSearchTable index.
                objCapsule.X1 = WordSearchTable.Cells(objCapsule.CellStart).Left + (WordSearchTable.Cells(objCapsule.CellStart).Width / 2)
                objCapsule.Y1 = WordSearchTable.Cells(objCapsule.CellStart).Top + (WordSearchTable.Cells(objCapsule.CellStart).Height / 2)
                objCapsule.X2 = WordSearchTable.Cells(objCapsule.CellEnd).Left + (WordSearchTable.Cells(objCapsule.CellEnd).Width / 2)
                objCapsule.Y2 = WordSearchTable.Cells(objCapsule.CellEnd).Top + (WordSearchTable.Cells(objCapsule.CellEnd).Height / 2)
                'determine the smallest dimension of the cell (used to determine if the capsule will fit
                'into the endpoint)
                If WordSearchTable.Cells(objCapsule.CellEnd).Height < WordSearchTable.Cells(objCapsule.CellEnd).Width Then
                    ' Cells here are square (column width = row height = square size), so both
                    ' sides are equal in this layout.
                    objCapsule.CellWidth = WordSearchTable.Cells(objCapsule.CellEnd).Height
                Else
                    objCapsule.CellWidth = WordSearchTable.Cells(objCapsule.CellEnd).Width
                End If

            Next objCapsule

            ' Clues and word bank come after the grid, because their top positions are taken from
            ' the grid's bottom edge.
            If Clues.CluesVisible = "Yes" Then
                MyClues.Visible = True
                Me.AddClues()
            Else
                MyClues.Visible = False
            End If

            If WordBank.WordBankVisible = "Yes" Then
                MyWordBank.Visible = True
                Me.AddWordBank()
            Else
                MyWordBank.Visible = False
            End If

        Catch exc As Exception
            MExceptionHandler.HandleException(m_strModuleName, exc)
        End Try
    End Sub


    ''' <summary>
    ''' Lays out the clue list on page 0, starting right under the grid.
    ''' </summary>
    Private Sub AddClues()
        Try
            Dim intPage As Integer = 0
            Dim sngAvailableWidth As Single = 0
            Dim sngAvailableHeight As Single = 0
            Dim sngLeft As Single = 0
            Dim sngTop As Single = 0
            Dim objTable As CTable

            objTable = Pages(intPage).WorkArea
            sngLeft = objTable.Left
            sngAvailableWidth = objTable.Width
            sngTop = WordSearchTable.Top + WordSearchTable.Height
            ' Clues get the page-0 height left under the grid.
            sngAvailableHeight = Pages(0).WorkArea.Height - WordSearchTable.Height

            MyClues.Build(Me, PlacedWordList, True, Clues.MyCluesFont, Clues.MyCluesColor, sngAvailableWidth, sngLeft, sngTop, sngAvailableHeight, intPage)

        Catch exc As Exception
            MExceptionHandler.HandleException(m_strModuleName, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Places the word bank under the clues, or under the grid when clues are hidden, and adds a
    ''' page when it does not fit.
    ''' </summary>
    Private Sub AddWordBank()
        Try
            Dim intPage As Integer = 0
            Dim sngLeft As Single = 0
            Dim sngAvailableWidth As Single = 0
            Dim sngAvailableHeight As Single = 0
            Dim sngTop As Single = 0
            Dim sngRequiredSpace As Single = 0
            Dim objTable As CTable

            objTable = Pages(0).WorkArea

            ' The word bank goes after the last page's content. Left and width come from that page
            ' before any page is added.
            intPage = Pages.Count - 1
            sngLeft = Pages(intPage).Left
            sngAvailableWidth = Pages(intPage).Width
            sngAvailableHeight = 0

            'determine available height. if word list exists then need to make sure there is space enough to fit the word bank 
            'get the available height
            If MyClues.Visible Then
                ' Space left in the last clue table, keeping a 15-unit gap.
                sngAvailableHeight = MyClues.Tables(intPage).Height - MyClues.Tables(intPage).ActualHeight - 15
            Else
                sngAvailableHeight = objTable.Height - WordSearchTable.Height - 15
            End If

            'Get the required space
            sngRequiredSpace = MyWordBank.GetRequiredSpace(sngAvailableWidth, PlacedWordList, WordBank.WordBankTextCase, WordBank.MyWordBankFont, CInt(WordBank.WordBankColumns))

            ' If the bank does not fit, it moves to a new page, 10 units under that page's header.
            If sngRequiredSpace > sngAvailableHeight Then
                'add a page
                AddNewPage()

                intPage = Pages.Count - 1
                sngTop = Pages(intPage).Header.Top + Pages(intPage).Header.Height + 10
                MyWordBank.Build(sngLeft, sngAvailableWidth, sngTop, PlacedWordList, intPage, WordBank.WBBorder.MyWordBankBorderColor, CSng(WordBank.WBBorder.WordBankBorderWidth), WordBank.WBBorder.WordBankBorderVisible, WordBank.WordBankTextCase, WordBank.WordBankWordOrder, WordBank.MyWordBankFont, CInt(WordBank.WordBankColumns), WordBank.MyWordBankColor, WordBank.WordBankNumbered)
            Else
                If MyClues.Visible Then
                    sngTop = MyClues.Tables(intPage).Top + MyClues.Tables(intPage).ActualHeight + 15
                Else
                    sngTop = objTable.Top + WordSearchTable.Height + 15
                End If

                MyWordBank.Build(sngLeft, sngAvailableWidth, sngTop, PlacedWordList, intPage, WordBank.WBBorder.MyWordBankBorderColor, CSng(WordBank.WBBorder.WordBankBorderWidth), WordBank.WBBorder.WordBankBorderVisible, WordBank.WordBankTextCase, WordBank.WordBankWordOrder, WordBank.MyWordBankFont, CInt(WordBank.WordBankColumns), WordBank.MyWordBankColor, WordBank.WordBankNumbered)
            End If

        Catch exc As Exception
            MExceptionHandler.HandleException(m_strModuleName, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Builds every straight line through MyGrid in all eight directions. Blank shape cells stay in
    ''' the lines; placement checks Blank itself.
    ''' </summary>
    Public Sub SetGridOverlay()
        Try
            Dim i As Integer = Nothing 'counter for first loop
            Dim j As Integer = Nothing 'counter for second loop
            Dim intCount As Integer = Nothing 'coordinate counter
            Dim intLine As Integer = Nothing
            Dim intReverseRows As Integer = Nothing
            Dim intGridMaxRows As Integer = Nothing
            Dim intGridMaxCols As Integer = Nothing
            Dim intColDir As Integer = Nothing
            Dim intRowDir As Integer = Nothing
            Dim intMaxColsOrRows As Integer = Nothing
            Dim intFirstCol As Integer 'counter for vertical intersection of rows and columns
            Dim intRowPlus As Integer
            Dim intColPlus As Integer
            Dim intTemp As Integer
            Dim intCounter As Integer
            Dim objLabel As CLabel 'dummy variable to create new label
            Dim objLine As CLine 'dummy variable to create new line
            Dim objCell As CCell 'dummy variable to create new cell. Will be used to copy old cell to keep attributes
            Dim objLabelCell As CLabel
            Dim objLineCell As CLine
            Dim objRow As CRow 'dummy variable to create new row
            Dim objrow2 As CRow
            Dim objTable As CTable 'dummy variable to access grid table
            Dim objColumn As CColumn 'dummy variable to create new column

            intCount = 0
            intLine = 0
            intReverseRows = 0
            intGridMaxCols = 0
            intGridMaxRows = 0
            intColDir = 0
            intRowDir = 0
            intMaxColsOrRows = 0
            intColPlus = 0
            intTemp = 0
            intCounter = 0

            'Create the colunms for the grid table
            GridOverlay.Columns.Clear()

            ' Column index = search direction: 0 N→S, 1 NE→SW, 2 E→W, 3 SE→NW, 4 S→N, 5 SW→NE, 6
            ' W→E, 7 NW→SE. GenerateActivityData builds its list of allowed columns with these
            ' same numbers, and each capsule stores one as its Direction, so the order must not
            ' change.
            For i = 0 To 7
                'create the column
                objColumn = New CColumn
                'add the column to the the grid table columns collection
                GridOverlay.Columns.Add(objColumn)
            Next i

            intGridMaxRows = MyGrid.Rows.Count
            intGridMaxCols = MyGrid.Columns.Count
            intColPlus = MyGrid.Rows.Count + MyGrid.Columns.Count - 1

            ' get the number of rows for the column and row intersects
            If intGridMaxRows > intGridMaxCols Then
                ' The longest possible line has as many cells as the larger grid side; it bounds
                ' the diagonal loops, which usually end earlier.
                intMaxColsOrRows = intGridMaxRows
            Else
                intMaxColsOrRows = intGridMaxCols
            End If

            intCount = 0
            ' west to east direction
            ' add a row to the columns(6) rows collection.
            For Each objrow2 In MyGrid.Rows
                objRow = New CRow
                For Each objColumn In MyGrid.Columns
                    ' The label is taken by reference from the MyGrid cell, so every overlay line
                    ' shares its labels with MyGrid and WordSearchTable. A letter written through
                    ' any direction line appears in the grid and is seen by every other direction.
                    objLabelCell = MyGrid.Cells(intCount).Labels(0)
                    objLabelCell.BaseIndex = MyGrid.Cells(intCount).BaseIndex
                    objRow.Labels.Add(objLabelCell)
                    intCount += 1
                Next

                'add the row containing the cell info
                GridOverlay.Columns(6).Rows.Add(objRow)
            Next

            ' add a row to the columns(2) rows colletion. This is the reverse of the previous loop
            For Each objrow2 In GridOverlay.Columns(6).Rows
                objRow = New CRow
                ' Reverse copy: the For Each only counts, and labels are taken from the end.
                ' Column 2 (E→W) is thus row 6 read backwards, with the same label objects.
                intLine = objrow2.Labels.Count - 1
                For Each objLabelCell In objrow2.Labels
                    objLabel = objrow2.Labels(intLine)
                    objRow.Labels.Add(objLabel)
                    intLine -= 1
                Next
                GridOverlay.Columns(2).Rows.Add(objRow)
            Next

            ' north to south direction. Creates a new row and assigns cell indexes to the row object.
            ' objRow.Cells.Add loops through rows 0 through the rowcount - 1. Count gets a value 
            ' equal to one times the number of columns. for every loop through the counter increases by
            ' the value of the column count. This allows the new row to get the proper cell values for
            ' the new row
            For Each objColumn In MyGrid.Columns
                ' N→S: walks down a column in steps of the column count. Example: with 15 columns,
                ' column 2 uses cells 2, 17, 32, …
                intCount = objColumn.Index
                objRow = New CRow
                For Each objrow2 In MyGrid.Rows
                    objLabel = MyGrid.Cells(intCount).Labels(0)
                    objLabel.BaseIndex = MyGrid.Cells(intCount).BaseIndex
                    objRow.Labels.Add(objLabel)
                    intCount += intGridMaxCols
                Next
                GridOverlay.Columns(0).Rows.Add(objRow)
            Next

            For Each objrow2 In GridOverlay.Columns(0).Rows
                objRow = New CRow
                intLine = objrow2.Labels.Count - 1
                For Each objLabelCell In objrow2.Labels
                    objLabel = objrow2.Labels(intLine)
                    objRow.Labels.Add(objLabel)
                    intLine -= 1
                Next
                GridOverlay.Columns(4).Rows.Add(objRow)
            Next

            ' northwest to southeast direction
            ' For loop repeats a number of times equal to the number of rows, starting with the last row
            For i = intGridMaxRows - 1 To 0 Step -1
                'create a row
                objRow = New CRow
                'set values for testing
                intCounter = i
                intColDir = 0
                ' NW→SE lines starting on the left column, taken from the bottom row upward, so
                ' the first line is the single bottom-left cell. Each step adds columns + 1.
                ' Example with 15 columns: 30, 46, 62.
                intCount = intCounter * intGridMaxCols
                For j = 0 To intMaxColsOrRows - 1
                    objLabel = MyGrid.Cells(intCount).Labels(0)
                    objLabel.BaseIndex = MyGrid.Cells(intCount).BaseIndex
                    objRow.Labels.Add(objLabel)
                    intColDir += 1
                    intCounter += 1
                    ' The loop stops once the row or the column runs past the edge. The next index
                    ' may already be outside the grid, but it is never read.
                    intCount += intGridMaxCols + 1
                    ' if the intCounter value exceeds the number of rows - 1 then exit the loop
                    If intCounter > intGridMaxRows - 1 Then Exit For
                    ' if the intColDir value exceeds the number of columns - 1 then exit the loop
                    If intColDir > intGridMaxCols - 1 Then Exit For
                Next
                GridOverlay.Columns(7).Rows.Add(objRow)
                'loop back to the next row
            Next

            ' loop will run once for each column after the first and repeat a process of building up
            ' columns
            For i = 1 To intGridMaxCols - 1
                'create a row
                objRow = New CRow
                'Reset variables
                intCounter = 0
                ' The rest of the NW→SE lines start on the top row at columns 1 onward. With the
                ' loop above, that gives rows + columns − 1 lines; a 10×15 grid gives 24.
                intColDir = i
                intCount = intColDir
                'Build a row of cells based On the column width. This loop can vary as the loop
                'iterates
                For j = 0 To intMaxColsOrRows - 1
                    objLabel = MyGrid.Cells(intCount).Labels(0)
                    objLabel.BaseIndex = MyGrid.Cells(intCount).BaseIndex
                    objRow.Labels.Add(objLabel)
                    intColDir += 1      'the current column position for the row. This gets resset in the next loop
                    intCounter += 1     'counter for the current row position in the table
                    intCount += intGridMaxCols + 1  'absoute cell number
                    If intColDir > intGridMaxCols - 1 Then Exit For ' makes sure that the column increment counter
                    ' doesn't exceed the max number of columns
                    If intCounter > intGridMaxRows - 1 Then Exit For ' makes sure that the row counter doesn't exceed the max number of rows
                Next
                GridOverlay.Columns(7).Rows.Add(objRow)
            Next

            ' Column 3 (SE→NW) is each NW→SE line reversed.
            For Each objrow2 In GridOverlay.Columns(7).Rows
                objRow = New CRow
                intLine = objrow2.Labels.Count - 1
                For Each objLabelCell In objrow2.Labels
                    objLabel = objrow2.Labels(intLine)
                    objRow.Labels.Add(objLabel)
                    intLine -= 1
                Next
                GridOverlay.Columns(3).Rows.Add(objRow)
            Next

            ' northeast to southwest direction
            For i = 0 To intGridMaxRows - 1
                'create a row
                objRow = New CRow
                'set values for testing
                intCounter = i
                intColDir = 0
                ' SW→NE lines start on the left column and go up and to the right. Each step adds
                ' 1 − columns. Example with 15 columns: 30, 16, 2.
                intCount = intCounter * intGridMaxCols

                For j = 0 To intMaxColsOrRows - 1
                    objLabel = MyGrid.Cells(intCount).Labels(0)
                    objLabel.BaseIndex = MyGrid.Cells(intCount).BaseIndex
                    objRow.Labels.Add(objLabel)
                    intColDir += 1
                    intCounter -= 1
                    intCount += 1 - intGridMaxCols
                    If intCounter < 0 Then Exit For
                    If intColDir > intGridMaxCols - 1 Then Exit For
                Next
                GridOverlay.Columns(5).Rows.Add(objRow)
            Next

            intLine = 1
            For i = 1 To intGridMaxCols - 1

                'create a row
                objRow = New CRow
                'set values for testing
                intCounter = intGridMaxRows - 1
                intColDir = i
                ' The remaining SW→NE lines start on the bottom row at columns 1 onward.
                intCount = intCounter * intGridMaxCols + intColDir

                For j = 0 To intMaxColsOrRows - 1
                    objLabel = MyGrid.Cells(intCount).Labels(0)
                    objLabel.BaseIndex = MyGrid.Cells(intCount).BaseIndex
                    objRow.Labels.Add(objLabel)
                    intColDir += 1
                    intCounter -= 1
                    intCount += 1 - intGridMaxCols
                    If intColDir > intGridMaxCols - 1 Then Exit For
                    If intCounter < 0 Then Exit For
                Next
                GridOverlay.Columns(5).Rows.Add(objRow)
            Next

            For Each objRow In GridOverlay.Columns(5).Rows
                objrow2 = New CRow
                intLine = objRow.Labels.Count - 1
                For Each objLabelCell In objRow.Labels
                    objLabel = objRow.Labels(intLine)
                    objrow2.Labels.Add(objLabel)
                    intLine -= 1
                Next
                ' Column 1 (NE→SW) is each SW→NE line reversed.
                GridOverlay.Columns(1).Rows.Add(objrow2)
            Next

        Catch exc As Exception
            MExceptionHandler.HandleException(m_strModuleName, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Applies text case, fonts, colours, borders and capsule style to every table cell. It
    ''' overwrites label text, so ActivityLayout has to run after it.
    ''' </summary>
    Public Sub GetFormattingProperties()
        Try
            Dim objCapsule As CCapsule
            Dim objCell As CCell
            Dim objRectangle As CRectangle

            ' Set the text case, alignment, borders and fonts for the cells.
            For Each objCell In WordSearchTable.Cells
                ' The displayed text is always rebuilt from OriginalTextCase, so the text-case
                ' setting can be changed again and again without losing the letters that were
                ' placed.
                objCell.Labels(0).Text = GetTextCase(objCell.Labels(0).OriginalTextCase, General.ActivityTextCase)
                objCell.Labels(0).DrawInRectangle = True
                objCell.Labels(0).Format.Alignment = StringAlignment.Center
                objCell.Labels(0).Format.LineAlignment = StringAlignment.Center
                objCell.Borders.Color = Grid.GridLines.MyGridlineColor
                objCell.Borders.Width = CSng(Grid.GridLines.GridLineWidth)

                If Grid.GridLines.GridLinesVisible = "Yes" Then
                    objCell.Borders.Visible = True
                Else
                    objCell.Borders.Visible = False
                End If

                ' Letter and coordinate cells are told apart by their Key of "grid" or
                ' "coordinate".
                If objCell.Key = "grid" Then
                    objCell.Labels(0).FontColor = General.MyActivityTextColor
                    objCell.Labels(0).Font = General.MyActivityFont
                End If

                If objCell.Key = "coordinate" Then
                    objCell.Labels(0).FontColor = Coordinates.MyCoordinatesColor
                    objCell.Labels(0).Font = Coordinates.MyCoordinatesFont
                End If
            Next

            ' Set the formatting for the answer capsules.
            For Each objCapsule In WordSearchTable.Capsules
                objCapsule.Visible = True
                objCapsule.Color = General.MyAnswerColor
                objCapsule.LineWidth = CSng(General.AnswerLineWidth)
                objCapsule.Style = General.AnswerStyle
            Next

            'if grid line is set to border only then set rectangle object visible. Otherwise set it invisible
            For Each objRectangle In WordSearchTable.Rectangles
                ' In "Border Only" mode, cell borders are hidden (the setting is not "Yes") and
                ' this outer rectangle is shown instead.
                If Grid.GridLines.GridLinesVisible = "Border Only" Then
                    objRectangle.Visible = True
                Else
                    objRectangle.Visible = False
                End If

                objRectangle.Color = Grid.GridLines.MyGridlineColor
                objRectangle.LineWidth = CSng(Grid.GridLines.GridLineWidth)
            Next
        Catch exc As Exception
            MExceptionHandler.HandleException(m_strModuleName, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Places WorkingWordList into MyGrid through the GridOverlay direction lines, records a
    ''' capsule per placed word, fills empty letter cells with random LangScript characters, and
    ''' marks which WordList entries were placed. Needs CreateActivityElements, GridShapes and
    ''' SetGridOverlay to have run first.
    ''' </summary>
    Public Sub GenerateActivityData()
        Try
            Dim chrLangScript() As Char
            Dim chrSpecial() As Char
            Dim chrSpecialNoSpaces() As Char
            Dim i As Integer
            Dim k As Integer
            Dim intCellArrayCount As Integer
            Dim j As Integer
            Dim intCharIndex As Integer
            Dim intColumnNumber As Integer
            Dim intRowNumber As Integer
            Dim intNumberOfRows As Integer
            Dim intStartCell As Integer
            Dim intEndCell As Integer
            Dim intCellCount As Integer
            Dim intLetterCount As Integer
            Dim intScriptIndex As Integer
            Dim intColArray As Integer
            Dim intCounter As Integer 'attempt counter
            Dim intCounter2 As Integer
            Dim RandArray() As Integer
            Dim objRandomGenerator As CRandomGenerator
            Dim objCapsule As CCapsule
            Dim objCell As CCell
            Dim objColumn As CColumn
            Dim objRow As CRow
            Dim objWord As CWordItem
            Dim objWordSearchTable2 As CTable
            Dim objWordList As CWordList
            Dim lstColumn As ListBox
            Dim strFillerLetter As String
            Dim strModifiedWord As String
            Dim blnPlaced As Boolean
            Dim blnBreak As Boolean
            Dim blnConcatenate As Boolean

            'assign values to variables
            i = 0
            k = 0
            intCellArrayCount = 0
            j = 0
            intCharIndex = 0
            objWordSearchTable2 = New CTable
            intColumnNumber = 0
            intRowNumber = 0
            intNumberOfRows = 0
            intStartCell = 0
            intEndCell = 0
            intCellCount = 0
            strModifiedWord = ""
            intLetterCount = 0
            blnPlaced = False
            blnBreak = False

            'Clear the clue, word, and tablecell collections
            objWordList = New CWordList

            ' With Concatenate, spaces are removed along with the punctuation; without it, only
            ' the punctuation in chrSpecialNoSpaces is changed, into spaces.
            chrSpecial = New Char() {CChar(" "), CChar("-"), CChar("'"), CChar("."), CChar(","), CChar("’")}
            chrSpecialNoSpaces = New Char() {CChar("-"), CChar("'"), CChar("."), CChar(","), CChar("’")}

            intCounter = 0
            'try up to a hundred layouts until all the words are placed
            For intCounter = 0 To 99
                ' One progress step per pass; Generate's bar maximum of 117 allows for these 100
                ' or so steps.
                IncrementProgressBar(1)

                ' At least one layout is always built. From the second pass on, a pass that left
                ' no unplaced words ends the loop and that layout is kept. If all 100 passes run,
                ' the layout kept is the last one tried, not the one with the most words placed.
                If intCounter <> 0 Then
                    If UnplacedWordList.Count = 0 Then
                        ' Tops the progress bar up so GenerateActivityData always adds 100 or 101
                        ' steps, whichever pass ends it.
                        IncrementProgressBar(100 - intCounter)
                        Exit For
                    End If
                End If

                ' Each pass starts from the full word list again; only the pass that ends the loop
                ' is reported.
                UnplacedWordList.Clear()
                objWordList.Clear()

                'put the words in a random order
                Randomize()
                objRandomGenerator = New CRandomGenerator
                ReDim RandArray(WorkingWordList.Count - 1)
                ' RandArray holds indexes into WorkingWordList in the order CRandomGenerator sets.
                ' Each pass tries the words in a new order. The callers only reach here when
                ' WorkingWordList.Count > 0, so the ReDim never gets −1.
                objRandomGenerator.RandomNumbers(RandArray)

                blnConcatenate = MUtilities.GetBooleanFromYesNo(General.Concatenate)

                For i = 0 To WorkingWordList.Count - 1
                    objWord = New CWordItem
                    objWord.WordNumber = WorkingWordList(RandArray(i)).WordNumber
                    objWord.Clue = WorkingWordList(RandArray(i)).Clue
                    objWord.Word = WorkingWordList(RandArray(i)).Word
                    strModifiedWord = WorkingWordList(RandArray(i)).Word

                    If blnConcatenate Then
                        'remove spaces and punctuation
                        Do While strModifiedWord.IndexOfAny(chrSpecial) >= 0
                            strModifiedWord = strModifiedWord.Remove(strModifiedWord.IndexOfAny(chrSpecial), 1)
                        Loop
                    Else
                        'replace punctuation with spaces
                        Do While strModifiedWord.IndexOfAny(chrSpecialNoSpaces) >= 0
                            ' Replace swaps every copy of the found character in one step, so each
                            ' distinct punctuation mark costs only one loop pass.
                            strModifiedWord = strModifiedWord.Replace(CStr(strModifiedWord.Chars(strModifiedWord.IndexOfAny(chrSpecialNoSpaces))), " ")
                        Loop
                    End If

                    ' Without Concatenate, spaces stay in the word and take up cells. The filler
                    ' pass below then puts random letters in them, because it trims before testing
                    ' for empty.
                    objWord.ModifiedWord = strModifiedWord
                    objWordList.Add(objWord)
                    UnplacedWordList.Add(objWord)
                Next

                WordSearchTable.Capsules.Clear()

                'clear placed letters from the grid table
                For Each objCell In MyGrid.Cells
                    ' Every letter cell, blank shape cells included, is emptied before a pass.
                    ' Blank cells therefore stay empty, which BadWordCheck relies on when joining
                    ' letters.
                    objCell.Labels(0).Text = String.Empty
                Next

                'holds the column indexes of the allowed search directions
                lstColumn = New ListBox

                'populate the table with the values of the words
                For j = 0 To objWordList.Count - 1
                    'set the current word
                    strModifiedWord = objWordList(j).ModifiedWord
                    intLetterCount = strModifiedWord.Length

                    lstColumn.Items.Clear()

                    'add proper word search direction
                    If SearchDirections.SearchNtoS = "Yes" Then 'search column from north to south
                        ' These numbers are GridOverlay column indexes and must match the
                        ' direction map in SetGridOverlay.
                        intColArray = 0
                        lstColumn.Items.Add(intColArray)
                    End If

                    If SearchDirections.SearchNEtoSW = "Yes" Then   'search column from northeast to south west
                        intColArray = 1
                        lstColumn.Items.Add(intColArray)
                    End If

                    If SearchDirections.SearchEtoW = "Yes" Then     'search column from east to west
                        intColArray = 2
                        lstColumn.Items.Add(intColArray)
                    End If

                    If SearchDirections.SearchSEtoNW = "Yes" Then   'search column from southeast to northwest
                        intColArray = 3
                        lstColumn.Items.Add(intColArray)
                    End If

                    If SearchDirections.SearchStoN = "Yes" Then     'search column from south to north
                        intColArray = 4
                        lstColumn.Items.Add(intColArray)
                    End If

                    If SearchDirections.SearchSWtoNE = "Yes" Then   'search column from southwest to northeast
                        intColArray = 5
                        lstColumn.Items.Add(intColArray)
                    End If

                    If SearchDirections.SearchWtoE = "Yes" Then     'search column from west to east
                        intColArray = 6
                        lstColumn.Items.Add(intColArray)
                    End If

                    If SearchDirections.SearchNWtoSE = "Yes" Then   'search column from northwest to southeast
                        intColArray = 7
                        lstColumn.Items.Add(intColArray)
                    End If

                    'exit if list is empty
                    If lstColumn.Items.Count < 1 Then GoTo ExitLoopA

                    ' Each word gets up to 17 random direction picks, each with up to 21 random
                    ' row picks, so at most 357 tries per layout.
                    blnPlaced = False
                    Randomize()
                    'efficiently loop through the cell arrays looking for a place to put the word
                    For i = 0 To 16
                        'Add Randomization to the algorithm that searches each datasample for a place
                        'to put a word
                        intColumnNumber = CInt(Int(lstColumn.Items.Count * Rnd()))

                        ' pick a random search direction column
                        objColumn = GridOverlay.Columns(CInt(lstColumn.Items(intColumnNumber)))

                        For k = 0 To 20
                            If blnPlaced Then Exit For

                            intNumberOfRows = objColumn.Rows.Count
                            intRowNumber = CInt(Int(intNumberOfRows * Rnd()))

                            ' set the current row equal to the randomly selected row
                            objRow = objColumn.Rows(intRowNumber)

                            ' if the rowcell count is less than the word length then try another row
                            If intLetterCount > objRow.Labels.Count Then
                                GoTo TryNextRow
                            End If

                            ' Set the intCellCount value
                            intCellCount = objRow.Labels.Count

                            ' Set startCell and EndCell equal to a random indexed cell.
                            ' Subtract the label start cell from the end cell. Also subtract one from the 
                            ' for loop counter in order for the numbers to work out properly.
                            intStartCell = CInt(Int((intCellCount - intLetterCount + 1) * Rnd()))
                            ' Start is drawn from 0 to (labels − letters), so the whole word fits
                            ' the line. Example: a 10-label line and a 4-letter word give a start
                            ' of 0–6 and an end of start+3.
                            intEndCell = intStartCell + (intLetterCount - 1)

                            ' check that none of the cells are blanked out by the grid shape
                            For intCellArrayCount = intStartCell To intEndCell
                                If objRow.Labels(intCellArrayCount).Blank Then
                                    'shape cells exist in this location/slice so try another row
                                    GoTo TryNextRow
                                End If
                            Next

                            ' A cell can take this letter only if it is empty or already holds the
                            ' same character. This is how words cross. Any other letter sends the
                            ' search on to another row.
                            intCharIndex = 0
                            'test to see if the start and end cells can accomodate the letters
                            For intCellArrayCount = intStartCell To intEndCell
                                'go to next table if cells contain stuff
                                If objRow.Labels(intCellArrayCount).Text = String.Empty Then
                                ElseIf objRow.Labels(intCellArrayCount).Text = strModifiedWord.Chars(intCharIndex) Then
                                Else
                                    GoTo TryNextRow
                                End If
                                intCharIndex += 1
                            Next

                            intCharIndex = 0
                            ' once you get here you should be able to place the letters in cells. Create
                            ' the define a new capsule object
                            objCapsule = New CCapsule
                            For intCellArrayCount = intStartCell To intEndCell
                                'assign letters and the coordinate value. Overlapping letters
                                'are allowed where they match
                                objRow.Labels(intCellArrayCount).Text = strModifiedWord.Chars(intCharIndex)
                                ' OriginalTextCase keeps the letter as placed, so
                                ' GetFormattingProperties can apply the text case later.
                                objRow.Labels(intCellArrayCount).OriginalTextCase = strModifiedWord.Chars(intCharIndex)
                                If intCellArrayCount = intStartCell Then
                                    ' Capsule ends are stored as WordSearchTable indexes
                                    ' (BaseIndex), not positions along the line. This lets them be
                                    ' laid out, saved and reloaded without the overlay.
                                    objCapsule.CellStart = objRow.Labels(intCellArrayCount).BaseIndex
                                End If
                                If intCellArrayCount = intEndCell Then
                                    objCapsule.CellEnd = objRow.Labels(intCellArrayCount).BaseIndex
                                End If
                                intCharIndex += 1
                            Next

                            ' Direction takes the overlay column's Index, which is one of the
                            ' eight direction numbers listed in SetGridOverlay.
                            objCapsule.Direction = objColumn.Index
                            WordSearchTable.Capsules.Add(objCapsule)
                            blnPlaced = True
' Target of every GoTo TryNextRow: a failed check moves on to the next random row pick in the
' same direction.
TryNextRow:
                        Next
                        'if the word was placed then exit for loop
                        If blnPlaced Then

                            'flag word as placed
                            objWordList(j).Placed = True
                            'remove word from the unplaced word List
                            For k = UnplacedWordList.Count - 1 To 0 Step -1
                                ' The Placed flag and removal from UnplacedWordList happen here,
                                ' at the end of the direction pass in which blnPlaced was set,
                                ' the last pass included.
                                If UnplacedWordList(k).WordNumber = objWordList(j).WordNumber Then
                                    UnplacedWordList.Remove(k)
                                    Exit For
                                End If
                            Next

                            Exit For
                        End If
                    Next
                Next
            Next
' Reached only when no direction is enabled. Generate and GenerateFromFile already skip this
' method when CountSearchDirections returns 0.
ExitLoopA:

            'get langscript into a character array
            chrLangScript = MUtilities.AppSettings.LangScript.ToCharArray

            For Each objCell In MyGrid.Cells
                ' Blank shape cells get no filler letter and print empty.
                If objCell.Labels(0).Blank Then
                Else
                    If objCell.Labels(0).Text.Trim = String.Empty Then
                        ' Int(n × Rnd) gives 0 to n−1 because Rnd is below 1, so every LangScript
                        ' character can be picked.
                        intScriptIndex = CInt(Int((chrLangScript.Length) * Rnd()))
                        strFillerLetter = chrLangScript(intScriptIndex).ToString
                        objCell.Labels(0).Text = strFillerLetter
                        objCell.Labels(0).OriginalTextCase = strFillerLetter
                    End If
                End If
            Next

            ' Copies the result onto the full WordList by WordNumber. A word not in
            ' WorkingWordList, or not placed in the kept layout, ends up with Placed = False.
            For Each objWord In WordList
                objWord.Placed = False

                ' checks placement of words in word list
                For intCounter2 = 0 To objWordList.Count - 1
                    If objWordList(intCounter2).WordNumber = objWord.WordNumber Then
                        objWord.Placed = objWordList(intCounter2).Placed
                        Exit For
                    End If
                Next
            Next

        Catch exc As Exception
            MExceptionHandler.HandleException(m_strModuleName, exc)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Lists the words left unplaced by the layout that was kept.
    ''' </summary>
    Public Sub ShowUnplacedWords()
        Try
            Dim intTemp As Integer
            Dim intWordCount As Integer
            Dim strMsg As String

            'if the unplaced list has count > 0 then show the unplaced word list
            If UnplacedWordList.Count > 0 Then
                intTemp = 0
                intWordCount = UnplacedWordList.Count
                strMsg = String.Empty
                For intTemp = 0 To UnplacedWordList.Count - 1
                    strMsg = strMsg & "    " & UnplacedWordList(intTemp).Word & vbCr & vbLf
                Next

                Dim strPlural As String
                If UnplacedWordList.Count = 1 Then
                    strPlural = " word"
                Else
                    strPlural = " words"
                End If

                MessageBox.Show("The words listed below could not be placed in the word search." & vbCrLf & "To place all the words, try generating a new word search layout, " & vbCrLf & "add rows and columns to create a larger grid size, or add " & vbCrLf & "additional search directions." & vbCrLf & vbCrLf & strMsg, "Word Search", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        End Try
    End Sub

#End Region

#Region "Load and Save Activity"

    ''' <summary>
    ''' Reads activity settings, and unless blnLoadSettingsOnly is set, the word list and word list
    ''' path, from a saved XML file.
    ''' </summary>
    Private Sub LoadActivitySettings(ByVal strFilePath As String, ByVal blnLoadSettingsOnly As Boolean)
        Try
            Dim objDataItem As CDataItem
            Dim objDrawCapsuleChildDataCollection As CDataCollection
            Dim objChildDataCollection As CDataCollection
            Dim objDataCollection As CDataCollection
            Dim objXPathDoc As XPath.XPathDocument
            Dim objXPathNav As XPath.XPathNavigator
            Dim strValue As String
            Dim objXPathNodeIterCurrent As XPath.XPathNodeIterator
            Dim objXPathNodeIterLevel1 As XPath.XPathNodeIterator
            Dim objXPathSearchList As XPath.XPathNodeIterator
            Dim objXPathNodeIterLevel2 As XPath.XPathNodeIterator
            Dim objXPathNodeIterLevel3 As XPath.XPathNodeIterator
            Dim objXPathNodeIterLevel4 As XPath.XPathNodeIterator
            Dim objWord As CWordItem

            ' Shared settings are loaded first, even if the file later turns out to be unreadable.
            LoadCommonActivitySettings(strFilePath)

            ' Initialize collections for new activity
            objChildDataCollection = New CDataCollection
            objDrawCapsuleChildDataCollection = New CDataCollection
            objDataCollection = New CDataCollection

            ' Create new instance of XPathNavigator
            Try
                Dim objReaderSettings As New XmlReaderSettings
                ' DTDs in the file are skipped rather than processed.
                objReaderSettings.DtdProcessing = DtdProcessing.Ignore
                Using objReader As XmlReader = XmlReader.Create(strFilePath, objReaderSettings)
                    objXPathDoc = New XPath.XPathDocument(objReader)
                End Using
            Catch exc As Exception
                ' An unreadable file ends the load silently, after LoadCommonActivitySettings has
                ' already run.
                Exit Sub
            End Try
            objXPathNav = objXPathDoc.CreateNavigator

            ' Only the first ActivitySettings element in the file's namespace is read.
            objXPathSearchList = objXPathNav.SelectDescendants("ActivitySettings", "Schoolhouse Technologies", True)

            objXPathSearchList.MoveNext()

            objXPathNodeIterLevel1 = objXPathSearchList.Current.SelectChildren(XPath.XPathNodeType.Element)

            'enumerate the collection
            Do While objXPathNodeIterLevel1.MoveNext
                objXPathNodeIterLevel2 = objXPathNodeIterLevel1.Current.SelectChildren(XPath.XPathNodeType.Element)

                'enumerate the collection
                Do While objXPathNodeIterLevel2.MoveNext
                    ' A CDataItem starts at Name and is added only when its Value is read, so the
                    ' file must give Name, Type, Value in that order. A Property element with no
                    ' Value of its own, such as a property class, adds nothing at that level.
                    Select Case objXPathNodeIterLevel2.Current.Name
                        Case "Name"
                            objDataItem = New CDataItem
                            objDataItem.ItemA = objXPathNodeIterLevel2.Current.Value
                        Case "Type"
                            objDataItem.ItemB = objXPathNodeIterLevel2.Current.Value
                        Case "Value"
                            objDataItem.ItemC = objXPathNodeIterLevel2.Current.Value
                            ' The item is added only at Value, after Name and Type have filled it.
                            objChildDataCollection.Add(objDataItem)
                    End Select

                    objXPathNodeIterLevel3 = objXPathNodeIterLevel2.Current.SelectChildren(XPath.XPathNodeType.Element)

                    'enumerate the collection
                    Do While objXPathNodeIterLevel3.MoveNext
                        Select Case objXPathNodeIterLevel3.Current.Name
                            Case "Name"
                                objDataItem = New CDataItem
                                objDataItem.ItemA = objXPathNodeIterLevel3.Current.Value
                            Case "Type"
                                objDataItem.ItemB = objXPathNodeIterLevel3.Current.Value
                            Case "Value"
                                objDataItem.ItemC = objXPathNodeIterLevel3.Current.Value
                                objChildDataCollection.Add(objDataItem)
                        End Select

                        objXPathNodeIterLevel4 = objXPathNodeIterLevel3.Current.SelectChildren(XPath.XPathNodeType.Element)

                        'enumerate the collection
                        Do While objXPathNodeIterLevel4.MoveNext
                            Select Case objXPathNodeIterLevel4.Current.Name
                                Case "Name"
                                    objDataItem = New CDataItem
                                    objDataItem.ItemA = objXPathNodeIterLevel4.Current.Value
                                Case "Type"
                                    objDataItem.ItemB = objXPathNodeIterLevel4.Current.Value
                                Case "Value"
                                    objDataItem.ItemC = objXPathNodeIterLevel4.Current.Value
                                    objChildDataCollection.Add(objDataItem)
                            End Select
                        Loop
                    Loop
                Loop
            Loop

            ' Load actvity stored settings
            LoadingProperties = True
            ' Names are matched against the inner setting names, not the outer General/Grid names.
            ' An unknown name is ignored, and each Try leaves the current value if the stored one
            ' is rejected.
            For Each objDataItem In objChildDataCollection
                Select Case objDataItem.ItemA
                    Case "ActivityTextColor"
                        Try
                            ' Colours and fonts pass through
                            ' GetShortColorString/GetShortFontString before being assigned to the
                            ' string properties.
                            General.ActivityTextColor = MUtilities.GetShortColorString(objDataItem.ItemC)
                        Catch exc As Exception
                        End Try

                    Case "ActivityFont"
                        Try
                            General.ActivityFont = MUtilities.GetShortFontString(objDataItem.ItemC)
                        Catch exc As Exception
                        End Try

                    Case "ActivityTextCase"
                        Try
                            General.ActivityTextCase = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "ActivityMaximumWords"
                        Try
                            General.ActivityMaximumWords = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "Concatenate"
                        General.Concatenate = objDataItem.ItemC

                    Case "AnswerColor"
                        Try
                            General.AnswerColor = MUtilities.GetShortColorString(objDataItem.ItemC)
                        Catch exc As Exception
                        End Try

                    Case "AnswerLineWidth"
                        Try
                            General.AnswerLineWidth = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "AnswerStyle"
                        Try
                            General.AnswerStyle = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "BadWordCheck"
                        Try
                            BadWordChecker.BadWordCheck = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "CoordinatesVisible"
                        Try
                            Coordinates.CoordinatesVisible = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "CoordinatesColor"
                        Try
                            Coordinates.CoordinatesColor = MUtilities.GetShortColorString(objDataItem.ItemC)
                        Catch exc As Exception
                        End Try

                    Case "CoordinatesFont"
                        Try
                            Coordinates.CoordinatesFont = MUtilities.GetShortFontString(objDataItem.ItemC)
                        Catch exc As Exception
                        End Try

                    ' Both names set GridLinesVisible.
                    Case "GridVisible", "GridLinesVisible"
                        Try
                            Grid.GridLines.GridLinesVisible = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "GridLineColor"
                        Try
                            Grid.GridLines.GridLineColor = MUtilities.GetShortColorString(objDataItem.ItemC)
                        Catch exc As Exception
                        End Try

                    Case "GridLineWidth"
                        Try
                            Grid.GridLines.GridLineWidth = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "GridColumns"
                        Try
                            Grid.GridColumns = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "GridRows"
                        Try
                            Grid.GridRows = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "GridShapes"
                        Try
                            Grid.GridShapes = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "GridSquareSize"
                        Try
                            Grid.GridSquareSize = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "CluesVisible"
                        Try
                            Clues.CluesVisible = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "CluesColor"
                        Try
                            Clues.CluesColor = MUtilities.GetShortColorString(objDataItem.ItemC)
                        Catch exc As Exception
                        End Try

                    Case "CluesFont"
                        Try
                            Clues.CluesFont = MUtilities.GetShortFontString(objDataItem.ItemC)
                        Catch exc As Exception
                        End Try

                    Case "SearchNtoS"
                        Try
                            SearchDirections.SearchNtoS = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "SearchStoN"
                        Try
                            SearchDirections.SearchStoN = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "SearchWtoE"
                        Try
                            SearchDirections.SearchWtoE = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "SearchEtoW"
                        Try
                            SearchDirections.SearchEtoW = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "SearchNWtoSE"
                        Try
                            SearchDirections.SearchNWtoSE = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "SearchNEtoSW"
                        Try
                            SearchDirections.SearchNEtoSW = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "SearchSWtoNE"
                        Try
                            SearchDirections.SearchSWtoNE = objDataItem.ItemC
                        Catch exc As Exception
                        End Try


                    Case "SearchSEtoNW"
                        Try
                            SearchDirections.SearchSEtoNW = objDataItem.ItemC
                        Catch exc As Exception
                        End Try


                    Case "WordBankFont"
                        Try
                            WordBank.WordBankFont = MUtilities.GetShortFontString(objDataItem.ItemC)
                        Catch exc As Exception
                        End Try

                    Case "WordBankColor"
                        Try
                            WordBank.WordBankColor = MUtilities.GetShortColorString(objDataItem.ItemC)
                        Catch exc As Exception
                        End Try

                    Case "WordBankVisible"
                        Try
                            WordBank.WordBankVisible = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "WordBankNumbered"
                        Try
                            WordBank.WordBankNumbered = objDataItem.ItemC
                        Catch exc As Exception
                        End Try


                    Case "WordBankTextCase"
                        Try
                            WordBank.WordBankTextCase = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "WordBankWordOrder"
                        Try
                            WordBank.WordBankWordOrder = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "WordBankColumns"
                        Try
                            WordBank.WordBankColumns = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "WordBankBorderVisible"
                        Try
                            WordBank.WBBorder.WordBankBorderVisible = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                    Case "WordBankBorderColor"
                        Try
                            WordBank.WBBorder.WordBankBorderColor = MUtilities.GetShortColorString(objDataItem.ItemC)
                        Catch exc As Exception
                        End Try

                    Case "WordBankBorderWidth"
                        Try
                            WordBank.WBBorder.WordBankBorderWidth = objDataItem.ItemC
                        Catch exc As Exception
                        End Try

                End Select
            Next
            LoadingProperties = False

            ' The defaults file is read with this flag True, so only settings are taken from it.
            If blnLoadSettingsOnly Then Exit Sub

            ' Create the word list collection
            objXPathSearchList = objXPathNav.SelectDescendants("WordList", "Schoolhouse Technologies", True)

            objXPathSearchList.MoveNext()

            objXPathNodeIterLevel1 = objXPathSearchList.Current.SelectChildren(XPath.XPathNodeType.Element)

            'enumerate the collection
            Do While objXPathNodeIterLevel1.MoveNext
                objWord = New CWordItem

                objXPathNodeIterLevel2 = objXPathNodeIterLevel1.Current.SelectChildren(XPath.XPathNodeType.Element)

                'enumerate the collection
                Do While objXPathNodeIterLevel2.MoveNext
                    Select Case objXPathNodeIterLevel2.Current.Name
                        Case "Word"
                            objWord.Word = objXPathNodeIterLevel2.Current.Value
                        Case "Clue"
                            objWord.Clue = objXPathNodeIterLevel2.Current.Value
                        Case "Selected"
                            ' Boolean.Parse accepts the "True"/"False" that SaveSpecificProperties
                            ' writes with ToString.
                            objWord.Selected = Boolean.Parse(objXPathNodeIterLevel2.Current.Value)
                        Case "Active"
                            objWord.Active = Boolean.Parse(objXPathNodeIterLevel2.Current.Value)
                        Case "Placed"
                            objWord.Placed = Boolean.Parse(objXPathNodeIterLevel2.Current.Value)
                        Case "WordNumber"
                            objWord.WordNumber = CInt(objXPathNodeIterLevel2.Current.Value)
                    End Select
                Loop
                ' Items are appended to WordList; nothing here clears it first.
                WordList.Add(objWord)
            Loop

            ' Get world list file path
            objXPathSearchList = objXPathNav.SelectDescendants("WordListFilePath", "Schoolhouse Technologies", True)
            objXPathSearchList.MoveNext()

            objXPathNodeIterLevel1 = objXPathSearchList.Current.SelectChildren(XPath.XPathNodeType.Element)

            'enumerate the collection
            Do While objXPathNodeIterLevel1.MoveNext
                Select Case objXPathNodeIterLevel1.Current.Name
                    Case "FilePath"
                        WordListFilePath = objXPathNodeIterLevel1.Current.Value
                End Select
            Loop
        Catch exc As Exception
            MExceptionHandler.HandleException(m_strModuleName, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Loads saved cell labels and capsules into the WordSearchTable built by
    ''' CreateActivityElements.
    ''' </summary>
    Private Sub GetActivityData()
        Try
            Dim objCapsule As CCapsule
            Dim objCell As CCell
            Dim strFilePath As String
            Dim objLabel As CLabel
            Dim objXPathDoc As XPath.XPathDocument
            Dim objXPathNav As XPath.XPathNavigator
            Dim strName As String
            Dim objXPathSearchList As XPath.XPathNodeIterator
            Dim objXPathNodeIterCurrent As XPath.XPathNodeIterator
            Dim objXPathNodeIterLevel1 As XPath.XPathNodeIterator
            Dim objXPathNodeIterLevel2 As XPath.XPathNodeIterator

            ' Determine the file path
            If ActivityFilePath = String.Empty Then
                ' With no activity file path, data is read from the defaults file.
                strFilePath = MUtilities.ApplicationDataFolder & "\" & ActivityName.ToLower & ".xml"
            Else
                strFilePath = ActivityFilePath
            End If

            ' If the default settings file exists
            If File.Exists(strFilePath) Then
                ' Create new instance of XPathNavigator
                Try
                    Dim objReaderSettings As New XmlReaderSettings
                    objReaderSettings.DtdProcessing = DtdProcessing.Ignore
                    Using objReader As XmlReader = XmlReader.Create(strFilePath, objReaderSettings)
                        objXPathDoc = New XPath.XPathDocument(objReader)
                    End Using
                Catch exc As Exception
                    Exit Sub
                End Try
                objXPathNav = objXPathDoc.CreateNavigator

                ' Load activity data into cell objects
                objXPathSearchList = objXPathNav.SelectDescendants("ActivityData", "Schoolhouse Technologies", True)
                objXPathSearchList.MoveNext()
                objXPathNodeIterCurrent = objXPathSearchList.Current.SelectChildren(XPath.XPathNodeType.Element)

                'enum loops once for every cell stored
                Do While objXPathNodeIterCurrent.MoveNext
                    'assign the current xml node being processed to a string
                    strName = objXPathNodeIterCurrent.Current.Name
                    'set the current cell
                    objCell = WordSearchTable.Cells(CInt(strName.Substring(4)))

                    ' The node name is "Cell" plus the table index, so Substring(4) gives the
                    ' index. This matches the order SaveSpecificProperties writes cells in.
                    objXPathNodeIterLevel1 = objXPathNodeIterCurrent.Current.SelectChildren(XPath.XPathNodeType.Element)

                    ' Enumerate the collection stores each stored label
                    Do While objXPathNodeIterLevel1.MoveNext
                        'assign the current xml node being processed to a string
                        strName = objXPathNodeIterLevel1.Current.Name
                        'set the current label
                        objLabel = objCell.Labels(CInt(strName.Substring(5)))

                        ' Same scheme for labels: "Label" plus index, read with Substring(5).
                        objXPathNodeIterLevel2 = objXPathNodeIterLevel1.Current.SelectChildren(XPath.XPathNodeType.Element)

                        ' Enumerate the collection stores each label property
                        Do While objXPathNodeIterLevel2.MoveNext
                            Select Case objXPathNodeIterLevel2.Current.Name
                                'finally assign the value of the current node to the label property
                                Case "Text"
                                    objLabel.Text = objXPathNodeIterLevel2.Current.Value
                                Case "Original"
                                    objLabel.OriginalTextCase = (objXPathNodeIterLevel2.Current.Value)
                                Case "State"
                                    ' Restores blank shape cells, so a loaded grid keeps its shape
                                    ' without running GridShapes.
                                    objLabel.Blank = MUtilities.GetBooleanFromString(objXPathNodeIterLevel2.Current.Value)
                            End Select
                        Loop
                    Loop
                Loop

                ' Capsules are read only when ActivityName is "Word Search".
                If ActivityName = "Word Search" Then

                    ' Clear existing capsules.
                    WordSearchTable.Capsules.Clear()
                    ' Load the caspule data into the capsule objects.
                    objXPathSearchList = objXPathNav.SelectDescendants("Capsules", "Schoolhouse Technologies", True)
                    objXPathSearchList.MoveNext()
                    objXPathNodeIterCurrent = objXPathSearchList.Current.SelectChildren(XPath.XPathNodeType.Element)

                    ' Create a new instance of a capsule object.
                    ' Each time a capsule is created, the new instance is increased by one
                    ' until all the capsules are created. The capsule collection contains each
                    ' capsule that is created.
                    Do While objXPathNodeIterCurrent.MoveNext
                        objCapsule = New CCapsule
                        objXPathNodeIterLevel1 = objXPathNodeIterCurrent.Current.SelectChildren(XPath.XPathNodeType.Element)

                        ' Loop through each node that stores the start and end x and y points for
                        ' the current capsule. Set each x and y point for the capsule equal to
                        ' the corresponding stored value.
                        Do While objXPathNodeIterLevel1.MoveNext
                            Select Case objXPathNodeIterLevel1.Current.Name
                                Case "X1"
                                    ' Saved with the current culture's ToString and read back with
                                    ' GetLocalSingle. ActivityLayout later replaces these points
                                    ' from CellStart and CellEnd.
                                    objCapsule.X1 = MUtilities.GetLocalSingle(objXPathNodeIterLevel1.Current.Value)
                                Case "Y1"
                                    objCapsule.Y1 = MUtilities.GetLocalSingle(objXPathNodeIterLevel1.Current.Value)
                                Case "X2"
                                    objCapsule.X2 = MUtilities.GetLocalSingle(objXPathNodeIterLevel1.Current.Value)
                                Case "Y2"
                                    objCapsule.Y2 = MUtilities.GetLocalSingle(objXPathNodeIterLevel1.Current.Value)
                                Case "CellStart"
                                    objCapsule.CellStart = CInt(objXPathNodeIterLevel1.Current.Value)
                                Case "CellEnd"
                                    objCapsule.CellEnd = CInt(objXPathNodeIterLevel1.Current.Value)
                                Case "Direction"
                                    objCapsule.Direction = CInt(objXPathNodeIterLevel1.Current.Value)
                            End Select
                        Loop
                        ' Add the current capsule to the capsule collection.
                        WordSearchTable.Capsules.Add(objCapsule)
                    Loop
                End If
                objXPathDoc = Nothing
                objXPathNav = Nothing
            End If

        Catch exc As Exception
            MExceptionHandler.HandleException(m_strModuleName, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every public property's settings, and unless blnSaveSettingsOnly is set, the cells,
    ''' capsules, word list and word list path, in the form LoadActivitySettings and GetActivityData
    ''' read back.
    ''' </summary>
    Public Overrides Sub SaveSpecificProperties(ByVal objXMLTextWriter As XmlTextWriter, ByVal blnSaveSettingsOnly As Boolean)

        Try
            Dim i As Integer = 0 'counter variable
            Dim intCount As Integer = 0 'counter variable
            Dim objCapsule As CCapsule
            Dim objCell As CCell
            Dim objColor As System.Drawing.Color
            Dim objLabel As CLabel
            Dim objColumn As CColumn
            Dim objPropertyInfo() As Reflection.PropertyInfo
            Dim wordsearchProperty As Reflection.PropertyInfo
            Dim objRow As CRow
            Dim objTable As CTable
            Dim objWordItem As CWordItem
            Dim strValue As String

            'enumerate properties within class
            'If type = CWordSearchActivity or CWordList then loop through those properties
            'if type = string or numeric then save
            'defaults

            i = 0
            intCount = 0
            ' Every public property, inherited ones included, is written as a Property element
            ' with Name and Type. LoadActivitySettings reads this shape back.
            objPropertyInfo = Me.GetType.GetProperties
            objXMLTextWriter.WriteStartElement("ActivitySettings")
            For Each wordsearchProperty In objPropertyInfo
                objXMLTextWriter.WriteStartElement("Property")
                objXMLTextWriter.WriteElementString("Name", wordsearchProperty.Name)
                objXMLTextWriter.WriteElementString("Type", wordsearchProperty.PropertyType.Name)
                Select Case wordsearchProperty.PropertyType.Name                   'the name of the property's class e.g. CWordSearchProperties

                    ' Font and Color properties are written with a Name and Type but no Value.
                    Case "Font", "Color"
                        'are dealt with in other procedures already so they are not saved here
                    Case "CWordSearchProperties"
                        MUtilities.SaveProperties(objXMLTextWriter, General)
                    Case "CGridProperties"
                        Grid.SavePropertiesEx(objXMLTextWriter)
                    Case "CSearchDirectionProperties"
                        MUtilities.SaveProperties(objXMLTextWriter, SearchDirections)

                    Case "CCoordinatesProperties"
                        MUtilities.SaveProperties(objXMLTextWriter, Coordinates)

                    Case "CBadWordCheckProperties"
                        MUtilities.SaveProperties(objXMLTextWriter, BadWordChecker)

                    Case "CCluesPropertiesA"
                        MUtilities.SaveProperties(objXMLTextWriter, Clues)

                    Case "CWordBankPropertiesA"
                        WordBank.SavePropertiesEx(objXMLTextWriter)

                    Case Else
                        ' Any other property is written through ToString. A property that is
                        ' Nothing at save time raises here and goes to the handler.
                        objXMLTextWriter.WriteElementString("Value", wordsearchProperty.GetValue(Me, Nothing).ToString)
                End Select
                objXMLTextWriter.WriteEndElement()
            Next
            objXMLTextWriter.WriteEndElement()

            ' Settings-only saves (the defaults file) stop before the grid, capsules and word
            ' list.
            If blnSaveSettingsOnly Then Exit Sub

            'Save the activity data here
            objXMLTextWriter.WriteStartElement("ActivityData")

            ' Save the cell data
            i = 0
            For Each objCell In WordSearchTable.Cells
                ' Cells are numbered in WordSearchTable order, coordinate cells included.
                ' GetActivityData indexes the table with this number.
                objXMLTextWriter.WriteStartElement("Cell" & i)  ' create a new cell node

                i += 1  ' increment i at the end of the loop

                intCount = 0
                'save the labels
                For Each objLabel In objCell.Labels
                    objXMLTextWriter.WriteStartElement("Label" & intCount)
                    objXMLTextWriter.WriteElementString("Text", objLabel.Text)
                    objXMLTextWriter.WriteElementString("Original", objLabel.OriginalTextCase)
                    objXMLTextWriter.WriteElementString("State", objLabel.Blank.ToString)
                    objXMLTextWriter.WriteEndElement()
                    intCount += 1
                Next
                objXMLTextWriter.WriteEndElement()
            Next
            objXMLTextWriter.WriteEndElement()

            ' Save table capsules objects
            intCount = 0
            objXMLTextWriter.WriteStartElement("Capsules")
            For Each objCapsule In WordSearchTable.Capsules
                objXMLTextWriter.WriteStartElement("Capsule" & CStr(intCount)) ' create a new capsule node
                ' ToString uses the current culture, which is why loading goes through
                ' GetLocalSingle.
                objXMLTextWriter.WriteElementString("X1", objCapsule.X1.ToString)
                objXMLTextWriter.WriteElementString("Y1", objCapsule.Y1.ToString)
                objXMLTextWriter.WriteElementString("X2", objCapsule.X2.ToString)
                objXMLTextWriter.WriteElementString("Y2", objCapsule.Y2.ToString)
                objXMLTextWriter.WriteElementString("CellStart", objCapsule.CellStart.ToString)
                objXMLTextWriter.WriteElementString("CellEnd", objCapsule.CellEnd.ToString)
                objXMLTextWriter.WriteElementString("Direction", objCapsule.Direction.ToString)
                objXMLTextWriter.WriteEndElement()
                intCount = intCount + 1
            Next
            objXMLTextWriter.WriteEndElement()

            ' Save the wordnode collections
            objXMLTextWriter.WriteStartElement("WordList")
            For Each objWordItem In WordList
                objXMLTextWriter.WriteStartElement("Item")
                objXMLTextWriter.WriteElementString("Word", objWordItem.Word)
                objXMLTextWriter.WriteElementString("Clue", objWordItem.Clue)
                objXMLTextWriter.WriteElementString("Selected", objWordItem.Selected.ToString)
                objXMLTextWriter.WriteElementString("Active", objWordItem.Active.ToString)
                objXMLTextWriter.WriteElementString("Placed", objWordItem.Placed.ToString)
                objXMLTextWriter.WriteElementString("WordNumber", objWordItem.WordNumber.ToString)
                objXMLTextWriter.WriteEndElement()
            Next
            objXMLTextWriter.WriteEndElement()

            ' Store the word list file path
            objXMLTextWriter.WriteStartElement("WordListFilePath")
            objXMLTextWriter.WriteElementString("FilePath", WordListFilePath)
            objXMLTextWriter.WriteEndElement()

        Catch exc As Exception
            ' Only a disk-full error, recognised by its message text, is passed up to the caller.
            ' Anything else goes to the handler and the save carries on as if it succeeded.
            If exc.Message.Trim = "There is not enough space on the disk." Then
                Throw
            Else
                MExceptionHandler.HandleException(m_strModuleName, exc)
            End If
        End Try
    End Sub

#End Region

#Region " Bad Word checking "

    ''' <summary>
    ''' Checks every line of all eight overlay directions against each non-empty entry in the app's
    ''' bad word list and reports the number of matching lines.
    ''' </summary>
    Public Overrides Sub BadWordCheck()
        Try
            If BadWordChecker.BadWordCheck = "No" Then Exit Sub

            Dim strCheckWord As String = String.Empty
            Dim intCount As Integer = 0
            Dim strSelect As String

            For Each objWord As CWordItem In MUtilities.AppSettings.BadWordList
                If objWord.Word.Trim <> String.Empty Then
                    ' The SimpleCrypt result is used directly as a regular expression pattern,
                    ' case-insensitive.
                    strCheckWord = MUtilities.SimpleCrypt(objWord.Word)

                    For Each objColumn As CColumn In GridOverlay.Columns
                        For Each objRow As CRow In objColumn.Rows
                            strSelect = String.Empty

                            For Each objLabel As CLabel In objRow.Labels
                                ' Blank shape cells have empty text, so letters on both sides of a
                                ' gap are joined into one string when matched.
                                strSelect = strSelect & objLabel.Text
                            Next

                            ' Lines made only of blank cells are skipped.
                            If strSelect.Trim <> String.Empty Then
                                ' Counts matching lines, not hits: two matches in the same line
                                ' add one.
                                If Regex.IsMatch(strSelect, strCheckWord, RegexOptions.IgnoreCase) Then
                                    intCount += 1
                                End If
                            End If
                        Next
                    Next
                End If
            Next
            If intCount > 0 Then
                Dim strMesg As String
                If intCount = 1 Then
                    strMesg = " bad word found in activity. Generate" & vbCr & vbLf & "again to remove the bad word. Also check that the bad" & vbCr & vbLf & "word is not part of any of your list words either forward " & vbCr & vbLf & "or reverse."
                Else
                    strMesg = " bad words found in activity. Generate" & vbCr & vbLf & "again to remove the bad words. Also check that the bad" & vbCr & vbLf & "words are not parts of any of your list words either forward " & vbCr & vbLf & "or reverse."
                End If
                MessageBox.Show(CStr(intCount) & strMesg, MStart.Workspace.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

#End Region

#Region "Draw Activity"

    ''' <summary>
    ''' Draws one page: clues and word bank on any page, then on page 0 the border rectangle, answer
    ''' capsules or lines when answers are shown, cell borders and letters.
    ''' </summary>
    Public Overrides Sub Draw(ByVal intPageNumber As Integer, ByVal objGraphics As Graphics, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer, ByVal sngZoom As Single, ByVal objStringFormat As StringFormat)
        Try
            Dim objCapsule As CCapsule
            'Get cell and put it in each available label
            Dim objCell As CCell ' create cell object
            Dim objFont As Font
            Dim objLabel As CLabel
            Dim objPen As Pen
            Dim objRectangle As CRectangle
            Dim objSolidBrush As SolidBrush
            Dim objStringRect As RectangleF
            Dim sngHeight As Single = Nothing
            Dim sngLeft As Single = Nothing
            Dim sngLineWidth As Single = Nothing
            Dim sngTop As Single = Nothing
            Dim sngWidth As Single = Nothing
            Dim x1 As Single = Nothing
            Dim x2 As Single = Nothing
            Dim y1 As Single = Nothing
            Dim y2 As Single = Nothing

            'draw the clues
            MyClues.Draw(intPageNumber, objGraphics, intLeftOffSet, intTopOffSet, sngZoom, objStringFormat)
            'draw the word bank
            MyWordBank.Draw(intPageNumber, objGraphics, intLeftOffSet, intTopOffSet, sngZoom)

            ' Clues and word bank may span several pages; the grid and answers are only on page 0.
            If intPageNumber > 0 Then Exit Sub

            ' draw a rectangle around any label in the table which has the visibility property set to true
            For Each objRectangle In WordSearchTable.Rectangles
                If objRectangle.Visible Then
                    ' Set the line width.
                    sngLineWidth = objRectangle.LineWidth * sngZoom
                    sngLeft = objRectangle.Left * sngZoom - intLeftOffSet
                    sngTop = objRectangle.Top * sngZoom - intTopOffSet
                    sngWidth = objRectangle.Width * sngZoom
                    sngHeight = objRectangle.Height * sngZoom

                    objStringRect = New RectangleF(sngLeft, sngTop, sngWidth, sngHeight)
                    ' The rectangle is filled before its outline is drawn; a LineWidth of 0 leaves
                    ' it with fill only.
                    objSolidBrush = New SolidBrush(objRectangle.BackColor)

                    objGraphics.FillRectangle(objSolidBrush, objStringRect)
                    objSolidBrush.Dispose()

                    If objRectangle.LineWidth <> 0 Then
                        objPen = New Pen(objRectangle.Color, sngLineWidth)
                        objGraphics.DrawRectangle(objPen, sngLeft, sngTop, sngWidth, sngHeight)
                        objPen.Dispose()
                    End If
                End If
            Next objRectangle

            ' Capsules are drawn before the cells, so letters and grid lines paint over them.
            If MGlobalVariables.Global.ShowAnswers Then
                ' Enumerate all the capsules in the capsule collection.
                For Each objCapsule In WordSearchTable.Capsules
                    sngLineWidth = objCapsule.LineWidth * sngZoom
                    If objCapsule.Style = "Capsules" Then
                        ' Call a property in the CCapsule class that calculates the 
                        ' dimensions for the capsule lines and beziers.
                        objCapsule.GetCapsuleDimensions(sngZoom, intLeftOffSet, intTopOffSet)
                        ' Create a new pen to use when drawing the capsules.
                        objPen = New Pen(objCapsule.Color, sngLineWidth)
                        ' Draw the left and right lines.
                        objGraphics.DrawLine(objPen, objCapsule.LineL.X1, objCapsule.LineL.Y1, objCapsule.LineL.X2, objCapsule.LineL.Y2)
                        objGraphics.DrawLine(objPen, objCapsule.LineR.X1, objCapsule.LineR.Y1, objCapsule.LineR.X2, objCapsule.LineR.Y2)
                        objGraphics.DrawBezier(objPen, objCapsule.BezierStart.Point1, objCapsule.BezierStart.Point2, objCapsule.BezierStart.Point3, objCapsule.BezierStart.Point4)
                        objGraphics.DrawBezier(objPen, objCapsule.BezierEnd.Point1, objCapsule.BezierEnd.Point2, objCapsule.BezierEnd.Point3, objCapsule.BezierEnd.Point4)
                        objPen.Dispose()
                    End If
                    If objCapsule.Style = "Lines" Then
                        ' Call a property in the CCapsule class that calculates the 
                        ' dimensions for the capsule lines.
                        objCapsule.GetLineDimensions(sngZoom, intLeftOffSet, intTopOffSet)
                        x1 = objCapsule.LineC.X1
                        x2 = objCapsule.LineC.X2
                        y1 = objCapsule.LineC.Y1
                        y2 = objCapsule.LineC.Y2
                        objPen = New Pen(objCapsule.Color, sngLineWidth)
                        objGraphics.DrawLine(objPen, x1, y1, x2, y2)
                        objPen.Dispose()
                    End If
                Next
            End If

            For Each objCell In WordSearchTable.Cells
                ' Page units to screen: value × zoom − scroll offset. Example: Left 100 at zoom
                ' 1.5 with offset 20 draws at 130.
                sngLeft = (objCell.Left) * sngZoom - intLeftOffSet
                sngTop = (objCell.Top) * sngZoom - intTopOffSet
                sngWidth = (objCell.Width) * sngZoom
                sngHeight = (objCell.Height) * sngZoom
                If objCell.Borders.Visible Then
                    sngLineWidth = objCell.Borders.Width * sngZoom
                    If objCell.Borders.Top Then
                        x1 = sngLeft
                        x2 = x1 + sngWidth
                        y1 = sngTop
                        y2 = sngTop
                        objPen = New Pen(objCell.Borders.Color, sngLineWidth)
                        objGraphics.DrawLine(objPen, x1, y1, x2, y2)
                        objPen.Dispose()
                    End If
                    If objCell.Borders.Left Then
                        x1 = sngLeft
                        x2 = sngLeft
                        y1 = sngTop
                        y2 = sngTop + sngHeight
                        objPen = New Pen(objCell.Borders.Color, sngLineWidth)
                        objGraphics.DrawLine(objPen, x1, y1, x2, y2)
                        objPen.Dispose()
                    End If
                    If objCell.Borders.Right Then
                        x1 = sngLeft + sngWidth
                        x2 = sngLeft + sngWidth
                        y1 = sngTop
                        y2 = sngTop + sngHeight
                        objPen = New Pen(objCell.Borders.Color, sngLineWidth)
                        objGraphics.DrawLine(objPen, x1, y1, x2, y2)
                        objPen.Dispose()
                    End If
                    If objCell.Borders.Bottom Then
                        x1 = sngLeft
                        x2 = sngLeft + sngWidth
                        y1 = sngTop + sngHeight
                        y2 = sngTop + sngHeight
                        objPen = New Pen(objCell.Borders.Color, sngLineWidth)
                        objGraphics.DrawLine(objPen, x1, y1, x2, y2)
                        objPen.Dispose()
                    End If
                End If

                For Each objLabel In objCell.Labels
                    ' Labels marked Answer are hidden unless answers are shown.
                    If objLabel.Answer And MGlobalVariables.Global.ShowAnswers = False Then
                    Else
                        sngLeft = (objLabel.Left) * sngZoom - intLeftOffSet
                        sngTop = (objLabel.Top) * sngZoom - intTopOffSet
                        sngWidth = (objLabel.Width) * sngZoom
                        sngHeight = (objLabel.Height) * sngZoom
                        objStringRect = New RectangleF(sngLeft, sngTop, sngWidth, sngHeight)
                        ' The font is rebuilt at the zoomed size for each label, so text scales
                        ' with the grid.
                        objFont = New Font(objLabel.Font.Name, objLabel.Font.Size * sngZoom, objLabel.Font.Style)
                        objStringFormat.LineAlignment = objLabel.Format.LineAlignment
                        objStringFormat.Alignment = objLabel.Format.Alignment
                        objSolidBrush = New SolidBrush(objLabel.FontColor)
                        If objLabel.DrawInRectangle Then
                            objGraphics.DrawString(objLabel.Text, objFont, objSolidBrush, objStringRect, objStringFormat)
                        Else
                            ' Point drawing for the coordinate numbers placed by ActivityLayout.
                            sngLeft = (objCell.Labels(0).Left) * sngZoom - intLeftOffSet
                            sngTop = (objCell.Labels(0).Top) * sngZoom - intTopOffSet
                            objGraphics.DrawString(objLabel.Text, objFont, objSolidBrush, sngLeft, sngTop, objStringFormat)
                        End If
                        objFont.Dispose()
                        objSolidBrush.Dispose()
                    End If
                Next
            Next objCell

        Catch exc As Exception
            MExceptionHandler.HandleException(m_strModuleName, exc)
        End Try
    End Sub

#End Region

#Region "ChangeSquareSize"

    ''' <summary>
    ''' Resizes the activity font to the new square size and the coordinate font to 70% of it, then
    ''' regenerates.
    ''' </summary>
    Public Sub ChangeSquareSize(ByVal sender As Object, ByVal e As ZallaLor.WordSearchFactoryLite.MyEventArgs.ChangeSquareSizeEventArgs)
        Try
            ' Ignores square size changes made while settings are being loaded.
            If LoadingProperties Then Exit Sub

            Dim strFont As String = String.Empty
            Dim objFont As Font
            Dim sngFontSize As Single

            'Before changing any properties make sure the activity font is installed
            'if not call a routine to select a font and put a font string
            'into the fontstring variable.
            MUtilities.CatchFontError()

            'Set the activity font to the new square size
            objFont = New Font(General.MyActivityFont.Name, e.Size, General.MyActivityFont.Style)
            'set LoadingProperties to prevent function from doing other work
            LoadingProperties = True

            ' LoadingProperties is held True so handlers that test it, including this one, ignore
            ' the two font assignments; a single Generate follows.
            strFont = MUtilities.GetShortStringFromFont(objFont)
            General.ActivityFont = strFont

            ' Coordinates use 70% of the square size, rounded by CInt. Example: 12 gives 8.4,
            ' stored as 8. CInt rounds halves to even, so 15 gives 10.
            sngFontSize = CInt(e.Size * 0.7)
            objFont = New Font(Coordinates.MyCoordinatesFont.Name, sngFontSize, Coordinates.MyCoordinatesFont.Style)
            strFont = MUtilities.GetShortStringFromFont(objFont)
            Coordinates.CoordinatesFont = strFont

            LoadingProperties = False

            Display.PropertyGrid.Refresh()
            ' Regenerates from scratch, so a square size change also gives a new random placement.
            Call Me.Generate()
        Catch exc As Exception
            HandleException(m_strModuleName, exc)
        End Try
    End Sub

#End Region

End Class
