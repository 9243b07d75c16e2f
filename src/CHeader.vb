' Lays out and paints a page header made of seven text labels, three rule lines, a picture and an
' answer-key mark. The constructor creates the labels and lines once. UpdatePrimary (first page)
' or UpdateAdditional (later pages) then places every element from the left, top and width passed
' in and computes Height. Draw paints that layout, scaling by a zoom factor and shifting by scroll
' offsets. Both update methods write a placeholder back into the properties object they receive,
' marking the field that holds the automatic date or page number so the next call can clear it
' before choosing again.
Option Strict On
Option Explicit On 

Public Class CHeader

    ''' <summary>
    ''' Passed to HandleException so errors are tagged with this class.
    ''' </summary>
    Private m_strModuleName As String = "CHeader"
    ''' <summary>
    ''' Seven labels. UpdatePrimary treats index 0 to 3 as the four fields, 4 as the title, 5 as the
    ''' quotation and 6 as the instructions, while UpdateAdditional fills only 0 to 2.
    ''' </summary>
    Private _labels As CLabelCollection = New CLabelCollection
    ''' <summary>
    ''' Three rules: the first under the row of fields 1 and 2, the second under fields 3 and 4, and
    ''' the third under the title; UpdateAdditional uses only the first.
    ''' </summary>
    Private _lines As CLineCollection = New CLineCollection
    Private _picture As CPicture = New CPicture
    ''' <summary>
    ''' Answer-key mark, drawn 70 by 70 either centred on the picture or in the header's top-right
    ''' corner, and painted only when answers are shown.
    ''' </summary>
    Private _answerKeyImage As CPicture = New CPicture

    Public Property Labels() As CLabelCollection
        Get
            Return _labels
        End Get
        Set(ByVal _labels As CLabelCollection)
            Me._labels = _labels
        End Set
    End Property
    Public Property Lines() As CLineCollection
        Get
            Return _lines
        End Get
        Set(ByVal _lines As CLineCollection)
            Me._lines = _lines
        End Set
    End Property
    Public Property Picture() As CPicture
        Get
            Return _picture
        End Get
        Set(ByVal _picture As CPicture)
            Me._picture = _picture
        End Set
    End Property
    Public Property AnswerKeyImage() As CPicture
        Get
            Return _answerKeyImage
        End Get
        Set(ByVal _answerKeyImage As CPicture)
            Me._answerKeyImage = _answerKeyImage
        End Set
    End Property
    ''' <summary>
    ''' The getter (like Height, Left, Top and Bottom) reads a negative stored value as 0; the field
    ''' keeps the negative number, so setting -5 reads back as 0.
    ''' </summary>
    Public Property Width() As Single
        Get
            If _sngWidth < 0 Then
                Return 0
            Else
                Return _sngWidth
            End If
        End Get
        Set(ByVal _sngWidth As Single)
            Me._sngWidth = _sngWidth
        End Set
    End Property
    Public Property Height() As Single
        Get
            If _sngHeight < 0 Then
                Return 0
            Else
                Return _sngHeight
            End If
        End Get
        Set(ByVal _sngHeight As Single)
            Me._sngHeight = _sngHeight
        End Set
    End Property
    Public Property Left() As Single
        Get
            If _sngLeft < 0 Then
                Return 0
            Else
                Return _sngLeft
            End If
        End Get
        Set(ByVal _sngLeft As Single)
            Me._sngLeft = _sngLeft
        End Set
    End Property
    Public Property Top() As Single
        Get
            If _sngTop < 0 Then
                Return 0
            Else
                Return _sngTop
            End If
        End Get
        Set(ByVal _sngTop As Single)
            Me._sngTop = _sngTop
        End Set
    End Property
    Public Property Bottom() As Single
        Get
            If _sngBottom < 0 Then
                Return 0
            Else
                Return _sngBottom
            End If

        End Get
        Set(ByVal _sngBottom As Single)
            Me._sngBottom = _sngBottom
        End Set
    End Property
    ''' <summary>
    ''' Stays False until an update method runs; Draw paints nothing while it is False.
    ''' </summary>
    Public Property Visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal _blnVisible As Boolean)
            Me._visible = _blnVisible
        End Set
    End Property
    Public Property PageNumber() As Integer
        Get
            Return _intPageNumber
        End Get
        Set(ByVal _intPageNumber As Integer)
            Me._intPageNumber = _intPageNumber
        End Set
    End Property

    ''' <summary>
    ''' Page numbers are stored one-based: passing 0 gives PageNumber 1, which UpdateAdditional
    ''' shows as "- 1 -". Every label is created with LineAlignment Far, so text sits at the bottom
    ''' of its rectangle.
    ''' </summary>
    Public Sub New(ByVal intPageNumber As Integer)
        Try

            PageNumber = intPageNumber + 1

            Dim intIndex As Integer
            ' Creates labels 0 through 6; the Select Case in UpdatePrimary expects these seven
            ' indices.
            For intIndex = 0 To 6
                Dim obj As CLabel = New CLabel()
                obj.Format.LineAlignment = StringAlignment.Far
                Labels.Add(obj)
            Next intIndex

            For intIndex = 0 To 2
                Dim obj As CLine = New CLine
                Lines.Add(obj)
            Next intIndex

        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
    ''' <summary>
    ''' These fields are declared below the constructor, but VB runs field initializers before any
    ''' constructor body, so they are already zero when New runs.
    ''' </summary>
    Private _sngLeft As Single = 0, _sngTop As Single = 0, _sngWidth As Single = 0, _sngHeight As Single = 0, _sngBottom As Single = 0
    Private _visible As Boolean = False
    Private _intPageNumber As Integer = 0

    ''' <summary>
    ''' Lays out the first-page header. The picture is sized first because its width decides the
    ''' text column. Labels are then placed top to bottom, each from the one above it, followed by
    ''' the rules under each row and finally Height. The properties object is modified so the
    ''' auto-date placeholder follows the chosen field.
    ''' </summary>
    Public Sub UpdatePrimary(ByVal sngLeft As Single, ByVal sngTop As Single, ByVal sngWidth As Single, ByVal objProperties As CHeaderFirstPageProperties)
        Try
            Me.Width = sngWidth
            Me.Top = sngTop
            Me.Left = sngLeft
            Dim objBitmap As Bitmap
            Dim sngTotalHeight As Single
            ' A hidden header gets zero height and returns early; the labels keep their earlier
            ' layout, but Draw skips them because Visible is False.
            If objProperties.HeaderVisible = "No" Then
                Me.Visible = False
                Me.Height = 0
                Return
            Else
                Me.Visible = True
            End If
            'find auto date



            If objProperties.Fields.Field1 = "Auto Date" Then
                ' A field that still holds the placeholder from an earlier call is cleared, so the
                ' date appears only in the field chosen now. For example, if the auto date moves
                ' from field 1 to field 3, field 1 becomes empty.
                objProperties.Fields.Field1 = String.Empty
            End If
            If objProperties.Fields.Field2 = "Auto Date" Then
                objProperties.Fields.Field2 = String.Empty
            End If
            If objProperties.Fields.Field3 = "Auto Date" Then
                objProperties.Fields.Field3 = String.Empty
            End If
            If objProperties.Fields.Field4 = "Auto Date" Then
                objProperties.Fields.Field4 = String.Empty
            End If

            ' The array holds the text to display, while the properties keep the placeholder. The
            ' selected field therefore shows the real date, but its stored value is only "Auto
            ' Date".
            Dim arrFields(3) As String

            arrFields(0) = objProperties.Fields.Field1
            arrFields(1) = objProperties.Fields.Field2
            arrFields(2) = objProperties.Fields.Field3
            arrFields(3) = objProperties.Fields.Field4
            If objProperties.Fields.AutoDateField <> "None" Then

                Dim strTemp As String
                ' The "D" pattern is the current culture's long date format.
                strTemp = Date.Today.ToString("D", System.Globalization.DateTimeFormatInfo.CurrentInfo)

                ' A result from 0 to 3 picks the field that shows the date; any other value leaves
                ' all four fields as typed.
                Select Case GetFieldNumber(objProperties.Fields.AutoDateField)
                    Case 0
                        objProperties.Fields.Field1 = "Auto Date"
                        arrFields(0) = strTemp


                    Case 1
                        objProperties.Fields.Field2 = "Auto Date"
                        arrFields(1) = strTemp
                    Case 2
                        objProperties.Fields.Field3 = "Auto Date"
                        arrFields(2) = strTemp
                    Case 3
                        objProperties.Fields.Field4 = "Auto Date"
                        arrFields(3) = strTemp

                End Select
            End If

            ' Only the exact string "Yes" turns the mark on; any other value hides it.
            Me.AnswerKeyImage.Visible = False
            If objProperties.AnswerKeyImage = "Yes" Then
                Me.AnswerKeyImage.Visible = True
            End If


            ' Picture visibility is reset on every call, so turning the picture off takes effect
            ' on the next layout.
            Me.Picture.Visible = False
            If objProperties.HeaderPicture.PictureVisible = "Yes" Then

                Me.Picture.Visible = True
                Dim strImageFilePath As String
                strImageFilePath = objProperties.HeaderPicture.ImagePath

                ' If the file exists it is loaded and saved back into the properties, so a later
                ' call can fall back to it after the file moves. If the file is missing, the
                ' previously stored picture is used. A failed load or cast is ignored and leaves
                ' objBitmap as Nothing.
                If strImageFilePath <> String.Empty Then
                    If System.IO.File.Exists(strImageFilePath) Then
                        Try
                            objBitmap = New Bitmap(strImageFilePath)
                            objProperties.HeaderPicture.Picture = objBitmap

                        Catch ex As Exception
                        End Try
                    Else
                        Try
                            objBitmap = CType(objProperties.HeaderPicture.Picture, Bitmap)
                        Catch ex As Exception
                        End Try
                    End If
                End If
                If objBitmap Is Nothing Then 'this can happen if the default file is no longer in the same location.
                    ' Falls back to a copy of the workspace's default header image, which is also
                    ' stored as the properties' picture.
                    objBitmap = New Bitmap(MStart.Workspace.picHeaderDefaultImage.Image)
                    objProperties.HeaderPicture.Picture = MStart.Workspace.picHeaderDefaultImage.Image
                End If
                ' The picture must fit in a 260 by 190 box. Tall images are scaled by height and
                ' others by width. Both sides use the same factor, so the aspect ratio holds, and
                ' small images are enlarged: 100x50 becomes 260x130.
                Dim sngMaxHeight As Single = 190
                Dim sngMaxWidth As Single = 260
                Me.Picture.Image = objBitmap
                Dim sngImageHeight As Single = Picture.Image.Size.Height
                Dim sngImageWidth As Single = Picture.Image.Size.Width
                Dim dblPCT As Double
                If sngImageHeight > sngImageWidth Then
                    dblPCT = sngMaxHeight / sngImageHeight
                Else
                    dblPCT = sngMaxWidth / sngImageWidth
                End If

                Dim objDrawSize As Size
                objDrawSize = New Size(CInt(sngImageWidth * dblPCT), CInt(sngImageHeight * dblPCT))
                ' Scaling a wide image by width can still leave it too tall, so a second pass fits
                ' the height. Example: 400x350 gives a factor of 0.65, which is 260x228 after
                ' rounding. That is over 190, so the factor becomes 190/228 and the result is
                ' 217x190.
                If objDrawSize.Height > sngMaxHeight Then

                    sngImageHeight = objDrawSize.Height
                    sngImageWidth = objDrawSize.Width
                    dblPCT = sngMaxHeight / objDrawSize.Height
                    objDrawSize = New Size(CInt(sngImageWidth * dblPCT), CInt(sngImageHeight * dblPCT))

                End If

                Picture.Width = objDrawSize.Width
                Picture.Height = objDrawSize.Height
                ' Only "Right" right-aligns the picture; any other value puts it at the left.
                ' Align 1 or 0 is read below to place the text column.
                If objProperties.HeaderPicture.PictureAlign = "Right" Then
                    Picture.Align = 1
                    Picture.Left = Me.Left + Me.Width - Picture.Width
                    Picture.Top = Me.Top
                Else
                    Picture.Align = 0
                    Picture.Left = Me.Left
                    Picture.Top = Me.Top
                End If
                ' Centres the 70x70 mark on the picture. For a 260x190 picture at the header's
                ' corner, the mark sits 95 across and 60 down from that corner.
                AnswerKeyImage.Image = MStart.Workspace.picAnswerKeyImage.Image
                AnswerKeyImage.Width = 70
                AnswerKeyImage.Height = 70
                AnswerKeyImage.Top = Me.Picture.Top + (Me.Picture.Height - Me.AnswerKeyImage.Height) / 2
                AnswerKeyImage.Left = Me.Picture.Left + (Me.Picture.Width - Me.AnswerKeyImage.Width) / 2


            End If
            ' With no picture, the mark goes to the header's top-right corner.
            If Me.Picture.Visible = False Then
                If Me.AnswerKeyImage.Visible Then
                    Me.AnswerKeyImage.Image = MStart.Workspace.picAnswerKeyImage.Image
                    Me.AnswerKeyImage.Width = 70
                    Me.AnswerKeyImage.Height = 70
                    Me.AnswerKeyImage.Top = Me.Top
                    Me.AnswerKeyImage.Left = Me.Left + Me.Width - AnswerKeyImage.Width
                End If
            End If
            ' The text block's width leaves a 10 unit gap beside the picture or answer mark. Example:
            ' header width 600 with a 260 wide picture gives a text width of 330.
            Dim sngTotals(7) As Single
            Dim sngTextLeft As Single
            Dim sngTextWidth As Single
            ' A right-aligned picture leaves the text starting at the header's left edge. A
            ' left-aligned one pushes the text past the picture plus the 10 unit gap.
            If Picture.Visible Then

                sngTextWidth = Me.Width - Picture.Width - 10

                If Picture.Align = 0 Then ' left

                    sngTextLeft = Me.Left + Picture.Width + 10
                Else
                    sngTextLeft = Me.Left
                End If

            Else
                sngTextLeft = Me.Left

                If AnswerKeyImage.Visible Then
                    ' Room for the mark is reserved only when answers are shown, because Draw
                    ' paints the mark only then; otherwise the text uses the full width.
                    If [Global].ShowAnswers Then
                        sngTextWidth = Me.Width - AnswerKeyImage.Width - 10
                    Else
                        sngTextWidth = Me.Width
                    End If
                Else
                    sngTextWidth = Me.Width


                End If


            End If

            Dim sngLineWidth As Single
            ' The rule thickness is added to each row's advance so text below clears the line.
            sngLineWidth = CSng(objProperties.Lines.LineWidth)

            ' Each label's top is built from tops and totals set earlier in this loop; for
            ' example, field 3 needs sngTotals(1) from fields 1 and 2. The loop therefore depends
            ' on labels being visited in index order. The sngTotals slots 1 to 5 hold the advances
            ' of the field rows, title, quotation and instructions.
            For Each obj As CLabel In Labels
                Select Case obj.Index
                    Case 0 'Field 1

                        obj.Text = arrFields(0)
                        obj.Font = objProperties.Fields.MyFieldsFont
                        obj.FontColor = objProperties.Fields.MyFieldsColor


                        obj.Left = sngTextLeft
                        obj.Width = sngTextWidth / 2
                        obj.DrawInRectangle = True
                        obj.Top = Me.Top
                        obj.Height = GetLabelHeight(obj)
                        ' Row advance is the label height plus 2 plus the rule width; a 20-high
                        ' label with a 1 wide rule gives 23.
                        sngTotals(1) = obj.Height + 2 + sngLineWidth
                    Case 1 'Field 2
                        obj.Text = arrFields(1)

                        obj.Font = objProperties.Fields.MyFieldsFont
                        obj.FontColor = objProperties.Fields.MyFieldsColor
                        obj.Left = sngTextLeft + sngTextWidth / 2
                        obj.Width = sngTextWidth / 2
                        obj.DrawInRectangle = True
                        obj.Top = Me.Top

                        obj.Height = GetLabelHeight(obj)
                        ' Field 2 replaces the row advance only when it is taller than field 1, so
                        ' the row always advances by its taller label.
                        If obj.Height > Me.Labels(0).Height Then sngTotals(1) = obj.Height + 2 + sngLineWidth
                    Case 2 'Field 3

                        obj.Text = arrFields(2)

                        obj.Font = objProperties.Fields.MyFieldsFont
                        obj.FontColor = objProperties.Fields.MyFieldsColor
                        obj.Left = sngTextLeft
                        obj.Width = sngTextWidth / 2
                        obj.DrawInRectangle = True
                        ' The second field row starts one row advance below field 1.
                        obj.Top = Me.Labels(0).Top + sngTotals(1)


                        obj.Height = GetLabelHeight(obj)
                        sngTotals(2) = obj.Height + 2 + sngLineWidth
                    Case 3

                        obj.Text = arrFields(3)

                        obj.Font = objProperties.Fields.MyFieldsFont
                        obj.FontColor = objProperties.Fields.MyFieldsColor
                        obj.Left = sngTextLeft + sngTextWidth / 2
                        obj.Width = sngTextWidth / 2
                        obj.DrawInRectangle = True
                        ' Field 4 shares field 3's top so the two sit side by side.
                        obj.Top = Me.Labels(2).Top

                        obj.Height = GetLabelHeight(obj)
                        If obj.Height > Me.Labels(2).Height Then sngTotals(2) = obj.Height + 2 + sngLineWidth
                    Case 4

                        obj.Text = objProperties.Title.TitleText

                        obj.Font = objProperties.Title.MyTitleFont
                        obj.FontColor = objProperties.Title.MyTitleColor
                        obj.Left = sngTextLeft
                        obj.Width = sngTextWidth
                        obj.DrawInRectangle = True
                        ' The title spans the full text width and starts below the second field
                        ' row.
                        obj.Top = Me.Labels(2).Top + sngTotals(2)

                        obj.Height = GetLabelHeight(obj)

                        ' The title's advance uses a 4-unit spacing instead of 2, plus the rule
                        ' width.
                        sngTotals(3) = obj.Height + 4 + sngLineWidth
                    Case 5

                        ' A hidden quotation is still laid out with empty text, so the
                        ' instructions are still positioned from it; Draw skips labels with empty
                        ' text.
                        If objProperties.Quotation.QuotationVisible = "No" Then
                            obj.Text = String.Empty
                        Else
                            obj.Text = objProperties.Quotation.QuotationText
                        End If

                        obj.Font = objProperties.Quotation.MyQuotationFont
                        obj.FontColor = objProperties.Quotation.MyQuotationColor
                        obj.Left = sngTextLeft
                        obj.Width = sngTextWidth
                        obj.DrawInRectangle = True
                        obj.Top = Me.Labels(4).Top + sngTotals(3)
                        obj.Height = GetLabelHeight(obj)
                        ' No rule sits under the quotation, so its advance adds only 6 units.
                        sngTotals(4) = obj.Height + 6
                    Case 6
                        If objProperties.Instructions.InstructionsVisible = "No" Then
                            obj.Text = String.Empty
                        Else
                            obj.Text = objProperties.Instructions.InstructionsText
                        End If

                        obj.Font = objProperties.Instructions.MyInstructionsFont
                        obj.FontColor = objProperties.Instructions.MyInstructionsColor
                        obj.Left = sngTextLeft
                        obj.Width = sngTextWidth
                        obj.DrawInRectangle = True
                        obj.Top = Me.Labels(5).Top + sngTotals(4)
                        obj.Height = GetLabelHeight(obj)
                        sngTotals(5) = obj.Height + 2
                End Select
            Next

            Dim intIndex As Integer
            For intIndex = 0 To Me.Lines.Count - 1
                ' Every rule takes the shared visibility, width and colour first; the checks below
                ' then turn off the rule for any row that has no text.
                If GetBooleanFromYesNo(objProperties.Lines.LineVisible) Then
                    Me.Lines.Item(intIndex).Visible = True
                Else
                    Me.Lines.Item(intIndex).Visible = False
                End If
                Me.Lines.Item(intIndex).Width = sngLineWidth
                Me.Lines.Item(intIndex).Color = objProperties.Lines.MyLineColor
            Next intIndex

            ' The rule sits under the taller of fields 1 and 2, at top plus height plus half the
            ' rule width plus 1. For a 20-high label at top 0 with a rule 2 wide, Y is 22, so the
            ' stroke covers 21 to 23 and leaves a 1 unit gap.
            If Me.Labels(0).Text <> String.Empty Or Me.Labels(1).Text <> String.Empty Then

                Me.Lines.Item(0).X1 = sngTextLeft

                Me.Lines.Item(0).X2 = sngTextLeft + (sngTextWidth)

                If Me.Labels(0).Height >= Me.Labels(1).Height Then
                    Me.Lines.Item(0).Y1 = Me.Labels(0).Top + Me.Labels(0).Height + Me.Lines.Item(0).Width / 2 + 1
                    Me.Lines.Item(0).Y2 = Me.Labels(0).Top + Me.Labels(0).Height + Me.Lines.Item(0).Width / 2 + 1
                Else
                    Me.Lines.Item(0).Y1 = Me.Labels(1).Top + Me.Labels(1).Height + Me.Lines.Item(0).Width / 2 + 1
                    Me.Lines.Item(0).Y2 = Me.Labels(1).Top + Me.Labels(1).Height + Me.Lines.Item(0).Width / 2 + 1
                End If
            Else
                Me.Lines.Item(0).Visible = False

            End If

            If (Me.Labels(2).Text <> String.Empty) Or (Me.Labels(3).Text <> String.Empty) Then
                Me.Lines.Item(1).X1 = sngTextLeft
                Me.Lines.Item(1).X2 = sngTextLeft + (sngTextWidth)
                If Me.Labels(2).Height >= Me.Labels(3).Height Then
                    Me.Lines.Item(1).Y1 = Me.Labels(2).Top + Me.Labels(2).Height + Me.Lines.Item(1).Width / 2 + 1
                    Me.Lines.Item(1).Y2 = Me.Labels(2).Top + Me.Labels(2).Height + Me.Lines.Item(1).Width / 2 + 1
                Else
                    Me.Lines.Item(1).Y1 = Me.Labels(3).Top + Me.Labels(3).Height + Me.Lines.Item(1).Width / 2 + 1
                    Me.Lines.Item(1).Y2 = Me.Labels(3).Top + Me.Labels(3).Height + Me.Lines.Item(1).Width / 2 + 1
                End If
            Else
                Me.Lines.Item(1).Visible = False
            End If

            ' The third rule is placed under the title only when the title has text.
            If (Me.Labels(4).Text <> String.Empty) Then
                Me.Lines.Item(2).X1 = sngTextLeft
                Me.Lines.Item(2).X2 = sngTextLeft + (sngTextWidth)

                Me.Lines.Item(2).Y1 = Me.Labels(4).Top + Me.Labels(4).Height + Me.Lines.Item(2).Width / 2 + 1
                Me.Lines.Item(2).Y2 = Me.Labels(4).Top + Me.Labels(4).Height + Me.Lines.Item(2).Width / 2 + 1

            Else
                Me.Lines.Item(2).Visible = False
            End If


            ' Height sums the five row advances and then applies a minimum. With a picture it is
            ' at least 190, the picture's maximum height. With only the mark it is at least 80.
            ' Text totalling 150 beside a picture gives a height of 190.
            For intIndex = 1 To 5
                sngTotalHeight += sngTotals(intIndex)
            Next intIndex
            If Picture.Visible Then

                If sngTotalHeight > 190 Then
                    Me.Height = sngTotalHeight
                Else
                    Me.Height = 190
                End If

            Else
                If AnswerKeyImage.Visible Then
                    If sngTotalHeight > 80 Then
                        Me.Height = sngTotalHeight
                    Else
                        Me.Height = 80
                    End If

                Else
                    Me.Height = sngTotalHeight
                End If
            End If

        Catch ex As Exception
            ' Errors are reported here instead of thrown, so the header keeps whatever layout was
            ' reached.
            HandleException(m_strModuleName, ex)

        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Lays out a later-page header as one row of up to three fields in a single font, aligned
    ''' left, centre and right across the full width, with one rule below. The page-number
    ''' placeholder is handled the same way as the auto date.
    ''' </summary>
    Public Sub UpdateAdditional(ByVal sngLeft As Single, ByVal sngTop As Single, ByVal sngWidth As Single, ByVal objProperties As CHeaderSubPageProperties)
        Try
            Me.Width = sngWidth
            Me.Top = sngTop
            Me.Left = sngLeft
            Dim sngTotalHeight As Single

            If objProperties.HeaderVisible = "No" Then
                Me.Visible = False
                Me.Height = 0
                Return
            Else
                Me.Visible = True
            End If
            'find auto page number



            If objProperties.Fields.Field1 = "Auto Page Numbering" Then
                ' A field still holding the page-number placeholder from an earlier call is
                ' cleared, so only the currently chosen field shows the number.
                objProperties.Fields.Field1 = String.Empty
            End If
            If objProperties.Fields.Field2 = "Auto Page Numbering" Then
                objProperties.Fields.Field2 = String.Empty
            End If
            If objProperties.Fields.Field3 = "Auto Page Numbering" Then
                objProperties.Fields.Field3 = String.Empty
            End If

            Dim arrFields(2) As String

            arrFields(0) = objProperties.Fields.Field1
            arrFields(1) = objProperties.Fields.Field2
            arrFields(2) = objProperties.Fields.Field3

            If objProperties.Fields.PageNumbering <> "None" Then
                Select Case GetFieldNumber(objProperties.Fields.PageNumbering)
                    Case 0
                        objProperties.Fields.Field1 = "Auto Page Numbering"
                        ' The page number is shown between dashes; a PageNumber of 3 gives "- 3
                        ' -".
                        arrFields(0) = "- " & Me.PageNumber.ToString & " -"
                    Case 1
                        objProperties.Fields.Field2 = "Auto Page Numbering"
                        arrFields(1) = "- " & Me.PageNumber.ToString & " -"
                    Case 2
                        objProperties.Fields.Field3 = "Auto Page Numbering"
                        arrFields(2) = "- " & Me.PageNumber.ToString & " -"
                End Select

            End If


            ' All seven labels get the fields font, though only the first three receive text here.
            For Each obj As CLabel In Labels

                obj.Font = objProperties.Fields.MyFieldsFont
                obj.FontColor = objProperties.Fields.MyFieldsColor

            Next
            Labels.Item(0).Text = arrFields(0)
            Labels.Item(1).Text = arrFields(1)
            Labels.Item(2).Text = arrFields(2)

            ' All three labels cover the same full-width rectangle, so only their horizontal
            ' alignment keeps the three texts apart.
            Labels.Item(0).Format.Alignment = StringAlignment.Near
            Labels.Item(1).Format.Alignment = StringAlignment.Center
            Labels.Item(2).Format.Alignment = StringAlignment.Far

            Dim booCompute As Boolean
            Dim intIndex As Integer
            Dim sngTopTotal As Single
            booCompute = False
            ' The row gets a height only if some field is non-blank after trimming; otherwise the
            ' height is 0 and the rule sits just below the header top.
            For intIndex = 0 To 2
                If Labels(intIndex).Text.Trim <> String.Empty Then booCompute = True
            Next
            If booCompute Then
                ' Any sample string gives the one-line height of the shared font, so every label
                ' gets the same height regardless of its text.
                sngTopTotal = GetSingleLineStringHeight("Some Text", Labels.Item(0).Font)
            Else
                sngTopTotal = 0
            End If
            For Each obj As CLabel In Labels
                obj.Left = Me.Left
                obj.Width = Me.Width


                obj.Height = sngTopTotal
                obj.Top = Me.Top


            Next
            ' Only the first rule can appear on later pages; the other two are forced off.
            Me.Lines.Item(0).Visible = GetBooleanFromYesNo(objProperties.Line.LineVisible)
            Me.Lines.Item(1).Visible = False
            Me.Lines.Item(2).Visible = False
            Me.Lines.Item(0).Width = CSng(objProperties.Line.LineWidth)
            Me.Lines.Item(0).Color = objProperties.Line.MyLineColor
            Me.Lines.Item(0).X1 = Me.Left
            Me.Lines.Item(0).X2 = Me.Left + Me.Width
            Me.Lines.Item(0).Y1 = Me.Top + sngTopTotal + 1
            Me.Lines.Item(0).Y2 = Me.Top + sngTopTotal + 1

            ' Height covers the text row, the rule and the 1 unit gap. With text 15 high and a
            ' rule 2 wide, the rule lies at top plus 16 and the height is 18.
            Me.Height = sngTopTotal + Me.Lines.Item(0).Width + 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Converts layout units to device units by multiplying by the zoom and subtracting the offset.
    ''' A label left of 100 at zoom 1.5 with offset 20 lands at 130. Items paint in order (rules,
    ''' labels, picture, mark), so later ones cover earlier ones. The caller's StringFormat has its
    ''' alignments overwritten for each label.
    ''' </summary>
    Public Sub Draw(ByVal objGraphics As Graphics, ByVal intLeftOffSet As Integer, ByVal intTopOffSet As Integer, ByVal sngZoom As Single, ByVal objStringFormat As StringFormat)
        Try
            Dim sngWidth As Single = 0
            Dim sngHeight As Single = 0
            Dim sngTempLeft As Single = 0
            Dim sngTempTop As Single = 0

            Dim sngLineWidth As Single = 0
            Dim X1 As Single = 0
            Dim X2 As Single = 0
            Dim Y1 As Single = 0
            Dim Y2 As Single = 0

            If Me.Visible Then

                CatchFontError()

                For Each objLine As CLine In Lines
                    If objLine.Visible Then
                        sngLineWidth = objLine.Width * sngZoom

                        X1 = (objLine.X1) * sngZoom - intLeftOffSet
                        X2 = (objLine.X2) * sngZoom - intLeftOffSet
                        Y1 = (objLine.Y1) * sngZoom - intTopOffSet
                        Y2 = (objLine.Y1) * sngZoom - intTopOffSet

                        Dim objPen As New System.Drawing.Pen(objLine.Color, sngLineWidth)
                        objGraphics.DrawLine(objPen, X1, Y1, X2, Y2)
                        objPen.Dispose()
                    End If

                Next objLine

                For Each objLabel As CLabel In Labels
                    ' Labels with empty text are skipped, which hides blank fields and a hidden
                    ' quotation or instructions.
                    If objLabel.Text <> String.Empty Then

                        sngTempLeft = (objLabel.Left) * sngZoom - intLeftOffSet
                        sngTempTop = (objLabel.Top) * sngZoom - intTopOffSet
                        sngWidth = (objLabel.Width) * sngZoom
                        sngHeight = (objLabel.Height) * sngZoom
                        Dim objTextRectangle As New System.Drawing.RectangleF(sngTempLeft, sngTempTop, sngWidth, sngHeight)

                        ' A new font is built at the zoomed size for each label and disposed after
                        ' drawing, so text scales with the page.
                        Dim objFont As New Font(objLabel.Font.Name, objLabel.Font.Size * sngZoom, objLabel.Font.Style)
                        objStringFormat.LineAlignment = objLabel.Format.LineAlignment
                        objStringFormat.Alignment = objLabel.Format.Alignment
                        Dim objLabelBrush As System.Drawing.SolidBrush
                        objLabelBrush = New System.Drawing.SolidBrush(objLabel.FontColor)
                        objGraphics.DrawString(objLabel.Text, objFont, objLabelBrush, objTextRectangle, objStringFormat)
                        objFont.Dispose()
                        objLabelBrush.Dispose()
                    End If
                Next

                'draw picture here
                If Me.Picture.Visible Then
                    Dim rectDestination As RectangleF
                    ' The whole source image, in pixels, is stretched into the picture's laid-out
                    ' size times the zoom. A failed draw is ignored so the answer mark can still
                    ' be painted.
                    Dim rectSource As New RectangleF(0, 0, Me.Picture.Image.Width, Me.Picture.Image.Height)
                    Dim sngPictureTempLeft As Single = (Me.Picture.Left) * sngZoom - intLeftOffSet
                    Dim sngPictureTempTop As Single = (Me.Picture.Top) * sngZoom - intTopOffSet
                    Dim sngPictureWidth As Single = (Me.Picture.Width) * sngZoom
                    Dim sngPictureHeight As Single = (Me.Picture.Height) * sngZoom


                    rectDestination = New System.Drawing.RectangleF(sngPictureTempLeft, sngPictureTempTop, sngPictureWidth, sngPictureHeight)


                    Try
                        objGraphics.DrawImage(Me.Picture.Image, rectDestination, rectSource, GraphicsUnit.Pixel)

                    Catch ex As Exception
                    End Try

                End If
                'draw answer key image
                If [Global].ShowAnswers Then
                    ' The mark is painted only when answers are shown and UpdatePrimary or
                    ' UpdateAdditional left it visible.
                    If Me.AnswerKeyImage.Visible Then
                        Dim rectDestination As RectangleF


                        sngTempLeft = (Me.AnswerKeyImage.Left) * sngZoom - intLeftOffSet
                        sngTempTop = (Me.AnswerKeyImage.Top) * sngZoom - intTopOffSet


                        rectDestination = New System.Drawing.RectangleF(sngTempLeft, sngTempTop, AnswerKeyImage.Width * sngZoom, AnswerKeyImage.Height * sngZoom)


                        objGraphics.DrawImage(Me.AnswerKeyImage.Image, rectDestination)


                    End If
                End If
            End If

        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try

    End Sub

End Class
