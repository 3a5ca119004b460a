<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AaaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BbbToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CccToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblPopServer = New System.Windows.Forms.Label()
        Me.lblPopPort = New System.Windows.Forms.Label()
        Me.lblPopUsername = New System.Windows.Forms.Label()
        Me.lblPopPasword = New System.Windows.Forms.Label()
        Me.lblAlarmSound = New System.Windows.Forms.Label()
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblCheckInterval = New System.Windows.Forms.Label()
        Me.txtServerName = New System.Windows.Forms.TextBox()
        Me.txtServerPort = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.cmbWavFiles = New System.Windows.Forms.ComboBox()
        Me.nudInterval = New System.Windows.Forms.NumericUpDown()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.chkStartAtLogon = New System.Windows.Forms.CheckBox()
        Me.lblStartAtLogon = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.nudInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AaaToolStripMenuItem, Me.BbbToolStripMenuItem, Me.CccToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(104, 70)
        '
        'AaaToolStripMenuItem
        '
        Me.AaaToolStripMenuItem.Name = "AaaToolStripMenuItem"
        Me.AaaToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.AaaToolStripMenuItem.Text = "aaa"
        '
        'BbbToolStripMenuItem
        '
        Me.BbbToolStripMenuItem.Name = "BbbToolStripMenuItem"
        Me.BbbToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.BbbToolStripMenuItem.Text = "bbb"
        '
        'CccToolStripMenuItem
        '
        Me.CccToolStripMenuItem.Name = "CccToolStripMenuItem"
        Me.CccToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.CccToolStripMenuItem.Text = "ccc"
        '
        'lblPopServer
        '
        Me.lblPopServer.AutoSize = True
        Me.lblPopServer.Location = New System.Drawing.Point(12, 15)
        Me.lblPopServer.Name = "lblPopServer"
        Me.lblPopServer.Size = New System.Drawing.Size(115, 13)
        Me.lblPopServer.TabIndex = 3
        Me.lblPopServer.Text = "POP Server (Name/IP)"
        '
        'lblPopPort
        '
        Me.lblPopPort.AutoSize = True
        Me.lblPopPort.Location = New System.Drawing.Point(12, 50)
        Me.lblPopPort.Name = "lblPopPort"
        Me.lblPopPort.Size = New System.Drawing.Size(85, 13)
        Me.lblPopPort.TabIndex = 4
        Me.lblPopPort.Text = "POP Server Port"
        '
        'lblPopUsername
        '
        Me.lblPopUsername.AutoSize = True
        Me.lblPopUsername.Location = New System.Drawing.Point(12, 81)
        Me.lblPopUsername.Name = "lblPopUsername"
        Me.lblPopUsername.Size = New System.Drawing.Size(104, 13)
        Me.lblPopUsername.TabIndex = 5
        Me.lblPopUsername.Text = "Username for Server"
        '
        'lblPopPasword
        '
        Me.lblPopPasword.AutoSize = True
        Me.lblPopPasword.Location = New System.Drawing.Point(12, 113)
        Me.lblPopPasword.Name = "lblPopPasword"
        Me.lblPopPasword.Size = New System.Drawing.Size(102, 13)
        Me.lblPopPasword.TabIndex = 6
        Me.lblPopPasword.Text = "Password for Server"
        '
        'lblAlarmSound
        '
        Me.lblAlarmSound.AutoSize = True
        Me.lblAlarmSound.Location = New System.Drawing.Point(12, 210)
        Me.lblAlarmSound.Name = "lblAlarmSound"
        Me.lblAlarmSound.Size = New System.Drawing.Size(67, 13)
        Me.lblAlarmSound.TabIndex = 7
        Me.lblAlarmSound.Text = "Alarm Sound"
        '
        'btnPlay
        '
        Me.btnPlay.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnPlay.Location = New System.Drawing.Point(89, 206)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(38, 21)
        Me.btnPlay.TabIndex = 7
        Me.btnPlay.Text = "Play"
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'btnQuit
        '
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(133, 245)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(62, 28)
        Me.btnQuit.TabIndex = 9
        Me.btnQuit.Text = "Quit"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(201, 245)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(58, 28)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblCheckInterval
        '
        Me.lblCheckInterval.AutoSize = True
        Me.lblCheckInterval.Location = New System.Drawing.Point(12, 149)
        Me.lblCheckInterval.Name = "lblCheckInterval"
        Me.lblCheckInterval.Size = New System.Drawing.Size(105, 13)
        Me.lblCheckInterval.TabIndex = 11
        Me.lblCheckInterval.Text = "Check interval (mins)"
        '
        'txtServerName
        '
        Me.txtServerName.Location = New System.Drawing.Point(133, 12)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Size = New System.Drawing.Size(126, 20)
        Me.txtServerName.TabIndex = 1
        '
        'txtServerPort
        '
        Me.txtServerPort.Location = New System.Drawing.Point(133, 43)
        Me.txtServerPort.Name = "txtServerPort"
        Me.txtServerPort.Size = New System.Drawing.Size(50, 20)
        Me.txtServerPort.TabIndex = 2
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(133, 74)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(126, 20)
        Me.txtUserName.TabIndex = 3
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(133, 110)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(126, 20)
        Me.txtPassword.TabIndex = 4
        '
        'cmbWavFiles
        '
        Me.cmbWavFiles.FormattingEnabled = True
        Me.cmbWavFiles.Location = New System.Drawing.Point(133, 206)
        Me.cmbWavFiles.Name = "cmbWavFiles"
        Me.cmbWavFiles.Size = New System.Drawing.Size(126, 21)
        Me.cmbWavFiles.TabIndex = 8
        '
        'nudInterval
        '
        Me.nudInterval.Location = New System.Drawing.Point(133, 147)
        Me.nudInterval.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudInterval.Name = "nudInterval"
        Me.nudInterval.Size = New System.Drawing.Size(43, 20)
        Me.nudInterval.TabIndex = 5
        Me.nudInterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'chkStartAtLogon
        '
        Me.chkStartAtLogon.AutoSize = True
        Me.chkStartAtLogon.Location = New System.Drawing.Point(133, 178)
        Me.chkStartAtLogon.Name = "chkStartAtLogon"
        Me.chkStartAtLogon.Size = New System.Drawing.Size(15, 14)
        Me.chkStartAtLogon.TabIndex = 6
        Me.chkStartAtLogon.UseVisualStyleBackColor = True
        '
        'lblStartAtLogon
        '
        Me.lblStartAtLogon.AutoSize = True
        Me.lblStartAtLogon.Location = New System.Drawing.Point(12, 178)
        Me.lblStartAtLogon.Name = "lblStartAtLogon"
        Me.lblStartAtLogon.Size = New System.Drawing.Size(70, 13)
        Me.lblStartAtLogon.TabIndex = 12
        Me.lblStartAtLogon.Text = "Start at logon"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnQuit
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(266, 279)
        Me.Controls.Add(Me.lblStartAtLogon)
        Me.Controls.Add(Me.lblPopUsername)
        Me.Controls.Add(Me.txtServerName)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.nudInterval)
        Me.Controls.Add(Me.cmbWavFiles)
        Me.Controls.Add(Me.txtServerPort)
        Me.Controls.Add(Me.chkStartAtLogon)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblCheckInterval)
        Me.Controls.Add(Me.lblPopPasword)
        Me.Controls.Add(Me.lblPopServer)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnPlay)
        Me.Controls.Add(Me.lblPopPort)
        Me.Controls.Add(Me.lblAlarmSound)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.Text = "Form1"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.nudInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AaaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BbbToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CccToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblPopServer As System.Windows.Forms.Label
    Friend WithEvents lblPopPort As System.Windows.Forms.Label
    Friend WithEvents lblPopUsername As System.Windows.Forms.Label
    Friend WithEvents lblPopPasword As System.Windows.Forms.Label
    Friend WithEvents lblAlarmSound As System.Windows.Forms.Label
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblCheckInterval As System.Windows.Forms.Label
    Friend WithEvents txtServerName As System.Windows.Forms.TextBox
    Friend WithEvents txtServerPort As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents cmbWavFiles As System.Windows.Forms.ComboBox
    Friend WithEvents nudInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chkStartAtLogon As System.Windows.Forms.CheckBox
    Friend WithEvents lblStartAtLogon As System.Windows.Forms.Label

End Class
