Partial Class FWorkspace
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents imglstToolBar As System.Windows.Forms.ImageList
    Friend WithEvents pnlTabBase As System.Windows.Forms.Panel
    Friend WithEvents picAnswerKeyImage As System.Windows.Forms.PictureBox
    Friend WithEvents picHeaderDefaultImage As System.Windows.Forms.PictureBox
    Friend WithEvents barLeftDockSite As DevComponents.DotNetBar.DockSite
    Friend WithEvents barRightDockSite As DevComponents.DotNetBar.DockSite
    Friend WithEvents barTopDockSite As DevComponents.DotNetBar.DockSite
    Friend WithEvents barBottomDockSite As DevComponents.DotNetBar.DockSite
    Friend WithEvents DotNetBarManager As DevComponents.DotNetBar.DotNetBarManager
    Friend WithEvents tipToolTips As System.Windows.Forms.ToolTip
    Friend WithEvents imglstTreeView As System.Windows.Forms.ImageList
    Friend WithEvents imgActivitiesToolbar As System.Windows.Forms.ImageList
    Friend WithEvents imgToolbarLarge As System.Windows.Forms.ImageList
    Friend WithEvents tabWorkspace As Crownwood.DotNetMagic.Controls.TabControl
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FWorkspace))
        Me.imglstToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlTabBase = New System.Windows.Forms.Panel()
        Me.tabWorkspace = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.imglstTreeView = New System.Windows.Forms.ImageList(Me.components)
        Me.imgActivitiesToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.picAnswerKeyImage = New System.Windows.Forms.PictureBox()
        Me.picHeaderDefaultImage = New System.Windows.Forms.PictureBox()
        Me.DotNetBarManager = New DevComponents.DotNetBar.DotNetBarManager(Me.components)
        Me.barBottomDockSite = New DevComponents.DotNetBar.DockSite()
        Me.barLeftDockSite = New DevComponents.DotNetBar.DockSite()
        Me.barRightDockSite = New DevComponents.DotNetBar.DockSite()
        Me.barTopDockSite = New DevComponents.DotNetBar.DockSite()
        Me.tipToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.imgToolbarLarge = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlTabBase.SuspendLayout()
        Me.SuspendLayout()
        '
        'imglstToolBar
        '
        Me.imglstToolBar.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.imglstToolBar.ImageSize = New System.Drawing.Size(16, 16)
        Me.imglstToolBar.ImageStream = CType(resources.GetObject("imglstToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstToolBar.TransparentColor = System.Drawing.Color.Magenta
        '
        'pnlTabBase
        '
        Me.pnlTabBase.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTabBase.Controls.Add(Me.tabWorkspace)
        Me.pnlTabBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTabBase.Location = New System.Drawing.Point(0, 0)
        Me.pnlTabBase.Name = "pnlTabBase"
        Me.pnlTabBase.Size = New System.Drawing.Size(1284, 1002)
        Me.pnlTabBase.TabIndex = 20
        '
        'tabWorkspace
        '
        Me.tabWorkspace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabWorkspace.Location = New System.Drawing.Point(0, 0)
        Me.tabWorkspace.Multiline = True
        Me.tabWorkspace.Name = "tabWorkspace"
        Me.tabWorkspace.OfficeDockSides = False
        Me.tabWorkspace.PositionTop = True
        Me.tabWorkspace.ShowClose = True
        Me.tabWorkspace.Size = New System.Drawing.Size(1284, 1002)
        Me.tabWorkspace.Style = Crownwood.DotNetMagic.Common.VisualStyle.IDE
        Me.tabWorkspace.TabIndex = 0
        Me.tabWorkspace.TextTips = True
        Me.tabWorkspace.Visible = False
        '
        'imglstTreeView
        '
        Me.imglstTreeView.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.imglstTreeView.ImageSize = New System.Drawing.Size(16, 16)
        Me.imglstTreeView.ImageStream = CType(resources.GetObject("imglstTreeView.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstTreeView.TransparentColor = System.Drawing.Color.Magenta
        '
        'imgActivitiesToolbar
        '
        Me.imgActivitiesToolbar.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.imgActivitiesToolbar.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgActivitiesToolbar.ImageStream = CType(resources.GetObject("imgActivitiesToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgActivitiesToolbar.TransparentColor = System.Drawing.Color.Magenta
        '
        'picAnswerKeyImage
        '
        Me.picAnswerKeyImage.Image = CType(resources.GetObject("picAnswerKeyImage.Image"), System.Drawing.Image)
        Me.picAnswerKeyImage.Location = New System.Drawing.Point(575, 579)
        Me.picAnswerKeyImage.Name = "picAnswerKeyImage"
        Me.picAnswerKeyImage.Size = New System.Drawing.Size(70, 70)
        Me.picAnswerKeyImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAnswerKeyImage.TabIndex = 3
        Me.picAnswerKeyImage.TabStop = False
        Me.picAnswerKeyImage.Visible = False
        '
        'picHeaderDefaultImage
        '
        Me.picHeaderDefaultImage.Image = CType(resources.GetObject("picHeaderDefaultImage.Image"), System.Drawing.Image)
        Me.picHeaderDefaultImage.Location = New System.Drawing.Point(649, 519)
        Me.picHeaderDefaultImage.Name = "picHeaderDefaultImage"
        Me.picHeaderDefaultImage.Size = New System.Drawing.Size(58, 44)
        Me.picHeaderDefaultImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picHeaderDefaultImage.TabIndex = 3
        Me.picHeaderDefaultImage.TabStop = False
        Me.picHeaderDefaultImage.Visible = False
        '
        'DotNetBarManager
        '
        Me.DotNetBarManager.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.F1)
        Me.DotNetBarManager.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlC)
        Me.DotNetBarManager.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlA)
        Me.DotNetBarManager.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlV)
        Me.DotNetBarManager.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlX)
        Me.DotNetBarManager.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlZ)
        Me.DotNetBarManager.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Del)
        Me.DotNetBarManager.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Ins)
        Me.DotNetBarManager.BottomDockSite = Me.barBottomDockSite
        Me.DotNetBarManager.DefinitionName = ""
        Me.DotNetBarManager.LeftDockSite = Me.barLeftDockSite
        Me.DotNetBarManager.ParentForm = Me
        Me.DotNetBarManager.RightDockSite = Me.barRightDockSite
        Me.DotNetBarManager.TopDockSite = Me.barTopDockSite
        '
        'barBottomDockSite
        '
        Me.barBottomDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.barBottomDockSite.BackgroundImageAlpha = CType(255, Byte)
        Me.barBottomDockSite.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barBottomDockSite.Location = New System.Drawing.Point(0, 1002)
        Me.barBottomDockSite.Name = "barBottomDockSite"
        Me.barBottomDockSite.Size = New System.Drawing.Size(1284, 0)
        Me.barBottomDockSite.TabIndex = 24
        Me.barBottomDockSite.TabStop = False
        '
        'barLeftDockSite
        '
        Me.barLeftDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.barLeftDockSite.BackgroundImageAlpha = CType(255, Byte)
        Me.barLeftDockSite.Dock = System.Windows.Forms.DockStyle.Left
        Me.barLeftDockSite.Location = New System.Drawing.Point(0, 0)
        Me.barLeftDockSite.Name = "barLeftDockSite"
        Me.barLeftDockSite.Size = New System.Drawing.Size(0, 1002)
        Me.barLeftDockSite.TabIndex = 21
        Me.barLeftDockSite.TabStop = False
        '
        'barRightDockSite
        '
        Me.barRightDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.barRightDockSite.BackgroundImageAlpha = CType(255, Byte)
        Me.barRightDockSite.Dock = System.Windows.Forms.DockStyle.Right
        Me.barRightDockSite.Location = New System.Drawing.Point(1284, 0)
        Me.barRightDockSite.Name = "barRightDockSite"
        Me.barRightDockSite.Size = New System.Drawing.Size(0, 1002)
        Me.barRightDockSite.TabIndex = 22
        Me.barRightDockSite.TabStop = False
        '
        'barTopDockSite
        '
        Me.barTopDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.barTopDockSite.BackgroundImageAlpha = CType(255, Byte)
        Me.barTopDockSite.Dock = System.Windows.Forms.DockStyle.Top
        Me.barTopDockSite.Location = New System.Drawing.Point(0, 0)
        Me.barTopDockSite.Name = "barTopDockSite"
        Me.barTopDockSite.Size = New System.Drawing.Size(1284, 0)
        Me.barTopDockSite.TabIndex = 23
        Me.barTopDockSite.TabStop = False
        '
        'imgToolbarLarge
        '
        Me.imgToolbarLarge.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.imgToolbarLarge.ImageSize = New System.Drawing.Size(24, 24)
        Me.imgToolbarLarge.ImageStream = CType(resources.GetObject("imgToolbarLarge.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgToolbarLarge.TransparentColor = System.Drawing.Color.Magenta
        '
        'frmWorkspace
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1284, 1002)
        Me.Controls.Add(Me.pnlTabBase)
        Me.Controls.Add(Me.barLeftDockSite)
        Me.Controls.Add(Me.barRightDockSite)
        Me.Controls.Add(Me.barTopDockSite)
        Me.Controls.Add(Me.barBottomDockSite)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FWorkspace"
        Me.Text = "Word Search Factory 3"
        Me.pnlTabBase.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
