Imports System
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Printing
Imports Xceed.Grid

Public Class CActivityCollection
    Inherits CollectionBase

    Private m_strModuleName As String = "CActivityCollection"

    Public Sub Add(ByVal Activity As CActivity)

        Try

            List.Add(Activity)
            ' Index records the position at insertion time. It is taken from Count after the item
            ' has been added.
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
            ' An index out of range shows a message and removes nothing, instead of raising an
            ' error.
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
            ' An empty or Nothing key matches nothing. Only the first item with the key is
            ' removed.
            If strKey <> vbNullString Then
                For intIndex = 0 To Count - 1
                    If Me.Item(intIndex).Key = strKey Then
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
                ' If the cast or lookup fails, the handler runs and the property returns Nothing.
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
                ' The property returns Nothing when the key is empty or no item has it. When keys
                ' repeat, the first match wins.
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

Public Class CClues

#Region "INITIATE"

    Private m_strModuleName As String = "CClues"
    Private _cells As New CCellCollection
    Private _column2Cells As New CCellCollection
    Private _tables As New CTableCollection
    Private _sngWidth As Single = 0
    Private _sngLeft As Single = 0
    Private _startPageTop As Single = 0
    Private _startPageHeight As Single = 0
    Private _font As Font
    Private _color As Color
    Private _visible As Boolean
    Private _objParent As CActivity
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

            Cells.Clear()

            intRows = MUtilities.EvenDistribution(objWordList.Count, 2)

            intCurrent = 0

            objLabels = New CLabelCollection

            For intCurrent = 0 To objWordList.Count - 1
                objCell = New CCell
                objLabel = New CLabel
                ' The number label is drawn at a point without wrapping. The text label is drawn
                ' in its rectangle so long clues wrap inside the cell.
                objLabel.DrawInRectangle = False
                objLabel.Text = (intCurrent + 1) & ". "
                objCell.Labels.Add(objLabel)
                objLabel = New CLabel
                objLabel.DrawInRectangle = True
                ' A word with no clue shows the word itself.
                If objWordList(intCurrent).Clue = String.Empty Then
                    objLabel.Text = objWordList(intCurrent).Word
                Else
                    objLabel.Text = objWordList(intCurrent).Clue
                End If

                objCell.Labels.Add(objLabel)
                Cells.Add(objCell)
            Next intCurrent

            ' FormatClues must run first, because ProcessClues places cells by the heights it
            ' calculates.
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
                ' Each cell is half the list width, less 15 units of gap between the columns.
                objCell.Width = (Width / 2) - 15
                objCell.Left = Left
                LabelNumber = objCell.Labels(0)
                LabelNumber.Font = Font
                LabelNumber.FontColor = Color
                LabelNumber.Left = objCell.Left
                ' This width is provisional; ProcessClues measures each number again and sets its
                ' final width.
                LabelNumber.Width = MUtilities.GetStringWidth("999", Font)
                LabelText = objCell.Labels(1)
                LabelText.Font = Font
                LabelText.FontColor = Color
                ' The text label's position and width depend on the number label's width, so that
                ' width must be set first.
                LabelText.Left = objCell.Labels(0).Left + objCell.Labels(0).Width
                LabelText.Width = CInt(objCell.Width - objCell.Labels(0).Width)
                ' The cell height follows the wrapped text height plus 4 units of padding, which
                ' makes rows with long clues taller.
                LabelText.Height = MUtilities.GetLabelHeight(LabelText) + 4
                objCell.Height = LabelText.Height
                intCurrent += 1
            Next
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try

    End Sub

    Private Sub ProcessClues()

        Dim intCurrent, intRows, intCurrentColumn, intCurrentTable, intCount, intClueCount, intColumnClueCount, intColumnClueTotal, intCurrentRow, intColumnCount As Integer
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
            intCurrentRow = 0
            intCurrentColumn = 0
            intCurrentTable = 0
            intClueCount = 0
            intColumnClueCount = 0
            intColumnClueTotal = 0

            Tables.Clear()

            ' One empty table is added for each page up to and including StartingPage, so an index
            ' into Tables is a page number. Draw relies on this with Tables(intPageNumber);
            ' earlier pages hold empty tables and draw nothing.
            For intCurrent = 0 To StartingPage
                objTable = New CTable
                Tables.Add(objTable)
            Next

            intCurrentTable = StartingPage

            'the 1st table already exists, add columns to it
            objTable = Tables(intCurrentTable)
            objTable.Width = Width
            ' The table starts 15 units below StartPageTop and loses the same 15 units of height,
            ' leaving a gap above the list.
            objTable.Height = StartPageHeight - 15
            objTable.Left = Left
            objTable.Top = StartPageTop + 15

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


            ' If the first clue does not fit in the space left on the start page, the whole list
            ' moves to a new page from Parent.AddNewPage. StartingPage is advanced so it names the
            ' page that actually holds the first table.
            If sngCurrentHeightLeft < Cells(0).Height Then
                StartingPage += 1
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

            sngCurrentHeightLeft = objTable.Height
            intRows = MUtilities.EvenDistribution(intCount, 2)
            intCurrentColumn = StartingPage
            intCurrentRow = 0
            intColumnClueCount = 0

            ' intCurrentRow holds the column index, 0 for left and 1 for right. Clues fill the
            ' left column until intRows of them are placed or the height runs out, then fill the
            ' right column from the table top. When the right column is also full, a new page
            ' starts.
            For Each objCell In Cells
                If sngCurrentHeightLeft < objCell.Height Then
                    If intCurrentRow = 0 Then
                        intCurrentRow = 1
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
                        intCurrentRow = 0
                        ' On a new page the remaining clues are split again between its two
                        ' columns. For example, with 40 clues and 30 already placed, intRows is
                        ' recalculated from the 10 that are left.
                        intColumnClueTotal = intCount - intClueCount
                        intRows = MUtilities.EvenDistribution(intColumnClueTotal, 2)
                        intColumnClueCount = 0
                    End If
                End If
                ' Both labels in a cell share the cell's top, so the number and the text sit on
                ' the same line.
                objCell.Top = sngCurrentTop

                For Each objLabel In objCell.Labels
                    objLabel.Top = sngCurrentTop
                Next
                objTable.Columns(intCurrentRow).Cells.Add(objCell)
                sngCurrentTop = objCell.Top + objCell.Height
                objTable.Columns(intCurrentRow).Height += objCell.Height
                sngCurrentHeightLeft -= objCell.Height
                intClueCount += 1
                intColumnClueCount += 1
                If intColumnClueCount = intRows Then
                    ' This guard keeps a count reached while already in the right column from
                    ' sending later clues back to the top. That can happen when the left column
                    ' filled by height before reaching intRows.
                    If intCurrentRow = 0 Then
                        intCurrentRow = 1
                        sngCurrentTop = objTable.Top
                        sngCurrentHeightLeft = objTable.Height
                    End If
                End If
            Next

            ' ActualHeight is the taller of the two columns, which is how much page height the
            ' list really uses. Tables with no cells get 0.
            For Each objTable In Tables
                sngMaxColumnHeight = 0
                For Each objColumn In objTable.Columns
                    If objColumn.Height > sngMaxColumnHeight Then
                        sngMaxColumnHeight = objColumn.Height
                    End If
                Next
                objTable.ActualHeight = sngMaxColumnHeight
            Next

            ' Numbers are assigned again in page, column and cell order. They overwrite those set
            ' in Build, so numbering reads down the left column and then down the right column,
            ' page by page.
            intCurrent = 1
            For Each objTable In Tables
                For Each objColumn In objTable.Columns
                    For Each objCell In objColumn.Cells
                        objCell.Labels(0).Text = intCurrent & ". "
                        intCurrent += 1
                    Next
                Next
            Next

            ' The reference width comes from the widest number expected, so numbers are
            ' right-aligned on their periods. For example, if "99." measures 20 and "7. " measures
            ' 12, the label for 7 starts 8 units into the cell.
            If intCount > 99 Then
                sngStringWidth = MUtilities.GetStringWidth("100.", Font)
            Else
                sngStringWidth = MUtilities.GetStringWidth("99.", Font)
            End If

            For Each objTable In Tables
                For Each objColumn In objTable.Columns
                    For Each objCell In objColumn.Cells
                        objCell.Width = objColumn.Width - 15
                        objCell.Left = objColumn.Left
                        objCell.Labels(0).Width = MUtilities.GetStringWidth(objCell.Labels(0).Text, objCell.Labels(0).Font)
                        objCell.Labels(0).Left = objCell.Left + sngStringWidth - objCell.Labels(0).Width
                        ' The clue text starts 3 units after the number.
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

            If Visible Then
                ' A page number with no table draws nothing.
                If intPageNumber < Tables.Count Then
                    For Each objColumn In Tables(intPageNumber).Columns
                        For Each objCell In objColumn.Cells
                            For Each objLabel In objCell.Labels
                                ' The zoom is applied first and the offset after, so offsets are
                                ' in zoomed units. The font size is scaled by the same zoom so the
                                ' text keeps its place in the layout.
                                sngLeft = (objLabel.Left * sngZoom) - intLeftOffSet
                                sngTop = (objLabel.Top * sngZoom) - intTopOffSet
                                sngWidth = (objLabel.Width * sngZoom)
                                sngHeight = objLabel.Height * sngZoom
                                Dim r As New RectangleF(sngLeft, sngTop, sngWidth, sngHeight)

                                rectBoundingBox = r

                                objFont = New Font(objLabel.Font.Name, (objLabel.Font.Size * sngZoom), objLabel.Font.Style)
                                ' The caller's StringFormat is modified for each label, and it
                                ' keeps the last label's alignment afterwards.
                                objStringFormat.LineAlignment = objLabel.Format.LineAlignment
                                objStringFormat.Alignment = objLabel.Format.Alignment
                                objSolidBrush = New SolidBrush(objLabel.FontColor)

                                If objLabel.DrawInRectangle Then
                                    objGraphics.DrawString(objLabel.Text, objFont, objSolidBrush, rectBoundingBox, objStringFormat)
                                Else
                                    objGraphics.DrawString(objLabel.Text, objFont, objSolidBrush, sngLeft, sngTop, objStringFormat)
                                End If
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

Public Class CDocumentProperties
    Inherits CPropertiesBase

    Private m_strModuleName As String = "CDocumentProperties"
    Private _printerName As String = String.Empty
    Private _paperSource As String = String.Empty
    ''' <summary>
    ''' Sizes and margins use the hundredths-of-an-inch units of System.Drawing.Printing. Letter is
    ''' 850 by 1100, and each margin defaults to one inch.
    ''' </summary>
    Private _paperName As String = "Letter"
    Private _paperWidth As Integer = 850
    Private _paperHeight As Integer = 1100
    Private _landscape As Boolean = False
    ''' <summary>
    ''' The bounds default to the full paper size.
    ''' </summary>
    Private _boundsWidth As Integer = 850
    Private _boundsHeight As Integer = 1100
    Private _marginsLeft As Integer = 100
    Private _marginsRight As Integer = 100
    Private _marginsTop As Integer = 100
    Private _marginsBottom As Integer = 100

    ''' <summary>
    ''' Browsable(False) hides these settings from a PropertyGrid.
    ''' </summary>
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
