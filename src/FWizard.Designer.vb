Partial Public Class FWizard

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblFinish As System.Windows.Forms.Label
    Friend WithEvents PanelListBase As System.Windows.Forms.Panel
    Friend WithEvents Welcome As Crownwood.DotNetMagic.Controls.WizardPage
    Friend WithEvents WordBank As Crownwood.DotNetMagic.Controls.WizardPage
    Friend WithEvents Finish As Crownwood.DotNetMagic.Controls.WizardPage
    Friend WithEvents WordListOptions As Crownwood.DotNetMagic.Controls.WizardPage
    Friend WithEvents WordListCreate As Crownwood.DotNetMagic.Controls.WizardPage
    Friend WithEvents WordListSelect As Crownwood.DotNetMagic.Controls.WizardPage
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblContinue As System.Windows.Forms.Label
    Friend WithEvents lblWordLists As System.Windows.Forms.Label
    Friend WithEvents lstWordListFiles As System.Windows.Forms.ListBox
    Friend WithEvents chkWordBank As System.Windows.Forms.CheckBox
    Friend WithEvents optCreateWordList As System.Windows.Forms.RadioButton
    Friend WithEvents optSelectWordList As System.Windows.Forms.RadioButton
    Friend WithEvents lblWordList As System.Windows.Forms.Label
    Friend WithEvents lblWordListName As System.Windows.Forms.Label
    Friend WithEvents txtWordListName As System.Windows.Forms.TextBox
    Friend WithEvents lblPressEnter As System.Windows.Forms.Label
    Friend WithEvents lblNoteEditor As System.Windows.Forms.Label
    Friend WithEvents txtWorksheetTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlGridBase As System.Windows.Forms.Panel
    Friend WithEvents grdWordList As Xceed.Grid.GridControl
    Friend WithEvents Column1 As Xceed.Grid.Column
    Friend WithEvents Column2 As Xceed.Grid.Column
    Friend WithEvents dataRowTemplate1 As Xceed.Grid.DataRow
    Friend WithEvents celldataRowTemplate1Column1 As Xceed.Grid.DataCell
    Friend WithEvents celldataRowTemplate1Column2 As Xceed.Grid.DataCell
    Friend WithEvents ColumnManagerRow1 As Xceed.Grid.ColumnManagerRow
    Friend WithEvents cellColumnManagerRow1Column1 As Xceed.Grid.ColumnManagerCell
    Friend WithEvents cellColumnManagerRow1Column2 As Xceed.Grid.ColumnManagerCell
    Friend WithEvents InsertionRow1 As Xceed.Grid.InsertionRow
    Friend WithEvents cellInsertionRow1Column1 As Xceed.Grid.InsertionCell
    Friend WithEvents cellInsertionRow1Column2 As Xceed.Grid.InsertionCell
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FWizard))
        Me.Welcome = New Crownwood.DotNetMagic.Controls.WizardPage
        Me.PictureBox = New System.Windows.Forms.PictureBox
        Me.lblContinue = New System.Windows.Forms.Label
        Me.WordListSelect = New Crownwood.DotNetMagic.Controls.WizardPage
        Me.lblWordLists = New System.Windows.Forms.Label
        Me.PanelListBase = New System.Windows.Forms.Panel
        Me.lstWordListFiles = New System.Windows.Forms.ListBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.WordBank = New Crownwood.DotNetMagic.Controls.WizardPage
        Me.lblTitle = New System.Windows.Forms.Label
        Me.txtWorksheetTitle = New System.Windows.Forms.TextBox
        Me.chkWordBank = New System.Windows.Forms.CheckBox
        Me.Finish = New Crownwood.DotNetMagic.Controls.WizardPage
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblFinish = New System.Windows.Forms.Label
        Me.WordListOptions = New Crownwood.DotNetMagic.Controls.WizardPage
        Me.optCreateWordList = New System.Windows.Forms.RadioButton
        Me.optSelectWordList = New System.Windows.Forms.RadioButton
        Me.WordListCreate = New Crownwood.DotNetMagic.Controls.WizardPage
        Me.pnlGridBase = New System.Windows.Forms.Panel
        Me.grdWordList = New Xceed.Grid.GridControl
        Me.Column1 = New Xceed.Grid.Column
        Me.Column2 = New Xceed.Grid.Column
        Me.dataRowTemplate1 = New Xceed.Grid.DataRow
        Me.celldataRowTemplate1Column1 = New Xceed.Grid.DataCell
        Me.celldataRowTemplate1Column2 = New Xceed.Grid.DataCell
        Me.ColumnManagerRow1 = New Xceed.Grid.ColumnManagerRow
        Me.cellColumnManagerRow1Column1 = New Xceed.Grid.ColumnManagerCell
        Me.cellColumnManagerRow1Column2 = New Xceed.Grid.ColumnManagerCell
        Me.InsertionRow1 = New Xceed.Grid.InsertionRow
        Me.cellInsertionRow1Column1 = New Xceed.Grid.InsertionCell
        Me.cellInsertionRow1Column2 = New Xceed.Grid.InsertionCell
        Me.lblNoteEditor = New System.Windows.Forms.Label
        Me.lblPressEnter = New System.Windows.Forms.Label
        Me.lblWordList = New System.Windows.Forms.Label
        Me.lblWordListName = New System.Windows.Forms.Label
        Me.txtWordListName = New System.Windows.Forms.TextBox
        Me.Welcome.SuspendLayout()
        Me.WordListSelect.SuspendLayout()
        Me.PanelListBase.SuspendLayout()
        Me.WordBank.SuspendLayout()
        Me.Finish.SuspendLayout()
        Me.WordListOptions.SuspendLayout()
        Me.WordListCreate.SuspendLayout()
        Me.pnlGridBase.SuspendLayout()
        CType(Me.grdWordList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InsertionRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl.HeaderPanel
        '
        Me.WizardControl.HeaderPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.WizardControl.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.WizardControl.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.HeaderPanel.Name = "_panelTop"
        Me.WizardControl.HeaderPanel.Size = New System.Drawing.Size(568, 74)
        Me.WizardControl.HeaderPanel.TabIndex = 1
        '
        'wizardControl
        '
        Me.WizardControl.Name = "wizardControl"
        Me.WizardControl.Picture = CType(resources.GetObject("wizardControl.Picture"), System.Drawing.Image)
        Me.WizardControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WizardControl.SelectedIndex = 4
        Me.WizardControl.ShowFinishButton = Crownwood.DotNetMagic.Controls.Status.No
        Me.WizardControl.Size = New System.Drawing.Size(568, 421)
        Me.WizardControl.Title = "Welcome to the Word Search Worksheet Wizard"
        '
        'WizardControl.TrailerPanel
        '
        Me.WizardControl.TrailerPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.WizardControl.TrailerPanel.Location = New System.Drawing.Point(0, 377)
        Me.WizardControl.TrailerPanel.Name = "_panelBottom"
        Me.WizardControl.TrailerPanel.Size = New System.Drawing.Size(568, 44)
        Me.WizardControl.TrailerPanel.TabIndex = 2
        '
        'WizardControl.WizardPages
        '
        Me.WizardControl.WizardPages.AddRange(New Crownwood.DotNetMagic.Controls.WizardPage() {Me.Welcome, Me.WordListOptions, Me.WordListCreate, Me.WordListSelect, Me.WordBank, Me.Finish})
        '
        'Welcome
        '
        Me.Welcome.CaptionTitle = "Welcome to the Word Search Worksheet Wizard"
        Me.Welcome.Controls.Add(Me.PictureBox)
        Me.Welcome.Controls.Add(Me.lblContinue)
        Me.Welcome.FullPage = False
        Me.Welcome.InactiveBackColor = System.Drawing.Color.Empty
        Me.Welcome.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.Welcome.InactiveTextColor = System.Drawing.Color.Empty
        Me.Welcome.Location = New System.Drawing.Point(0, 0)
        Me.Welcome.Name = "Welcome"
        Me.Welcome.SelectBackColor = System.Drawing.Color.Empty
        Me.Welcome.Selected = False
        Me.Welcome.SelectTextBackColor = System.Drawing.Color.Empty
        Me.Welcome.SelectTextColor = System.Drawing.Color.Empty
        Me.Welcome.Size = New System.Drawing.Size(568, 302)
        Me.Welcome.SubTitle = "This wizard creates a word search worksheet."
        Me.Welcome.TabIndex = 3
        Me.Welcome.Title = "Welcome to the Word Search Worksheet Wizard"
        Me.Welcome.ToolTip = "Page"
        '
        'PictureBox
        '
        Me.PictureBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox.Image = CType(resources.GetObject("PictureBox.Image"), System.Drawing.Image)
        Me.PictureBox.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(160, 302)
        Me.PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox.TabIndex = 2
        Me.PictureBox.TabStop = False
        '
        'lblContinue
        '
        Me.lblContinue.Location = New System.Drawing.Point(181, 16)
        Me.lblContinue.Name = "lblContinue"
        Me.lblContinue.Size = New System.Drawing.Size(224, 23)
        Me.lblContinue.TabIndex = 1
        Me.lblContinue.Text = "To continue, click Next."
        '
        'WordListSelect
        '
        Me.WordListSelect.CaptionTitle = ""
        Me.WordListSelect.Controls.Add(Me.lblWordLists)
        Me.WordListSelect.Controls.Add(Me.PanelListBase)
        Me.WordListSelect.FullPage = False
        Me.WordListSelect.InactiveBackColor = System.Drawing.Color.Empty
        Me.WordListSelect.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.WordListSelect.InactiveTextColor = System.Drawing.Color.Empty
        Me.WordListSelect.Location = New System.Drawing.Point(0, 0)
        Me.WordListSelect.Name = "WordListSelect"
        Me.WordListSelect.SelectBackColor = System.Drawing.Color.Empty
        Me.WordListSelect.Selected = False
        Me.WordListSelect.SelectTextBackColor = System.Drawing.Color.Empty
        Me.WordListSelect.SelectTextColor = System.Drawing.Color.Empty
        Me.WordListSelect.Size = New System.Drawing.Size(568, 302)
        Me.WordListSelect.SubTitle = "Select a word list for the word search."
        Me.WordListSelect.TabIndex = 4
        Me.WordListSelect.Title = ""
        Me.WordListSelect.ToolTip = "Page"
        '
        'lblWordLists
        '
        Me.lblWordLists.Location = New System.Drawing.Point(20, 16)
        Me.lblWordLists.Name = "lblWordLists"
        Me.lblWordLists.Size = New System.Drawing.Size(100, 16)
        Me.lblWordLists.TabIndex = 1
        Me.lblWordLists.Text = "Word Lists:"
        '
        'PanelListBase
        '
        Me.PanelListBase.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelListBase.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PanelListBase.Controls.Add(Me.lstWordListFiles)
        Me.PanelListBase.DockPadding.All = 1
        Me.PanelListBase.Location = New System.Drawing.Point(20, 33)
        Me.PanelListBase.Name = "PanelListBase"
        Me.PanelListBase.Size = New System.Drawing.Size(526, 247)
        Me.PanelListBase.TabIndex = 0
        '
        'lstWordListFiles
        '
        Me.lstWordListFiles.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lstWordListFiles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstWordListFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstWordListFiles.IntegralHeight = False
        Me.lstWordListFiles.Location = New System.Drawing.Point(1, 1)
        Me.lstWordListFiles.Name = "lstWordListFiles"
        Me.lstWordListFiles.Size = New System.Drawing.Size(524, 245)
        Me.lstWordListFiles.Sorted = True
        Me.lstWordListFiles.TabIndex = 3
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        '
        'WordBank
        '
        Me.WordBank.CaptionTitle = "(Page Title)"
        Me.WordBank.Controls.Add(Me.lblTitle)
        Me.WordBank.Controls.Add(Me.txtWorksheetTitle)
        Me.WordBank.Controls.Add(Me.chkWordBank)
        Me.WordBank.FullPage = False
        Me.WordBank.InactiveBackColor = System.Drawing.Color.Empty
        Me.WordBank.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.WordBank.InactiveTextColor = System.Drawing.Color.Empty
        Me.WordBank.Location = New System.Drawing.Point(0, 0)
        Me.WordBank.Name = "WordBank"
        Me.WordBank.SelectBackColor = System.Drawing.Color.Empty
        Me.WordBank.SelectTextBackColor = System.Drawing.Color.Empty
        Me.WordBank.SelectTextColor = System.Drawing.Color.Empty
        Me.WordBank.Size = New System.Drawing.Size(568, 302)
        Me.WordBank.SubTitle = "(Page Description not defined)"
        Me.WordBank.TabIndex = 0
        Me.WordBank.ToolTip = "Page"
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(21, 17)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(49, 13)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Title"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtWorksheetTitle
        '
        Me.txtWorksheetTitle.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtWorksheetTitle.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World, CType(0, Byte))
        Me.txtWorksheetTitle.Location = New System.Drawing.Point(23, 31)
        Me.txtWorksheetTitle.Name = "txtWorksheetTitle"
        Me.txtWorksheetTitle.Size = New System.Drawing.Size(518, 21)
        Me.txtWorksheetTitle.TabIndex = 1
        Me.txtWorksheetTitle.Text = "Word Search Challenge"
        '
        'chkWordBank
        '
        Me.chkWordBank.Location = New System.Drawing.Point(24, 74)
        Me.chkWordBank.Name = "chkWordBank"
        Me.chkWordBank.Size = New System.Drawing.Size(171, 22)
        Me.chkWordBank.TabIndex = 2
        Me.chkWordBank.Text = "Add a Word Bank"
        '
        'Finish
        '
        Me.Finish.CaptionTitle = "(Page Title)"
        Me.Finish.Controls.Add(Me.PictureBox1)
        Me.Finish.Controls.Add(Me.lblFinish)
        Me.Finish.FullPage = False
        Me.Finish.InactiveBackColor = System.Drawing.Color.Empty
        Me.Finish.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.Finish.InactiveTextColor = System.Drawing.Color.Empty
        Me.Finish.Location = New System.Drawing.Point(0, 0)
        Me.Finish.Name = "Finish"
        Me.Finish.SelectBackColor = System.Drawing.Color.Empty
        Me.Finish.Selected = False
        Me.Finish.SelectTextBackColor = System.Drawing.Color.Empty
        Me.Finish.SelectTextColor = System.Drawing.Color.Empty
        Me.Finish.Size = New System.Drawing.Size(568, 302)
        Me.Finish.SubTitle = "(Page Description not defined)"
        Me.Finish.TabIndex = 9
        Me.Finish.ToolTip = "Page"
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(160, 302)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'lblFinish
        '
        Me.lblFinish.Location = New System.Drawing.Point(175, 16)
        Me.lblFinish.Name = "lblFinish"
        Me.lblFinish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish.Size = New System.Drawing.Size(361, 29)
        Me.lblFinish.TabIndex = 0
        Me.lblFinish.Text = "Click Finish to generate your word search with the selected options."
        '
        'WordListOptions
        '
        Me.WordListOptions.CaptionTitle = "(Page Title)"
        Me.WordListOptions.Controls.Add(Me.optCreateWordList)
        Me.WordListOptions.Controls.Add(Me.optSelectWordList)
        Me.WordListOptions.FullPage = False
        Me.WordListOptions.InactiveBackColor = System.Drawing.Color.Empty
        Me.WordListOptions.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.WordListOptions.InactiveTextColor = System.Drawing.Color.Empty
        Me.WordListOptions.Location = New System.Drawing.Point(0, 0)
        Me.WordListOptions.Name = "WordListOptions"
        Me.WordListOptions.SelectBackColor = System.Drawing.Color.Empty
        Me.WordListOptions.Selected = False
        Me.WordListOptions.SelectTextBackColor = System.Drawing.Color.Empty
        Me.WordListOptions.SelectTextColor = System.Drawing.Color.Empty
        Me.WordListOptions.Size = New System.Drawing.Size(568, 302)
        Me.WordListOptions.SubTitle = "Select a word list option."
        Me.WordListOptions.TabIndex = 10
        Me.WordListOptions.ToolTip = "Page"
        '
        'optCreateWordList
        '
        Me.optCreateWordList.Location = New System.Drawing.Point(20, 53)
        Me.optCreateWordList.Name = "optCreateWordList"
        Me.optCreateWordList.Size = New System.Drawing.Size(362, 27)
        Me.optCreateWordList.TabIndex = 1
        Me.optCreateWordList.TabStop = True
        Me.optCreateWordList.Text = "Create a new word list."
        '
        'optSelectWordList
        '
        Me.optSelectWordList.Location = New System.Drawing.Point(20, 16)
        Me.optSelectWordList.Name = "optSelectWordList"
        Me.optSelectWordList.Size = New System.Drawing.Size(406, 25)
        Me.optSelectWordList.TabIndex = 0
        Me.optSelectWordList.TabStop = True
        Me.optSelectWordList.Text = "Select a word list from a collection of existing word lists."
        '
        'WordListCreate
        '
        Me.WordListCreate.CaptionTitle = "(Page Title)"
        Me.WordListCreate.Controls.Add(Me.pnlGridBase)
        Me.WordListCreate.Controls.Add(Me.lblNoteEditor)
        Me.WordListCreate.Controls.Add(Me.lblPressEnter)
        Me.WordListCreate.Controls.Add(Me.lblWordList)
        Me.WordListCreate.Controls.Add(Me.lblWordListName)
        Me.WordListCreate.Controls.Add(Me.txtWordListName)
        Me.WordListCreate.FullPage = False
        Me.WordListCreate.InactiveBackColor = System.Drawing.Color.Empty
        Me.WordListCreate.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.WordListCreate.InactiveTextColor = System.Drawing.Color.Empty
        Me.WordListCreate.Location = New System.Drawing.Point(0, 0)
        Me.WordListCreate.Name = "WordListCreate"
        Me.WordListCreate.SelectBackColor = System.Drawing.Color.Empty
        Me.WordListCreate.Selected = False
        Me.WordListCreate.SelectTextBackColor = System.Drawing.Color.Empty
        Me.WordListCreate.SelectTextColor = System.Drawing.Color.Empty
        Me.WordListCreate.Size = New System.Drawing.Size(568, 302)
        Me.WordListCreate.SubTitle = "Add words and clues."
        Me.WordListCreate.TabIndex = 11
        Me.WordListCreate.ToolTip = "Page"
        '
        'pnlGridBase
        '
        Me.pnlGridBase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlGridBase.Controls.Add(Me.grdWordList)
        Me.pnlGridBase.Location = New System.Drawing.Point(23, 63)
        Me.pnlGridBase.Name = "pnlGridBase"
        Me.pnlGridBase.Size = New System.Drawing.Size(521, 209)
        Me.pnlGridBase.TabIndex = 7
        '
        'grdWordList
        '
        Me.grdWordList.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.grdWordList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdWordList.Columns.Add(Me.Column1)
        Me.grdWordList.Columns.Add(Me.Column2)
        Me.grdWordList.DataRowTemplate = Me.dataRowTemplate1
        Me.grdWordList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdWordList.FixedHeaderRows.Add(Me.ColumnManagerRow1)
        Me.grdWordList.FooterRows.Add(Me.InsertionRow1)
        Me.grdWordList.Location = New System.Drawing.Point(0, 0)
        Me.grdWordList.Name = "grdWordList"
        Me.grdWordList.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.grdWordList.Size = New System.Drawing.Size(517, 205)
        Me.grdWordList.TabIndex = 1
        Me.grdWordList.Trimming = System.Drawing.StringTrimming.None
        '
        'Column1
        '
        Me.Column1.CanBeGrouped = False
        Me.Column1.CanBeSorted = False
        Me.Column1.SortDirection = Xceed.Grid.SortDirection.None
        Me.Column1.Title = "Words"
        Me.Column1.VisibleIndex = 0
        Me.Column1.Width = 119
        Me.Column1.Initialize("Column1", GetType(String))
        '
        'Column2
        '
        Me.Column2.CanBeGrouped = False
        Me.Column2.CanBeSorted = False
        Me.Column2.SortDirection = Xceed.Grid.SortDirection.None
        Me.Column2.Title = "Clues"
        Me.Column2.VisibleIndex = 1
        Me.Column2.Width = 368
        Me.Column2.Initialize("Column2", GetType(String))
        '
        'dataRowTemplate1
        '
        Me.dataRowTemplate1.AutoHeightMode = Xceed.Grid.AutoHeightMode.AutoWrap
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Column1)
        Me.dataRowTemplate1.Cells.Add(Me.celldataRowTemplate1Column2)
        Me.dataRowTemplate1.ClipPartialLine = False
        Me.dataRowTemplate1.FitHeightToEditors = True
        '
        'celldataRowTemplate1Column1
        '
        Me.celldataRowTemplate1Column1.Initialize("Column1")
        '
        'celldataRowTemplate1Column2
        '
        Me.celldataRowTemplate1Column2.Initialize("Column2")
        '
        'ColumnManagerRow1
        '
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Column1)
        Me.ColumnManagerRow1.Cells.Add(Me.cellColumnManagerRow1Column2)
        '
        'cellColumnManagerRow1Column1
        '
        Me.cellColumnManagerRow1Column1.Initialize("Column1")
        '
        'cellColumnManagerRow1Column2
        '
        Me.cellColumnManagerRow1Column2.Initialize("Column2")
        '
        'InsertionRow1
        '
        Me.InsertionRow1.BackColor = System.Drawing.Color.Lavender
        Me.InsertionRow1.Cells.Add(Me.cellInsertionRow1Column1)
        Me.InsertionRow1.Cells.Add(Me.cellInsertionRow1Column2)
        '
        'cellInsertionRow1Column1
        '
        Me.cellInsertionRow1Column1.Initialize("Column1")
        '
        'cellInsertionRow1Column2
        '
        Me.cellInsertionRow1Column2.Initialize("Column2")
        '
        'lblNoteEditor
        '
        Me.lblNoteEditor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNoteEditor.Location = New System.Drawing.Point(21, 280)
        Me.lblNoteEditor.Name = "lblNoteEditor"
        Me.lblNoteEditor.Size = New System.Drawing.Size(606, 16)
        Me.lblNoteEditor.TabIndex = 6
        Me.lblNoteEditor.Text = "Tip: You can also create word lists using the advanced featured Word List Editor." & _
        ""
        '
        'lblPressEnter
        '
        Me.lblPressEnter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPressEnter.Location = New System.Drawing.Point(218, 40)
        Me.lblPressEnter.Name = "lblPressEnter"
        Me.lblPressEnter.Size = New System.Drawing.Size(328, 22)
        Me.lblPressEnter.TabIndex = 5
        Me.lblPressEnter.Text = "* Press the Enter key to add a word item to the list."
        Me.lblPressEnter.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblWordList
        '
        Me.lblWordList.BackColor = System.Drawing.SystemColors.Control
        Me.lblWordList.Location = New System.Drawing.Point(20, 48)
        Me.lblWordList.Name = "lblWordList"
        Me.lblWordList.Size = New System.Drawing.Size(115, 12)
        Me.lblWordList.TabIndex = 4
        Me.lblWordList.Text = "Word List:"
        '
        'lblWordListName
        '
        Me.lblWordListName.BackColor = System.Drawing.SystemColors.Control
        Me.lblWordListName.Location = New System.Drawing.Point(20, 16)
        Me.lblWordListName.Name = "lblWordListName"
        Me.lblWordListName.Size = New System.Drawing.Size(105, 12)
        Me.lblWordListName.TabIndex = 3
        Me.lblWordListName.Text = "Word List Name:"
        '
        'txtWordListName
        '
        Me.txtWordListName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWordListName.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtWordListName.Location = New System.Drawing.Point(127, 12)
        Me.txtWordListName.Name = "txtWordListName"
        Me.txtWordListName.Size = New System.Drawing.Size(418, 21)
        Me.txtWordListName.TabIndex = 2
        Me.txtWordListName.Text = "My Word List"
        '
        'FWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(568, 421)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Word Search Wizard"
        Me.TitleMode = Crownwood.DotNetMagic.Forms.WizardDialog.TitleModes.None
        Me.Welcome.ResumeLayout(False)
        Me.WordListSelect.ResumeLayout(False)
        Me.PanelListBase.ResumeLayout(False)
        Me.WordBank.ResumeLayout(False)
        Me.Finish.ResumeLayout(False)
        Me.WordListOptions.ResumeLayout(False)
        Me.WordListCreate.ResumeLayout(False)
        Me.pnlGridBase.ResumeLayout(False)
        CType(Me.grdWordList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataRowTemplate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColumnManagerRow1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InsertionRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
