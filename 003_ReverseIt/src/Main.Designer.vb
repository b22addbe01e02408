<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.btnReverse = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.textCount = New System.Windows.Forms.TextBox()
        Me.textFile = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.codecList = New System.Windows.Forms.ComboBox()
        Me.prgLongProcess = New System.Windows.Forms.ProgressBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ProfileEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfileEditorToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditorHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VideoHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FAQToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LicenseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ckAudio = New System.Windows.Forms.CheckBox()
        Me.bgrGetAudio = New System.ComponentModel.BackgroundWorker()
        Me.bgrReverseAudio = New System.ComponentModel.BackgroundWorker()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optoutputwmv9 = New System.Windows.Forms.RadioButton()
        Me.optoutputwmv8 = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboWMVProfiles = New System.Windows.Forms.ComboBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.WaveEdit1 = New AxDGWAVEEDITLib.AxDGWaveEdit()
        Me.AxVideoEdit1 = New AxVIDEOEDITLib.AxVideoEdit()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.WaveEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxVideoEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnReverse
        '
        Me.btnReverse.Location = New System.Drawing.Point(180, 389)
        Me.btnReverse.Name = "btnReverse"
        Me.btnReverse.Size = New System.Drawing.Size(87, 27)
        Me.btnReverse.TabIndex = 0
        Me.btnReverse.Text = "ReverseIt"
        Me.btnReverse.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(47, 127)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(87, 27)
        Me.btnOpen.TabIndex = 1
        Me.btnOpen.Text = "Open"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'textCount
        '
        Me.textCount.Location = New System.Drawing.Point(17, 372)
        Me.textCount.Name = "textCount"
        Me.textCount.ReadOnly = True
        Me.textCount.Size = New System.Drawing.Size(116, 21)
        Me.textCount.TabIndex = 4
        Me.textCount.Text = "100000"
        Me.textCount.Visible = False
        '
        'textFile
        '
        Me.textFile.Location = New System.Drawing.Point(162, 129)
        Me.textFile.Name = "textFile"
        Me.textFile.Size = New System.Drawing.Size(482, 21)
        Me.textFile.TabIndex = 5
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(14, 308)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(43, 15)
        Me.lblStatus.TabIndex = 13
        Me.lblStatus.Text = "Status:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Location = New System.Drawing.Point(61, 243)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 15)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "WMV 8 Profiles:"
        '
        'codecList
        '
        Me.codecList.FormattingEnabled = True
        Me.codecList.Location = New System.Drawing.Point(163, 240)
        Me.codecList.Name = "codecList"
        Me.codecList.Size = New System.Drawing.Size(482, 23)
        Me.codecList.TabIndex = 14
        '
        'prgLongProcess
        '
        Me.prgLongProcess.Location = New System.Drawing.Point(17, 327)
        Me.prgLongProcess.Name = "prgLongProcess"
        Me.prgLongProcess.Size = New System.Drawing.Size(628, 27)
        Me.prgLongProcess.TabIndex = 28
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(0, 360)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(174, 71)
        Me.Panel1.TabIndex = 35
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProfileEditorToolStripMenuItem, Me.HelpToolStripMenuItem, Me.AboutToolStripMenuItem, Me.LicenseToolStripMenuItem, Me.BuyToolStripMenuItem, Me.RegisterToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(675, 24)
        Me.MenuStrip1.TabIndex = 36
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ProfileEditorToolStripMenuItem
        '
        Me.ProfileEditorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProfileEditorToolStripMenuItem1, Me.EditorHelpToolStripMenuItem})
        Me.ProfileEditorToolStripMenuItem.Name = "ProfileEditorToolStripMenuItem"
        Me.ProfileEditorToolStripMenuItem.Size = New System.Drawing.Size(87, 20)
        Me.ProfileEditorToolStripMenuItem.Text = "Profile Editor"
        '
        'ProfileEditorToolStripMenuItem1
        '
        Me.ProfileEditorToolStripMenuItem1.Name = "ProfileEditorToolStripMenuItem1"
        Me.ProfileEditorToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.ProfileEditorToolStripMenuItem1.Text = "Profile Editor"
        '
        'EditorHelpToolStripMenuItem
        '
        Me.EditorHelpToolStripMenuItem.Name = "EditorHelpToolStripMenuItem"
        Me.EditorHelpToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.EditorHelpToolStripMenuItem.Text = "Profile Editor Help"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VideoHelpToolStripMenuItem, Me.FAQToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'VideoHelpToolStripMenuItem
        '
        Me.VideoHelpToolStripMenuItem.Name = "VideoHelpToolStripMenuItem"
        Me.VideoHelpToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.VideoHelpToolStripMenuItem.Text = "Video Help"
        '
        'FAQToolStripMenuItem
        '
        Me.FAQToolStripMenuItem.Name = "FAQToolStripMenuItem"
        Me.FAQToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.FAQToolStripMenuItem.Text = "FAQ"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'LicenseToolStripMenuItem
        '
        Me.LicenseToolStripMenuItem.Name = "LicenseToolStripMenuItem"
        Me.LicenseToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.LicenseToolStripMenuItem.Text = "License"
        '
        'BuyToolStripMenuItem
        '
        Me.BuyToolStripMenuItem.Name = "BuyToolStripMenuItem"
        Me.BuyToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.BuyToolStripMenuItem.Text = "Buy"
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.RegisterToolStripMenuItem.Text = "Register"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.ReverseIt.My.Resources.Resources._2
        Me.PictureBox1.Location = New System.Drawing.Point(71, 51)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(63, 58)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 30
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Century", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label3.Location = New System.Drawing.Point(156, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(371, 33)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "ReverseIt Media Software"
        '
        'ckAudio
        '
        Me.ckAudio.AutoSize = True
        Me.ckAudio.Location = New System.Drawing.Point(495, 192)
        Me.ckAudio.Name = "ckAudio"
        Me.ckAudio.Size = New System.Drawing.Size(101, 19)
        Me.ckAudio.TabIndex = 38
        Me.ckAudio.Text = "Reverse Audio"
        Me.ckAudio.UseVisualStyleBackColor = True
        '
        'bgrGetAudio
        '
        Me.bgrGetAudio.WorkerReportsProgress = True
        Me.bgrGetAudio.WorkerSupportsCancellation = True
        '
        'bgrReverseAudio
        '
        Me.bgrReverseAudio.WorkerReportsProgress = True
        Me.bgrReverseAudio.WorkerSupportsCancellation = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(392, 389)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(87, 27)
        Me.btnExit.TabIndex = 41
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(286, 389)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 27)
        Me.btnCancel.TabIndex = 42
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optoutputwmv9)
        Me.GroupBox1.Controls.Add(Me.optoutputwmv8)
        Me.GroupBox1.Location = New System.Drawing.Point(162, 171)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(151, 54)
        Me.GroupBox1.TabIndex = 45
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Format"
        '
        'optoutputwmv9
        '
        Me.optoutputwmv9.AutoSize = True
        Me.optoutputwmv9.Location = New System.Drawing.Point(86, 21)
        Me.optoutputwmv9.Name = "optoutputwmv9"
        Me.optoutputwmv9.Size = New System.Drawing.Size(63, 19)
        Me.optoutputwmv9.TabIndex = 2
        Me.optoutputwmv9.Text = "WMV 9"
        Me.optoutputwmv9.UseVisualStyleBackColor = True
        '
        'optoutputwmv8
        '
        Me.optoutputwmv8.AutoSize = True
        Me.optoutputwmv8.Checked = True
        Me.optoutputwmv8.Location = New System.Drawing.Point(7, 21)
        Me.optoutputwmv8.Name = "optoutputwmv8"
        Me.optoutputwmv8.Size = New System.Drawing.Size(63, 19)
        Me.optoutputwmv8.TabIndex = 0
        Me.optoutputwmv8.TabStop = True
        Me.optoutputwmv8.Text = "WMV 8"
        Me.optoutputwmv8.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Location = New System.Drawing.Point(61, 276)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 15)
        Me.Label5.TabIndex = 71
        Me.Label5.Text = "WMV 9 Profiles:"
        '
        'cboWMVProfiles
        '
        Me.cboWMVProfiles.FormattingEnabled = True
        Me.cboWMVProfiles.Location = New System.Drawing.Point(163, 273)
        Me.cboWMVProfiles.Name = "cboWMVProfiles"
        Me.cboWMVProfiles.Size = New System.Drawing.Size(482, 23)
        Me.cboWMVProfiles.TabIndex = 70
        '
        'WaveEdit1
        '
        Me.WaveEdit1.Enabled = True
        Me.WaveEdit1.Location = New System.Drawing.Point(530, 372)
        Me.WaveEdit1.Name = "WaveEdit1"
        Me.WaveEdit1.OcxState = CType(resources.GetObject("WaveEdit1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WaveEdit1.Size = New System.Drawing.Size(53, 44)
        Me.WaveEdit1.TabIndex = 72
        Me.WaveEdit1.Visible = False
        '
        'AxVideoEdit1
        '
        Me.AxVideoEdit1.Enabled = True
        Me.AxVideoEdit1.Location = New System.Drawing.Point(544, 51)
        Me.AxVideoEdit1.Name = "AxVideoEdit1"
        Me.AxVideoEdit1.OcxState = CType(resources.GetObject("AxVideoEdit1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxVideoEdit1.Size = New System.Drawing.Size(52, 44)
        Me.AxVideoEdit1.TabIndex = 73
        Me.AxVideoEdit1.Visible = False
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(675, 437)
        Me.Controls.Add(Me.AxVideoEdit1)
        Me.Controls.Add(Me.WaveEdit1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboWMVProfiles)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnReverse)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ckAudio)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.prgLongProcess)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.codecList)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.textFile)
        Me.Controls.Add(Me.textCount)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Century", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ReverseIt"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.WaveEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxVideoEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnReverse As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents textCount As System.Windows.Forms.TextBox
    Friend WithEvents textFile As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents codecList As System.Windows.Forms.ComboBox
    Friend WithEvents prgLongProcess As System.Windows.Forms.ProgressBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents BuyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LicenseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ckAudio As System.Windows.Forms.CheckBox
    Friend WithEvents bgrGetAudio As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgrReverseAudio As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optoutputwmv8 As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboWMVProfiles As System.Windows.Forms.ComboBox
    Friend WithEvents optoutputwmv9 As System.Windows.Forms.RadioButton
    Friend WithEvents ProfileEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfileEditorToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditorHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VideoHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FAQToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents WaveEdit1 As AxDGWAVEEDITLib.AxDGWaveEdit
    Friend WithEvents AxVideoEdit1 As AxVIDEOEDITLib.AxVideoEdit

End Class
