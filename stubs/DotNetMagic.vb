' Stand-in for Crownwood.DotNetMagic: the main window's worksheet tabs (Controls.TabControl,
' TabPage) and the wizard (Forms.WizardDialog, Controls.WizardControl, WizardPage, Status), built
' on UserControl, Panel, ToolStrip and Button. Only the members the program's files use.

Namespace Crownwood.DotNetMagic.Common

    Public Enum VisualStyle
        IDE
    End Enum

End Namespace

Namespace Crownwood.DotNetMagic.Controls

#Region " TabControl "

    ''' <summary>
    ''' A page of a TabControl. Title is the caption on its tab.
    ''' </summary>
    Public Class TabPage
        Inherits Panel

        Friend m_objOwner As TabControl
        Private m_strTitle As String = String.Empty

        Public Property Title As String
            Get
                Return m_strTitle
            End Get
            Set(ByVal Value As String)
                m_strTitle = Value
                If m_objOwner IsNot Nothing Then
                    m_objOwner.UpdateTitle(Me)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Setting True selects the page in its TabControl.
        ''' </summary>
        Public Property Selected As Boolean
            Get
                Return m_objOwner IsNot Nothing AndAlso m_objOwner.SelectedTab Is Me
            End Get
            Set(ByVal Value As Boolean)
                If Value AndAlso m_objOwner IsNot Nothing Then
                    m_objOwner.SelectedTab = Me
                End If
            End Set
        End Property

    End Class

    Public Class TabPageCollection
        Inherits Collections.ObjectModel.Collection(Of TabPage)

        Private m_objOwner As TabControl

        Friend Sub New(ByVal objOwner As TabControl)
            m_objOwner = objOwner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As TabPage)
            MyBase.InsertItem(index, item)
            m_objOwner.AddPage(item)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim objPage As TabPage = Me(index)
            MyBase.RemoveItem(index)
            m_objOwner.RemovePage(objPage, index)
        End Sub

    End Class

    ''' <summary>
    ''' A strip of tab buttons with a close button, over the selected page. SelectionChanged fires
    ''' whenever the selected page changes; ClosePressed only reports the close button.
    ''' </summary>
    Public Class TabControl
        Inherits UserControl

        Public Event ClosePressed As EventHandler
        Public Event SelectionChanged(ByVal sender As TabControl, ByVal oldPage As TabPage, ByVal newPage As TabPage)

        Private m_tsTabs As ToolStrip
        Private m_tsbClose As ToolStripButton
        Private m_pnlPages As Panel
        Private m_colPages As TabPageCollection
        Private m_colButtons As New Dictionary(Of TabPage, ToolStripButton)
        Private m_objSelected As TabPage

        Public Sub New()
            MyBase.New()
            m_pnlPages = New Panel
            m_pnlPages.Dock = DockStyle.Fill
            m_tsTabs = New ToolStrip
            m_tsTabs.Dock = DockStyle.Top
            m_tsTabs.GripStyle = ToolStripGripStyle.Hidden
            m_tsbClose = New ToolStripButton("×")
            m_tsbClose.Alignment = ToolStripItemAlignment.Right
            m_tsbClose.ToolTipText = "Close"
            AddHandler m_tsbClose.Click, AddressOf Close_Click
            m_tsTabs.Items.Add(m_tsbClose)
            Me.Controls.Add(m_pnlPages)
            Me.Controls.Add(m_tsTabs)
            m_colPages = New TabPageCollection(Me)
        End Sub

#Region " Properties "

        ' Appearance settings: stored only.
        Public Property Multiline As Boolean
        Public Property OfficeDockSides As Boolean
        Public Property PositionTop As Boolean
        Public Property TextTips As Boolean
        Public Property Style As Crownwood.DotNetMagic.Common.VisualStyle

        Public Property ShowClose As Boolean
            Get
                Return m_tsbClose.Visible
            End Get
            Set(ByVal Value As Boolean)
                m_tsbClose.Visible = Value
            End Set
        End Property

        Public ReadOnly Property TabPages As TabPageCollection
            Get
                Return m_colPages
            End Get
        End Property

        ''' <summary>
        ''' -1 when there is no page. Values out of range are ignored.
        ''' </summary>
        Public Property SelectedIndex As Integer
            Get
                If m_objSelected Is Nothing Then
                    Return -1
                End If
                Return m_colPages.IndexOf(m_objSelected)
            End Get
            Set(ByVal Value As Integer)
                If Value >= 0 AndAlso Value < m_colPages.Count Then
                    SelectPage(m_colPages(Value))
                End If
            End Set
        End Property

        Public Property SelectedTab As TabPage
            Get
                Return m_objSelected
            End Get
            Set(ByVal Value As TabPage)
                SelectPage(Value)
            End Set
        End Property

#End Region

#Region " Methods "

        Private Sub SelectPage(ByVal objPage As TabPage)
            Dim objOld As TabPage = m_objSelected
            If objPage Is objOld Then
                Exit Sub
            End If
            m_objSelected = objPage
            ' A hidden page must not keep the keyboard focus, or keys no longer reach the form.
            If objOld IsNot Nothing AndAlso objOld.ContainsFocus Then
                Me.Focus()
            End If
            For Each objTab As TabPage In m_colPages
                objTab.Visible = (objTab Is objPage)
                m_colButtons(objTab).Checked = (objTab Is objPage)
            Next
            RaiseEvent SelectionChanged(Me, objOld, objPage)
        End Sub

        ''' <summary>
        ''' The first page added is selected; later pages stay hidden until selected.
        ''' </summary>
        Friend Sub AddPage(ByVal objPage As TabPage)
            Dim tsbTab As New ToolStripButton(objPage.Title)
            objPage.m_objOwner = Me
            objPage.Dock = DockStyle.Fill
            objPage.Visible = False
            m_pnlPages.Controls.Add(objPage)
            tsbTab.Tag = objPage
            AddHandler tsbTab.Click, AddressOf Tab_Click
            m_tsTabs.Items.Add(tsbTab)
            m_colButtons.Add(objPage, tsbTab)
            If m_colPages.Count = 1 Then
                SelectPage(objPage)
            End If
        End Sub

        ''' <summary>
        ''' Removing the selected page selects the one before it (or the new first one).
        ''' </summary>
        Friend Sub RemovePage(ByVal objPage As TabPage, ByVal intIndex As Integer)
            If objPage.ContainsFocus Then
                Me.Focus()
            End If
            m_tsTabs.Items.Remove(m_colButtons(objPage))
            m_colButtons(objPage).Dispose()
            m_colButtons.Remove(objPage)
            m_pnlPages.Controls.Remove(objPage)
            objPage.m_objOwner = Nothing
            If objPage Is m_objSelected Then
                If m_colPages.Count > 0 Then
                    SelectPage(m_colPages(Math.Max(intIndex - 1, 0)))
                Else
                    SelectPage(Nothing)
                End If
            End If
        End Sub

        Friend Sub UpdateTitle(ByVal objPage As TabPage)
            m_colButtons(objPage).Text = objPage.Title
        End Sub

        Private Sub Tab_Click(ByVal sender As Object, ByVal e As EventArgs)
            SelectPage(CType(CType(sender, ToolStripButton).Tag, TabPage))
        End Sub

        Private Sub Close_Click(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent ClosePressed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Ctrl+Tab and Ctrl+Shift+Tab select the next and previous page.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If m_colPages.Count > 0 AndAlso (keyData = (Keys.Control Or Keys.Tab) OrElse keyData = (Keys.Control Or Keys.Shift Or Keys.Tab)) Then
                If keyData = (Keys.Control Or Keys.Tab) Then
                    SelectedIndex = (SelectedIndex + 1) Mod m_colPages.Count
                Else
                    SelectedIndex = (SelectedIndex + m_colPages.Count - 1) Mod m_colPages.Count
                End If
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

#End Region

    End Class

#End Region

#Region " Wizard "

    Public Enum Status
        [Default]
        Yes
        No
    End Enum

    ''' <summary>
    ''' A page of a WizardControl. SubTitle is shown in the header while the page is selected.
    ''' </summary>
    Public Class WizardPage
        Inherits TabPage

        Friend m_objWizard As WizardControl
        Private m_strSubTitle As String = String.Empty

        Public Property SubTitle As String
            Get
                Return m_strSubTitle
            End Get
            Set(ByVal Value As String)
                m_strSubTitle = Value
                If m_objWizard IsNot Nothing Then
                    m_objWizard.RefreshState()
                End If
            End Set
        End Property

        ' Appearance settings: stored only.
        Public Property CaptionTitle As String
        Public Property FullPage As Boolean
        Public Property InactiveBackColor As Color
        Public Property InactiveTextBackColor As Color
        Public Property InactiveTextColor As Color
        Public Property SelectBackColor As Color
        Public Property SelectTextBackColor As Color
        Public Property SelectTextColor As Color
        Public Property ToolTip As String

    End Class

    Public Class WizardPageCollection
        Inherits Collections.ObjectModel.Collection(Of WizardPage)

        Private m_objOwner As WizardControl

        Friend Sub New(ByVal objOwner As WizardControl)
            m_objOwner = objOwner
        End Sub

        Public Sub AddRange(ByVal pages() As WizardPage)
            For Each objPage As WizardPage In pages
                Add(objPage)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As WizardPage)
            MyBase.InsertItem(index, item)
            m_objOwner.AddPage(item)
        End Sub

    End Class

    ''' <summary>
    ''' A header (title, subtitle of the page, picture), the selected page, and a trailer with
    ''' Back, Next, Finish and Cancel. The buttons call the owning WizardDialog; Next and Back
    ''' then move one page unless the dialog cancelled the move.
    ''' </summary>
    Public Class WizardControl
        Inherits UserControl

        Friend m_objDialog As Crownwood.DotNetMagic.Forms.WizardDialog
        Private m_pnlHeader As New Panel
        Private m_pnlTrailer As New Panel
        Private m_pnlPages As New Panel
        Private m_lblTitle As New Label
        Private m_lblSubTitle As New Label
        Private m_picHeader As New PictureBox
        Private m_btnBack As New Button
        Private m_btnNext As New Button
        Private m_btnFinish As New Button
        Private m_btnCancel As New Button
        Private m_colPages As WizardPageCollection
        Private m_intSelected As Integer = -1
        Private m_eShowFinishButton As Status = Status.Default
        Private m_eShowNextButton As Status = Status.Default
        Private m_eEnableNextButton As Status = Status.Default

        Public Sub New()
            MyBase.New()
            Dim flpButtons As New FlowLayoutPanel

            m_colPages = New WizardPageCollection(Me)

            m_picHeader.Dock = DockStyle.Right
            m_picHeader.Width = 64
            m_picHeader.SizeMode = PictureBoxSizeMode.CenterImage
            m_lblTitle.Dock = DockStyle.Top
            m_lblTitle.Height = 24
            m_lblTitle.Font = New Font(Me.Font, FontStyle.Bold)
            m_lblSubTitle.Dock = DockStyle.Fill
            m_lblSubTitle.Padding = New Padding(16, 0, 0, 0)
            m_pnlHeader.Dock = DockStyle.Top
            m_pnlHeader.Height = 64
            m_pnlHeader.Padding = New Padding(12, 10, 4, 4)
            m_pnlHeader.Controls.Add(m_lblSubTitle)
            m_pnlHeader.Controls.Add(m_lblTitle)
            m_pnlHeader.Controls.Add(m_picHeader)

            m_btnBack.Text = "< &Back"
            m_btnNext.Text = "&Next >"
            m_btnFinish.Text = "&Finish"
            m_btnCancel.Text = "Cancel"
            AddHandler m_btnBack.Click, AddressOf Back_Click
            AddHandler m_btnNext.Click, AddressOf Next_Click
            AddHandler m_btnFinish.Click, AddressOf Finish_Click
            AddHandler m_btnCancel.Click, AddressOf Cancel_Click
            flpButtons.Dock = DockStyle.Fill
            flpButtons.FlowDirection = FlowDirection.RightToLeft
            flpButtons.Padding = New Padding(4, 8, 4, 0)
            flpButtons.Controls.AddRange(New Control() {m_btnCancel, m_btnFinish, m_btnNext, m_btnBack})
            m_pnlTrailer.Dock = DockStyle.Bottom
            m_pnlTrailer.Height = 44
            m_pnlTrailer.Controls.Add(flpButtons)

            m_pnlPages.Dock = DockStyle.Fill
            Me.Controls.Add(m_pnlPages)
            Me.Controls.Add(m_pnlHeader)
            Me.Controls.Add(m_pnlTrailer)
        End Sub

#Region " Properties "

        Public ReadOnly Property HeaderPanel As Panel
            Get
                Return m_pnlHeader
            End Get
        End Property

        Public ReadOnly Property TrailerPanel As Panel
            Get
                Return m_pnlTrailer
            End Get
        End Property

        Public ReadOnly Property NextButton As Button
            Get
                Return m_btnNext
            End Get
        End Property

        Public ReadOnly Property WizardPages As WizardPageCollection
            Get
                Return m_colPages
            End Get
        End Property

        Public Property Picture As Image
            Get
                Return m_picHeader.Image
            End Get
            Set(ByVal Value As Image)
                m_picHeader.Image = Value
            End Set
        End Property

        Public Property Title As String
            Get
                Return m_lblTitle.Text
            End Get
            Set(ByVal Value As String)
                m_lblTitle.Text = Value
            End Set
        End Property

        Public Property TitleFont As Font
            Get
                Return m_lblTitle.Font
            End Get
            Set(ByVal Value As Font)
                m_lblTitle.Font = Value
            End Set
        End Property

        Public Property SubTitleFont As Font
            Get
                Return m_lblSubTitle.Font
            End Get
            Set(ByVal Value As Font)
                m_lblSubTitle.Font = Value
            End Set
        End Property

        ''' <summary>
        ''' Setting it shows that page and calls the dialog's OnWizardPageEnter. Values out of
        ''' range (such as one set before the pages exist) are ignored.
        ''' </summary>
        Public Property SelectedIndex As Integer
            Get
                Return m_intSelected
            End Get
            Set(ByVal Value As Integer)
                If Value < 0 OrElse Value >= m_colPages.Count Then
                    Exit Property
                End If
                If m_intSelected >= 0 Then
                    m_colPages(m_intSelected).Visible = False
                End If
                m_intSelected = Value
                m_colPages(Value).Visible = True
                RefreshState()
                If m_objDialog IsNot Nothing Then
                    m_objDialog.OnWizardPageEnter(m_colPages(Value), Me)
                End If
                RefreshState()
            End Set
        End Property

        Public Property ShowFinishButton As Status
            Get
                Return m_eShowFinishButton
            End Get
            Set(ByVal Value As Status)
                m_eShowFinishButton = Value
                RefreshState()
            End Set
        End Property

        Public Property ShowNextButton As Status
            Get
                Return m_eShowNextButton
            End Get
            Set(ByVal Value As Status)
                m_eShowNextButton = Value
                RefreshState()
            End Set
        End Property

        Public Property EnableNextButton As Status
            Get
                Return m_eEnableNextButton
            End Get
            Set(ByVal Value As Status)
                m_eEnableNextButton = Value
                RefreshState()
            End Set
        End Property

#End Region

#Region " Methods "

        Friend Sub AddPage(ByVal objPage As WizardPage)
            objPage.m_objWizard = Me
            objPage.Dock = DockStyle.Fill
            objPage.Visible = False
            m_pnlPages.Controls.Add(objPage)
        End Sub

        ''' <summary>
        ''' Shows page 0 if no page has been shown yet.
        ''' </summary>
        Friend Sub ShowFirstPage()
            If m_intSelected < 0 Then
                SelectedIndex = 0
            End If
        End Sub

        ''' <summary>
        ''' Default button states: Next shown and enabled before the last page, Finish shown, Back
        ''' enabled after the first page.
        ''' </summary>
        Friend Sub RefreshState()
            Dim intLast As Integer = m_colPages.Count - 1
            m_btnBack.Enabled = m_intSelected > 0
            m_btnNext.Visible = m_eShowNextButton <> Status.No
            If m_eEnableNextButton = Status.Default Then
                m_btnNext.Enabled = m_intSelected < intLast
            Else
                m_btnNext.Enabled = m_eEnableNextButton = Status.Yes
            End If
            m_btnFinish.Visible = m_eShowFinishButton <> Status.No
            If m_intSelected >= 0 Then
                m_lblSubTitle.Text = m_colPages(m_intSelected).SubTitle
            End If
        End Sub

        Private Sub Next_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim objArgs As New CancelEventArgs
            m_objDialog.OnNextClick(sender, objArgs)
            If Not objArgs.Cancel AndAlso m_intSelected < m_colPages.Count - 1 Then
                SelectedIndex = m_intSelected + 1
            End If
        End Sub

        Private Sub Back_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim objArgs As New CancelEventArgs
            m_objDialog.OnBackClick(sender, objArgs)
            If Not objArgs.Cancel AndAlso m_intSelected > 0 Then
                SelectedIndex = m_intSelected - 1
            End If
        End Sub

        Private Sub Finish_Click(ByVal sender As Object, ByVal e As EventArgs)
            m_objDialog.FinishClick(sender, EventArgs.Empty)
        End Sub

        Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs)
            m_objDialog.OnCancelClick(sender, EventArgs.Empty)
        End Sub

#End Region

    End Class

#End Region

End Namespace

Namespace Crownwood.DotNetMagic.Forms

    ''' <summary>
    ''' A dialog that holds a WizardControl from its constructor on. Derived dialogs override the
    ''' On... methods to follow the pages and buttons.
    ''' </summary>
    Public Class WizardDialog
        Inherits Form

        Public Enum TitleModes
            None
        End Enum

        Private m_objWizard As Crownwood.DotNetMagic.Controls.WizardControl
        Private m_blnFinishing As Boolean

        Public Sub New()
            MyBase.New()
            m_objWizard = New Crownwood.DotNetMagic.Controls.WizardControl
            m_objWizard.Dock = DockStyle.Fill
            m_objWizard.m_objDialog = Me
            Me.Controls.Add(m_objWizard)
        End Sub

        ' Stored only.
        Public Property TitleMode As TitleModes

        Protected ReadOnly Property WizardControl As Crownwood.DotNetMagic.Controls.WizardControl
            Get
                Return m_objWizard
            End Get
        End Property

        Protected Friend Overridable Sub OnWizardPageEnter(ByVal wp As Crownwood.DotNetMagic.Controls.WizardPage, ByVal wc As Crownwood.DotNetMagic.Controls.WizardControl)
        End Sub

        Protected Friend Overridable Sub OnBackClick(ByVal sender As Object, ByVal e As CancelEventArgs)
        End Sub

        Protected Friend Overridable Sub OnNextClick(ByVal sender As Object, ByVal e As CancelEventArgs)
        End Sub

        Protected Overridable Sub OnFinishClick(ByVal sender As Object, ByVal e As EventArgs)
        End Sub

        ''' <summary>
        ''' Closing a modal dialog gives DialogResult.Cancel.
        ''' </summary>
        Protected Friend Overridable Sub OnCancelClick(ByVal sender As Object, ByVal e As EventArgs)
            Me.Close()
        End Sub

        ''' <summary>
        ''' The wizard opens on page 0.
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            m_objWizard.ShowFirstPage()
            MyBase.OnLoad(e)
        End Sub

        Friend Sub FinishClick(ByVal sender As Object, ByVal e As EventArgs)
            m_blnFinishing = True
            Try
                OnFinishClick(sender, e)
            Finally
                m_blnFinishing = False
            End Try
        End Sub

        ''' <summary>
        ''' Mono raises Closing as soon as a modal dialog's DialogResult is set, before
        ''' OnFinishClick has finished; .NET raises it only when the dialog closes. While
        ''' OnFinishClick runs, the dialog closes without raising it.
        ''' </summary>
        Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
            If Not m_blnFinishing Then
                MyBase.OnClosing(e)
            End If
        End Sub

    End Class

End Namespace
