<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmMasterConfig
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMasterConfig))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TitlePanel = New System.Windows.Forms.Panel()
        Me.PicTitle = New System.Windows.Forms.PictureBox()
        Me.PicIcon = New System.Windows.Forms.PictureBox()
        Me.PicMin = New System.Windows.Forms.PictureBox()
        Me.PicClose = New System.Windows.Forms.PictureBox()
        Me.PicMax = New System.Windows.Forms.PictureBox()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.TxtCarSetupFolder = New System.Windows.Forms.TextBox()
        Me.LblSetupFolder = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnAddNewCar = New System.Windows.Forms.Button()
        Me.BtnDeleteCar = New System.Windows.Forms.Button()
        Me.TxtConfigJson = New System.Windows.Forms.TextBox()
        Me.BtnCopyToClipboard = New System.Windows.Forms.Button()
        Me.BtnEncryptString = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditCarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteCarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TitlePanel.SuspendLayout()
        CType(Me.PicTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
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
        Me.TitlePanel.Padding = New System.Windows.Forms.Padding(5)
        Me.TitlePanel.Size = New System.Drawing.Size(1409, 49)
        Me.TitlePanel.TabIndex = 1010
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
        Me.PicMin.Location = New System.Drawing.Point(1250, 11)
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
        Me.PicClose.Location = New System.Drawing.Point(1358, 11)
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
        Me.PicMax.Location = New System.Drawing.Point(1307, 11)
        Me.PicMax.Name = "PicMax"
        Me.PicMax.Size = New System.Drawing.Size(35, 35)
        Me.PicMax.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMax.TabIndex = 14
        Me.PicMax.TabStop = False
        '
        'BtnSave
        '
        Me.BtnSave.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSave.Location = New System.Drawing.Point(12, 63)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(123, 54)
        Me.BtnSave.TabIndex = 3
        Me.BtnSave.Text = "Save"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancel.Location = New System.Drawing.Point(329, 63)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(123, 54)
        Me.BtnCancel.TabIndex = 6
        Me.BtnCancel.Text = "Cancel"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.ItemHeight = 19
        Me.ComboBox1.Location = New System.Drawing.Point(429, 304)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(221, 27)
        Me.ComboBox1.TabIndex = 1
        Me.ComboBox1.Visible = False
        '
        'TxtCarSetupFolder
        '
        Me.TxtCarSetupFolder.Enabled = False
        Me.TxtCarSetupFolder.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCarSetupFolder.Location = New System.Drawing.Point(670, 305)
        Me.TxtCarSetupFolder.Name = "TxtCarSetupFolder"
        Me.TxtCarSetupFolder.Size = New System.Drawing.Size(346, 27)
        Me.TxtCarSetupFolder.TabIndex = 2
        Me.TxtCarSetupFolder.Visible = False
        '
        'LblSetupFolder
        '
        Me.LblSetupFolder.AutoSize = True
        Me.LblSetupFolder.Enabled = False
        Me.LblSetupFolder.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSetupFolder.Location = New System.Drawing.Point(425, 278)
        Me.LblSetupFolder.Name = "LblSetupFolder"
        Me.LblSetupFolder.Size = New System.Drawing.Size(143, 23)
        Me.LblSetupFolder.TabIndex = 1016
        Me.LblSetupFolder.Text = "Car Abbreviation"
        Me.LblSetupFolder.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Enabled = False
        Me.Label1.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(666, 278)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 23)
        Me.Label1.TabIndex = 1017
        Me.Label1.Text = "Setup Folder"
        Me.Label1.Visible = False
        '
        'BtnAddNewCar
        '
        Me.BtnAddNewCar.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAddNewCar.Location = New System.Drawing.Point(171, 63)
        Me.BtnAddNewCar.Name = "BtnAddNewCar"
        Me.BtnAddNewCar.Size = New System.Drawing.Size(123, 54)
        Me.BtnAddNewCar.TabIndex = 4
        Me.BtnAddNewCar.Text = "Add New Car"
        Me.BtnAddNewCar.UseVisualStyleBackColor = True
        '
        'BtnDeleteCar
        '
        Me.BtnDeleteCar.Enabled = False
        Me.BtnDeleteCar.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDeleteCar.Location = New System.Drawing.Point(513, 63)
        Me.BtnDeleteCar.Name = "BtnDeleteCar"
        Me.BtnDeleteCar.Size = New System.Drawing.Size(123, 54)
        Me.BtnDeleteCar.TabIndex = 5
        Me.BtnDeleteCar.Text = "Delete Car"
        Me.BtnDeleteCar.UseVisualStyleBackColor = True
        Me.BtnDeleteCar.Visible = False
        '
        'TxtConfigJson
        '
        Me.TxtConfigJson.Enabled = False
        Me.TxtConfigJson.Location = New System.Drawing.Point(429, 350)
        Me.TxtConfigJson.Multiline = True
        Me.TxtConfigJson.Name = "TxtConfigJson"
        Me.TxtConfigJson.Size = New System.Drawing.Size(587, 288)
        Me.TxtConfigJson.TabIndex = 1018
        Me.TxtConfigJson.Visible = False
        '
        'BtnCopyToClipboard
        '
        Me.BtnCopyToClipboard.Enabled = False
        Me.BtnCopyToClipboard.Location = New System.Drawing.Point(918, 654)
        Me.BtnCopyToClipboard.Name = "BtnCopyToClipboard"
        Me.BtnCopyToClipboard.Size = New System.Drawing.Size(98, 36)
        Me.BtnCopyToClipboard.TabIndex = 1019
        Me.BtnCopyToClipboard.Text = "Copy to Clipboard"
        Me.BtnCopyToClipboard.UseVisualStyleBackColor = True
        Me.BtnCopyToClipboard.Visible = False
        '
        'BtnEncryptString
        '
        Me.BtnEncryptString.Enabled = False
        Me.BtnEncryptString.Location = New System.Drawing.Point(429, 654)
        Me.BtnEncryptString.Name = "BtnEncryptString"
        Me.BtnEncryptString.Size = New System.Drawing.Size(98, 36)
        Me.BtnEncryptString.TabIndex = 1020
        Me.BtnEncryptString.Text = "Encrypt String"
        Me.BtnEncryptString.UseVisualStyleBackColor = True
        Me.BtnEncryptString.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Silver
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Maroon
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(12, 123)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(1382, 638)
        Me.DataGridView1.TabIndex = 1021
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditCarToolStripMenuItem, Me.DeleteCarToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(129, 48)
        '
        'EditCarToolStripMenuItem
        '
        Me.EditCarToolStripMenuItem.Name = "EditCarToolStripMenuItem"
        Me.EditCarToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.EditCarToolStripMenuItem.Text = "Edit Car"
        '
        'DeleteCarToolStripMenuItem
        '
        Me.DeleteCarToolStripMenuItem.Name = "DeleteCarToolStripMenuItem"
        Me.DeleteCarToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.DeleteCarToolStripMenuItem.Text = "Delete Car"
        '
        'FrmMasterConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(1419, 769)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.BtnDeleteCar)
        Me.Controls.Add(Me.BtnAddNewCar)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.TitlePanel)
        Me.Controls.Add(Me.BtnEncryptString)
        Me.Controls.Add(Me.BtnCopyToClipboard)
        Me.Controls.Add(Me.TxtConfigJson)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LblSetupFolder)
        Me.Controls.Add(Me.TxtCarSetupFolder)
        Me.Controls.Add(Me.ComboBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "FrmMasterConfig"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowInTaskbar = False
        Me.Text = "FrmMasterConfig"
        Me.TitlePanel.ResumeLayout(False)
        CType(Me.PicTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TitlePanel As Panel
    Friend WithEvents PicTitle As PictureBox
    Friend WithEvents PicIcon As PictureBox
    Friend WithEvents PicMin As PictureBox
    Friend WithEvents PicClose As PictureBox
    Friend WithEvents PicMax As PictureBox
    Friend WithEvents BtnSave As Button
    Friend WithEvents BtnCancel As Button
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents TxtCarSetupFolder As TextBox
    Friend WithEvents LblSetupFolder As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents BtnAddNewCar As Button
    Friend WithEvents BtnDeleteCar As Button
    Friend WithEvents TxtConfigJson As TextBox
    Friend WithEvents BtnCopyToClipboard As Button
    Friend WithEvents BtnEncryptString As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents DeleteCarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditCarToolStripMenuItem As ToolStripMenuItem
End Class
