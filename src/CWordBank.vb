''' <summary>
''' Lays out a list of words as a multi-column table of text labels and paints it onto a Graphics
''' surface. Build clears the shared Table, orders the words by WordNumber through
''' MUtilities.GetNumericOrder and applies the case and order options. It then sizes the columns and
''' rows and fills in labels column by column. Draw reads only that Table, so Build must run first
''' and again whenever its inputs change. GetRequiredSpace repeats Build's row and height arithmetic
''' to report the height in advance, and Visible and PageNumber gate both building and drawing.
''' </summary>
Public Class CWordBank
    Private m_strModuleName As String = "CWordBank"

    Private _table As New CTable
    Private _visible As Boolean = False
    Private _pageNumber As Integer = 0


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

    Public Sub New()
    End Sub

    Public Sub Build(ByVal sngLeft As Single, ByVal sngWidth As Single, ByVal sngTop As Single, ByVal objWordList As CWordList, ByVal intPage As Integer, ByVal bordercolor As Color, ByVal borderwidth As Single, ByVal bordervisible As String, ByVal textcase As String, ByVal wordorder As String, ByVal objFont As Font, ByVal intNumberOfColumns As Integer, ByVal objColor As Color, ByVal numbered As String)
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer = 0
        Dim intRowsPerColumn As Integer
        Dim intColumnCount As Integer = 0
        Dim intWordCount As Integer = 0
        Dim lstWordNumbers As ListBox
        Dim lstWords As ListBox
        Dim objCell As CCell
        Dim objColumn As CColumn
        Dim objLabel As CLabel
        Dim objRow As CRow
        Dim objWordItem As CWordItem
        Dim sngColumnLeft As Single
        Dim sngColumnTop As Single
        Dim sngColumnWidth As Single
        Dim sngColumnHeight As Single
        Dim sngRowLeft As Single
        Dim sngRowTop As Single
        Dim sngRowWidth As Single
        Dim sngRowHeight As Single
        Dim strWord As String
        Dim strCase As String
        Dim str As String
        Dim intResultArray() As Integer

        Try
            ' PageNumber is stored and the table emptied before the early exit, so an empty list
            ' or a hidden bank leaves a blank table tied to the page.
            PageNumber = intPage
            Table.Columns.Clear()
            Table.Rows.Clear()
            Table.Cells.Clear()
            If objWordList.Count = 0 Or Visible = False Then
                Exit Sub
            End If

            'Use list box to order words numerically
            lstWordNumbers = New ListBox
            For Each objWordItem In objWordList
                lstWordNumbers.Items.Add(objWordItem.WordNumber)
            Next

            'Get numeric word order
            intResultArray = MUtilities.GetNumericOrder(lstWordNumbers)

            'Use list box to order words alphabetically
            lstWords = New ListBox
            strCase = textcase.ToLower
            strWord = String.Empty
            ' Each ordered number is matched to the first word item carrying it, and the loop runs
            ' to UBound - 1. If textcase is none of the handled spellings, strWord keeps the
            ' previous word, or the empty string for the first one.
            For i = 0 To UBound(intResultArray) - 1
                For Each objWordItem In objWordList
                    If objWordItem.WordNumber = intResultArray(i) Then
                        Select Case strCase
                            Case "lowercase"
                                strWord = objWordItem.Word.ToLower
                            Case "uppercase"
                                strWord = objWordItem.Word.ToUpper
                            Case "originalcase", "original case"
                                strWord = objWordItem.Word
                        End Select
                        lstWords.Items.Add(strWord)
                        Exit For
                    End If
                Next
            Next
            ' Matching is exact and case-sensitive, and any other value leaves the words in
            ' numeric order. Setting Sorted re-sorts the items already added.
            Select Case wordorder
                Case "Alphabetical"
                    lstWords.Sorted = True
                Case "Original"
                    'do nothing. items already added to the list in original order
                Case "Random"
                    Dim objRandom As CRandomGenerator = New CRandomGenerator
                    ' Each value in intRandomArray is used as an index into lstWords, so
                    ' every value must lie between 0 and Count - 1.
                    Dim intRandomArray(0 To lstWords.Items.Count - 1) As Integer
                    Dim lstRandomWords As ListBox
                    ' Picks go into a second list first, so the indexes read from lstWords still
                    ' refer to the unshuffled order while the loop runs.
                    objRandom.RandomNumbers(intRandomArray)
                    lstRandomWords = New ListBox
                    For i = 0 To lstWords.Items.Count - 1
                        lstRandomWords.Items.Add(lstWords.Items.Item(intRandomArray(i)))
                    Next
                    lstWords.Items.Clear()
                    lstWords.Items.AddRange(lstRandomWords.Items)
            End Select

            ' Only the exact string Yes turns borders on. When borders are off, Borders.Width
            ' keeps its earlier value and is still subtracted in every size below.
            If bordervisible = "Yes" Then
                Table.Borders.All = True
                Table.Borders.Color = bordercolor
                Table.Borders.Width = borderwidth
            Else
                Table.Borders.All = False
            End If

            'Build columns and rows first.
            sngRowHeight = MUtilities.GetSingleLineStringHeight("SomeText", objFont)


            'Calculate number of rows per column. Make sure things fit in the given space
            intRowsPerColumn = MUtilities.EvenDistribution(objWordList.Count, intNumberOfColumns)
            ' At most one column is dropped, when the last column would be empty. For example, if
            ' EvenDistribution gave 4 rows for 10 words in 4 columns, 3 columns already hold 12,
            ' so the count falls to 3 and the rows are recomputed. GetRequiredSpace repeats this
            ' step, so the two must change together.
            If intRowsPerColumn * (intNumberOfColumns - 1) >= objWordList.Count Then
                intNumberOfColumns = intNumberOfColumns - 1
                intRowsPerColumn = MUtilities.EvenDistribution(objWordList.Count, intNumberOfColumns)
            End If
            Table.Left = sngLeft
            Table.Width = sngWidth
            Table.Top = sngTop
            ' Each row gets one unit beyond the measured line height. With a row height of 14, 4
            ' rows and a border of 1, the height is 15 * 4 + 2 = 62.
            Table.Height = (sngRowHeight + 1) * intRowsPerColumn + (Table.Borders.Width * 2)
            i = 0
            j = 0
            sngColumnLeft = Table.Left + Table.Borders.Width
            ' Columns split the space inside both borders evenly: a width of 400, a border of 2
            ' and 3 columns give 132 each, placed left to right from Left + 2.
            sngColumnWidth = (Table.Width - (Table.Borders.Width * 2)) / intNumberOfColumns
            sngColumnTop = Table.Top + Table.Borders.Width
            sngColumnHeight = Table.Height - (Table.Borders.Width * 2)
            For i = 0 To intNumberOfColumns - 1
                objColumn = New CColumn
                objColumn.Top = sngColumnTop
                objColumn.Height = sngColumnHeight
                objColumn.Width = sngColumnWidth
                objColumn.Left = sngColumnLeft
                sngColumnLeft = sngColumnLeft + sngColumnWidth
                Table.Columns.Add(objColumn)
            Next
            sngRowLeft = Table.Left + Table.Borders.Width
            sngRowWidth = Table.Width - (Table.Borders.Width * 2)
            sngRowTop = Table.Top + Table.Borders.Width
            For j = 0 To intRowsPerColumn - 1
                objRow = New CRow
                objRow.Width = sngRowWidth
                objRow.Left = sngRowLeft
                objRow.Top = sngRowTop
                objRow.Height = sngRowHeight + 1
                ' Rows stack downward with no gap, each starting where the previous one ends.
                sngRowTop = objRow.Top + objRow.Height
                Table.Rows.Add(objRow)
            Next

            'Add in the labels.
            k = 0
            ' Labels fill column by column: k walks lstWords down every row of the first column
            ' before moving to the next column, and stops once all the words are placed.
            For Each objColumn In Table.Columns
                For i = 0 To Table.Rows.Count - 1
                    objRow = Table.Rows.Item(i)
                    If k < objWordList.Count Then
                        If numbered = "Yes" Then
                            ' Numbering uses k + 1, the position in the final order, not the
                            ' word's WordNumber.
                            str = k + 1 & ". " & lstWords.Items(k)
                        Else
                            str = lstWords.Items(k)
                        End If
                        ' A blank entry on the row whose Index is 0 gets no label. k moves on and
                        ' i is stepped back, so the same row is retried with the next word. With
                        ' numbering on, str always has a prefix and this branch is never taken.
                        If objRow.Index = 0 And str.Trim = String.Empty Then
                            'When there are no numbers, "if str" will always be false on the first pass!!
                            'The code below handles that...
                            k = k + 1
                            i = i - 1
                        Else
                            objLabel = New CLabel
                            objLabel.Top = objRow.Top
                            objLabel.Height = objRow.Height
                            objLabel.Width = objColumn.Width
                            objLabel.Left = objColumn.Left
                            objLabel.Font = objFont
                            objLabel.FontColor = objColor
                            objLabel.Text = str
                            k = k + 1
                            objRow.Labels.Add(objLabel)
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Public Function GetRequiredSpace(ByVal sngWidth As Single, ByVal objWordList As CWordList, ByVal textcase As String, ByVal objFont As Font, ByVal intNumberOfColumns As Integer) As Single
        Dim j As Integer = 0
        Dim intRowsPerColumn As Integer
        Dim sngRowHeight As Single

        Try
            'Set the height of the table.
            sngRowHeight = MUtilities.GetSingleLineStringHeight("SomeText", objFont)
            intRowsPerColumn = MUtilities.EvenDistribution(objWordList.Count, intNumberOfColumns)
            If intRowsPerColumn * (intNumberOfColumns - 1) >= objWordList.Count Then
                intNumberOfColumns = intNumberOfColumns - 1
                intRowsPerColumn = MUtilities.EvenDistribution(objWordList.Count, intNumberOfColumns)
            End If
            ' This writes Table.Height as a side effect and reads Borders.Width as Build last left
            ' it, so the result depends on earlier calls.
            Table.Height = (sngRowHeight + 1) * intRowsPerColumn + (Table.Borders.Width * 2)
            GetRequiredSpace = Table.Height
        Catch ex As Exception
            ' On failure before the assignment, the function returns 0, the default for Single.
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Function

    Public Sub Draw(ByVal intPageNumber As Integer, ByVal objGraphics As Graphics, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer, ByVal sngZoom As Single)
        Dim Font As Font
        Dim objLabel As CLabel
        Dim objPen As Pen
        Dim objRow As CRow
        Dim objStringFormat As StringFormat
        Dim objSolidBrush As SolidBrush
        Dim rect As Rectangle
        Dim nrect As RectangleF
        Dim sngHeight As Single
        Dim sngLabelLeft As Single
        Dim sngLabelTop As Single
        Dim sngLabelWidth As Single
        Dim sngLabelHeight As Single
        Dim sngWidth As Single
        Dim sngBorderWidth As Single
        Dim sngLeft As Single
        Dim sngTop As Single

        Try
            If Visible Then
                objStringFormat = New StringFormat
                ' Nothing is drawn unless Visible is set and the requested page equals the
                ' PageNumber stored by Build.
                If PageNumber = intPageNumber Then
                    MUtilities.CatchFontError()
                    If Table.Borders.All Then
                        sngBorderWidth = Table.Borders.Width * sngZoom
                        ' Positions are scaled by zoom and then shifted by the offsets: a Left of
                        ' 100 at zoom 1.5 with a left offset of 20 lands at 130. The Single values
                        ' are converted to Integer for Rectangle.
                        sngLeft = Table.Left * sngZoom - intLeftOffSet
                        sngTop = Table.Top * sngZoom - intTopOffSet
                        sngWidth = Table.Width * sngZoom
                        sngHeight = Table.Height * sngZoom
                        rect = New Rectangle(sngLeft, sngTop, sngWidth, sngHeight)
                        objPen = New Pen(Table.Borders.Color, sngBorderWidth)
                        objGraphics.DrawRectangle(objPen, rect)
                        objPen.Dispose()
                    End If
                    For Each objRow In Table.Rows
                        For Each objLabel In objRow.Labels
                            sngLabelLeft = objLabel.Left * sngZoom - intLeftOffSet
                            sngLabelTop = objLabel.Top * sngZoom - intTopOffSet
                            sngLabelWidth = objLabel.Width * sngZoom
                            sngLabelHeight = objLabel.Height * sngZoom
                            ' Font size scales with the zoom so that text grows with the layout. A
                            ' font and a brush are created and disposed for each label.
                            Font = New System.Drawing.Font(objLabel.Font.Name, objLabel.Font.Size * sngZoom, objLabel.Font.Style)
                            objSolidBrush = New System.Drawing.SolidBrush(objLabel.FontColor)
                            ' Text is drawn from the label's top-left corner. No row or column
                            ' lines are drawn, only the outer border.
                            objGraphics.DrawString(objLabel.Text, Font, objSolidBrush, sngLabelLeft, sngLabelTop)
                            Font.Dispose()
                            objSolidBrush.Dispose()
                        Next
                    Next
                End If
                objStringFormat.Dispose()
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub
End Class
