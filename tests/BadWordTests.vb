''' <summary>
''' The bad word list as FBadWordOptions stores it, checked by the worksheet's BadWordCheck.
''' </summary>
Public Class BadWordTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        AppSettings.BadWordList.Clear()
    End Sub

    ''' <summary>
    ''' Runs the check on a worksheet whose grid lines are the given strings and returns the
    ''' message it shows (closed from a timer), or Nothing.
    ''' </summary>
    Private Shared Function CheckLines(ByVal ParamArray strLines() As String) As String
        Dim objActivity As New CWordSearchActivity
        Dim objColumn As New CColumn
        Dim lstTexts As New List(Of String)

        For Each strLine As String In strLines
            Dim objRow As New CRow
            For Each chrLetter As Char In strLine
                objRow.Labels.Add(New CLabel With {.Text = chrLetter})
            Next
            objColumn.Rows.Add(objRow)
        Next
        objActivity.GridOverlay.Columns.Clear()
        objActivity.GridOverlay.Columns.Add(objColumn)
        objActivity.LoadingProperties = True
        objActivity.BadWordChecker.BadWordCheck = "Yes"
        objActivity.LoadingProperties = False

        Dim tmr = AnswerMessages("OK", New List(Of String), lstTexts)
        objActivity.BadWordCheck()
        tmr.Dispose()
        Return lstTexts.FirstOrDefault
    End Function

    <Fact>
    Public Sub StoredWordIsFoundOncePerLine()
        Dim frmOptions As New FBadWordOptions
        frmOptions.lstWords.Items.Add("gloom")
        frmOptions.StoreBadWords()
        Assert.NotEqual("gloom", AppSettings.BadWordList(0).Word)

        ' Two hits in one line count once, in any case; a line without the word counts nothing.
        Assert.StartsWith("2 bad words", CheckLines("xGLOOMxxgloomx", "glomo", "abcgloom"))
        Assert.Null(CheckLines("xgloxomx", "moolg"))
    End Sub

End Class
