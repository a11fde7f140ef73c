<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDriver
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
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpPort = New System.Windows.Forms.GroupBox()
        Me.lblBaud = New System.Windows.Forms.Label()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.cmbBaud = New System.Windows.Forms.ComboBox()
        Me.cmbPort = New System.Windows.Forms.ComboBox()
        Me.grpInterface = New System.Windows.Forms.GroupBox()
        Me.btnAdvanced = New System.Windows.Forms.Button()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblTimeout = New System.Windows.Forms.Label()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.txtTimeout = New System.Windows.Forms.TextBox()
        Me.btnAuto = New System.Windows.Forms.Button()
        Me.grpIP = New System.Windows.Forms.GroupBox()
        Me.grpSSH = New System.Windows.Forms.GroupBox()
        Me.chkTLS = New System.Windows.Forms.CheckBox()
        Me.chkSSL3 = New System.Windows.Forms.CheckBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblIOServer = New System.Windows.Forms.Label()
        Me.txtIOServer = New System.Windows.Forms.TextBox()
        Me.mtbPassword = New System.Windows.Forms.MaskedTextBox()
        Me.rbtWebcon = New System.Windows.Forms.RadioButton()
        Me.rbtOther = New System.Windows.Forms.RadioButton()
        Me.txtServerName = New System.Windows.Forms.TextBox()
        Me.chkServerName = New System.Windows.Forms.CheckBox()
        Me.chkIP = New System.Windows.Forms.CheckBox()
        Me.pnlIP = New System.Windows.Forms.Panel()
        Me.txtIPPort = New System.Windows.Forms.TextBox()
        Me.txtIP3 = New System.Windows.Forms.TextBox()
        Me.txtIP2 = New System.Windows.Forms.TextBox()
        Me.lblIP2 = New System.Windows.Forms.Label()
        Me.txtIP1 = New System.Windows.Forms.TextBox()
        Me.lblIP1 = New System.Windows.Forms.Label()
        Me.txtIP0 = New System.Windows.Forms.TextBox()
        Me.lblIP3 = New System.Windows.Forms.Label()
        Me.lblIP0 = New System.Windows.Forms.Label()
        Me.lblInterface = New System.Windows.Forms.Label()
        Me.spCOM = New System.IO.Ports.SerialPort(Me.components)
        Me.tmrTimeout = New System.Windows.Forms.Timer(Me.components)
        Me.lblDriver = New System.Windows.Forms.Label()
        Me.tmrIPRx = New System.Windows.Forms.Timer(Me.components)
        Me.lblID = New System.Windows.Forms.Label()
        Me.grpPort.SuspendLayout()
        Me.grpInterface.SuspendLayout()
        Me.grpIP.SuspendLayout()
        Me.grpSSH.SuspendLayout()
        Me.pnlIP.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(154, 391)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 25)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'grpPort
        '
        Me.grpPort.Controls.Add(Me.lblBaud)
        Me.grpPort.Controls.Add(Me.lblPort)
        Me.grpPort.Controls.Add(Me.cmbBaud)
        Me.grpPort.Controls.Add(Me.cmbPort)
        Me.grpPort.Location = New System.Drawing.Point(11, 52)
        Me.grpPort.Name = "grpPort"
        Me.grpPort.Size = New System.Drawing.Size(373, 77)
        Me.grpPort.TabIndex = 3
        Me.grpPort.TabStop = False
        Me.grpPort.Text = "Serial Port"
        '
        'lblBaud
        '
        Me.lblBaud.Location = New System.Drawing.Point(76, 49)
        Me.lblBaud.Name = "lblBaud"
        Me.lblBaud.Size = New System.Drawing.Size(63, 13)
        Me.lblBaud.TabIndex = 2
        Me.lblBaud.Text = "Baud Rate:"
        Me.lblBaud.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPort
        '
        Me.lblPort.Location = New System.Drawing.Point(79, 22)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(58, 13)
        Me.lblPort.TabIndex = 0
        Me.lblPort.Text = "Port:"
        Me.lblPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbBaud
        '
        Me.cmbBaud.FormattingEnabled = True
        Me.cmbBaud.Location = New System.Drawing.Point(143, 46)
        Me.cmbBaud.Name = "cmbBaud"
        Me.cmbBaud.Size = New System.Drawing.Size(100, 21)
        Me.cmbBaud.TabIndex = 3
        '
        'cmbPort
        '
        Me.cmbPort.FormattingEnabled = True
        Me.cmbPort.Location = New System.Drawing.Point(143, 19)
        Me.cmbPort.Name = "cmbPort"
        Me.cmbPort.Size = New System.Drawing.Size(100, 21)
        Me.cmbPort.TabIndex = 1
        '
        'grpInterface
        '
        Me.grpInterface.Controls.Add(Me.btnAdvanced)
        Me.grpInterface.Controls.Add(Me.lblAddress)
        Me.grpInterface.Controls.Add(Me.lblTimeout)
        Me.grpInterface.Controls.Add(Me.txtAddress)
        Me.grpInterface.Controls.Add(Me.txtTimeout)
        Me.grpInterface.Controls.Add(Me.btnAuto)
        Me.grpInterface.Location = New System.Drawing.Point(11, 135)
        Me.grpInterface.Name = "grpInterface"
        Me.grpInterface.Size = New System.Drawing.Size(373, 104)
        Me.grpInterface.TabIndex = 4
        Me.grpInterface.TabStop = False
        Me.grpInterface.Text = "Interface"
        '
        'btnAdvanced
        '
        Me.btnAdvanced.Location = New System.Drawing.Point(35, 63)
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New System.Drawing.Size(120, 28)
        Me.btnAdvanced.TabIndex = 1
        Me.btnAdvanced.Text = "Advanced &Options"
        Me.btnAdvanced.UseVisualStyleBackColor = True
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(215, 71)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(48, 13)
        Me.lblAddress.TabIndex = 4
        Me.lblAddress.Text = "Address:"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTimeout
        '
        Me.lblTimeout.Location = New System.Drawing.Point(210, 37)
        Me.lblTimeout.Name = "lblTimeout"
        Me.lblTimeout.Size = New System.Drawing.Size(53, 13)
        Me.lblTimeout.TabIndex = 2
        Me.lblTimeout.Text = "Time Out:"
        Me.lblTimeout.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(269, 68)
        Me.txtAddress.MaxLength = 3
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(58, 20)
        Me.txtAddress.TabIndex = 5
        Me.txtAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTimeout
        '
        Me.txtTimeout.Location = New System.Drawing.Point(269, 34)
        Me.txtTimeout.MaxLength = 5
        Me.txtTimeout.Name = "txtTimeout"
        Me.txtTimeout.Size = New System.Drawing.Size(58, 20)
        Me.txtTimeout.TabIndex = 3
        Me.txtTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnAuto
        '
        Me.btnAuto.Location = New System.Drawing.Point(35, 29)
        Me.btnAuto.Name = "btnAuto"
        Me.btnAuto.Size = New System.Drawing.Size(120, 28)
        Me.btnAuto.TabIndex = 0
        Me.btnAuto.Text = "Automatic &Detection"
        Me.btnAuto.UseVisualStyleBackColor = True
        '
        'grpIP
        '
        Me.grpIP.Controls.Add(Me.grpSSH)
        Me.grpIP.Controls.Add(Me.lblPassword)
        Me.grpIP.Controls.Add(Me.lblIOServer)
        Me.grpIP.Controls.Add(Me.txtIOServer)
        Me.grpIP.Controls.Add(Me.mtbPassword)
        Me.grpIP.Controls.Add(Me.rbtWebcon)
        Me.grpIP.Controls.Add(Me.rbtOther)
        Me.grpIP.Controls.Add(Me.txtServerName)
        Me.grpIP.Controls.Add(Me.chkServerName)
        Me.grpIP.Controls.Add(Me.chkIP)
        Me.grpIP.Controls.Add(Me.pnlIP)
        Me.grpIP.Location = New System.Drawing.Point(11, 245)
        Me.grpIP.Name = "grpIP"
        Me.grpIP.Size = New System.Drawing.Size(373, 136)
        Me.grpIP.TabIndex = 5
        Me.grpIP.TabStop = False
        Me.grpIP.Text = "IP Connection"
        '
        'grpSSH
        '
        Me.grpSSH.Controls.Add(Me.chkTLS)
        Me.grpSSH.Controls.Add(Me.chkSSL3)
        Me.grpSSH.Enabled = False
        Me.grpSSH.Location = New System.Drawing.Point(78, 12)
        Me.grpSSH.Name = "grpSSH"
        Me.grpSSH.Size = New System.Drawing.Size(62, 46)
        Me.grpSSH.TabIndex = 10
        Me.grpSSH.TabStop = False
        '
        'chkTLS
        '
        Me.chkTLS.AutoSize = True
        Me.chkTLS.Location = New System.Drawing.Point(6, 26)
        Me.chkTLS.Name = "chkTLS"
        Me.chkTLS.Size = New System.Drawing.Size(46, 17)
        Me.chkTLS.TabIndex = 0
        Me.chkTLS.Text = "TLS"
        Me.chkTLS.UseVisualStyleBackColor = True
        '
        'chkSSL3
        '
        Me.chkSSL3.AutoSize = True
        Me.chkSSL3.Location = New System.Drawing.Point(6, 7)
        Me.chkSSL3.Name = "chkSSL3"
        Me.chkSSL3.Size = New System.Drawing.Size(52, 17)
        Me.chkSSL3.TabIndex = 0
        Me.chkSSL3.Text = "SSL3"
        Me.chkSSL3.UseVisualStyleBackColor = True
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Enabled = False
        Me.lblPassword.Location = New System.Drawing.Point(144, 41)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(53, 13)
        Me.lblPassword.TabIndex = 8
        Me.lblPassword.Text = "Password"
        '
        'lblIOServer
        '
        Me.lblIOServer.AutoSize = True
        Me.lblIOServer.Enabled = False
        Me.lblIOServer.Location = New System.Drawing.Point(144, 15)
        Me.lblIOServer.Name = "lblIOServer"
        Me.lblIOServer.Size = New System.Drawing.Size(52, 13)
        Me.lblIOServer.TabIndex = 6
        Me.lblIOServer.Text = "IO Server"
        '
        'txtIOServer
        '
        Me.txtIOServer.Enabled = False
        Me.txtIOServer.Location = New System.Drawing.Point(221, 12)
        Me.txtIOServer.Name = "txtIOServer"
        Me.txtIOServer.Size = New System.Drawing.Size(136, 20)
        Me.txtIOServer.TabIndex = 7
        '
        'mtbPassword
        '
        Me.mtbPassword.Enabled = False
        Me.mtbPassword.Location = New System.Drawing.Point(221, 38)
        Me.mtbPassword.Name = "mtbPassword"
        Me.mtbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(176)
        Me.mtbPassword.Size = New System.Drawing.Size(136, 20)
        Me.mtbPassword.TabIndex = 9
        '
        'rbtWebcon
        '
        Me.rbtWebcon.AutoSize = True
        Me.rbtWebcon.Location = New System.Drawing.Point(6, 21)
        Me.rbtWebcon.Name = "rbtWebcon"
        Me.rbtWebcon.Size = New System.Drawing.Size(66, 17)
        Me.rbtWebcon.TabIndex = 0
        Me.rbtWebcon.Text = "Webcon"
        Me.rbtWebcon.UseVisualStyleBackColor = True
        '
        'rbtOther
        '
        Me.rbtOther.AutoSize = True
        Me.rbtOther.Checked = True
        Me.rbtOther.Location = New System.Drawing.Point(6, 39)
        Me.rbtOther.Name = "rbtOther"
        Me.rbtOther.Size = New System.Drawing.Size(51, 17)
        Me.rbtOther.TabIndex = 1
        Me.rbtOther.TabStop = True
        Me.rbtOther.Text = "Other"
        Me.rbtOther.UseVisualStyleBackColor = True
        '
        'txtServerName
        '
        Me.txtServerName.Location = New System.Drawing.Point(138, 102)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Size = New System.Drawing.Size(222, 20)
        Me.txtServerName.TabIndex = 5
        '
        'chkServerName
        '
        Me.chkServerName.AutoSize = True
        Me.chkServerName.Location = New System.Drawing.Point(6, 104)
        Me.chkServerName.Name = "chkServerName"
        Me.chkServerName.Size = New System.Drawing.Size(113, 17)
        Me.chkServerName.TabIndex = 4
        Me.chkServerName.Text = "Use Server Name:"
        Me.chkServerName.UseVisualStyleBackColor = True
        '
        'chkIP
        '
        Me.chkIP.AutoSize = True
        Me.chkIP.Location = New System.Drawing.Point(6, 76)
        Me.chkIP.Name = "chkIP"
        Me.chkIP.Size = New System.Drawing.Size(102, 17)
        Me.chkIP.TabIndex = 2
        Me.chkIP.Text = "Use IP Address:"
        Me.chkIP.UseVisualStyleBackColor = True
        '
        'pnlIP
        '
        Me.pnlIP.Controls.Add(Me.txtIPPort)
        Me.pnlIP.Controls.Add(Me.txtIP3)
        Me.pnlIP.Controls.Add(Me.txtIP2)
        Me.pnlIP.Controls.Add(Me.lblIP2)
        Me.pnlIP.Controls.Add(Me.txtIP1)
        Me.pnlIP.Controls.Add(Me.lblIP1)
        Me.pnlIP.Controls.Add(Me.txtIP0)
        Me.pnlIP.Controls.Add(Me.lblIP3)
        Me.pnlIP.Controls.Add(Me.lblIP0)
        Me.pnlIP.Location = New System.Drawing.Point(135, 68)
        Me.pnlIP.Name = "pnlIP"
        Me.pnlIP.Size = New System.Drawing.Size(232, 28)
        Me.pnlIP.TabIndex = 3
        '
        'txtIPPort
        '
        Me.txtIPPort.Location = New System.Drawing.Point(183, 6)
        Me.txtIPPort.MaxLength = 5
        Me.txtIPPort.Name = "txtIPPort"
        Me.txtIPPort.Size = New System.Drawing.Size(42, 20)
        Me.txtIPPort.TabIndex = 4
        Me.txtIPPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtIP3
        '
        Me.txtIP3.Location = New System.Drawing.Point(132, 6)
        Me.txtIP3.MaxLength = 3
        Me.txtIP3.Name = "txtIP3"
        Me.txtIP3.Size = New System.Drawing.Size(37, 20)
        Me.txtIP3.TabIndex = 3
        Me.txtIP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtIP2
        '
        Me.txtIP2.Location = New System.Drawing.Point(89, 6)
        Me.txtIP2.MaxLength = 3
        Me.txtIP2.Name = "txtIP2"
        Me.txtIP2.Size = New System.Drawing.Size(37, 20)
        Me.txtIP2.TabIndex = 2
        Me.txtIP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblIP2
        '
        Me.lblIP2.AutoSize = True
        Me.lblIP2.BackColor = System.Drawing.Color.Transparent
        Me.lblIP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP2.Location = New System.Drawing.Point(124, 9)
        Me.lblIP2.Name = "lblIP2"
        Me.lblIP2.Size = New System.Drawing.Size(11, 13)
        Me.lblIP2.TabIndex = 7
        Me.lblIP2.Text = "."
        Me.lblIP2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtIP1
        '
        Me.txtIP1.Location = New System.Drawing.Point(46, 6)
        Me.txtIP1.MaxLength = 3
        Me.txtIP1.Name = "txtIP1"
        Me.txtIP1.Size = New System.Drawing.Size(37, 20)
        Me.txtIP1.TabIndex = 1
        Me.txtIP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblIP1
        '
        Me.lblIP1.AutoSize = True
        Me.lblIP1.BackColor = System.Drawing.Color.Transparent
        Me.lblIP1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP1.Location = New System.Drawing.Point(81, 9)
        Me.lblIP1.Name = "lblIP1"
        Me.lblIP1.Size = New System.Drawing.Size(11, 13)
        Me.lblIP1.TabIndex = 5
        Me.lblIP1.Text = "."
        Me.lblIP1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtIP0
        '
        Me.txtIP0.Location = New System.Drawing.Point(3, 6)
        Me.txtIP0.MaxLength = 3
        Me.txtIP0.Name = "txtIP0"
        Me.txtIP0.Size = New System.Drawing.Size(37, 20)
        Me.txtIP0.TabIndex = 0
        Me.txtIP0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblIP3
        '
        Me.lblIP3.AutoSize = True
        Me.lblIP3.BackColor = System.Drawing.Color.Transparent
        Me.lblIP3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP3.Location = New System.Drawing.Point(170, 9)
        Me.lblIP3.Name = "lblIP3"
        Me.lblIP3.Size = New System.Drawing.Size(11, 13)
        Me.lblIP3.TabIndex = 0
        Me.lblIP3.Text = ":"
        Me.lblIP3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIP0
        '
        Me.lblIP0.AutoSize = True
        Me.lblIP0.BackColor = System.Drawing.Color.Transparent
        Me.lblIP0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP0.Location = New System.Drawing.Point(38, 8)
        Me.lblIP0.Name = "lblIP0"
        Me.lblIP0.Size = New System.Drawing.Size(11, 13)
        Me.lblIP0.TabIndex = 3
        Me.lblIP0.Text = "."
        Me.lblIP0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInterface
        '
        Me.lblInterface.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterface.Location = New System.Drawing.Point(8, 20)
        Me.lblInterface.Name = "lblInterface"
        Me.lblInterface.Size = New System.Drawing.Size(376, 15)
        Me.lblInterface.TabIndex = 1
        Me.lblInterface.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'spCOM
        '
        Me.spCOM.DtrEnable = True
        Me.spCOM.WriteTimeout = 1000
        '
        'tmrTimeout
        '
        Me.tmrTimeout.Interval = 1000
        '
        'lblDriver
        '
        Me.lblDriver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDriver.Location = New System.Drawing.Point(8, 5)
        Me.lblDriver.Name = "lblDriver"
        Me.lblDriver.Size = New System.Drawing.Size(376, 15)
        Me.lblDriver.TabIndex = 0
        Me.lblDriver.Text = "NORRORIX-XT Ver. 1.0"
        Me.lblDriver.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrIPRx
        '
        Me.tmrIPRx.Interval = 20
        '
        'lblID
        '
        Me.lblID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblID.Location = New System.Drawing.Point(8, 34)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(376, 15)
        Me.lblID.TabIndex = 2
        Me.lblID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmDriver
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(385, 424)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.lblDriver)
        Me.Controls.Add(Me.lblInterface)
        Me.Controls.Add(Me.grpIP)
        Me.Controls.Add(Me.grpInterface)
        Me.Controls.Add(Me.grpPort)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDriver"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "COMMUNICATION DRIVER"
        Me.TopMost = True
        Me.grpPort.ResumeLayout(False)
        Me.grpInterface.ResumeLayout(False)
        Me.grpInterface.PerformLayout()
        Me.grpIP.ResumeLayout(False)
        Me.grpIP.PerformLayout()
        Me.grpSSH.ResumeLayout(False)
        Me.grpSSH.PerformLayout()
        Me.pnlIP.ResumeLayout(False)
        Me.pnlIP.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents grpPort As System.Windows.Forms.GroupBox
    Friend WithEvents grpInterface As System.Windows.Forms.GroupBox
    Friend WithEvents grpIP As System.Windows.Forms.GroupBox
    Friend WithEvents cmbPort As System.Windows.Forms.ComboBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtTimeout As System.Windows.Forms.TextBox
    Friend WithEvents btnAuto As System.Windows.Forms.Button
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblTimeout As System.Windows.Forms.Label
    Friend WithEvents pnlIP As System.Windows.Forms.Panel
    Friend WithEvents txtIPPort As System.Windows.Forms.TextBox
    Friend WithEvents txtIP3 As System.Windows.Forms.TextBox
    Friend WithEvents txtIP2 As System.Windows.Forms.TextBox
    Friend WithEvents txtIP1 As System.Windows.Forms.TextBox
    Friend WithEvents txtIP0 As System.Windows.Forms.TextBox
    Friend WithEvents chkIP As System.Windows.Forms.CheckBox
    Friend WithEvents lblInterface As System.Windows.Forms.Label
    Friend WithEvents lblIP3 As System.Windows.Forms.Label
    Friend WithEvents lblIP2 As System.Windows.Forms.Label
    Friend WithEvents lblIP1 As System.Windows.Forms.Label
    Friend WithEvents lblIP0 As System.Windows.Forms.Label
    Friend WithEvents btnAdvanced As System.Windows.Forms.Button
    Friend WithEvents lblDriver As System.Windows.Forms.Label
    Friend WithEvents cmbBaud As System.Windows.Forms.ComboBox
    Friend WithEvents lblBaud As System.Windows.Forms.Label
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents spCOM As System.IO.Ports.SerialPort
    Friend WithEvents tmrTimeout As System.Windows.Forms.Timer
    Friend WithEvents tmrIPRx As System.Windows.Forms.Timer
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents txtServerName As System.Windows.Forms.TextBox
    Friend WithEvents chkServerName As System.Windows.Forms.CheckBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblIOServer As System.Windows.Forms.Label
    Friend WithEvents txtIOServer As System.Windows.Forms.TextBox
    Friend WithEvents mtbPassword As System.Windows.Forms.MaskedTextBox
    Friend WithEvents rbtWebcon As System.Windows.Forms.RadioButton
    Friend WithEvents rbtOther As System.Windows.Forms.RadioButton
    Friend WithEvents grpSSH As System.Windows.Forms.GroupBox
    Friend WithEvents chkTLS As System.Windows.Forms.CheckBox
    Friend WithEvents chkSSL3 As System.Windows.Forms.CheckBox
End Class
