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
        Me.lblBaudRate = New System.Windows.Forms.Label()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.cmbBaud = New System.Windows.Forms.ComboBox()
        Me.cmbPort = New System.Windows.Forms.ComboBox()
        Me.btnAuto = New System.Windows.Forms.Button()
        Me.grpInterface = New System.Windows.Forms.GroupBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblIOServer = New System.Windows.Forms.Label()
        Me.txtIOServer = New System.Windows.Forms.TextBox()
        Me.mtbPassword = New System.Windows.Forms.MaskedTextBox()
        Me.optWEBCON = New System.Windows.Forms.RadioButton()
        Me.optDFH = New System.Windows.Forms.RadioButton()
        Me.lblTimeout = New System.Windows.Forms.Label()
        Me.txtTimeout = New System.Windows.Forms.TextBox()
        Me.optDFWEB = New System.Windows.Forms.RadioButton()
        Me.btnID = New System.Windows.Forms.Button()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.optDFPRO = New System.Windows.Forms.RadioButton()
        Me.optDFCP = New System.Windows.Forms.RadioButton()
        Me.optDFTS = New System.Windows.Forms.RadioButton()
        Me.optDFAPP = New System.Windows.Forms.RadioButton()
        Me.optDFUSB = New System.Windows.Forms.RadioButton()
        Me.optDFRS = New System.Windows.Forms.RadioButton()
        Me.grpIP = New System.Windows.Forms.GroupBox()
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
        Me.tmrDXP = New System.Windows.Forms.Timer(Me.components)
        Me.tmrIPRx = New System.Windows.Forms.Timer(Me.components)
        Me.grpPort.SuspendLayout()
        Me.grpInterface.SuspendLayout()
        Me.grpIP.SuspendLayout()
        Me.pnlIP.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(154, 373)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 25)
        Me.btnClose.TabIndex = 28
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'grpPort
        '
        Me.grpPort.Controls.Add(Me.lblBaudRate)
        Me.grpPort.Controls.Add(Me.lblPort)
        Me.grpPort.Controls.Add(Me.cmbBaud)
        Me.grpPort.Controls.Add(Me.cmbPort)
        Me.grpPort.Location = New System.Drawing.Point(40, 46)
        Me.grpPort.Name = "grpPort"
        Me.grpPort.Size = New System.Drawing.Size(188, 74)
        Me.grpPort.TabIndex = 1
        Me.grpPort.TabStop = False
        Me.grpPort.Text = "Serial Port"
        '
        'lblBaudRate
        '
        Me.lblBaudRate.Location = New System.Drawing.Point(9, 46)
        Me.lblBaudRate.Name = "lblBaudRate"
        Me.lblBaudRate.Size = New System.Drawing.Size(67, 13)
        Me.lblBaudRate.TabIndex = 5
        Me.lblBaudRate.Text = "BaudRate:"
        Me.lblBaudRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPort
        '
        Me.lblPort.Location = New System.Drawing.Point(9, 22)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(67, 11)
        Me.lblPort.TabIndex = 2
        Me.lblPort.Text = "Port:"
        Me.lblPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbBaud
        '
        Me.cmbBaud.FormattingEnabled = True
        Me.cmbBaud.Location = New System.Drawing.Point(76, 42)
        Me.cmbBaud.Name = "cmbBaud"
        Me.cmbBaud.Size = New System.Drawing.Size(91, 21)
        Me.cmbBaud.TabIndex = 6
        '
        'cmbPort
        '
        Me.cmbPort.FormattingEnabled = True
        Me.cmbPort.Location = New System.Drawing.Point(76, 17)
        Me.cmbPort.Name = "cmbPort"
        Me.cmbPort.Size = New System.Drawing.Size(91, 21)
        Me.cmbPort.TabIndex = 3
        '
        'btnAuto
        '
        Me.btnAuto.Location = New System.Drawing.Point(244, 55)
        Me.btnAuto.Name = "btnAuto"
        Me.btnAuto.Size = New System.Drawing.Size(120, 28)
        Me.btnAuto.TabIndex = 12
        Me.btnAuto.Text = "Automatic &Detection"
        Me.btnAuto.UseVisualStyleBackColor = True
        '
        'grpInterface
        '
        Me.grpInterface.Controls.Add(Me.lblPassword)
        Me.grpInterface.Controls.Add(Me.lblIOServer)
        Me.grpInterface.Controls.Add(Me.txtIOServer)
        Me.grpInterface.Controls.Add(Me.mtbPassword)
        Me.grpInterface.Controls.Add(Me.optWEBCON)
        Me.grpInterface.Controls.Add(Me.optDFH)
        Me.grpInterface.Controls.Add(Me.lblTimeout)
        Me.grpInterface.Controls.Add(Me.txtTimeout)
        Me.grpInterface.Controls.Add(Me.optDFWEB)
        Me.grpInterface.Controls.Add(Me.btnID)
        Me.grpInterface.Controls.Add(Me.lblAddress)
        Me.grpInterface.Controls.Add(Me.txtAddress)
        Me.grpInterface.Controls.Add(Me.optDFPRO)
        Me.grpInterface.Controls.Add(Me.optDFCP)
        Me.grpInterface.Controls.Add(Me.optDFTS)
        Me.grpInterface.Controls.Add(Me.optDFAPP)
        Me.grpInterface.Controls.Add(Me.optDFUSB)
        Me.grpInterface.Controls.Add(Me.optDFRS)
        Me.grpInterface.Location = New System.Drawing.Point(40, 124)
        Me.grpInterface.Name = "grpInterface"
        Me.grpInterface.Size = New System.Drawing.Size(330, 161)
        Me.grpInterface.TabIndex = 7
        Me.grpInterface.TabStop = False
        Me.grpInterface.Text = "Interface"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(94, 135)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(53, 13)
        Me.lblPassword.TabIndex = 23
        Me.lblPassword.Text = "Password"
        '
        'lblIOServer
        '
        Me.lblIOServer.AutoSize = True
        Me.lblIOServer.Location = New System.Drawing.Point(94, 111)
        Me.lblIOServer.Name = "lblIOServer"
        Me.lblIOServer.Size = New System.Drawing.Size(52, 13)
        Me.lblIOServer.TabIndex = 21
        Me.lblIOServer.Text = "IO Server"
        '
        'txtIOServer
        '
        Me.txtIOServer.Location = New System.Drawing.Point(151, 108)
        Me.txtIOServer.Name = "txtIOServer"
        Me.txtIOServer.Size = New System.Drawing.Size(136, 20)
        Me.txtIOServer.TabIndex = 22
        '
        'mtbPassword
        '
        Me.mtbPassword.Location = New System.Drawing.Point(151, 132)
        Me.mtbPassword.Name = "mtbPassword"
        Me.mtbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(176)
        Me.mtbPassword.Size = New System.Drawing.Size(136, 20)
        Me.mtbPassword.TabIndex = 24
        '
        'optWEBCON
        '
        Me.optWEBCON.AutoSize = True
        Me.optWEBCON.Location = New System.Drawing.Point(19, 126)
        Me.optWEBCON.Name = "optWEBCON"
        Me.optWEBCON.Size = New System.Drawing.Size(73, 17)
        Me.optWEBCON.TabIndex = 20
        Me.optWEBCON.TabStop = True
        Me.optWEBCON.Text = "WEBCON"
        Me.optWEBCON.UseVisualStyleBackColor = True
        '
        'optDFH
        '
        Me.optDFH.AutoSize = True
        Me.optDFH.Location = New System.Drawing.Point(19, 111)
        Me.optDFH.Name = "optDFH"
        Me.optDFH.Size = New System.Drawing.Size(47, 17)
        Me.optDFH.TabIndex = 19
        Me.optDFH.TabStop = True
        Me.optDFH.Text = "DFH"
        Me.optDFH.UseVisualStyleBackColor = True
        '
        'lblTimeout
        '
        Me.lblTimeout.AutoSize = True
        Me.lblTimeout.Location = New System.Drawing.Point(226, 17)
        Me.lblTimeout.Name = "lblTimeout"
        Me.lblTimeout.Size = New System.Drawing.Size(48, 13)
        Me.lblTimeout.TabIndex = 14
        Me.lblTimeout.Text = "Timeout:"
        '
        'txtTimeout
        '
        Me.txtTimeout.Location = New System.Drawing.Point(230, 33)
        Me.txtTimeout.MaxLength = 5
        Me.txtTimeout.Name = "txtTimeout"
        Me.txtTimeout.Size = New System.Drawing.Size(58, 20)
        Me.txtTimeout.TabIndex = 15
        Me.txtTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'optDFWEB
        '
        Me.optDFWEB.AutoSize = True
        Me.optDFWEB.Location = New System.Drawing.Point(19, 60)
        Me.optDFWEB.Name = "optDFWEB"
        Me.optDFWEB.Size = New System.Drawing.Size(64, 17)
        Me.optDFWEB.TabIndex = 18
        Me.optDFWEB.TabStop = True
        Me.optDFWEB.Text = "DFWEB"
        Me.optDFWEB.UseVisualStyleBackColor = True
        '
        'btnID
        '
        Me.btnID.Location = New System.Drawing.Point(116, 71)
        Me.btnID.Name = "btnID"
        Me.btnID.Size = New System.Drawing.Size(63, 23)
        Me.btnID.TabIndex = 13
        Me.btnID.Text = "&ID"
        Me.btnID.UseVisualStyleBackColor = True
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(228, 59)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(48, 13)
        Me.lblAddress.TabIndex = 16
        Me.lblAddress.Text = "Address:"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(230, 74)
        Me.txtAddress.MaxLength = 3
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(58, 20)
        Me.txtAddress.TabIndex = 17
        Me.txtAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'optDFPRO
        '
        Me.optDFPRO.AutoSize = True
        Me.optDFPRO.Location = New System.Drawing.Point(86, 45)
        Me.optDFPRO.Name = "optDFPRO"
        Me.optDFPRO.Size = New System.Drawing.Size(62, 17)
        Me.optDFPRO.TabIndex = 11
        Me.optDFPRO.TabStop = True
        Me.optDFPRO.Text = "DFPRO"
        Me.optDFPRO.UseVisualStyleBackColor = True
        '
        'optDFCP
        '
        Me.optDFCP.AutoSize = True
        Me.optDFCP.Location = New System.Drawing.Point(86, 30)
        Me.optDFCP.Name = "optDFCP"
        Me.optDFCP.Size = New System.Drawing.Size(53, 17)
        Me.optDFCP.TabIndex = 10
        Me.optDFCP.TabStop = True
        Me.optDFCP.Text = "DFCP"
        Me.optDFCP.UseVisualStyleBackColor = True
        '
        'optDFTS
        '
        Me.optDFTS.AutoSize = True
        Me.optDFTS.Location = New System.Drawing.Point(86, 15)
        Me.optDFTS.Name = "optDFTS"
        Me.optDFTS.Size = New System.Drawing.Size(53, 17)
        Me.optDFTS.TabIndex = 9
        Me.optDFTS.TabStop = True
        Me.optDFTS.Text = "DFTS"
        Me.optDFTS.UseVisualStyleBackColor = True
        '
        'optDFAPP
        '
        Me.optDFAPP.AutoSize = True
        Me.optDFAPP.Location = New System.Drawing.Point(19, 45)
        Me.optDFAPP.Name = "optDFAPP"
        Me.optDFAPP.Size = New System.Drawing.Size(60, 17)
        Me.optDFAPP.TabIndex = 8
        Me.optDFAPP.TabStop = True
        Me.optDFAPP.Text = "DFAPP"
        Me.optDFAPP.UseVisualStyleBackColor = True
        '
        'optDFUSB
        '
        Me.optDFUSB.AutoSize = True
        Me.optDFUSB.Location = New System.Drawing.Point(19, 30)
        Me.optDFUSB.Name = "optDFUSB"
        Me.optDFUSB.Size = New System.Drawing.Size(61, 17)
        Me.optDFUSB.TabIndex = 8
        Me.optDFUSB.TabStop = True
        Me.optDFUSB.Text = "DFUSB"
        Me.optDFUSB.UseVisualStyleBackColor = True
        '
        'optDFRS
        '
        Me.optDFRS.AutoSize = True
        Me.optDFRS.Location = New System.Drawing.Point(19, 15)
        Me.optDFRS.Name = "optDFRS"
        Me.optDFRS.Size = New System.Drawing.Size(54, 17)
        Me.optDFRS.TabIndex = 8
        Me.optDFRS.TabStop = True
        Me.optDFRS.Text = "DFRS"
        Me.optDFRS.UseVisualStyleBackColor = True
        '
        'grpIP
        '
        Me.grpIP.Controls.Add(Me.txtServerName)
        Me.grpIP.Controls.Add(Me.chkServerName)
        Me.grpIP.Controls.Add(Me.chkIP)
        Me.grpIP.Controls.Add(Me.pnlIP)
        Me.grpIP.Location = New System.Drawing.Point(40, 285)
        Me.grpIP.Name = "grpIP"
        Me.grpIP.Size = New System.Drawing.Size(330, 76)
        Me.grpIP.TabIndex = 18
        Me.grpIP.TabStop = False
        Me.grpIP.Text = "IP Connection"
        '
        'txtServerName
        '
        Me.txtServerName.Location = New System.Drawing.Point(128, 48)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Size = New System.Drawing.Size(192, 20)
        Me.txtServerName.TabIndex = 21
        '
        'chkServerName
        '
        Me.chkServerName.AutoSize = True
        Me.chkServerName.Location = New System.Drawing.Point(6, 48)
        Me.chkServerName.Name = "chkServerName"
        Me.chkServerName.Size = New System.Drawing.Size(113, 17)
        Me.chkServerName.TabIndex = 19
        Me.chkServerName.Text = "Use Server Name:"
        Me.chkServerName.UseVisualStyleBackColor = True
        '
        'chkIP
        '
        Me.chkIP.AutoSize = True
        Me.chkIP.Location = New System.Drawing.Point(6, 19)
        Me.chkIP.Name = "chkIP"
        Me.chkIP.Size = New System.Drawing.Size(102, 17)
        Me.chkIP.TabIndex = 19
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
        Me.pnlIP.Location = New System.Drawing.Point(121, 11)
        Me.pnlIP.Name = "pnlIP"
        Me.pnlIP.Size = New System.Drawing.Size(205, 32)
        Me.pnlIP.TabIndex = 20
        '
        'txtIPPort
        '
        Me.txtIPPort.Location = New System.Drawing.Point(160, 6)
        Me.txtIPPort.MaxLength = 5
        Me.txtIPPort.Name = "txtIPPort"
        Me.txtIPPort.Size = New System.Drawing.Size(39, 20)
        Me.txtIPPort.TabIndex = 25
        Me.txtIPPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtIP3
        '
        Me.txtIP3.Location = New System.Drawing.Point(121, 6)
        Me.txtIP3.MaxLength = 3
        Me.txtIP3.Name = "txtIP3"
        Me.txtIP3.Size = New System.Drawing.Size(32, 20)
        Me.txtIP3.TabIndex = 24
        Me.txtIP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtIP2
        '
        Me.txtIP2.Location = New System.Drawing.Point(83, 6)
        Me.txtIP2.MaxLength = 3
        Me.txtIP2.Name = "txtIP2"
        Me.txtIP2.Size = New System.Drawing.Size(32, 20)
        Me.txtIP2.TabIndex = 23
        Me.txtIP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblIP2
        '
        Me.lblIP2.AutoSize = True
        Me.lblIP2.BackColor = System.Drawing.Color.Transparent
        Me.lblIP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP2.Location = New System.Drawing.Point(113, 9)
        Me.lblIP2.Name = "lblIP2"
        Me.lblIP2.Size = New System.Drawing.Size(11, 13)
        Me.lblIP2.TabIndex = 25
        Me.lblIP2.Text = "."
        Me.lblIP2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtIP1
        '
        Me.txtIP1.Location = New System.Drawing.Point(45, 6)
        Me.txtIP1.MaxLength = 3
        Me.txtIP1.Name = "txtIP1"
        Me.txtIP1.Size = New System.Drawing.Size(32, 20)
        Me.txtIP1.TabIndex = 22
        Me.txtIP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblIP1
        '
        Me.lblIP1.AutoSize = True
        Me.lblIP1.BackColor = System.Drawing.Color.Transparent
        Me.lblIP1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP1.Location = New System.Drawing.Point(75, 9)
        Me.lblIP1.Name = "lblIP1"
        Me.lblIP1.Size = New System.Drawing.Size(11, 13)
        Me.lblIP1.TabIndex = 23
        Me.lblIP1.Text = "."
        Me.lblIP1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtIP0
        '
        Me.txtIP0.Location = New System.Drawing.Point(7, 6)
        Me.txtIP0.MaxLength = 3
        Me.txtIP0.Name = "txtIP0"
        Me.txtIP0.Size = New System.Drawing.Size(32, 20)
        Me.txtIP0.TabIndex = 21
        Me.txtIP0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblIP3
        '
        Me.lblIP3.AutoSize = True
        Me.lblIP3.BackColor = System.Drawing.Color.Transparent
        Me.lblIP3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP3.Location = New System.Drawing.Point(152, 9)
        Me.lblIP3.Name = "lblIP3"
        Me.lblIP3.Size = New System.Drawing.Size(11, 13)
        Me.lblIP3.TabIndex = 27
        Me.lblIP3.Text = ":"
        Me.lblIP3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIP0
        '
        Me.lblIP0.AutoSize = True
        Me.lblIP0.BackColor = System.Drawing.Color.Transparent
        Me.lblIP0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP0.Location = New System.Drawing.Point(37, 8)
        Me.lblIP0.Name = "lblIP0"
        Me.lblIP0.Size = New System.Drawing.Size(11, 13)
        Me.lblIP0.TabIndex = 21
        Me.lblIP0.Text = "."
        Me.lblIP0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInterface
        '
        Me.lblInterface.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterface.Location = New System.Drawing.Point(40, 13)
        Me.lblInterface.Name = "lblInterface"
        Me.lblInterface.Size = New System.Drawing.Size(330, 21)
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
        '
        'tmrDXP
        '
        Me.tmrDXP.Enabled = True
        Me.tmrDXP.Interval = 20
        '
        'tmrIPRx
        '
        Me.tmrIPRx.Interval = 20
        '
        'frmDriver
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(412, 403)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblInterface)
        Me.Controls.Add(Me.grpIP)
        Me.Controls.Add(Me.grpInterface)
        Me.Controls.Add(Me.grpPort)
        Me.Controls.Add(Me.btnAuto)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDriver"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "LorbeTro DXP/DXP+ Driver"
        Me.TopMost = True
        Me.grpPort.ResumeLayout(False)
        Me.grpInterface.ResumeLayout(False)
        Me.grpInterface.PerformLayout()
        Me.grpIP.ResumeLayout(False)
        Me.grpIP.PerformLayout()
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
    Friend WithEvents optDFPRO As System.Windows.Forms.RadioButton
    Friend WithEvents optDFCP As System.Windows.Forms.RadioButton
    Friend WithEvents optDFTS As System.Windows.Forms.RadioButton
    Friend WithEvents optDFRS As System.Windows.Forms.RadioButton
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
    Friend WithEvents btnID As System.Windows.Forms.Button
    Friend WithEvents cmbBaud As System.Windows.Forms.ComboBox
    Friend WithEvents lblBaudRate As System.Windows.Forms.Label
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents spCOM As System.IO.Ports.SerialPort
    Friend WithEvents tmrTimeout As System.Windows.Forms.Timer
    Friend WithEvents tmrDXP As System.Windows.Forms.Timer
    Friend WithEvents optDFWEB As System.Windows.Forms.RadioButton
    Friend WithEvents tmrIPRx As System.Windows.Forms.Timer
    Friend WithEvents optDFUSB As System.Windows.Forms.RadioButton
    Friend WithEvents txtServerName As System.Windows.Forms.TextBox
    Friend WithEvents chkServerName As System.Windows.Forms.CheckBox
    Friend WithEvents optDFAPP As System.Windows.Forms.RadioButton
    Friend WithEvents optWEBCON As System.Windows.Forms.RadioButton
    Friend WithEvents optDFH As System.Windows.Forms.RadioButton
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblIOServer As System.Windows.Forms.Label
    Friend WithEvents txtIOServer As System.Windows.Forms.TextBox
    Friend WithEvents mtbPassword As System.Windows.Forms.MaskedTextBox

End Class
