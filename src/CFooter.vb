''' <summary>
''' Lays out and paints a page footer made of three text labels and a horizontal rule above them.
''' Update takes the page's left, bottom and width plus a first-page or subsequent-page properties
''' object. It decides whether the footer shows, sizes every label to one text line, and derives the
''' footer's Top and Height and the rule's endpoints. Draw then scales that page geometry by the
''' zoom factor and shifts it by the scroll offsets to paint it, so Update must run first.
''' Exceptions in every method are passed to HandleException instead of propagating.
''' </summary>
Public Class CFooter
	Private m_strModuleName As String = "CFooter"

   Public Property Labels() As CLabelCollection = New CLabelCollection

   Public Property Line() As CLine = New CLine

   ''' <summary>
   ''' The getter reports any negative stored value as 0, while the setter stores whatever it
   ''' receives. Height, Left, Top and Bottom follow the same rule.
   ''' </summary>
   Public Property Width() As Single
     Get
       If _sngWidth < 0 Then
         Return 0
       Else
         Return _sngWidth
       End If
     End Get
     Set(ByVal Value As Single)
       _sngWidth = Value
     End Set
   End Property
   Private _sngWidth As Single = 0

   Public Property Height() As Single
     Get
       If _sngHeight < 0 Then
         Return 0
       Else
         Return _sngHeight
       End If
     End Get
     Set(ByVal Value As Single)
       _sngHeight = Value
     End Set
   End Property
   Private _sngHeight As Single = 0

   Public Property Left() As Single
     Get
       If _sngLeft < 0 Then
         Return 0
       Else
         Return _sngLeft
       End If
     End Get
     Set(ByVal Value As Single)
       _sngLeft = Value
     End Set
   End Property
   Private _sngLeft As Single = 0

   Public Property Top() As Single
     Get
       If _sngTop < 0 Then
         Return 0
       Else
         Return _sngTop
       End If
     End Get
     Set(ByVal Value As Single)
       _sngTop = Value
     End Set
   End Property
   Private _sngTop As Single = 0

   Public Property Bottom() As Single
     Get
       If _sngBottom < 0 Then
         Return 0
       Else
         Return _sngBottom
       End If
     End Get
     Set(ByVal Value As Single)
       _sngBottom = Value
     End Set
   End Property
   Private _sngBottom As Single = 0

	Public Property Visible() As Boolean
		Get
			Return _visible
		End Get
		Set(ByVal Value As Boolean)
			_visible = Value
		End Set
	End Property
   Private _visible As Boolean = False

   ''' <summary>
   ''' Update and Draw index Labels(0) to Labels(2), so they rely on exactly these three labels
   ''' existing.
   ''' </summary>
   Public Sub New()
     Try
       Dim intIndex As Integer
       For intIndex = 0 To 2
         Dim objLabel As CLabel = New CLabel
         ' Far line alignment keeps each label's text against the bottom edge of its box.
         objLabel.Format.LineAlignment = StringAlignment.Far
         Labels.Add(objLabel)
       Next
       Labels(0).Format.Alignment = StringAlignment.Near
       Labels(1).Format.Alignment = StringAlignment.Center
       Labels(2).Format.Alignment = StringAlignment.Far
     Catch ex As Exception
       HandleException(m_strModuleName, ex)
     End Try
   End Sub

	Public Sub Update(ByVal sngLeft As Single, ByVal sngBottom As Single, _
			ByVal sngWidth As Single, ByVal objProperties As CFooterFirstPageProperties)
		Try
       Width = sngWidth
       Bottom = sngBottom
       Left = sngLeft

       ' Only the exact string "No" hides the footer. Setting Top to Bottom gives it zero height,
       ' while the labels and the rule keep their earlier values. Because this exit is inside the
       ' Try block, the Finally clause still runs.
       If objProperties.FooterVisible = "No" Then
         Visible = False
         Top = Bottom
         Exit Sub
       End If

       ' The flag stays True while fields are read and is cleared in Finally, even after an
       ' exception.
       objProperties.LoadingProperties = True

			Visible = True
       Dim objLabel As CLabel
			For Each objLabel In Labels
         objLabel.Font = GetFontFromShortString(objProperties.Fields.FieldsFont)
				objLabel.FontColor = objProperties.Fields.MyFieldsColor
			Next
       Labels(0).Text = objProperties.Fields.Field1
       Labels(1).Text = objProperties.Fields.Field2
       Labels(2).Text = objProperties.Fields.Field3

       Dim bolAtLeastOneFieldOn As Boolean = False
       Dim intIndex As Integer
       For intIndex = 0 To 2
         ' A field counts as present only if it is non-blank after trimming. If all three are
         ' blank, the text band collapses to zero height and only the rule and gap remain.
         If Labels(intIndex).Text.Trim <> String.Empty Then bolAtLeastOneFieldOn = True
       Next

       Dim sngTempHeight As Single
       If bolAtLeastOneFieldOn Then
         ' All labels were just given the same font, so a single measurement with a fixed sample
         ' string sizes all three.
         sngTempHeight = GetSingleLineStringHeight("Some Text", Labels(0).Font)
       Else
         sngTempHeight = 0
       End If

			For Each objLabel In Labels
				objLabel.Left = Left
         objLabel.Width = Width
         ' Every label covers the same full-width rectangle. Only each label's horizontal
         ' alignment separates left, center and right text.
         objLabel.Height = sngTempHeight
         objLabel.Top = Bottom - objLabel.Height
			Next

			Line.Visible = GetBooleanFromYesNo(objProperties.Line.LineVisible)
       Line.Width = CSng(objProperties.Line.LineWidth)
       Line.Color = objProperties.Line.MyLineColor

       ' The 3 units are a gap between the rule and the text. For example, a text height of 14, a
       ' rule width of 1 and a Bottom of 700 give Height 18 and Top 682. The rule sits at y 682
       ' and the labels span 686 to 700.
       Height = sngTempHeight + Line.Width + 3
       Top = Bottom - Height

       Line.X1 = Left
       Line.X2 = Left + Width
       Line.Y1 = Top
       Line.Y2 = Top
     Catch ex As Exception
       HandleException(m_strModuleName, ex)
     Finally
       objProperties.LoadingProperties = False
		End Try
   End Sub

   ''' <summary>
   ''' Identical to the first-page overload except for the properties type, so any change to the
   ''' layout must be made in both.
   ''' </summary>
   Public Sub Update(ByVal sngLeft As Single, ByVal sngBottom As Single, _
                     ByVal sngWidth As Single, ByVal objProperties As CFooterSubPageProperties)
     Try
       Width = sngWidth
       Bottom = sngBottom
       Left = sngLeft

       If objProperties.FooterVisible = "No" Then
         Visible = False
         Top = Bottom
         Exit Sub
       End If

       objProperties.LoadingProperties = True

       Visible = True
       Dim objLabel As CLabel
       For Each objLabel In Labels
         objLabel.Font = GetFontFromShortString(objProperties.Fields.FieldsFont)
         objLabel.FontColor = objProperties.Fields.MyFieldsColor
       Next
       Labels(0).Text = objProperties.Fields.Field1
       Labels(1).Text = objProperties.Fields.Field2
       Labels(2).Text = objProperties.Fields.Field3

       Dim bolAtLeastOneFieldOn As Boolean = False
       Dim intIndex As Integer
       For intIndex = 0 To 2
         If Labels(intIndex).Text.Trim <> String.Empty Then bolAtLeastOneFieldOn = True
       Next

       Dim sngTempHeight As Single
       If bolAtLeastOneFieldOn Then
         sngTempHeight = GetSingleLineStringHeight("Some Text", Labels(0).Font)
       Else
         sngTempHeight = 0
       End If

       For Each objLabel In Labels
         objLabel.Left = Left
         objLabel.Width = Width
         objLabel.Height = sngTempHeight
         objLabel.Top = Bottom - objLabel.Height
       Next

       Line.Visible = GetBooleanFromYesNo(objProperties.Line.LineVisible)
       Line.Width = CSng(objProperties.Line.LineWidth)
       Line.Color = objProperties.Line.MyLineColor

       Height = sngTempHeight + Line.Width + 3
       Top = Bottom - Height

       Line.X1 = Left
       Line.X2 = Left + Width
       Line.Y1 = Top
       Line.Y2 = Top
     Catch ex As Exception
       HandleException(m_strModuleName, ex)
     Finally
       objProperties.LoadingProperties = False
     End Try
   End Sub

   Public Sub Draw(ByVal objGraphics As Graphics, _
       ByVal intLeftOffSet As Int32, _
       ByVal intTopOffSet As Int32, _
       ByVal sngZoom As Single, _
       ByVal objStringFormat As StringFormat)
     Dim sngHeight As Single = 0
     Dim sngWidth As Single = 0
     Dim sngLeft As Single = 0
     Dim sngTop As Single = 0
     Dim sngX1 As Single = 0
     Dim sngX2 As Single = 0
     Dim sngY1 As Single = 0
     Dim sngY2 As Single = 0
     Dim sngLineWidth As Single = 0
     Try
       ' A hidden footer paints nothing, whatever its labels and rule still hold.
       If Visible = False Then Exit Sub

       CatchFontError()

       If Line.Visible = True Then
         sngLineWidth = Line.Width * sngZoom
         ' Page units convert to screen pixels by multiplying by the zoom and then subtracting the
         ' scroll offset. For example, X1 50 at zoom 2 with offset 30 gives 70.
         sngX1 = Line.X1 * sngZoom - intLeftOffSet
         sngX2 = Line.X2 * sngZoom - intLeftOffSet
         sngY1 = Line.Y1 * sngZoom - intTopOffSet
         ' Both ends use Y1, which draws a horizontal rule.
         sngY2 = Line.Y1 * sngZoom - intTopOffSet
         Dim objPen As Pen = New Pen(Line.Color, sngLineWidth)
         objGraphics.DrawLine(objPen, sngX1, sngY1, sngX2, sngY2)
         objPen.Dispose()
       End If

       Dim rect As RectangleF
			Dim objLabel As CLabel
			For Each objLabel In Labels
				sngLeft = (objLabel.Left * sngZoom) - intLeftOffSet
				sngTop = (objLabel.Top * sngZoom) - intTopOffSet
				sngWidth = objLabel.Width * sngZoom
				sngHeight = objLabel.Height * sngZoom
         rect = New RectangleF(sngLeft, sngTop, sngWidth, sngHeight)
         ' The font size is scaled by the zoom so the text grows with the layout. A new font and
         ' brush are made for each label and disposed after drawing.
         Dim objFont As Font = New Font(objLabel.Font.Name, objLabel.Font.Size * sngZoom, objLabel.Font.Style)
         ' The caller's StringFormat is changed in place and is left holding the last label's
         ' alignment.
         objStringFormat.LineAlignment = objLabel.Format.LineAlignment
         objStringFormat.Alignment = objLabel.Format.Alignment
         Dim objSolidBrush As SolidBrush = New SolidBrush(objLabel.FontColor)
         objGraphics.DrawString(objLabel.Text, objFont, objSolidBrush, rect, objStringFormat)
         objFont.Dispose()
         objSolidBrush.Dispose()
       Next
     Catch ex As Exception
       HandleException(m_strModuleName, ex)
     End Try
   End Sub


 End Class
