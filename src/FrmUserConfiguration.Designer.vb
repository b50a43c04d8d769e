<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUserConfiguration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmUserConfiguration))
        Me.TitlePanel = New System.Windows.Forms.Panel()
        Me.PicTitle = New System.Windows.Forms.PictureBox()
        Me.PicIcon = New System.Windows.Forms.PictureBox()
        Me.PicMin = New System.Windows.Forms.PictureBox()
        Me.PicClose = New System.Windows.Forms.PictureBox()
        Me.PicMax = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblSetupFolder = New System.Windows.Forms.Label()
        Me.SetupFolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.BtnSetupFolderBrowse = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.LblReplayFolder = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtnReplayFolderBrowse = New System.Windows.Forms.Button()
        Me.BtnTelemetryFolderBrowse = New System.Windows.Forms.Button()
        Me.LblTelemetryFolder = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BtnStintAnalyzerFolderBrowse = New System.Windows.Forms.Button()
        Me.LblStintAnalyzerFolder = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ChkDebug = New System.Windows.Forms.CheckBox()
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
        Me.TitlePanel.Padding = New System.Windows.Forms.Padding(5)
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
        Me.PicMin.Location = New System.Drawing.Point(631, 11)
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
        Me.PicClose.Location = New System.Drawing.Point(739, 11)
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
        Me.PicMax.Location = New System.Drawing.Point(688, 11)
        Me.PicMax.Name = "PicMax"
        Me.PicMax.Size = New System.Drawing.Size(35, 35)
        Me.PicMax.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMax.TabIndex = 14
        Me.PicMax.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(90, 134)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(146, 29)
        Me.Label1.TabIndex = 1010
        Me.Label1.Text = "Setup Folder:"
        '
        'LblSetupFolder
        '
        Me.LblSetupFolder.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSetupFolder.Location = New System.Drawing.Point(234, 139)
        Me.LblSetupFolder.Name = "LblSetupFolder"
        Me.LblSetupFolder.Size = New System.Drawing.Size(406, 61)
        Me.LblSetupFolder.TabIndex = 1011
        Me.LblSetupFolder.Text = "Setup Folder:"
        '
        'BtnSetupFolderBrowse
        '
        Me.BtnSetupFolderBrowse.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSetupFolderBrowse.Location = New System.Drawing.Point(646, 130)
        Me.BtnSetupFolderBrowse.Name = "BtnSetupFolderBrowse"
        Me.BtnSetupFolderBrowse.Size = New System.Drawing.Size(91, 33)
        Me.BtnSetupFolderBrowse.TabIndex = 1
        Me.BtnSetupFolderBrowse.Text = "Browse"
        Me.BtnSetupFolderBrowse.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'LblReplayFolder
        '
        Me.LblReplayFolder.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblReplayFolder.Location = New System.Drawing.Point(234, 210)
        Me.LblReplayFolder.Name = "LblReplayFolder"
        Me.LblReplayFolder.Size = New System.Drawing.Size(406, 61)
        Me.LblReplayFolder.TabIndex = 1014
        Me.LblReplayFolder.Text = "Replay Folder"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(79, 205)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(157, 29)
        Me.Label3.TabIndex = 1013
        Me.Label3.Text = "Replay Folder:"
        '
        'BtnReplayFolderBrowse
        '
        Me.BtnReplayFolderBrowse.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnReplayFolderBrowse.Location = New System.Drawing.Point(646, 201)
        Me.BtnReplayFolderBrowse.Name = "BtnReplayFolderBrowse"
        Me.BtnReplayFolderBrowse.Size = New System.Drawing.Size(91, 33)
        Me.BtnReplayFolderBrowse.TabIndex = 2
        Me.BtnReplayFolderBrowse.Text = "Browse"
        Me.BtnReplayFolderBrowse.UseVisualStyleBackColor = True
        '
        'BtnTelemetryFolderBrowse
        '
        Me.BtnTelemetryFolderBrowse.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnTelemetryFolderBrowse.Location = New System.Drawing.Point(646, 280)
        Me.BtnTelemetryFolderBrowse.Name = "BtnTelemetryFolderBrowse"
        Me.BtnTelemetryFolderBrowse.Size = New System.Drawing.Size(91, 33)
        Me.BtnTelemetryFolderBrowse.TabIndex = 3
        Me.BtnTelemetryFolderBrowse.Text = "Browse"
        Me.BtnTelemetryFolderBrowse.UseVisualStyleBackColor = True
        '
        'LblTelemetryFolder
        '
        Me.LblTelemetryFolder.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTelemetryFolder.Location = New System.Drawing.Point(234, 289)
        Me.LblTelemetryFolder.Name = "LblTelemetryFolder"
        Me.LblTelemetryFolder.Size = New System.Drawing.Size(406, 61)
        Me.LblTelemetryFolder.TabIndex = 1017
        Me.LblTelemetryFolder.Text = "Telemetry Folder"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(47, 284)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(189, 29)
        Me.Label4.TabIndex = 1016
        Me.Label4.Text = "Telemetry Folder:"
        '
        'BtnStintAnalyzerFolderBrowse
        '
        Me.BtnStintAnalyzerFolderBrowse.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnStintAnalyzerFolderBrowse.Location = New System.Drawing.Point(646, 352)
        Me.BtnStintAnalyzerFolderBrowse.Name = "BtnStintAnalyzerFolderBrowse"
        Me.BtnStintAnalyzerFolderBrowse.Size = New System.Drawing.Size(91, 33)
        Me.BtnStintAnalyzerFolderBrowse.TabIndex = 4
        Me.BtnStintAnalyzerFolderBrowse.Text = "Browse"
        Me.BtnStintAnalyzerFolderBrowse.UseVisualStyleBackColor = True
        '
        'LblStintAnalyzerFolder
        '
        Me.LblStintAnalyzerFolder.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblStintAnalyzerFolder.Location = New System.Drawing.Point(234, 361)
        Me.LblStintAnalyzerFolder.Name = "LblStintAnalyzerFolder"
        Me.LblStintAnalyzerFolder.Size = New System.Drawing.Size(406, 61)
        Me.LblStintAnalyzerFolder.TabIndex = 1020
        Me.LblStintAnalyzerFolder.Text = "Stint Analyzer Folder"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 356)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(228, 29)
        Me.Label6.TabIndex = 1019
        Me.Label6.Text = "Stint Analyzer Folder:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(403, 29)
        Me.Label2.TabIndex = 1022
        Me.Label2.Text = "Please set your default folder locations"
        '
        'ChkDebug
        '
        Me.ChkDebug.AutoSize = True
        Me.ChkDebug.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDebug.Location = New System.Drawing.Point(13, 412)
        Me.ChkDebug.Name = "ChkDebug"
        Me.ChkDebug.Size = New System.Drawing.Size(143, 30)
        Me.ChkDebug.TabIndex = 1023
        Me.ChkDebug.Text = "Debug Mode"
        Me.ChkDebug.UseVisualStyleBackColor = True
        '
        'FrmUserConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.ChkDebug)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtnStintAnalyzerFolderBrowse)
        Me.Controls.Add(Me.LblStintAnalyzerFolder)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.BtnTelemetryFolderBrowse)
        Me.Controls.Add(Me.LblTelemetryFolder)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BtnReplayFolderBrowse)
        Me.Controls.Add(Me.LblReplayFolder)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtnSetupFolderBrowse)
        Me.Controls.Add(Me.LblSetupFolder)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TitlePanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(640, 450)
        Me.Name = "FrmUserConfiguration"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Text = "FrmUserConfiguration"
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
    Friend WithEvents Label1 As Label
    Friend WithEvents LblSetupFolder As Label
    Friend WithEvents SetupFolderBrowserDialog As FolderBrowserDialog
    Friend WithEvents BtnSetupFolderBrowse As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents LblReplayFolder As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents BtnReplayFolderBrowse As Button
    Friend WithEvents BtnTelemetryFolderBrowse As Button
    Friend WithEvents LblTelemetryFolder As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents BtnStintAnalyzerFolderBrowse As Button
    Friend WithEvents LblStintAnalyzerFolder As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ChkDebug As CheckBox
End Class
