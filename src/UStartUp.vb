' Provides a start page whose links and thumbnail pictures each lead to one of a few actions. An
' action opens a web page, starts a new activity on MStart.Workspace, shows a diagram or purchase
' dialog, or raises WorksheetWizard for the host to handle. Most links share their action with a
' matching picture, so each pair stays consistent only if both handlers are edited together.
' ResizePage holds the layout logic and runs once on load and again on every resize of pnlBorder.
' Nearly every handler wraps its work in Try and passes any failure to HandleException along with
' the control's name.
Imports System
Imports System.Resources
Imports System.Drawing
Imports System.ComponentModel

Public Class UStartUp
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

#End Region

#Region " Declarations "

    ''' <summary>
    ''' Raised only through FireWorksheetWizard; the control never opens a wizard itself, so nothing
    ''' happens unless a host subscribes to this event.
    ''' </summary>
    Public Event WorksheetWizard(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region " Form "

    Private Sub UStartUp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Me.pnlText.Font = GetSafeFont("Verdana", 8.0!, FontStyle.Regular)
            ' Layout runs once here because the pnlBorder Resize handler only covers later size
            ' changes, not the initial one.
            ResizePage()

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Places the watermark picture: hidden on small screens, otherwise right-aligned within
    ''' pnlBorder's width but never placed left of x = 460.
    ''' </summary>
    Private Sub ResizePage()
        Try

            ' Tests the primary monitor's working area rather than this control's size, so a wide
            ' window on a narrow screen still hides the picture; this branch only ever sets
            ' Visible to False.
            If Screen.PrimaryScreen.WorkingArea.Width <= 800 Then
                'If the screen is 800 pixels wide or less, then hide the page graphic
                picWatermark.Visible = False
            Else
                ' Example: pnlBorder 900 wide and picture 300 wide gives 600, so Left = 600 and
                ' the picture sits flush right; with pnlBorder 700 the difference is 400 < 460, so
                ' Left is held at 460 and the picture reaches x = 760, beyond the 700 width.
                If pnlBorder.Width - picWatermark.Width < 460 Then
                    picWatermark.Left = 460
                Else
                    picWatermark.Left = pnlBorder.Width - picWatermark.Width
                End If
            End If

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' Repositions the watermark whenever pnlBorder changes size, for example when the host window
    ''' is resized.
    ''' </summary>
    Private Sub pnlBorder_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBorder.Resize
        ResizePage()
    End Sub

    Private Sub lnkWizard_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWizard.LinkClicked
        Try

            ' The link and picWizard both go through FireWorksheetWizard, so the event is raised
            ' from one place.
            FireWorksheetWizard()

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    Private Sub picWizard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picWizard.Click
        Try

            FireWorksheetWizard()

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    Private Sub lnkZallaLor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWebsite.LinkClicked
        Try

            ' Process.Start with a web address hands it to the shell, which opens the default
            ' browser; a failure to launch is caught and passed to HandleException.
            Process.Start("http://www.puzzleworks.example")

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    Private Sub lnkForums_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkForums.LinkClicked
        Try

            Process.Start("http://www.puzzleworks.example/forums")

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    Private Sub picThumbnailWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picThumbnailWebsite.Click
        Try

            Process.Start("http://www.puzzleworks.example")

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    Private Sub picArrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picArrows.Click
        Try

            ' The arrows picture and lnkNew both start a new activity directly through
            ' MStart.Workspace rather than by raising an event.
            MStart.Workspace.NewActivity()

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    Private Sub lnkNew_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkNew.LinkClicked
        Try

            MStart.Workspace.NewActivity()

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    Private Sub picThumbnailForums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picThumbnailForums.Click
        Try

            Process.Start("http://www.puzzleworks.example/forums")

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    Private Sub lnkLeastYouNeedToKnow_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLeastYouNeedToKnow.LinkClicked

        ' ShowDialog blocks until the dialog closes, and a form shown modally is not disposed on
        ' close, so Dispose follows to release it.
        Dim FDiagram As New FDiagram
        FDiagram.ShowDialog()
        FDiagram.Dispose()

    End Sub

    Private Sub picThumbnailDiagram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picThumbnailDiagram.Click

        Dim FDiagram As New FDiagram
        FDiagram.ShowDialog()
        FDiagram.Dispose()

    End Sub

    Private Sub picThumbnailTutorial1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picThumbnailTutorial1.Click
        Try

            Process.Start("http://www.puzzleworks.example/products/tutorials/wordsearch/Creating_Your_First_Word_Search.htm")

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    Private Sub picThumbnailTutorial2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picThumbnailTutorial2.Click
        Try

            Process.Start("http://www.puzzleworks.example/products/tutorials/wordsearch/Word_List_Tutorial.htm")

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    Private Sub lnkTutorial1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTutorial1.LinkClicked
        Try

            Process.Start("http://www.puzzleworks.example/products/tutorials/wordsearch/Creating_Your_First_Word_Search.htm")

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    Private Sub lnkTutorial2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTutorial2.LinkClicked
        Try

            Process.Start("http://www.puzzleworks.example/products/tutorials/wordsearch/Word_List_Tutorial.htm")

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows the purchase dialog modally; lnkUpgradeOptions below is wired to the same action.
    ''' </summary>
    Private Sub picThumbnailUpgradeOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picThumbnailUpgradeOptions.Click
        Try

            Dim FBuyNow As New FBuyNow
            FBuyNow.ShowDialog()

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub

    Private Sub lnkUpgradeOptions_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUpgradeOptions.LinkClicked
        Try

            Dim FBuyNow As New FBuyNow
            FBuyNow.ShowDialog()

        Catch ex As Exception
            HandleException(Me.Name, ex)
        Finally
        End Try
    End Sub
#End Region

#Region " Methods "

    ''' <summary>
    ''' Public so code outside the control can trigger the same WorksheetWizard event that the link
    ''' and picture raise; the sender is this control and the arguments carry no data.
    ''' </summary>
    Public Sub FireWorksheetWizard()
        RaiseEvent WorksheetWizard(Me, New EventArgs)
    End Sub

#End Region

End Class
