<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.BtnImportToiRacing = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenZentelorDataPackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadNewConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LblExpire = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TitlePanel = New System.Windows.Forms.Panel()
        Me.PicTitle = New System.Windows.Forms.PictureBox()
        Me.PicIcon = New System.Windows.Forms.PictureBox()
        Me.PicMin = New System.Windows.Forms.PictureBox()
        Me.PicClose = New System.Windows.Forms.PictureBox()
        Me.PicMax = New System.Windows.Forms.PictureBox()
        Me.LblTotalFilesExtracted = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BtnOpenZentelorDataPack = New System.Windows.Forms.Button()
        Me.DownloadNewConfigurationFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TreeViewList = New TelleVo.DoubleClickCheckTreeView()
        Me.MenuStrip1.SuspendLayout()
        Me.TitlePanel.SuspendLayout()
        CType(Me.PicTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnImportToiRacing
        '
        Me.BtnImportToiRacing.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnImportToiRacing.Location = New System.Drawing.Point(184, 104)
        Me.BtnImportToiRacing.Name = "BtnImportToiRacing"
        Me.BtnImportToiRacing.Size = New System.Drawing.Size(129, 54)
        Me.BtnImportToiRacing.TabIndex = 1
        Me.BtnImportToiRacing.Text = "Import to iRacing"
        Me.BtnImportToiRacing.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.DownloadsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(5, 54)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(824, 34)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenZentelorDataPackToolStripMenuItem, Me.UserConfigurationToolStripMenuItem, Me.DownloadNewConfigurationFileToolStripMenuItem, Me.LoadNewConfigurationToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.ToolStripMenuItem1.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(54, 30)
        Me.ToolStripMenuItem1.Text = "File"
        '
        'OpenZentelorDataPackToolStripMenuItem
        '
        Me.OpenZentelorDataPackToolStripMenuItem.Name = "OpenZentelorDataPackToolStripMenuItem"
        Me.OpenZentelorDataPackToolStripMenuItem.Size = New System.Drawing.Size(475, 30)
        Me.OpenZentelorDataPackToolStripMenuItem.Text = "Open Zentelor Datapack"
        '
        'UserConfigurationToolStripMenuItem
        '
        Me.UserConfigurationToolStripMenuItem.Name = "UserConfigurationToolStripMenuItem"
        Me.UserConfigurationToolStripMenuItem.Size = New System.Drawing.Size(475, 30)
        Me.UserConfigurationToolStripMenuItem.Text = "User Configuration"
        '
        'LoadNewConfigurationToolStripMenuItem
        '
        Me.LoadNewConfigurationToolStripMenuItem.Name = "LoadNewConfigurationToolStripMenuItem"
        Me.LoadNewConfigurationToolStripMenuItem.Size = New System.Drawing.Size(475, 30)
        Me.LoadNewConfigurationToolStripMenuItem.Text = "Load New Configuration from Local Computer"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(475, 30)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'DownloadsToolStripMenuItem
        '
        Me.DownloadsToolStripMenuItem.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DownloadsToolStripMenuItem.Name = "DownloadsToolStripMenuItem"
        Me.DownloadsToolStripMenuItem.Size = New System.Drawing.Size(119, 30)
        Me.DownloadsToolStripMenuItem.Text = "Downloads"
        '
        'LblExpire
        '
        Me.LblExpire.AutoSize = True
        Me.LblExpire.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExpire.Location = New System.Drawing.Point(379, 132)
        Me.LblExpire.Name = "LblExpire"
        Me.LblExpire.Size = New System.Drawing.Size(361, 26)
        Me.LblExpire.TabIndex = 5
        Me.LblExpire.Text = "This software will expire on 07/31/2022"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TitlePanel
        '
        Me.TitlePanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TitlePanel.BackColor = System.Drawing.Color.DarkRed
        Me.TitlePanel.Controls.Add(Me.PicTitle)
        Me.TitlePanel.Controls.Add(Me.PicIcon)
        Me.TitlePanel.Controls.Add(Me.PicMin)
        Me.TitlePanel.Controls.Add(Me.PicClose)
        Me.TitlePanel.Controls.Add(Me.PicMax)
        Me.TitlePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitlePanel.Location = New System.Drawing.Point(5, 5)
        Me.TitlePanel.Name = "TitlePanel"
        Me.TitlePanel.Size = New System.Drawing.Size(824, 49)
        Me.TitlePanel.TabIndex = 1007
        '
        'PicTitle
        '
        Me.PicTitle.Image = CType(resources.GetObject("PicTitle.Image"), System.Drawing.Image)
        Me.PicTitle.Location = New System.Drawing.Point(57, 4)
        Me.PicTitle.Name = "PicTitle"
        Me.PicTitle.Size = New System.Drawing.Size(242, 42)
        Me.PicTitle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicTitle.TabIndex = 18
        Me.PicTitle.TabStop = False
        '
        'PicIcon
        '
        Me.PicIcon.Image = CType(resources.GetObject("PicIcon.Image"), System.Drawing.Image)
        Me.PicIcon.Location = New System.Drawing.Point(5, 2)
        Me.PicIcon.Name = "PicIcon"
        Me.PicIcon.Size = New System.Drawing.Size(45, 45)
        Me.PicIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicIcon.TabIndex = 17
        Me.PicIcon.TabStop = False
        '
        'PicMin
        '
        Me.PicMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicMin.Image = CType(resources.GetObject("PicMin.Image"), System.Drawing.Image)
        Me.PicMin.Location = New System.Drawing.Point(670, 6)
        Me.PicMin.Name = "PicMin"
        Me.PicMin.Size = New System.Drawing.Size(35, 35)
        Me.PicMin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMin.TabIndex = 0
        Me.PicMin.TabStop = False
        '
        'PicClose
        '
        Me.PicClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicClose.Image = CType(resources.GetObject("PicClose.Image"), System.Drawing.Image)
        Me.PicClose.Location = New System.Drawing.Point(778, 6)
        Me.PicClose.Name = "PicClose"
        Me.PicClose.Size = New System.Drawing.Size(35, 35)
        Me.PicClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicClose.TabIndex = 15
        Me.PicClose.TabStop = False
        '
        'PicMax
        '
        Me.PicMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicMax.Image = CType(resources.GetObject("PicMax.Image"), System.Drawing.Image)
        Me.PicMax.Location = New System.Drawing.Point(727, 6)
        Me.PicMax.Name = "PicMax"
        Me.PicMax.Size = New System.Drawing.Size(35, 35)
        Me.PicMax.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMax.TabIndex = 14
        Me.PicMax.TabStop = False
        '
        'LblTotalFilesExtracted
        '
        Me.LblTotalFilesExtracted.AutoSize = True
        Me.LblTotalFilesExtracted.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTotalFilesExtracted.Location = New System.Drawing.Point(379, 104)
        Me.LblTotalFilesExtracted.Name = "LblTotalFilesExtracted"
        Me.LblTotalFilesExtracted.Size = New System.Drawing.Size(195, 26)
        Me.LblTotalFilesExtracted.TabIndex = 1008
        Me.LblTotalFilesExtracted.Text = "Total Files Extracted: "
        Me.LblTotalFilesExtracted.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(17, 637)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(781, 23)
        Me.ProgressBar1.TabIndex = 1009
        Me.ProgressBar1.Visible = False
        '
        'BtnOpenZentelorDataPack
        '
        Me.BtnOpenZentelorDataPack.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnOpenZentelorDataPack.Location = New System.Drawing.Point(17, 104)
        Me.BtnOpenZentelorDataPack.Name = "BtnOpenZentelorDataPack"
        Me.BtnOpenZentelorDataPack.Size = New System.Drawing.Size(129, 54)
        Me.BtnOpenZentelorDataPack.TabIndex = 1010
        Me.BtnOpenZentelorDataPack.Text = "Open Zentelor Datapack"
        Me.BtnOpenZentelorDataPack.UseVisualStyleBackColor = True
        '
        'DownloadNewConfigurationFileToolStripMenuItem
        '
        Me.DownloadNewConfigurationFileToolStripMenuItem.Name = "DownloadNewConfigurationFileToolStripMenuItem"
        Me.DownloadNewConfigurationFileToolStripMenuItem.Size = New System.Drawing.Size(475, 30)
        Me.DownloadNewConfigurationFileToolStripMenuItem.Text = "Download New Configuration File"
        '
        'TreeViewList
        '
        Me.TreeViewList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeViewList.BackColor = System.Drawing.Color.LightGray
        Me.TreeViewList.CheckBoxes = True
        Me.TreeViewList.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeViewList.Location = New System.Drawing.Point(17, 164)
        Me.TreeViewList.Name = "TreeViewList"
        Me.TreeViewList.Size = New System.Drawing.Size(781, 466)
        Me.TreeViewList.TabIndex = 7
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(834, 674)
        Me.Controls.Add(Me.BtnOpenZentelorDataPack)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.LblTotalFilesExtracted)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.TitlePanel)
        Me.Controls.Add(Me.TreeViewList)
        Me.Controls.Add(Me.LblExpire)
        Me.Controls.Add(Me.BtnImportToiRacing)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "FrmMain"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Text = "TelleVo"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TitlePanel.ResumeLayout(False)
        CType(Me.PicTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnImportToiRacing As Windows.Forms.Button
    Friend WithEvents MenuStrip1 As Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenZentelorDataPackToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblExpire As Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As Windows.Forms.OpenFileDialog
    Friend WithEvents LoadNewConfigurationToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents TreeViewList As DoubleClickCheckTreeView
    Friend WithEvents TitlePanel As Windows.Forms.Panel
    Friend WithEvents PicIcon As Windows.Forms.PictureBox
    Friend WithEvents PicMin As Windows.Forms.PictureBox
    Friend WithEvents PicClose As Windows.Forms.PictureBox
    Friend WithEvents PicMax As Windows.Forms.PictureBox
    Friend WithEvents PicTitle As Windows.Forms.PictureBox
    Friend WithEvents UserConfigurationToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblTotalFilesExtracted As Windows.Forms.Label
    Friend WithEvents ProgressBar1 As Windows.Forms.ProgressBar
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BtnOpenZentelorDataPack As Windows.Forms.Button
    Friend WithEvents DownloadsToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadNewConfigurationFileToolStripMenuItem As Windows.Forms.ToolStripMenuItem
End Class
