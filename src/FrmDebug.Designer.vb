<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmDebug
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDebug))
        Me.TitlePanel = New System.Windows.Forms.Panel()
        Me.PicTitle = New System.Windows.Forms.PictureBox()
        Me.PicIcon = New System.Windows.Forms.PictureBox()
        Me.PicMin = New System.Windows.Forms.PictureBox()
        Me.PicClose = New System.Windows.Forms.PictureBox()
        Me.PicMax = New System.Windows.Forms.PictureBox()
        Me.DebugListBox = New System.Windows.Forms.ListBox()
        Me.BtnCopyToClipboard = New System.Windows.Forms.Button()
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
        Me.TitlePanel.Size = New System.Drawing.Size(630, 49)
        Me.TitlePanel.TabIndex = 1008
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
        Me.PicMin.Location = New System.Drawing.Point(476, 6)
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
        Me.PicClose.Location = New System.Drawing.Point(584, 6)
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
        Me.PicMax.Location = New System.Drawing.Point(533, 6)
        Me.PicMax.Name = "PicMax"
        Me.PicMax.Size = New System.Drawing.Size(35, 35)
        Me.PicMax.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMax.TabIndex = 14
        Me.PicMax.TabStop = False
        '
        'DebugListBox
        '
        Me.DebugListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DebugListBox.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DebugListBox.FormattingEnabled = True
        Me.DebugListBox.ItemHeight = 15
        Me.DebugListBox.Location = New System.Drawing.Point(8, 70)
        Me.DebugListBox.Name = "DebugListBox"
        Me.DebugListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.DebugListBox.Size = New System.Drawing.Size(624, 334)
        Me.DebugListBox.TabIndex = 1009
        '
        'BtnCopyToClipboard
        '
        Me.BtnCopyToClipboard.Location = New System.Drawing.Point(10, 410)
        Me.BtnCopyToClipboard.Name = "BtnCopyToClipboard"
        Me.BtnCopyToClipboard.Size = New System.Drawing.Size(98, 36)
        Me.BtnCopyToClipboard.TabIndex = 1020
        Me.BtnCopyToClipboard.Text = "Copy to Clipboard"
        Me.BtnCopyToClipboard.UseVisualStyleBackColor = True
        '
        'FrmDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.BtnCopyToClipboard)
        Me.Controls.Add(Me.DebugListBox)
        Me.Controls.Add(Me.TitlePanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "FrmDebug"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Text = "FrmDebug"
        Me.TitlePanel.ResumeLayout(False)
        CType(Me.PicTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TitlePanel As Panel
    Friend WithEvents PicTitle As PictureBox
    Friend WithEvents PicIcon As PictureBox
    Friend WithEvents PicMin As PictureBox
    Friend WithEvents PicClose As PictureBox
    Friend WithEvents PicMax As PictureBox
    Friend WithEvents DebugListBox As ListBox
    Friend WithEvents BtnCopyToClipboard As Button
End Class
