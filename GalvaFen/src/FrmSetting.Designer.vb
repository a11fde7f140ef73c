<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetting
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.cmbBaud1 = New System.Windows.Forms.ComboBox()
        Me.cmbBaud2 = New System.Windows.Forms.ComboBox()
        Me.txtWaitTime1 = New System.Windows.Forms.TextBox()
        Me.txtWaitTime2 = New System.Windows.Forms.TextBox()
        Me.lblBaud1 = New System.Windows.Forms.Label()
        Me.lblBaud2 = New System.Windows.Forms.Label()
        Me.lblWait1 = New System.Windows.Forms.Label()
        Me.lblWait2 = New System.Windows.Forms.Label()
        Me.grpRS232 = New System.Windows.Forms.GroupBox()
        Me.grpRS4851 = New System.Windows.Forms.GroupBox()
        Me.lblSetting = New System.Windows.Forms.Label()
        Me.grpRS4852 = New System.Windows.Forms.GroupBox()
        Me.lblBaud3 = New System.Windows.Forms.Label()
        Me.cmbBaud3 = New System.Windows.Forms.ComboBox()
        Me.lblWait3 = New System.Windows.Forms.Label()
        Me.txtWaitTime3 = New System.Windows.Forms.TextBox()
        Me.pnlIP = New System.Windows.Forms.Panel()
        Me.txtIP3 = New System.Windows.Forms.TextBox()
        Me.txtIP2 = New System.Windows.Forms.TextBox()
        Me.lblIP2 = New System.Windows.Forms.Label()
        Me.txtIP1 = New System.Windows.Forms.TextBox()
        Me.lblIP1 = New System.Windows.Forms.Label()
        Me.txtIP0 = New System.Windows.Forms.TextBox()
        Me.lblIP3 = New System.Windows.Forms.Label()
        Me.lblIP0 = New System.Windows.Forms.Label()
        Me.pnlMask = New System.Windows.Forms.Panel()
        Me.lblMask = New System.Windows.Forms.Label()
        Me.txtMk3 = New System.Windows.Forms.TextBox()
        Me.txtMk2 = New System.Windows.Forms.TextBox()
        Me.lblMk2 = New System.Windows.Forms.Label()
        Me.txtMk1 = New System.Windows.Forms.TextBox()
        Me.lblMk1 = New System.Windows.Forms.Label()
        Me.txtMk0 = New System.Windows.Forms.TextBox()
        Me.lblMk0 = New System.Windows.Forms.Label()
        Me.pnlGate = New System.Windows.Forms.Panel()
        Me.lblGate = New System.Windows.Forms.Label()
        Me.txtGt3 = New System.Windows.Forms.TextBox()
        Me.txtGt2 = New System.Windows.Forms.TextBox()
        Me.lblGt2 = New System.Windows.Forms.Label()
        Me.txtGt1 = New System.Windows.Forms.TextBox()
        Me.lblGt1 = New System.Windows.Forms.Label()
        Me.txtGt0 = New System.Windows.Forms.TextBox()
        Me.lblGt0 = New System.Windows.Forms.Label()
        Me.pnlPort = New System.Windows.Forms.Panel()
        Me.txtPort8 = New System.Windows.Forms.TextBox()
        Me.lblPort8 = New System.Windows.Forms.Label()
        Me.txtPort7 = New System.Windows.Forms.TextBox()
        Me.lblPort7 = New System.Windows.Forms.Label()
        Me.txtPort6 = New System.Windows.Forms.TextBox()
        Me.lblPort6 = New System.Windows.Forms.Label()
        Me.txtPort5 = New System.Windows.Forms.TextBox()
        Me.lblPort5 = New System.Windows.Forms.Label()
        Me.txtPort4 = New System.Windows.Forms.TextBox()
        Me.lblPort4 = New System.Windows.Forms.Label()
        Me.txtPort3 = New System.Windows.Forms.TextBox()
        Me.lblPort3 = New System.Windows.Forms.Label()
        Me.txtPort2 = New System.Windows.Forms.TextBox()
        Me.lblPort2 = New System.Windows.Forms.Label()
        Me.txtPort1 = New System.Windows.Forms.TextBox()
        Me.lblPort1 = New System.Windows.Forms.Label()
        Me.pnlMAC = New System.Windows.Forms.Panel()
        Me.txtMAC3 = New System.Windows.Forms.TextBox()
        Me.txtMAC2 = New System.Windows.Forms.TextBox()
        Me.lblMAC2 = New System.Windows.Forms.Label()
        Me.txtMAC1 = New System.Windows.Forms.TextBox()
        Me.lblMAC1 = New System.Windows.Forms.Label()
        Me.txtMAC0 = New System.Windows.Forms.TextBox()
        Me.lblMAC0 = New System.Windows.Forms.Label()
        Me.lblMAC3 = New System.Windows.Forms.Label()
        Me.txtMAC4 = New System.Windows.Forms.TextBox()
        Me.lblMAC4 = New System.Windows.Forms.Label()
        Me.txtMAC5 = New System.Windows.Forms.TextBox()
        Me.lblMAC = New System.Windows.Forms.Label()
        Me.grpRS232.SuspendLayout()
        Me.grpRS4851.SuspendLayout()
        Me.grpRS4852.SuspendLayout()
        Me.pnlIP.SuspendLayout()
        Me.pnlMask.SuspendLayout()
        Me.pnlGate.SuspendLayout()
        Me.pnlPort.SuspendLayout()
        Me.pnlMAC.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRead
        '
        Me.btnRead.Location = New System.Drawing.Point(275, 12)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(100, 25)
        Me.btnRead.TabIndex = 8
        Me.btnRead.Text = "&Read"
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'btnWrite
        '
        Me.btnWrite.Location = New System.Drawing.Point(275, 43)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(100, 25)
        Me.btnWrite.TabIndex = 9
        Me.btnWrite.Text = "&Write"
        Me.btnWrite.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(275, 96)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 25)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'cmbBaud1
        '
        Me.cmbBaud1.FormattingEnabled = True
        Me.cmbBaud1.Location = New System.Drawing.Point(18, 35)
        Me.cmbBaud1.Name = "cmbBaud1"
        Me.cmbBaud1.Size = New System.Drawing.Size(100, 21)
        Me.cmbBaud1.TabIndex = 1
        '
        'cmbBaud2
        '
        Me.cmbBaud2.FormattingEnabled = True
        Me.cmbBaud2.Location = New System.Drawing.Point(18, 35)
        Me.cmbBaud2.Name = "cmbBaud2"
        Me.cmbBaud2.Size = New System.Drawing.Size(100, 21)
        Me.cmbBaud2.TabIndex = 1
        '
        'txtWaitTime1
        '
        Me.txtWaitTime1.Location = New System.Drawing.Point(143, 36)
        Me.txtWaitTime1.MaxLength = 5
        Me.txtWaitTime1.Name = "txtWaitTime1"
        Me.txtWaitTime1.Size = New System.Drawing.Size(105, 20)
        Me.txtWaitTime1.TabIndex = 3
        Me.txtWaitTime1.Text = "10"
        Me.txtWaitTime1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWaitTime2
        '
        Me.txtWaitTime2.Location = New System.Drawing.Point(143, 36)
        Me.txtWaitTime2.MaxLength = 5
        Me.txtWaitTime2.Name = "txtWaitTime2"
        Me.txtWaitTime2.Size = New System.Drawing.Size(108, 20)
        Me.txtWaitTime2.TabIndex = 3
        Me.txtWaitTime2.Text = "10"
        Me.txtWaitTime2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblBaud1
        '
        Me.lblBaud1.AutoSize = True
        Me.lblBaud1.Location = New System.Drawing.Point(18, 19)
        Me.lblBaud1.Name = "lblBaud1"
        Me.lblBaud1.Size = New System.Drawing.Size(58, 13)
        Me.lblBaud1.TabIndex = 0
        Me.lblBaud1.Text = "Baud Rate"
        '
        'lblBaud2
        '
        Me.lblBaud2.AutoSize = True
        Me.lblBaud2.Location = New System.Drawing.Point(18, 19)
        Me.lblBaud2.Name = "lblBaud2"
        Me.lblBaud2.Size = New System.Drawing.Size(58, 13)
        Me.lblBaud2.TabIndex = 0
        Me.lblBaud2.Text = "Baud Rate"
        '
        'lblWait1
        '
        Me.lblWait1.AutoSize = True
        Me.lblWait1.Location = New System.Drawing.Point(143, 19)
        Me.lblWait1.Name = "lblWait1"
        Me.lblWait1.Size = New System.Drawing.Size(89, 13)
        Me.lblWait1.TabIndex = 2
        Me.lblWait1.Text = "Wait Time [msec]"
        '
        'lblWait2
        '
        Me.lblWait2.AutoSize = True
        Me.lblWait2.Location = New System.Drawing.Point(143, 19)
        Me.lblWait2.Name = "lblWait2"
        Me.lblWait2.Size = New System.Drawing.Size(89, 13)
        Me.lblWait2.TabIndex = 2
        Me.lblWait2.Text = "Wait Time [msec]"
        '
        'grpRS232
        '
        Me.grpRS232.Controls.Add(Me.lblBaud1)
        Me.grpRS232.Controls.Add(Me.cmbBaud1)
        Me.grpRS232.Controls.Add(Me.txtWaitTime1)
        Me.grpRS232.Controls.Add(Me.lblWait1)
        Me.grpRS232.Location = New System.Drawing.Point(12, 12)
        Me.grpRS232.Name = "grpRS232"
        Me.grpRS232.Size = New System.Drawing.Size(257, 69)
        Me.grpRS232.TabIndex = 0
        Me.grpRS232.TabStop = False
        Me.grpRS232.Text = "RS232"
        '
        'grpRS4851
        '
        Me.grpRS4851.Controls.Add(Me.lblBaud2)
        Me.grpRS4851.Controls.Add(Me.cmbBaud2)
        Me.grpRS4851.Controls.Add(Me.lblWait2)
        Me.grpRS4851.Controls.Add(Me.txtWaitTime2)
        Me.grpRS4851.Location = New System.Drawing.Point(12, 87)
        Me.grpRS4851.Name = "grpRS4851"
        Me.grpRS4851.Size = New System.Drawing.Size(257, 69)
        Me.grpRS4851.TabIndex = 1
        Me.grpRS4851.TabStop = False
        Me.grpRS4851.Text = "RS485 - 1"
        '
        'lblSetting
        '
        Me.lblSetting.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSetting.Location = New System.Drawing.Point(12, 378)
        Me.lblSetting.Name = "lblSetting"
        Me.lblSetting.Size = New System.Drawing.Size(365, 23)
        Me.lblSetting.TabIndex = 7
        '
        'grpRS4852
        '
        Me.grpRS4852.Controls.Add(Me.lblBaud3)
        Me.grpRS4852.Controls.Add(Me.cmbBaud3)
        Me.grpRS4852.Controls.Add(Me.lblWait3)
        Me.grpRS4852.Controls.Add(Me.txtWaitTime3)
        Me.grpRS4852.Location = New System.Drawing.Point(12, 162)
        Me.grpRS4852.Name = "grpRS4852"
        Me.grpRS4852.Size = New System.Drawing.Size(257, 69)
        Me.grpRS4852.TabIndex = 2
        Me.grpRS4852.TabStop = False
        Me.grpRS4852.Text = "RS485 - 2"
        '
        'lblBaud3
        '
        Me.lblBaud3.AutoSize = True
        Me.lblBaud3.Location = New System.Drawing.Point(18, 19)
        Me.lblBaud3.Name = "lblBaud3"
        Me.lblBaud3.Size = New System.Drawing.Size(58, 13)
        Me.lblBaud3.TabIndex = 0
        Me.lblBaud3.Text = "Baud Rate"
        '
        'cmbBaud3
        '
        Me.cmbBaud3.FormattingEnabled = True
        Me.cmbBaud3.Location = New System.Drawing.Point(18, 35)
        Me.cmbBaud3.Name = "cmbBaud3"
        Me.cmbBaud3.Size = New System.Drawing.Size(100, 21)
        Me.cmbBaud3.TabIndex = 1
        '
        'lblWait3
        '
        Me.lblWait3.AutoSize = True
        Me.lblWait3.Location = New System.Drawing.Point(143, 19)
        Me.lblWait3.Name = "lblWait3"
        Me.lblWait3.Size = New System.Drawing.Size(89, 13)
        Me.lblWait3.TabIndex = 2
        Me.lblWait3.Text = "Wait Time [msec]"
        '
        'txtWaitTime3
        '
        Me.txtWaitTime3.Location = New System.Drawing.Point(143, 36)
        Me.txtWaitTime3.MaxLength = 5
        Me.txtWaitTime3.Name = "txtWaitTime3"
        Me.txtWaitTime3.Size = New System.Drawing.Size(108, 20)
        Me.txtWaitTime3.TabIndex = 3
        Me.txtWaitTime3.Text = "10"
        Me.txtWaitTime3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlIP
        '
        Me.pnlIP.Controls.Add(Me.txtIP3)
        Me.pnlIP.Controls.Add(Me.txtIP2)
        Me.pnlIP.Controls.Add(Me.lblIP2)
        Me.pnlIP.Controls.Add(Me.txtIP1)
        Me.pnlIP.Controls.Add(Me.lblIP1)
        Me.pnlIP.Controls.Add(Me.txtIP0)
        Me.pnlIP.Controls.Add(Me.lblIP3)
        Me.pnlIP.Controls.Add(Me.lblIP0)
        Me.pnlIP.Location = New System.Drawing.Point(12, 245)
        Me.pnlIP.Name = "pnlIP"
        Me.pnlIP.Size = New System.Drawing.Size(257, 28)
        Me.pnlIP.TabIndex = 3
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
        Me.lblIP3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP3.Location = New System.Drawing.Point(170, 9)
        Me.lblIP3.Name = "lblIP3"
        Me.lblIP3.Size = New System.Drawing.Size(17, 13)
        Me.lblIP3.TabIndex = 0
        Me.lblIP3.Text = "IP"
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
        'pnlMask
        '
        Me.pnlMask.Controls.Add(Me.lblMask)
        Me.pnlMask.Controls.Add(Me.txtMk3)
        Me.pnlMask.Controls.Add(Me.txtMk2)
        Me.pnlMask.Controls.Add(Me.lblMk2)
        Me.pnlMask.Controls.Add(Me.txtMk1)
        Me.pnlMask.Controls.Add(Me.lblMk1)
        Me.pnlMask.Controls.Add(Me.txtMk0)
        Me.pnlMask.Controls.Add(Me.lblMk0)
        Me.pnlMask.Location = New System.Drawing.Point(12, 279)
        Me.pnlMask.Name = "pnlMask"
        Me.pnlMask.Size = New System.Drawing.Size(257, 28)
        Me.pnlMask.TabIndex = 4
        '
        'lblMask
        '
        Me.lblMask.AutoSize = True
        Me.lblMask.BackColor = System.Drawing.Color.Transparent
        Me.lblMask.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMask.Location = New System.Drawing.Point(170, 9)
        Me.lblMask.Name = "lblMask"
        Me.lblMask.Size = New System.Drawing.Size(69, 13)
        Me.lblMask.TabIndex = 8
        Me.lblMask.Text = "Subnet mask"
        Me.lblMask.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMk3
        '
        Me.txtMk3.Location = New System.Drawing.Point(132, 6)
        Me.txtMk3.MaxLength = 3
        Me.txtMk3.Name = "txtMk3"
        Me.txtMk3.Size = New System.Drawing.Size(37, 20)
        Me.txtMk3.TabIndex = 3
        Me.txtMk3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMk2
        '
        Me.txtMk2.Location = New System.Drawing.Point(89, 6)
        Me.txtMk2.MaxLength = 3
        Me.txtMk2.Name = "txtMk2"
        Me.txtMk2.Size = New System.Drawing.Size(37, 20)
        Me.txtMk2.TabIndex = 2
        Me.txtMk2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMk2
        '
        Me.lblMk2.AutoSize = True
        Me.lblMk2.BackColor = System.Drawing.Color.Transparent
        Me.lblMk2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMk2.Location = New System.Drawing.Point(124, 9)
        Me.lblMk2.Name = "lblMk2"
        Me.lblMk2.Size = New System.Drawing.Size(11, 13)
        Me.lblMk2.TabIndex = 7
        Me.lblMk2.Text = "."
        Me.lblMk2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMk1
        '
        Me.txtMk1.Location = New System.Drawing.Point(46, 6)
        Me.txtMk1.MaxLength = 3
        Me.txtMk1.Name = "txtMk1"
        Me.txtMk1.Size = New System.Drawing.Size(37, 20)
        Me.txtMk1.TabIndex = 1
        Me.txtMk1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMk1
        '
        Me.lblMk1.AutoSize = True
        Me.lblMk1.BackColor = System.Drawing.Color.Transparent
        Me.lblMk1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMk1.Location = New System.Drawing.Point(81, 9)
        Me.lblMk1.Name = "lblMk1"
        Me.lblMk1.Size = New System.Drawing.Size(11, 13)
        Me.lblMk1.TabIndex = 5
        Me.lblMk1.Text = "."
        Me.lblMk1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMk0
        '
        Me.txtMk0.Location = New System.Drawing.Point(3, 6)
        Me.txtMk0.MaxLength = 3
        Me.txtMk0.Name = "txtMk0"
        Me.txtMk0.Size = New System.Drawing.Size(37, 20)
        Me.txtMk0.TabIndex = 0
        Me.txtMk0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMk0
        '
        Me.lblMk0.AutoSize = True
        Me.lblMk0.BackColor = System.Drawing.Color.Transparent
        Me.lblMk0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMk0.Location = New System.Drawing.Point(38, 8)
        Me.lblMk0.Name = "lblMk0"
        Me.lblMk0.Size = New System.Drawing.Size(11, 13)
        Me.lblMk0.TabIndex = 3
        Me.lblMk0.Text = "."
        Me.lblMk0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlGate
        '
        Me.pnlGate.Controls.Add(Me.lblGate)
        Me.pnlGate.Controls.Add(Me.txtGt3)
        Me.pnlGate.Controls.Add(Me.txtGt2)
        Me.pnlGate.Controls.Add(Me.lblGt2)
        Me.pnlGate.Controls.Add(Me.txtGt1)
        Me.pnlGate.Controls.Add(Me.lblGt1)
        Me.pnlGate.Controls.Add(Me.txtGt0)
        Me.pnlGate.Controls.Add(Me.lblGt0)
        Me.pnlGate.Location = New System.Drawing.Point(12, 313)
        Me.pnlGate.Name = "pnlGate"
        Me.pnlGate.Size = New System.Drawing.Size(257, 28)
        Me.pnlGate.TabIndex = 5
        '
        'lblGate
        '
        Me.lblGate.AutoSize = True
        Me.lblGate.BackColor = System.Drawing.Color.Transparent
        Me.lblGate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGate.Location = New System.Drawing.Point(170, 9)
        Me.lblGate.Name = "lblGate"
        Me.lblGate.Size = New System.Drawing.Size(49, 13)
        Me.lblGate.TabIndex = 9
        Me.lblGate.Text = "Gateway"
        Me.lblGate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGt3
        '
        Me.txtGt3.Location = New System.Drawing.Point(132, 6)
        Me.txtGt3.MaxLength = 3
        Me.txtGt3.Name = "txtGt3"
        Me.txtGt3.Size = New System.Drawing.Size(37, 20)
        Me.txtGt3.TabIndex = 3
        Me.txtGt3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtGt2
        '
        Me.txtGt2.Location = New System.Drawing.Point(89, 6)
        Me.txtGt2.MaxLength = 3
        Me.txtGt2.Name = "txtGt2"
        Me.txtGt2.Size = New System.Drawing.Size(37, 20)
        Me.txtGt2.TabIndex = 2
        Me.txtGt2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblGt2
        '
        Me.lblGt2.AutoSize = True
        Me.lblGt2.BackColor = System.Drawing.Color.Transparent
        Me.lblGt2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGt2.Location = New System.Drawing.Point(124, 9)
        Me.lblGt2.Name = "lblGt2"
        Me.lblGt2.Size = New System.Drawing.Size(11, 13)
        Me.lblGt2.TabIndex = 7
        Me.lblGt2.Text = "."
        Me.lblGt2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGt1
        '
        Me.txtGt1.Location = New System.Drawing.Point(46, 6)
        Me.txtGt1.MaxLength = 3
        Me.txtGt1.Name = "txtGt1"
        Me.txtGt1.Size = New System.Drawing.Size(37, 20)
        Me.txtGt1.TabIndex = 1
        Me.txtGt1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblGt1
        '
        Me.lblGt1.AutoSize = True
        Me.lblGt1.BackColor = System.Drawing.Color.Transparent
        Me.lblGt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGt1.Location = New System.Drawing.Point(81, 9)
        Me.lblGt1.Name = "lblGt1"
        Me.lblGt1.Size = New System.Drawing.Size(11, 13)
        Me.lblGt1.TabIndex = 5
        Me.lblGt1.Text = "."
        Me.lblGt1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGt0
        '
        Me.txtGt0.Location = New System.Drawing.Point(3, 6)
        Me.txtGt0.MaxLength = 3
        Me.txtGt0.Name = "txtGt0"
        Me.txtGt0.Size = New System.Drawing.Size(37, 20)
        Me.txtGt0.TabIndex = 0
        Me.txtGt0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblGt0
        '
        Me.lblGt0.AutoSize = True
        Me.lblGt0.BackColor = System.Drawing.Color.Transparent
        Me.lblGt0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGt0.Location = New System.Drawing.Point(38, 8)
        Me.lblGt0.Name = "lblGt0"
        Me.lblGt0.Size = New System.Drawing.Size(11, 13)
        Me.lblGt0.TabIndex = 3
        Me.lblGt0.Text = "."
        Me.lblGt0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlPort
        '
        Me.pnlPort.Controls.Add(Me.txtPort8)
        Me.pnlPort.Controls.Add(Me.lblPort8)
        Me.pnlPort.Controls.Add(Me.txtPort7)
        Me.pnlPort.Controls.Add(Me.lblPort7)
        Me.pnlPort.Controls.Add(Me.txtPort6)
        Me.pnlPort.Controls.Add(Me.lblPort6)
        Me.pnlPort.Controls.Add(Me.txtPort5)
        Me.pnlPort.Controls.Add(Me.lblPort5)
        Me.pnlPort.Controls.Add(Me.txtPort4)
        Me.pnlPort.Controls.Add(Me.lblPort4)
        Me.pnlPort.Controls.Add(Me.txtPort3)
        Me.pnlPort.Controls.Add(Me.lblPort3)
        Me.pnlPort.Controls.Add(Me.txtPort2)
        Me.pnlPort.Controls.Add(Me.lblPort2)
        Me.pnlPort.Controls.Add(Me.txtPort1)
        Me.pnlPort.Controls.Add(Me.lblPort1)
        Me.pnlPort.Location = New System.Drawing.Point(275, 127)
        Me.pnlPort.Name = "pnlPort"
        Me.pnlPort.Size = New System.Drawing.Size(102, 214)
        Me.pnlPort.TabIndex = 6
        '
        'txtPort8
        '
        Me.txtPort8.Location = New System.Drawing.Point(3, 188)
        Me.txtPort8.MaxLength = 5
        Me.txtPort8.Name = "txtPort8"
        Me.txtPort8.Size = New System.Drawing.Size(42, 20)
        Me.txtPort8.TabIndex = 14
        Me.txtPort8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPort8
        '
        Me.lblPort8.AutoSize = True
        Me.lblPort8.BackColor = System.Drawing.Color.Transparent
        Me.lblPort8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPort8.Location = New System.Drawing.Point(48, 191)
        Me.lblPort8.Name = "lblPort8"
        Me.lblPort8.Size = New System.Drawing.Size(50, 13)
        Me.lblPort8.TabIndex = 15
        Me.lblPort8.Text = "Socket 8"
        Me.lblPort8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPort7
        '
        Me.txtPort7.Location = New System.Drawing.Point(3, 162)
        Me.txtPort7.MaxLength = 5
        Me.txtPort7.Name = "txtPort7"
        Me.txtPort7.Size = New System.Drawing.Size(42, 20)
        Me.txtPort7.TabIndex = 12
        Me.txtPort7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPort7
        '
        Me.lblPort7.AutoSize = True
        Me.lblPort7.BackColor = System.Drawing.Color.Transparent
        Me.lblPort7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPort7.Location = New System.Drawing.Point(48, 165)
        Me.lblPort7.Name = "lblPort7"
        Me.lblPort7.Size = New System.Drawing.Size(50, 13)
        Me.lblPort7.TabIndex = 13
        Me.lblPort7.Text = "Socket 7"
        Me.lblPort7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPort6
        '
        Me.txtPort6.Location = New System.Drawing.Point(3, 136)
        Me.txtPort6.MaxLength = 5
        Me.txtPort6.Name = "txtPort6"
        Me.txtPort6.Size = New System.Drawing.Size(42, 20)
        Me.txtPort6.TabIndex = 10
        Me.txtPort6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPort6
        '
        Me.lblPort6.AutoSize = True
        Me.lblPort6.BackColor = System.Drawing.Color.Transparent
        Me.lblPort6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPort6.Location = New System.Drawing.Point(48, 139)
        Me.lblPort6.Name = "lblPort6"
        Me.lblPort6.Size = New System.Drawing.Size(50, 13)
        Me.lblPort6.TabIndex = 11
        Me.lblPort6.Text = "Socket 6"
        Me.lblPort6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPort5
        '
        Me.txtPort5.Location = New System.Drawing.Point(3, 110)
        Me.txtPort5.MaxLength = 5
        Me.txtPort5.Name = "txtPort5"
        Me.txtPort5.Size = New System.Drawing.Size(42, 20)
        Me.txtPort5.TabIndex = 8
        Me.txtPort5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPort5
        '
        Me.lblPort5.AutoSize = True
        Me.lblPort5.BackColor = System.Drawing.Color.Transparent
        Me.lblPort5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPort5.Location = New System.Drawing.Point(48, 113)
        Me.lblPort5.Name = "lblPort5"
        Me.lblPort5.Size = New System.Drawing.Size(50, 13)
        Me.lblPort5.TabIndex = 9
        Me.lblPort5.Text = "Socket 5"
        Me.lblPort5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPort4
        '
        Me.txtPort4.Location = New System.Drawing.Point(3, 84)
        Me.txtPort4.MaxLength = 5
        Me.txtPort4.Name = "txtPort4"
        Me.txtPort4.Size = New System.Drawing.Size(42, 20)
        Me.txtPort4.TabIndex = 6
        Me.txtPort4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPort4
        '
        Me.lblPort4.AutoSize = True
        Me.lblPort4.BackColor = System.Drawing.Color.Transparent
        Me.lblPort4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPort4.Location = New System.Drawing.Point(48, 87)
        Me.lblPort4.Name = "lblPort4"
        Me.lblPort4.Size = New System.Drawing.Size(50, 13)
        Me.lblPort4.TabIndex = 7
        Me.lblPort4.Text = "Socket 4"
        Me.lblPort4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPort3
        '
        Me.txtPort3.Location = New System.Drawing.Point(3, 58)
        Me.txtPort3.MaxLength = 5
        Me.txtPort3.Name = "txtPort3"
        Me.txtPort3.Size = New System.Drawing.Size(42, 20)
        Me.txtPort3.TabIndex = 4
        Me.txtPort3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPort3
        '
        Me.lblPort3.AutoSize = True
        Me.lblPort3.BackColor = System.Drawing.Color.Transparent
        Me.lblPort3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPort3.Location = New System.Drawing.Point(48, 61)
        Me.lblPort3.Name = "lblPort3"
        Me.lblPort3.Size = New System.Drawing.Size(50, 13)
        Me.lblPort3.TabIndex = 5
        Me.lblPort3.Text = "Socket 3"
        Me.lblPort3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPort2
        '
        Me.txtPort2.Location = New System.Drawing.Point(3, 32)
        Me.txtPort2.MaxLength = 5
        Me.txtPort2.Name = "txtPort2"
        Me.txtPort2.Size = New System.Drawing.Size(42, 20)
        Me.txtPort2.TabIndex = 2
        Me.txtPort2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPort2
        '
        Me.lblPort2.AutoSize = True
        Me.lblPort2.BackColor = System.Drawing.Color.Transparent
        Me.lblPort2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPort2.Location = New System.Drawing.Point(48, 35)
        Me.lblPort2.Name = "lblPort2"
        Me.lblPort2.Size = New System.Drawing.Size(50, 13)
        Me.lblPort2.TabIndex = 3
        Me.lblPort2.Text = "Socket 2"
        Me.lblPort2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPort1
        '
        Me.txtPort1.Location = New System.Drawing.Point(3, 6)
        Me.txtPort1.MaxLength = 5
        Me.txtPort1.Name = "txtPort1"
        Me.txtPort1.Size = New System.Drawing.Size(42, 20)
        Me.txtPort1.TabIndex = 0
        Me.txtPort1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPort1
        '
        Me.lblPort1.AutoSize = True
        Me.lblPort1.BackColor = System.Drawing.Color.Transparent
        Me.lblPort1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPort1.Location = New System.Drawing.Point(48, 9)
        Me.lblPort1.Name = "lblPort1"
        Me.lblPort1.Size = New System.Drawing.Size(50, 13)
        Me.lblPort1.TabIndex = 1
        Me.lblPort1.Text = "Socket 1"
        Me.lblPort1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMAC
        '
        Me.pnlMAC.Controls.Add(Me.lblMAC)
        Me.pnlMAC.Controls.Add(Me.txtMAC5)
        Me.pnlMAC.Controls.Add(Me.txtMAC4)
        Me.pnlMAC.Controls.Add(Me.lblMAC4)
        Me.pnlMAC.Controls.Add(Me.txtMAC3)
        Me.pnlMAC.Controls.Add(Me.lblMAC3)
        Me.pnlMAC.Controls.Add(Me.txtMAC2)
        Me.pnlMAC.Controls.Add(Me.lblMAC2)
        Me.pnlMAC.Controls.Add(Me.txtMAC1)
        Me.pnlMAC.Controls.Add(Me.lblMAC1)
        Me.pnlMAC.Controls.Add(Me.txtMAC0)
        Me.pnlMAC.Controls.Add(Me.lblMAC0)
        Me.pnlMAC.Location = New System.Drawing.Point(12, 347)
        Me.pnlMAC.Name = "pnlMAC"
        Me.pnlMAC.Size = New System.Drawing.Size(365, 28)
        Me.pnlMAC.TabIndex = 11
        '
        'txtMAC3
        '
        Me.txtMAC3.Location = New System.Drawing.Point(132, 6)
        Me.txtMAC3.MaxLength = 3
        Me.txtMAC3.Name = "txtMAC3"
        Me.txtMAC3.ReadOnly = True
        Me.txtMAC3.Size = New System.Drawing.Size(37, 20)
        Me.txtMAC3.TabIndex = 3
        Me.txtMAC3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMAC2
        '
        Me.txtMAC2.Location = New System.Drawing.Point(89, 6)
        Me.txtMAC2.MaxLength = 3
        Me.txtMAC2.Name = "txtMAC2"
        Me.txtMAC2.ReadOnly = True
        Me.txtMAC2.Size = New System.Drawing.Size(37, 20)
        Me.txtMAC2.TabIndex = 2
        Me.txtMAC2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMAC2
        '
        Me.lblMAC2.AutoSize = True
        Me.lblMAC2.BackColor = System.Drawing.Color.Transparent
        Me.lblMAC2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMAC2.Location = New System.Drawing.Point(124, 9)
        Me.lblMAC2.Name = "lblMAC2"
        Me.lblMAC2.Size = New System.Drawing.Size(11, 13)
        Me.lblMAC2.TabIndex = 7
        Me.lblMAC2.Text = ":"
        Me.lblMAC2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMAC1
        '
        Me.txtMAC1.Location = New System.Drawing.Point(46, 6)
        Me.txtMAC1.MaxLength = 3
        Me.txtMAC1.Name = "txtMAC1"
        Me.txtMAC1.ReadOnly = True
        Me.txtMAC1.Size = New System.Drawing.Size(37, 20)
        Me.txtMAC1.TabIndex = 1
        Me.txtMAC1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMAC1
        '
        Me.lblMAC1.AutoSize = True
        Me.lblMAC1.BackColor = System.Drawing.Color.Transparent
        Me.lblMAC1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMAC1.Location = New System.Drawing.Point(81, 9)
        Me.lblMAC1.Name = "lblMAC1"
        Me.lblMAC1.Size = New System.Drawing.Size(11, 13)
        Me.lblMAC1.TabIndex = 5
        Me.lblMAC1.Text = ":"
        Me.lblMAC1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMAC0
        '
        Me.txtMAC0.Location = New System.Drawing.Point(3, 6)
        Me.txtMAC0.MaxLength = 3
        Me.txtMAC0.Name = "txtMAC0"
        Me.txtMAC0.ReadOnly = True
        Me.txtMAC0.Size = New System.Drawing.Size(37, 20)
        Me.txtMAC0.TabIndex = 0
        Me.txtMAC0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMAC0
        '
        Me.lblMAC0.AutoSize = True
        Me.lblMAC0.BackColor = System.Drawing.Color.Transparent
        Me.lblMAC0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMAC0.Location = New System.Drawing.Point(38, 8)
        Me.lblMAC0.Name = "lblMAC0"
        Me.lblMAC0.Size = New System.Drawing.Size(11, 13)
        Me.lblMAC0.TabIndex = 3
        Me.lblMAC0.Text = ":"
        Me.lblMAC0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMAC3
        '
        Me.lblMAC3.AutoSize = True
        Me.lblMAC3.BackColor = System.Drawing.Color.Transparent
        Me.lblMAC3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMAC3.Location = New System.Drawing.Point(167, 9)
        Me.lblMAC3.Name = "lblMAC3"
        Me.lblMAC3.Size = New System.Drawing.Size(11, 13)
        Me.lblMAC3.TabIndex = 7
        Me.lblMAC3.Text = ":"
        Me.lblMAC3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMAC4
        '
        Me.txtMAC4.Location = New System.Drawing.Point(175, 6)
        Me.txtMAC4.MaxLength = 3
        Me.txtMAC4.Name = "txtMAC4"
        Me.txtMAC4.ReadOnly = True
        Me.txtMAC4.Size = New System.Drawing.Size(37, 20)
        Me.txtMAC4.TabIndex = 3
        Me.txtMAC4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMAC4
        '
        Me.lblMAC4.AutoSize = True
        Me.lblMAC4.BackColor = System.Drawing.Color.Transparent
        Me.lblMAC4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMAC4.Location = New System.Drawing.Point(210, 9)
        Me.lblMAC4.Name = "lblMAC4"
        Me.lblMAC4.Size = New System.Drawing.Size(11, 13)
        Me.lblMAC4.TabIndex = 7
        Me.lblMAC4.Text = ":"
        Me.lblMAC4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMAC5
        '
        Me.txtMAC5.Location = New System.Drawing.Point(218, 6)
        Me.txtMAC5.MaxLength = 3
        Me.txtMAC5.Name = "txtMAC5"
        Me.txtMAC5.ReadOnly = True
        Me.txtMAC5.Size = New System.Drawing.Size(37, 20)
        Me.txtMAC5.TabIndex = 3
        Me.txtMAC5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblMAC
        '
        Me.lblMAC.AutoSize = True
        Me.lblMAC.BackColor = System.Drawing.Color.Transparent
        Me.lblMAC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMAC.Location = New System.Drawing.Point(258, 8)
        Me.lblMAC.Name = "lblMAC"
        Me.lblMAC.Size = New System.Drawing.Size(70, 13)
        Me.lblMAC.TabIndex = 10
        Me.lblMAC.Text = "MAC address"
        Me.lblMAC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmSetting
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(384, 408)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlMAC)
        Me.Controls.Add(Me.pnlPort)
        Me.Controls.Add(Me.pnlGate)
        Me.Controls.Add(Me.pnlMask)
        Me.Controls.Add(Me.pnlIP)
        Me.Controls.Add(Me.grpRS4852)
        Me.Controls.Add(Me.lblSetting)
        Me.Controls.Add(Me.grpRS4851)
        Me.Controls.Add(Me.grpRS232)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.btnRead)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SERIAL SETTING"
        Me.TopMost = True
        Me.grpRS232.ResumeLayout(False)
        Me.grpRS232.PerformLayout()
        Me.grpRS4851.ResumeLayout(False)
        Me.grpRS4851.PerformLayout()
        Me.grpRS4852.ResumeLayout(False)
        Me.grpRS4852.PerformLayout()
        Me.pnlIP.ResumeLayout(False)
        Me.pnlIP.PerformLayout()
        Me.pnlMask.ResumeLayout(False)
        Me.pnlMask.PerformLayout()
        Me.pnlGate.ResumeLayout(False)
        Me.pnlGate.PerformLayout()
        Me.pnlPort.ResumeLayout(False)
        Me.pnlPort.PerformLayout()
        Me.pnlMAC.ResumeLayout(False)
        Me.pnlMAC.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents cmbBaud1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBaud2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtWaitTime1 As System.Windows.Forms.TextBox
    Friend WithEvents txtWaitTime2 As System.Windows.Forms.TextBox
    Friend WithEvents lblBaud1 As System.Windows.Forms.Label
    Friend WithEvents lblBaud2 As System.Windows.Forms.Label
    Friend WithEvents lblWait1 As System.Windows.Forms.Label
    Friend WithEvents lblWait2 As System.Windows.Forms.Label
    Friend WithEvents grpRS232 As System.Windows.Forms.GroupBox
    Friend WithEvents grpRS4851 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSetting As System.Windows.Forms.Label
    Friend WithEvents grpRS4852 As System.Windows.Forms.GroupBox
    Friend WithEvents lblBaud3 As System.Windows.Forms.Label
    Friend WithEvents cmbBaud3 As System.Windows.Forms.ComboBox
    Friend WithEvents lblWait3 As System.Windows.Forms.Label
    Friend WithEvents txtWaitTime3 As System.Windows.Forms.TextBox
    Friend WithEvents pnlIP As System.Windows.Forms.Panel
    Friend WithEvents txtIP3 As System.Windows.Forms.TextBox
    Friend WithEvents txtIP2 As System.Windows.Forms.TextBox
    Friend WithEvents lblIP2 As System.Windows.Forms.Label
    Friend WithEvents txtIP1 As System.Windows.Forms.TextBox
    Friend WithEvents lblIP1 As System.Windows.Forms.Label
    Friend WithEvents txtIP0 As System.Windows.Forms.TextBox
    Friend WithEvents lblIP3 As System.Windows.Forms.Label
    Friend WithEvents lblIP0 As System.Windows.Forms.Label
    Friend WithEvents pnlMask As System.Windows.Forms.Panel
    Friend WithEvents txtMk3 As System.Windows.Forms.TextBox
    Friend WithEvents txtMk2 As System.Windows.Forms.TextBox
    Friend WithEvents lblMk2 As System.Windows.Forms.Label
    Friend WithEvents txtMk1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMk1 As System.Windows.Forms.Label
    Friend WithEvents txtMk0 As System.Windows.Forms.TextBox
    Friend WithEvents lblMk0 As System.Windows.Forms.Label
    Friend WithEvents pnlGate As System.Windows.Forms.Panel
    Friend WithEvents txtGt3 As System.Windows.Forms.TextBox
    Friend WithEvents txtGt2 As System.Windows.Forms.TextBox
    Friend WithEvents lblGt2 As System.Windows.Forms.Label
    Friend WithEvents txtGt1 As System.Windows.Forms.TextBox
    Friend WithEvents lblGt1 As System.Windows.Forms.Label
    Friend WithEvents txtGt0 As System.Windows.Forms.TextBox
    Friend WithEvents lblGt0 As System.Windows.Forms.Label
    Friend WithEvents lblMask As System.Windows.Forms.Label
    Friend WithEvents lblGate As System.Windows.Forms.Label
    Friend WithEvents pnlPort As System.Windows.Forms.Panel
    Friend WithEvents txtPort1 As System.Windows.Forms.TextBox
    Friend WithEvents lblPort1 As System.Windows.Forms.Label
    Friend WithEvents txtPort5 As System.Windows.Forms.TextBox
    Friend WithEvents lblPort5 As System.Windows.Forms.Label
    Friend WithEvents txtPort4 As System.Windows.Forms.TextBox
    Friend WithEvents lblPort4 As System.Windows.Forms.Label
    Friend WithEvents txtPort3 As System.Windows.Forms.TextBox
    Friend WithEvents lblPort3 As System.Windows.Forms.Label
    Friend WithEvents txtPort2 As System.Windows.Forms.TextBox
    Friend WithEvents lblPort2 As System.Windows.Forms.Label
    Friend WithEvents txtPort8 As System.Windows.Forms.TextBox
    Friend WithEvents lblPort8 As System.Windows.Forms.Label
    Friend WithEvents txtPort7 As System.Windows.Forms.TextBox
    Friend WithEvents lblPort7 As System.Windows.Forms.Label
    Friend WithEvents txtPort6 As System.Windows.Forms.TextBox
    Friend WithEvents lblPort6 As System.Windows.Forms.Label
    Friend WithEvents pnlMAC As System.Windows.Forms.Panel
    Friend WithEvents txtMAC5 As System.Windows.Forms.TextBox
    Friend WithEvents txtMAC4 As System.Windows.Forms.TextBox
    Friend WithEvents lblMAC4 As System.Windows.Forms.Label
    Friend WithEvents txtMAC3 As System.Windows.Forms.TextBox
    Friend WithEvents lblMAC3 As System.Windows.Forms.Label
    Friend WithEvents txtMAC2 As System.Windows.Forms.TextBox
    Friend WithEvents lblMAC2 As System.Windows.Forms.Label
    Friend WithEvents txtMAC1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMAC1 As System.Windows.Forms.Label
    Friend WithEvents txtMAC0 As System.Windows.Forms.TextBox
    Friend WithEvents lblMAC0 As System.Windows.Forms.Label
    Friend WithEvents lblMAC As System.Windows.Forms.Label
End Class
