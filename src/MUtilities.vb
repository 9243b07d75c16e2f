''' <summary>
''' Helpers shared by the workspace, the activities and their property classes: folders and
''' settings, fonts and colours kept as strings, text measuring, and small conversions.
''' </summary>
Module MUtilities

#Region " Member Variables "

    ''' <summary>
    ''' Created here, because CatchFontError runs before GetAppSettings replaces it with the stored
    ''' settings.
    ''' </summary>
    Public AppSettings As New CAppSettings

    ''' <summary>
    ''' Holds appsettings.xml and the activity defaults files; set by GetFolderPaths.
    ''' </summary>
    Public ApplicationDataFolder As String = String.Empty

    Public MyDocumentsFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

    ''' <summary>
    ''' Text is measured on this bitmap's surface, so measuring works before and without any form.
    ''' </summary>
    Private m_objMeasureGraphics As Graphics = Graphics.FromImage(New Bitmap(1, 1))

#End Region

#Region " Folders and Settings "

    ''' <summary>
    ''' Sets MyDocumentsFolder and ApplicationDataFolder, the product's folder under the maker's
    ''' folder in My Documents, and creates the latter. Paths are joined with "\" like the callers'.
    ''' </summary>
    Public Sub GetFolderPaths(ByVal strProduct As String)
        MyDocumentsFolder = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ApplicationDataFolder = MyDocumentsFolder & "\Schoolhouse Technologies\" & strProduct
        IO.Directory.CreateDirectory(ApplicationDataFolder)
    End Sub

    ''' <summary>
    ''' Reads appsettings.xml as FWorkspace.SaveAppSettings writes it. A missing, empty or broken
    ''' file gives the default settings.
    ''' </summary>
    Public Sub GetAppSettings()
        Dim strXMLFile As String = ApplicationDataFolder & "\appsettings.xml"
        Try
            If IO.File.Exists(strXMLFile) Then
                Using stmReader As New IO.StreamReader(strXMLFile)
                    Dim objSerializer As New Xml.Serialization.XmlSerializer(GetType(CAppSettings))
                    AppSettings = CType(objSerializer.Deserialize(stmReader), CAppSettings)
                End Using
            Else
                AppSettings = New CAppSettings
            End If
        Catch exc As Exception
            AppSettings = New CAppSettings
        End Try
    End Sub

    ''' <summary>
    ''' Creates strTarget, then copies each strExtension file of strSource that strTarget does not
    ''' have yet, so the user's own files are never overwritten. A missing source is not an error.
    ''' </summary>
    Public Sub PlaceFiles(ByVal strSource As String, ByVal strTarget As String, ByVal strExtension As String)
        Dim strTargetFile As String
        IO.Directory.CreateDirectory(strTarget)
        If Not IO.Directory.Exists(strSource) Then Exit Sub
        For Each strFile As String In IO.Directory.GetFiles(strSource, "*" & strExtension)
            strTargetFile = IO.Path.Combine(strTarget, IO.Path.GetFileName(strFile))
            If Not IO.File.Exists(strTargetFile) Then
                IO.File.Copy(strFile, strTargetFile)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes a Property element (Name, Type, Value) for each public property of objProperties, in
    ''' the order LoadActivitySettings reads them. A property class value is written as its own
    ''' Property elements inside; Font, Color and Image values are derived from strings and get no
    ''' Value.
    ''' </summary>
    Public Sub SaveProperties(ByVal objXMLTextWriter As Xml.XmlTextWriter, ByVal objProperties As Object)
        Dim objValue As Object
        For Each objProperty As Reflection.PropertyInfo In objProperties.GetType.GetProperties
            objXMLTextWriter.WriteStartElement("Property")
            objXMLTextWriter.WriteElementString("Name", objProperty.Name)
            objXMLTextWriter.WriteElementString("Type", objProperty.PropertyType.Name)
            Select Case objProperty.PropertyType.Name
                Case "Font", "Color", "Image", "Bitmap"
                    'Not saved.
                Case Else
                    objValue = objProperty.GetValue(objProperties, Nothing)
                    If TypeOf objValue Is CPropertiesBase Then
                        SaveProperties(objXMLTextWriter, objValue)
                    Else
                        objXMLTextWriter.WriteElementString("Value", Convert.ToString(objValue))
                    End If
            End Select
            objXMLTextWriter.WriteEndElement()
        Next
    End Sub

#End Region

#Region " Fonts and Colours "

    ''' <summary>
    ''' Missing font families are replaced by the runtime when a Font is made from a short string
    ''' (GetFontFromShortString), so there is nothing to repair here.
    ''' </summary>
    Public Sub CatchFontError()
    End Sub

    ''' <summary>
    ''' The default fonts come from the property classes as short strings; see CatchFontError.
    ''' </summary>
    Public Sub CheckDefaultFonts()
    End Sub

    ''' <summary>
    ''' The requested font, or a generic sans-serif font of that size and style when the family
    ''' cannot give it.
    ''' </summary>
    Public Function GetSafeFont(ByVal strName As String, ByVal sngSize As Single, ByVal objStyle As FontStyle) As Font
        Try
            Return New Font(strName, sngSize, objStyle)
        Catch exc As Exception
            Return New Font(FontFamily.GenericSansSerif, sngSize, objStyle)
        End Try
    End Function

    Public Function GetGenericFont(ByVal sngSize As Single) As Font
        Return New Font(FontFamily.GenericSansSerif, sngSize)
    End Function

    ''' <summary>
    ''' The short font string is "Name, Size pt" followed by ", style=Bold, Italic" when the font
    ''' has a style, with the size in invariant culture: "Arial, 12pt, style=Bold".
    ''' </summary>
    Public Function GetShortStringFromFont(ByVal objFont As Font) As String
        Return GetShortString(objFont.Name, objFont.Size, objFont.Style)
    End Function

    Public Function GetFontFromShortString(ByVal strFont As String) As Font
        Dim strName As String = String.Empty
        Dim sngSize As Single
        Dim objStyle As FontStyle
        ParseShortFontString(strFont, strName, sngSize, objStyle)
        Return GetSafeFont(strName, sngSize, objStyle)
    End Function

    ''' <summary>
    ''' Brings a font string read from a file into the short form. Throws when it is not one.
    ''' </summary>
    Public Function GetShortFontString(ByVal strFont As String) As String
        Dim strName As String = String.Empty
        Dim sngSize As Single
        Dim objStyle As FontStyle
        ParseShortFontString(strFont, strName, sngSize, objStyle)
        Return GetShortString(strName, sngSize, objStyle)
    End Function

    Private Function GetShortString(ByVal strName As String, ByVal sngSize As Single, ByVal objStyle As FontStyle) As String
        Dim strFont As String = strName & ", " & sngSize.ToString(Globalization.CultureInfo.InvariantCulture) & "pt"
        If objStyle <> FontStyle.Regular Then
            strFont &= ", style=" & objStyle.ToString
        End If
        Return strFont
    End Function

    ''' <summary>
    ''' Reads "Name, Size[pt][, style=]Style[, Style]..."; the style names are those of FontStyle.
    ''' </summary>
    Private Sub ParseShortFontString(ByVal strFont As String, ByRef strName As String, ByRef sngSize As Single, ByRef objStyle As FontStyle)
        Dim strParts() As String = strFont.Split(","c)
        Dim strPart As String
        strName = strParts(0).Trim
        sngSize = Single.Parse(strParts(1).Trim.Replace("pt", ""), Globalization.CultureInfo.InvariantCulture)
        objStyle = FontStyle.Regular
        For i As Integer = 2 To strParts.Length - 1
            strPart = strParts(i).Trim.Replace("style=", "")
            objStyle = objStyle Or CType([Enum].Parse(GetType(FontStyle), strPart, True), FontStyle)
        Next
    End Sub

    ''' <summary>
    ''' A named colour gives its name ("Red"); any other gives "R, G, B", or "A, R, G, B" when it is
    ''' not opaque.
    ''' </summary>
    Public Function GetStringFromColor(ByVal objColor As Color) As String
        If objColor.IsNamedColor Then
            Return objColor.Name
        ElseIf objColor.A = 255 Then
            Return objColor.R & ", " & objColor.G & ", " & objColor.B
        Else
            Return objColor.A & ", " & objColor.R & ", " & objColor.G & ", " & objColor.B
        End If
    End Function

    Public Function GetColorFromString(ByVal strColor As String) As Color
        Dim strParts() As String = strColor.Split(","c)
        Select Case strParts.Length
            Case 3
                Return Color.FromArgb(CInt(strParts(0)), CInt(strParts(1)), CInt(strParts(2)))
            Case 4
                Return Color.FromArgb(CInt(strParts(0)), CInt(strParts(1)), CInt(strParts(2)), CInt(strParts(3)))
            Case Else
                Return Color.FromName(strColor.Trim)
        End Select
    End Function

    ''' <summary>
    ''' Brings a colour string read from a file into the form GetStringFromColor writes.
    ''' </summary>
    Public Function GetShortColorString(ByVal strColor As String) As String
        Return GetStringFromColor(GetColorFromString(strColor))
    End Function

#End Region

#Region " Text Measuring "

    Public Function GetStringWidth(ByVal strText As String, ByVal objFont As Font) As Single
        Return m_objMeasureGraphics.MeasureString(strText, objFont).Width
    End Function

    Public Function GetSingleLineStringHeight(ByVal strText As String, ByVal objFont As Font) As Single
        Return m_objMeasureGraphics.MeasureString(strText, objFont).Height
    End Function

    ''' <summary>
    ''' Height of the label's text wrapped to the label's width.
    ''' </summary>
    Public Function GetLabelHeight(ByVal objLabel As CLabel) As Single
        Return m_objMeasureGraphics.MeasureString(objLabel.Text, objLabel.Font, CInt(objLabel.Width)).Height
    End Function

#End Region

#Region " Conversions "

    ''' <summary>
    ''' Items per part when intCount items are spread over intParts parts, rounded up: 9 words in 4
    ''' columns gives 3.
    ''' </summary>
    Public Function EvenDistribution(ByVal intCount As Integer, ByVal intParts As Integer) As Integer
        Return (intCount + intParts - 1) \ intParts
    End Function

    ''' <summary>
    ''' The word numbers in the list box sorted numerically. The array has one slot more than the
    ''' list, because CWordBank.Build reads it from 0 to UBound - 1.
    ''' </summary>
    Public Function GetNumericOrder(ByVal lstNumbers As ListBox) As Integer()
        Dim intCount As Integer = lstNumbers.Items.Count
        Dim intResult(intCount) As Integer
        For i As Integer = 0 To intCount - 1
            intResult(i) = CInt(lstNumbers.Items(i))
        Next
        Array.Sort(intResult, 0, intCount)
        Return intResult
    End Function

    ''' <summary>
    ''' 1 gives "A", 26 "Z", 27 "AA" and so on; 0 gives an empty string.
    ''' </summary>
    Public Function GetLetterForNumber(ByVal intNumber As Integer, ByVal blnUpperCase As Boolean) As String
        Dim strLetters As String = String.Empty
        Do While intNumber > 0
            intNumber -= 1
            strLetters = Chr(65 + intNumber Mod 26) & strLetters
            intNumber \= 26
        Loop
        If blnUpperCase Then Return strLetters
        Return strLetters.ToLower
    End Function

    ''' <summary>
    ''' Applies a TextCaseConverter value ("lowercase", "UPPERCASE", "Original Case"), compared
    ''' without regard to case; any other value keeps the text as it is.
    ''' </summary>
    Public Function GetTextCase(ByVal strText As String, ByVal strTextCase As String) As String
        Select Case strTextCase.ToLower
            Case "lowercase"
                Return strText.ToLower
            Case "uppercase"
                Return strText.ToUpper
            Case Else
                Return strText
        End Select
    End Function

    Public Function GetBooleanFromYesNo(ByVal strValue As String) As Boolean
        Return String.Equals(strValue, "Yes", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Reads Boolean.ToString output; anything else is False.
    ''' </summary>
    Public Function GetBooleanFromString(ByVal strValue As String) As Boolean
        Dim blnValue As Boolean
        Boolean.TryParse(strValue, blnValue)
        Return blnValue
    End Function

    ''' <summary>
    ''' Numbers are written in the culture of the machine that saved them, so "." and "," are
    ''' both taken as the decimal mark.
    ''' </summary>
    Public Function GetLocalSingle(ByVal strValue As String) As Single
        Return Single.Parse(strValue.Replace(","c, "."c), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The 0-based field of a position: "Top Left", "Top Right", "Bottom Left", "Bottom Right"
    ''' (AutoDateFieldConverter) and "Left", "Center", "Right" (PageNumberConverter). "None" gives -1.
    ''' </summary>
    Public Function GetFieldNumber(ByVal strPosition As String) As Integer
        Select Case strPosition
            Case "Top Left", "Left"
                Return 0
            Case "Top Right", "Center"
                Return 1
            Case "Bottom Left", "Right"
                Return 2
            Case "Bottom Right"
                Return 3
            Case Else
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' The plain encoding of the stored bad word list: the letters a-z and A-Z move 13 places
    ''' (ROT13), everything else stays, so the same call encodes and decodes.
    ''' </summary>
    Public Function SimpleCrypt(ByVal strText As String) As String
        Dim chrText() As Char = strText.ToCharArray
        For intIndex As Integer = 0 To chrText.Length - 1
            Select Case chrText(intIndex)
                Case "a"c To "m"c, "A"c To "M"c
                    chrText(intIndex) = ChrW(AscW(chrText(intIndex)) + 13)
                Case "n"c To "z"c, "N"c To "Z"c
                    chrText(intIndex) = ChrW(AscW(chrText(intIndex)) - 13)
            End Select
        Next
        Return New String(chrText)
    End Function

#End Region

#Region " Host "

    ''' <summary>
    ''' Processes pending window messages for about intMilliseconds.
    ''' </summary>
    Public Sub PauseForEvents(ByVal intMilliseconds As Integer)
        Dim dtmEnd As DateTime = DateTime.Now.AddMilliseconds(intMilliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While DateTime.Now < dtmEnd
    End Sub

    ''' <summary>
    ''' Masks the floating point exceptions that some printer drivers and controls turn on (the C
    ''' runtime's default control word). The C runtime DLL exists only on Windows; elsewhere the
    ''' call fails and is skipped.
    ''' </summary>
    Public Sub FixFPU()
        Try
            SafeNativeMethods._controlfp(&H9001F, &HFFFFF)
        Catch exc As Exception
            'No msvcr71.dll (Mono): nothing to fix.
        End Try
    End Sub

    ''' <summary>
    ''' File > Export Page As (hidden menu item): saves the page shown as a picture, drawn like the
    ''' preview at full size (100 pixels per inch), answers included when they are shown.
    ''' </summary>
    Public Sub ExportImage(ByVal objActivity As CActivity)
        Dim dlgSave As New SaveFileDialog
        Dim objBitmap As Bitmap
        Dim objFormats() As Imaging.ImageFormat = {Imaging.ImageFormat.Png, Imaging.ImageFormat.Jpeg, Imaging.ImageFormat.Bmp}
        Try
            dlgSave.Filter = "PNG Image (*.png)|*.png|JPEG Image (*.jpg)|*.jpg|Bitmap (*.bmp)|*.bmp"
            dlgSave.FileName = IO.Path.GetFileNameWithoutExtension(objActivity.ActivityTitle)
            If dlgSave.ShowDialog <> DialogResult.OK Then Exit Sub

            objBitmap = New Bitmap(objActivity.DocumentProperties.BoundsWidth, objActivity.DocumentProperties.BoundsHeight)
            Using objGraphics As Graphics = Graphics.FromImage(objBitmap)
                objActivity.PageDraw(objActivity.Pages.Item(objActivity.CurrentPage), objGraphics, 0, 0, 1, True)
            End Using
            objBitmap.SetResolution(100, 100)
            objBitmap.Save(dlgSave.FileName, objFormats(dlgSave.FilterIndex - 1))
            objBitmap.Dispose()
        Catch exc As Exception
            HandleException("MUtilities", exc)
        End Try
    End Sub

    Public Function PrinterInstalled() As Boolean
        Return Printing.PrinterSettings.InstalledPrinters.Count > 0
    End Function

    ''' <summary>
    ''' Page setup and printing check PrinterInstalled themselves, so a missing printer is only
    ''' noted on standard error here, without a message box.
    ''' </summary>
    Public Sub CheckPrinterSettings()
        Try
            If Not PrinterInstalled() Then
                Console.Error.WriteLine("No printer is installed: page setup and printing are not available.")
            End If
        Catch exc As Exception
            'Start-up goes on without a printer check.
        End Try
    End Sub

#End Region

End Module

''' <summary>
''' Start-up adjustment of the printer settings.
''' </summary>
Public Class PrintAdjust

    ''' <summary>
    ''' Nothing to adjust: the caller's PrinterSettings is a local object that is dropped
    ''' afterwards, and each activity fits its own page settings to the printer (GetPrintSettings).
    ''' </summary>
    Public Shared Sub FixPrinterSettings(ByVal objPrinterSettings As Printing.PrinterSettings)
    End Sub

End Class
