Option Explicit On 
Option Strict On

Imports ZallaLor.WordSearchFactoryLite.MyEventArgs

''' <summary>
''' Purchase Buy Now dialog window.
''' </summary>
Public Class FBuyNow

    'Event indicates that a webpage should be opened in the browser.
    Public Event OpenBrowser(ByVal sender As Object, ByVal e As OpenBrowswerEventArgs)

    Private _buyNow As Boolean

    ''' <summary>
    ''' If False, shows upgrade options, rather than buy now options.
    ''' </summary>
    Public Property BuyNow() As Boolean
        Get
            Return _buyNow
        End Get
        Set(ByVal Value As Boolean)
            _buyNow = Value
        End Set
    End Property

#Region " Load Form "

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Initialize form.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FBuyNow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failure below jumps to the handler and the form still opens. Steps done before
        ' the failure keep their settings, and labels not yet reached keep their designer
        ' values, such as the "Par1" and "Par2" placeholder text.
        Try
            'Set fonts appropriately.
            Me.lblTrialDaysLeft.Font = MUtilities.GetSafeFont("Verdana", 12, FontStyle.Bold)

            ' The designer gives the titles no border, so this only makes the run-time look
            ' explicit.
            Me.lblTitle.BorderStyle = BorderStyle.None
            Me.lblTitle.ForeColor = Color.DimGray
            Me.lblTitle.Font = MUtilities.GetSafeFont("Verdana", 16, FontStyle.Bold)
            Me.lblTitle2.BorderStyle = BorderStyle.None
            Me.lblTitle2.ForeColor = Color.DimGray
            Me.lblTitle2.Font = MUtilities.GetSafeFont("Verdana", 16, FontStyle.Bold)

            Me.lnklblInfo.Font = MUtilities.GetSafeFont("Verdana", 9, FontStyle.Bold)
            Me.lnklblBuy.Font = MUtilities.GetSafeFont("Verdana", 9, FontStyle.Bold)
            Me.lnklblInfo2.Font = MUtilities.GetSafeFont("Verdana", 9, FontStyle.Bold)
            Me.lnklblBuy2.Font = MUtilities.GetSafeFont("Verdana", 9, FontStyle.Bold)

            ' The designer draws both description labels with a FixedSingle border; this
            ' clears it at run time.
            Me.lblDescription1.BorderStyle = BorderStyle.None
            Me.lblDescription1.ForeColor = Color.DimGray
            ' Replaces the designer placeholder "Par1". The label does not autosize, so this
            ' text must fit its 385 by 92 pixel area at 9 point Verdana, or the end is cut
            ' off.
            Me.lblDescription1.Text = "Improve and reinforce the vocabulary skills of your students with challenging and motivating worksheet activities. Select from 22 unique and effective worksheet activities including word searches, crosswords, word shapes, decoding and matching activities, word jumbles, cloze and punctuation exercises, cryptograms, and more."
            Me.lblDescription1.Font = MUtilities.GetSafeFont("Verdana", 9, FontStyle.Regular)

            Me.lblDescription2.BorderStyle = BorderStyle.None
            Me.lblDescription2.ForeColor = Color.DimGray
            ' Replaces "Par2"; the same fit rule applies to its 375 by 92 pixel area.
            Me.lblDescription2.Text = "Word Search Factory Pro takes word search creation to the next level. It has the extra features to make it even easier to build spectacular word searches. Includes spell checker, clues dictionary, eight search directions, word search shapes, color options, and more."
            Me.lblDescription2.Font = MUtilities.GetSafeFont("Verdana", 9, FontStyle.Regular)

        Catch ex As Exception
            ' Me.Name is "FBuyNow", set in the designer, and identifies this form to the
            ' handler.
            MExceptionHandler.HandleException(Me.Name, ex)
        End Try

    End Sub

#End Region

#Region "Events fired by buttons and such"

    ''' <summary>
    ''' Open more info page on the website regarding vocabulary worksheet activities.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lnklblInfo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblInfo.LinkClicked

        Try
            Dim url As String = "http://www.zallalor.com/products/vocabulary/"
            ' Process.Start with a URL opens it through the shell in the default browser. If
            ' the launch fails, the exception goes to the handler and the dialog stays open.
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            MExceptionHandler.HandleException(Me.Name, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Open buy now page on the website to purchase vocabulary worksheet activities.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lnklblBuy_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblBuy.LinkClicked

        Try
            Dim url As String = "http://www.zallalor.com/purchase/vocabulary/"
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            MExceptionHandler.HandleException(Me.Name, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Open more info page on the website regarding Word Search Factory Pro.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lnklblInfo2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblInfo2.LinkClicked
        Try
            Dim url As String = "http://www.zallalor.com/products/wordsearchpro/"
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            MExceptionHandler.HandleException(Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Open buy now page on the website to purchase Word Search Factory Pro.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lnklblBuy2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblBuy2.LinkClicked

        Try
            Dim url As String = "http://www.zallalor.com/purchase/wordsearch/"
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            MExceptionHandler.HandleException(Me.Name, ex)
        End Try

    End Sub

#End Region

End Class
