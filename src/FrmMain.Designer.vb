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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.ToolTip9 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBrnDPP = New System.Windows.Forms.Button
        Me.GraceTime = New System.Windows.Forms.NumericUpDown
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.FileFolderDialog = New System.Windows.Forms.OpenFileDialog
        Me.tmrScanMemory = New System.Windows.Forms.Timer(Me.components)
        Me.btnOpen = New System.Windows.Forms.Button
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog
        Me.ToolTip8 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ToolTip12 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip11 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBurn = New System.Windows.Forms.Button
        Me.ToolTip7 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnVerify = New System.Windows.Forms.Button
        Me.cmbDriveSpeed = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ToolTip10 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip6 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkEject = New System.Windows.Forms.CheckBox
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.txtLog = New System.Windows.Forms.TextBox
        Me.ToolTip5 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkDummy = New System.Windows.Forms.CheckBox
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblDriveSpeed = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnConvert = New System.Windows.Forms.Button
        Me.lblFile = New System.Windows.Forms.Label
        Me.ToolTip4 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.ToolTip13 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GeneratePQSheetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenInDefaultBrowserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.GraceTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip9
        '
        Me.ToolTip9.AutoPopDelay = 8000
        Me.ToolTip9.InitialDelay = 500
        Me.ToolTip9.ReshowDelay = 100
        '
        'btnBrnDPP
        '
        Me.btnBrnDPP.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBrnDPP.Location = New System.Drawing.Point(6, 20)
        Me.btnBrnDPP.Name = "btnBrnDPP"
        Me.btnBrnDPP.Size = New System.Drawing.Size(88, 23)
        Me.btnBrnDPP.TabIndex = 0
        Me.btnBrnDPP.Text = "Write"
        Me.ToolTip8.SetToolTip(Me.btnBrnDPP, "Writes DDP image to CD")
        Me.btnBrnDPP.UseVisualStyleBackColor = True
        '
        'GraceTime
        '
        Me.GraceTime.Location = New System.Drawing.Point(391, 45)
        Me.GraceTime.Name = "GraceTime"
        Me.GraceTime.Size = New System.Drawing.Size(43, 21)
        Me.GraceTime.TabIndex = 7
        Me.ToolTip6.SetToolTip(Me.GraceTime, "Grace time in secs before writing starts")
        Me.GraceTime.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(11, 89)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(127, 17)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "Save settings on exit"
        Me.ToolTip4.SetToolTip(Me.CheckBox1, "When checked, application remembers settings when closed.")
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'FileFolderDialog
        '
        Me.FileFolderDialog.CheckFileExists = False
        Me.FileFolderDialog.Filter = "Cue Files|*.cue|All Files|*.*"
        Me.FileFolderDialog.RestoreDirectory = True
        Me.FileFolderDialog.ValidateNames = False
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(6, 20)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(55, 23)
        Me.btnOpen.TabIndex = 0
        Me.btnOpen.Text = "Open"
        Me.ToolTip10.SetToolTip(Me.btnOpen, "Opens a cuesheet")
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'FolderBrowserDialog2
        '
        Me.FolderBrowserDialog2.Description = "Select A Folder To Save cue/wav"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(6, 18)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(324, 21)
        Me.ComboBox2.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ComboBox2, "Selects a CD recorder device.")
        '
        'btnBurn
        '
        Me.btnBurn.Location = New System.Drawing.Point(66, 20)
        Me.btnBurn.Name = "btnBurn"
        Me.btnBurn.Size = New System.Drawing.Size(55, 23)
        Me.btnBurn.TabIndex = 1
        Me.btnBurn.Text = "Write"
        Me.ToolTip11.SetToolTip(Me.btnBurn, "Writes the cue/wav to CD")
        Me.btnBurn.UseVisualStyleBackColor = True
        '
        'btnVerify
        '
        Me.btnVerify.Location = New System.Drawing.Point(6, 20)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(88, 23)
        Me.btnVerify.TabIndex = 0
        Me.btnVerify.Text = "Verify"
        Me.ToolTip7.SetToolTip(Me.btnVerify, "Search for MD5 and CRC32 checksum files in the DDP directory and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "use the checksums found to verify t" & _
                "he integrity of the DDP file-set." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.btnVerify.UseVisualStyleBackColor = True
        '
        'cmbDriveSpeed
        '
        Me.cmbDriveSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDriveSpeed.FormattingEnabled = True
        Me.cmbDriveSpeed.Items.AddRange(New Object() {"4", "6", "8", "10", "12", "16", "24", "40", "48"})
        Me.cmbDriveSpeed.Location = New System.Drawing.Point(391, 18)
        Me.cmbDriveSpeed.Name = "cmbDriveSpeed"
        Me.cmbDriveSpeed.Size = New System.Drawing.Size(43, 21)
        Me.cmbDriveSpeed.TabIndex = 6
        Me.ToolTip5.SetToolTip(Me.cmbDriveSpeed, "Selects the write speed.")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(324, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Grace time:"
        '
        'chkEject
        '
        Me.chkEject.AutoSize = True
        Me.chkEject.Checked = True
        Me.chkEject.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEject.Location = New System.Drawing.Point(11, 43)
        Me.chkEject.Name = "chkEject"
        Me.chkEject.Size = New System.Drawing.Size(119, 17)
        Me.chkEject.TabIndex = 1
        Me.chkEject.Text = "Eject when finished"
        Me.ToolTip3.SetToolTip(Me.chkEject, "Ejects the CD when writing is complete.")
        Me.chkEject.UseVisualStyleBackColor = True
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Select A Folder Where DDP Files Are Located"
        Me.FolderBrowserDialog1.ShowNewFolderButton = False
        '
        'txtLog
        '
        Me.txtLog.BackColor = System.Drawing.SystemColors.Control
        Me.txtLog.Location = New System.Drawing.Point(4, 280)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLog.Size = New System.Drawing.Size(455, 260)
        Me.txtLog.TabIndex = 7
        Me.txtLog.TabStop = False
        '
        'chkDummy
        '
        Me.chkDummy.AutoSize = True
        Me.chkDummy.Checked = True
        Me.chkDummy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDummy.Location = New System.Drawing.Point(11, 20)
        Me.chkDummy.Name = "chkDummy"
        Me.chkDummy.Size = New System.Drawing.Size(93, 17)
        Me.chkDummy.TabIndex = 0
        Me.chkDummy.Text = "Simulate write"
        Me.ToolTip2.SetToolTip(Me.chkDummy, "When checked, this does a dummy write." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The actual CD laser is turned off.")
        Me.chkDummy.UseVisualStyleBackColor = True
        '
        'lblDriveSpeed
        '
        Me.lblDriveSpeed.AutoSize = True
        Me.lblDriveSpeed.Location = New System.Drawing.Point(317, 21)
        Me.lblDriveSpeed.Name = "lblDriveSpeed"
        Me.lblDriveSpeed.Size = New System.Drawing.Size(69, 13)
        Me.lblDriveSpeed.TabIndex = 4
        Me.lblDriveSpeed.Text = "Write speed:"
        '
        'btnConvert
        '
        Me.btnConvert.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnConvert.Location = New System.Drawing.Point(6, 20)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(88, 23)
        Me.btnConvert.TabIndex = 0
        Me.btnConvert.Text = "Convert"
        Me.ToolTip1.SetToolTip(Me.btnConvert, "Converts a DDP file-set to Cue/wav format")
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'lblFile
        '
        Me.lblFile.AutoSize = True
        Me.lblFile.Location = New System.Drawing.Point(6, 260)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(0, 13)
        Me.lblFile.TabIndex = 5
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(396, 260)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(55, 21)
        Me.ComboBox1.TabIndex = 6
        Me.ComboBox1.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 28)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(445, 48)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select CD Writer"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox2)
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Controls.Add(Me.chkEject)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.chkDummy)
        Me.GroupBox2.Controls.Add(Me.GraceTime)
        Me.GroupBox2.Controls.Add(Me.lblDriveSpeed)
        Me.GroupBox2.Controls.Add(Me.cmbDriveSpeed)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 82)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(445, 116)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Settings"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(11, 66)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(101, 17)
        Me.CheckBox2.TabIndex = 2
        Me.CheckBox2.Text = "Disable autorun"
        Me.ToolTip13.SetToolTip(Me.CheckBox2, "Disable autorun")
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnOpen)
        Me.GroupBox5.Controls.Add(Me.btnBurn)
        Me.GroupBox5.Location = New System.Drawing.Point(327, 204)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(127, 50)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Write Cue/Wav"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnConvert)
        Me.GroupBox4.Location = New System.Drawing.Point(221, 204)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(100, 50)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "DDP To Cue"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnBrnDPP)
        Me.GroupBox6.Location = New System.Drawing.Point(115, 204)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(100, 50)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Write DDP"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnVerify)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 204)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(100, 50)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "DDP Checksum"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Menu
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(9, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(463, 24)
        Me.MenuStrip1.TabIndex = 8
        Me.MenuStrip1.TabStop = True
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.BackColor = System.Drawing.SystemColors.Menu
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeneratePQSheetToolStripMenuItem, Me.OpenInDefaultBrowserToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(64, 20)
        Me.FileToolStripMenuItem.Text = "PQ Sheet"
        '
        'GeneratePQSheetToolStripMenuItem
        '
        Me.GeneratePQSheetToolStripMenuItem.BackColor = System.Drawing.SystemColors.Menu
        Me.GeneratePQSheetToolStripMenuItem.Name = "GeneratePQSheetToolStripMenuItem"
        Me.GeneratePQSheetToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.GeneratePQSheetToolStripMenuItem.Text = "Save PQ Sheet as html"
        '
        'OpenInDefaultBrowserToolStripMenuItem
        '
        Me.OpenInDefaultBrowserToolStripMenuItem.Checked = True
        Me.OpenInDefaultBrowserToolStripMenuItem.CheckOnClick = True
        Me.OpenInDefaultBrowserToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OpenInDefaultBrowserToolStripMenuItem.Name = "OpenInDefaultBrowserToolStripMenuItem"
        Me.OpenInDefaultBrowserToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.OpenInDefaultBrowserToolStripMenuItem.Text = "Open in default browser"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(463, 544)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblFile)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DDP To Cue Writer"
        CType(Me.GraceTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip9 As System.Windows.Forms.ToolTip
    Friend WithEvents btnBrnDPP As System.Windows.Forms.Button
    Friend WithEvents GraceTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents FileFolderDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tmrScanMemory As System.Windows.Forms.Timer
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog2 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip8 As System.Windows.Forms.ToolTip
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip12 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip11 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip7 As System.Windows.Forms.ToolTip
    Friend WithEvents cmbDriveSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip10 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip6 As System.Windows.Forms.ToolTip
    Friend WithEvents chkEject As System.Windows.Forms.CheckBox
    Friend WithEvents btnBurn As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip5 As System.Windows.Forms.ToolTip
    Friend WithEvents chkDummy As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents lblDriveSpeed As System.Windows.Forms.Label
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents ToolTip4 As System.Windows.Forms.ToolTip
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip13 As System.Windows.Forms.ToolTip
    Friend WithEvents btnVerify As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeneratePQSheetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenInDefaultBrowserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
