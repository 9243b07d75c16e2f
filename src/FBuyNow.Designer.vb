Partial Class FBuyNow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disposes of resources taken by the components container.
    ''' </summary>
    ''' <param name="disposing"></param>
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
    Friend WithEvents lblTrialDaysLeft As System.Windows.Forms.Label
    Friend WithEvents pnlBase As System.Windows.Forms.Panel
    Friend WithEvents picProductBox As System.Windows.Forms.PictureBox
    Friend WithEvents lblDescription1 As System.Windows.Forms.Label
    Friend WithEvents lblDescription2 As System.Windows.Forms.Label
    Friend WithEvents lblTitle2 As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents picProductBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lnklblInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents lnklblBuy As System.Windows.Forms.LinkLabel
    Friend WithEvents lnklblBuy2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lnklblInfo2 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FBuyNow))
        Me.pnlBase = New System.Windows.Forms.Panel
        Me.btnClose = New System.Windows.Forms.Button
        Me.lnklblBuy2 = New System.Windows.Forms.LinkLabel
        Me.lnklblInfo2 = New System.Windows.Forms.LinkLabel
        Me.lnklblBuy = New System.Windows.Forms.LinkLabel
        Me.lnklblInfo = New System.Windows.Forms.LinkLabel
        Me.lblTitle2 = New System.Windows.Forms.Label
        Me.picProductBox2 = New System.Windows.Forms.PictureBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblDescription2 = New System.Windows.Forms.Label
        Me.picProductBox = New System.Windows.Forms.PictureBox
        Me.lblDescription1 = New System.Windows.Forms.Label
        Me.lblTrialDaysLeft = New System.Windows.Forms.Label
        Me.pnlBase.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBase
        '
        Me.pnlBase.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlBase.BackgroundImage = CType(resources.GetObject("pnlBase.BackgroundImage"), System.Drawing.Image)
        Me.pnlBase.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnClose, Me.lnklblBuy2, Me.lnklblInfo2, Me.lnklblBuy, Me.lnklblInfo, Me.lblTitle2, Me.picProductBox2, Me.lblTitle, Me.lblDescription2, Me.picProductBox, Me.lblDescription1, Me.lblTrialDaysLeft})
        Me.pnlBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBase.Location = New System.Drawing.Point(1, 1)
        Me.pnlBase.Name = "pnlBase"
        Me.pnlBase.Size = New System.Drawing.Size(650, 430)
        Me.pnlBase.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClose.Location = New System.Drawing.Point(563, 395)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 16
        Me.btnClose.Text = "Close"
        '
        'lnklblBuy2
        '
        Me.lnklblBuy2.AutoSize = True
        Me.lnklblBuy2.BackColor = System.Drawing.Color.Transparent
        Me.lnklblBuy2.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lnklblBuy2.LinkColor = System.Drawing.Color.SteelBlue
        Me.lnklblBuy2.Location = New System.Drawing.Point(392, 376)
        Me.lnklblBuy2.Name = "lnklblBuy2"
        Me.lnklblBuy2.Size = New System.Drawing.Size(49, 16)
        Me.lnklblBuy2.TabIndex = 15
        Me.lnklblBuy2.TabStop = True
        Me.lnklblBuy2.Text = "Buy Now"
        '
        'lnklblInfo2
        '
        Me.lnklblInfo2.AutoSize = True
        Me.lnklblInfo2.BackColor = System.Drawing.Color.Transparent
        Me.lnklblInfo2.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lnklblInfo2.LinkColor = System.Drawing.Color.SteelBlue
        Me.lnklblInfo2.Location = New System.Drawing.Point(296, 376)
        Me.lnklblInfo2.Name = "lnklblInfo2"
        Me.lnklblInfo2.Size = New System.Drawing.Size(52, 16)
        Me.lnklblInfo2.TabIndex = 14
        Me.lnklblInfo2.TabStop = True
        Me.lnklblInfo2.Text = "More Info"
        '
        'lnklblBuy
        '
        Me.lnklblBuy.AutoSize = True
        Me.lnklblBuy.BackColor = System.Drawing.Color.Transparent
        Me.lnklblBuy.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lnklblBuy.LinkColor = System.Drawing.Color.SteelBlue
        Me.lnklblBuy.Location = New System.Drawing.Point(392, 208)
        Me.lnklblBuy.Name = "lnklblBuy"
        Me.lnklblBuy.Size = New System.Drawing.Size(49, 16)
        Me.lnklblBuy.TabIndex = 13
        Me.lnklblBuy.TabStop = True
        Me.lnklblBuy.Text = "Buy Now"
        '
        'lnklblInfo
        '
        Me.lnklblInfo.AutoSize = True
        Me.lnklblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lnklblInfo.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lnklblInfo.LinkColor = System.Drawing.Color.SteelBlue
        Me.lnklblInfo.Location = New System.Drawing.Point(296, 208)
        Me.lnklblInfo.Name = "lnklblInfo"
        Me.lnklblInfo.Size = New System.Drawing.Size(52, 16)
        Me.lnklblInfo.TabIndex = 11
        Me.lnklblInfo.TabStop = True
        Me.lnklblInfo.Text = "More Info"
        '
        'lblTitle2
        '
        Me.lblTitle2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle2.Location = New System.Drawing.Point(109, 248)
        Me.lblTitle2.Name = "lblTitle2"
        Me.lblTitle2.Size = New System.Drawing.Size(449, 26)
        Me.lblTitle2.TabIndex = 10
        Me.lblTitle2.Text = "Word Search Factory Pro"
        '
        'picProductBox2
        '
        Me.picProductBox2.Image = CType(resources.GetObject("picProductBox2.Image"), System.Drawing.Image)
        Me.picProductBox2.Location = New System.Drawing.Point(16, 256)
        Me.picProductBox2.Name = "picProductBox2"
        Me.picProductBox2.Size = New System.Drawing.Size(72, 100)
        Me.picProductBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picProductBox2.TabIndex = 9
        Me.picProductBox2.TabStop = False
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Location = New System.Drawing.Point(109, 72)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(449, 26)
        Me.lblTitle.TabIndex = 8
        Me.lblTitle.Text = "Vocabulary Worksheet Factory "
        '
        'lblDescription2
        '
        Me.lblDescription2.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDescription2.Location = New System.Drawing.Point(109, 280)
        Me.lblDescription2.Name = "lblDescription2"
        Me.lblDescription2.Size = New System.Drawing.Size(375, 92)
        Me.lblDescription2.TabIndex = 6
        Me.lblDescription2.Text = "Par2"
        '
        'picProductBox
        '
        Me.picProductBox.Image = CType(resources.GetObject("picProductBox.Image"), System.Drawing.Image)
        Me.picProductBox.Location = New System.Drawing.Point(16, 80)
        Me.picProductBox.Name = "picProductBox"
        Me.picProductBox.Size = New System.Drawing.Size(71, 100)
        Me.picProductBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picProductBox.TabIndex = 3
        Me.picProductBox.TabStop = False
        '
        'lblDescription1
        '
        Me.lblDescription1.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.lblDescription1.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDescription1.Location = New System.Drawing.Point(109, 104)
        Me.lblDescription1.Name = "lblDescription1"
        Me.lblDescription1.Size = New System.Drawing.Size(385, 92)
        Me.lblDescription1.TabIndex = 2
        Me.lblDescription1.Text = "Par1"
        '
        'lblTrialDaysLeft
        '
        Me.lblTrialDaysLeft.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.lblTrialDaysLeft.AutoSize = True
        Me.lblTrialDaysLeft.BackColor = System.Drawing.Color.Transparent
        Me.lblTrialDaysLeft.ForeColor = System.Drawing.Color.White
        Me.lblTrialDaysLeft.Location = New System.Drawing.Point(16, 11)
        Me.lblTrialDaysLeft.Name = "lblTrialDaysLeft"
        Me.lblTrialDaysLeft.Size = New System.Drawing.Size(90, 16)
        Me.lblTrialDaysLeft.TabIndex = 0
        Me.lblTrialDaysLeft.Text = "Upgrade Options"
        Me.lblTrialDaysLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FBuyNow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(652, 432)
        Me.Controls.Add(Me.pnlBase)
        Me.DockPadding.All = 1
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FBuyNow"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.pnlBase.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
