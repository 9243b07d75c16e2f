Partial Public Class UActivityUI
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    Friend WithEvents pnlPage As System.Windows.Forms.Panel
    Friend WithEvents picPage As System.Windows.Forms.PictureBox
    Friend WithEvents pnlSide As System.Windows.Forms.Panel
    Friend WithEvents PropertyGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents lblWordLists As System.Windows.Forms.Label
    Friend WithEvents lstWordLists As System.Windows.Forms.ListBox
    Friend WithEvents lblWords As System.Windows.Forms.Label
    Friend WithEvents CheckedListBox As System.Windows.Forms.CheckedListBox
    'REQUIRED BY THE WINDOWS FORM DESIGNER
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlPage = New System.Windows.Forms.Panel()
        Me.picPage = New System.Windows.Forms.PictureBox()
        Me.pnlSide = New System.Windows.Forms.Panel()
        Me.PropertyGrid = New System.Windows.Forms.PropertyGrid()
        Me.CheckedListBox = New System.Windows.Forms.CheckedListBox()
        Me.lblWords = New System.Windows.Forms.Label()
        Me.lstWordLists = New System.Windows.Forms.ListBox()
        Me.lblWordLists = New System.Windows.Forms.Label()
        Me.pnlPage.SuspendLayout()
        CType(Me.picPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSide.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPage
        '
        Me.pnlPage.AutoScroll = True
        Me.pnlPage.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.pnlPage.Controls.Add(Me.picPage)
        Me.pnlPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPage.Location = New System.Drawing.Point(0, 0)
        Me.pnlPage.Name = "pnlPage"
        Me.pnlPage.Size = New System.Drawing.Size(520, 600)
        Me.pnlPage.TabIndex = 0
        '
        'picPage
        '
        Me.picPage.BackColor = System.Drawing.Color.White
        Me.picPage.Location = New System.Drawing.Point(10, 10)
        Me.picPage.Name = "picPage"
        Me.picPage.Size = New System.Drawing.Size(425, 550)
        Me.picPage.TabIndex = 0
        Me.picPage.TabStop = False
        Me.picPage.Visible = False
        '
        'pnlSide
        '
        Me.pnlSide.Controls.Add(Me.PropertyGrid)
        Me.pnlSide.Controls.Add(Me.CheckedListBox)
        Me.pnlSide.Controls.Add(Me.lblWords)
        Me.pnlSide.Controls.Add(Me.lstWordLists)
        Me.pnlSide.Controls.Add(Me.lblWordLists)
        Me.pnlSide.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSide.Location = New System.Drawing.Point(520, 0)
        Me.pnlSide.Name = "pnlSide"
        Me.pnlSide.Size = New System.Drawing.Size(280, 600)
        Me.pnlSide.TabIndex = 1
        '
        'PropertyGrid
        '
        Me.PropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid.Location = New System.Drawing.Point(0, 310)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.PropertyGrid.Size = New System.Drawing.Size(280, 290)
        Me.PropertyGrid.TabIndex = 4
        Me.PropertyGrid.ToolbarVisible = False
        '
        'CheckedListBox
        '
        Me.CheckedListBox.CheckOnClick = True
        Me.CheckedListBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckedListBox.IntegralHeight = False
        Me.CheckedListBox.Location = New System.Drawing.Point(0, 150)
        Me.CheckedListBox.Name = "CheckedListBox"
        Me.CheckedListBox.Size = New System.Drawing.Size(280, 160)
        Me.CheckedListBox.TabIndex = 3
        '
        'lblWords
        '
        Me.lblWords.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblWords.Location = New System.Drawing.Point(0, 130)
        Me.lblWords.Name = "lblWords"
        Me.lblWords.Size = New System.Drawing.Size(280, 20)
        Me.lblWords.TabIndex = 2
        Me.lblWords.Text = "Words"
        Me.lblWords.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lstWordLists
        '
        Me.lstWordLists.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstWordLists.IntegralHeight = False
        Me.lstWordLists.Location = New System.Drawing.Point(0, 20)
        Me.lstWordLists.Name = "lstWordLists"
        Me.lstWordLists.Size = New System.Drawing.Size(280, 110)
        Me.lstWordLists.Sorted = True
        Me.lstWordLists.TabIndex = 1
        '
        'lblWordLists
        '
        Me.lblWordLists.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblWordLists.Location = New System.Drawing.Point(0, 0)
        Me.lblWordLists.Name = "lblWordLists"
        Me.lblWordLists.Size = New System.Drawing.Size(280, 20)
        Me.lblWordLists.TabIndex = 0
        Me.lblWordLists.Text = "Word Lists"
        Me.lblWordLists.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'UActivityUI
        '
        Me.Controls.Add(Me.pnlPage)
        Me.Controls.Add(Me.pnlSide)
        Me.Name = "UActivityUI"
        Me.Size = New System.Drawing.Size(800, 600)
        Me.pnlPage.ResumeLayout(False)
        CType(Me.picPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSide.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
