<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDownloadNewConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDownloadNewConfig))
        Me.TitlePanel = New System.Windows.Forms.Panel()
        Me.PicTitle = New System.Windows.Forms.PictureBox()
        Me.PicIcon = New System.Windows.Forms.PictureBox()
        Me.PicMin = New System.Windows.Forms.PictureBox()
        Me.PicClose = New System.Windows.Forms.PictureBox()
        Me.PicMax = New System.Windows.Forms.PictureBox()
        Me.BtnDownload = New System.Windows.Forms.Button()
        Me.TxtUrl = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TitlePanel.SuspendLayout()
        CType(Me.PicTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.TitlePanel.Size = New System.Drawing.Size(790, 49)
        Me.TitlePanel.TabIndex = 1009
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
        Me.PicMin.Location = New System.Drawing.Point(636, 6)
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
        Me.PicClose.Location = New System.Drawing.Point(744, 6)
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
        Me.PicMax.Location = New System.Drawing.Point(693, 6)
        Me.PicMax.Name = "PicMax"
        Me.PicMax.Size = New System.Drawing.Size(35, 35)
        Me.PicMax.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMax.TabIndex = 14
        Me.PicMax.TabStop = False
        '
        'BtnDownload
        '
        Me.BtnDownload.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDownload.Location = New System.Drawing.Point(13, 124)
        Me.BtnDownload.Name = "BtnDownload"
        Me.BtnDownload.Size = New System.Drawing.Size(113, 35)
        Me.BtnDownload.TabIndex = 1010
        Me.BtnDownload.Text = "Download"
        Me.BtnDownload.UseVisualStyleBackColor = True
        '
        'TxtUrl
        '
        Me.TxtUrl.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUrl.Location = New System.Drawing.Point(74, 69)
        Me.TxtUrl.Name = "TxtUrl"
        Me.TxtUrl.Size = New System.Drawing.Size(659, 33)
        Me.TxtUrl.TabIndex = 1011
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 29)
        Me.Label1.TabIndex = 1012
        Me.Label1.Text = "URL:"
        '
        'FrmDownloadNewConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.TxtUrl)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnDownload)
        Me.Controls.Add(Me.TitlePanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmDownloadNewConfig"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowInTaskbar = False
        Me.Text = "FrmDownloadNewConfig"
        Me.TitlePanel.ResumeLayout(False)
        CType(Me.PicTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TitlePanel As Panel
    Friend WithEvents PicTitle As PictureBox
    Friend WithEvents PicIcon As PictureBox
    Friend WithEvents PicMin As PictureBox
    Friend WithEvents PicClose As PictureBox
    Friend WithEvents PicMax As PictureBox
    Friend WithEvents BtnDownload As Button
    Friend WithEvents TxtUrl As TextBox
    Friend WithEvents Label1 As Label
End Class
