<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_UpdateDomino_DXP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_UpdateDomino_DXP))
        Me.fra_Update_Fw = New System.Windows.Forms.GroupBox()
        Me.chkVerify = New System.Windows.Forms.CheckBox()
        Me.btnVerify = New System.Windows.Forms.Button()
        Me.btnId = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.lblErr = New System.Windows.Forms.Label()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.txtStopAdd = New System.Windows.Forms.TextBox()
        Me.lblStopAdd = New System.Windows.Forms.Label()
        Me.txtStartAdd = New System.Windows.Forms.TextBox()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblStartAdd = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnProgram = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pbStatus = New System.Windows.Forms.ProgressBar()
        Me.ttp_UpdateDominoDFX = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmr_Webcon = New System.Windows.Forms.Timer(Me.components)
        Me.fra_Update_Fw.SuspendLayout()
        Me.SuspendLayout()
        '
        'fra_Update_Fw
        '
        Me.fra_Update_Fw.Controls.Add(Me.chkVerify)
        Me.fra_Update_Fw.Controls.Add(Me.btnVerify)
        Me.fra_Update_Fw.Controls.Add(Me.btnId)
        Me.fra_Update_Fw.Controls.Add(Me.btnReset)
        Me.fra_Update_Fw.Controls.Add(Me.btnActivate)
        Me.fra_Update_Fw.Controls.Add(Me.lblErr)
        Me.fra_Update_Fw.Controls.Add(Me.txtAddress)
        Me.fra_Update_Fw.Controls.Add(Me.txtStopAdd)
        Me.fra_Update_Fw.Controls.Add(Me.lblStopAdd)
        Me.fra_Update_Fw.Controls.Add(Me.txtStartAdd)
        Me.fra_Update_Fw.Controls.Add(Me.lblAddress)
        Me.fra_Update_Fw.Controls.Add(Me.lblStartAdd)
        Me.fra_Update_Fw.Controls.Add(Me.btnClose)
        Me.fra_Update_Fw.Controls.Add(Me.btnProgram)
        Me.fra_Update_Fw.Controls.Add(Me.lblStatus)
        Me.fra_Update_Fw.Controls.Add(Me.pbStatus)
        Me.fra_Update_Fw.Location = New System.Drawing.Point(6, 4)
        Me.fra_Update_Fw.Name = "fra_Update_Fw"
        Me.fra_Update_Fw.Size = New System.Drawing.Size(410, 189)
        Me.fra_Update_Fw.TabIndex = 0
        Me.fra_Update_Fw.TabStop = False
        '
        'chkVerify
        '
        Me.chkVerify.AutoSize = True
        Me.chkVerify.Checked = True
        Me.chkVerify.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVerify.Location = New System.Drawing.Point(228, 159)
        Me.chkVerify.Name = "chkVerify"
        Me.chkVerify.Size = New System.Drawing.Size(52, 17)
        Me.chkVerify.TabIndex = 21
        Me.chkVerify.Text = "Verify"
        Me.chkVerify.UseVisualStyleBackColor = True
        Me.chkVerify.Visible = False
        '
        'btnVerify
        '
        Me.btnVerify.Location = New System.Drawing.Point(210, 125)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(90, 25)
        Me.btnVerify.TabIndex = 20
        Me.btnVerify.Text = "Verify"
        Me.btnVerify.UseVisualStyleBackColor = True
        Me.btnVerify.Visible = False
        '
        'btnId
        '
        Me.btnId.Location = New System.Drawing.Point(10, 156)
        Me.btnId.Name = "btnId"
        Me.btnId.Size = New System.Drawing.Size(90, 25)
        Me.btnId.TabIndex = 19
        Me.btnId.Text = "ID && Ver"
        Me.btnId.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(110, 156)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(90, 25)
        Me.btnReset.TabIndex = 18
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        Me.btnReset.Visible = False
        '
        'btnActivate
        '
        Me.btnActivate.Location = New System.Drawing.Point(10, 125)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(90, 25)
        Me.btnActivate.TabIndex = 17
        Me.btnActivate.Text = "Activate Boot"
        Me.btnActivate.UseVisualStyleBackColor = True
        Me.btnActivate.Visible = False
        '
        'lblErr
        '
        Me.lblErr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErr.ForeColor = System.Drawing.Color.Blue
        Me.lblErr.Location = New System.Drawing.Point(340, 70)
        Me.lblErr.Name = "lblErr"
        Me.lblErr.Size = New System.Drawing.Size(56, 13)
        Me.lblErr.TabIndex = 16
        Me.lblErr.Text = "0"
        Me.lblErr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblErr.Visible = False
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(65, 92)
        Me.txtAddress.MaxLength = 3
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(33, 20)
        Me.txtAddress.TabIndex = 15
        Me.txtAddress.Text = "1"
        Me.txtAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtStopAdd
        '
        Me.txtStopAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtStopAdd.Location = New System.Drawing.Point(337, 92)
        Me.txtStopAdd.MaxLength = 5
        Me.txtStopAdd.Name = "txtStopAdd"
        Me.txtStopAdd.ReadOnly = True
        Me.txtStopAdd.Size = New System.Drawing.Size(60, 20)
        Me.txtStopAdd.TabIndex = 13
        '
        'lblStopAdd
        '
        Me.lblStopAdd.AutoSize = True
        Me.lblStopAdd.Location = New System.Drawing.Point(307, 95)
        Me.lblStopAdd.Name = "lblStopAdd"
        Me.lblStopAdd.Size = New System.Drawing.Size(23, 13)
        Me.lblStopAdd.TabIndex = 12
        Me.lblStopAdd.Text = "To:"
        '
        'txtStartAdd
        '
        Me.txtStartAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtStartAdd.Location = New System.Drawing.Point(238, 92)
        Me.txtStartAdd.MaxLength = 5
        Me.txtStartAdd.Name = "txtStartAdd"
        Me.txtStartAdd.ReadOnly = True
        Me.txtStartAdd.Size = New System.Drawing.Size(60, 20)
        Me.txtStartAdd.TabIndex = 11
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(11, 95)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(48, 13)
        Me.lblAddress.TabIndex = 10
        Me.lblAddress.Text = "Address:"
        '
        'lblStartAdd
        '
        Me.lblStartAdd.AutoSize = True
        Me.lblStartAdd.Location = New System.Drawing.Point(193, 95)
        Me.lblStartAdd.Name = "lblStartAdd"
        Me.lblStartAdd.Size = New System.Drawing.Size(33, 13)
        Me.lblStartAdd.TabIndex = 10
        Me.lblStartAdd.Text = "From:"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(310, 155)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 25)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnProgram
        '
        Me.btnProgram.Location = New System.Drawing.Point(110, 125)
        Me.btnProgram.Name = "btnProgram"
        Me.btnProgram.Size = New System.Drawing.Size(90, 25)
        Me.btnProgram.TabIndex = 3
        Me.btnProgram.Text = "Program"
        Me.btnProgram.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Blue
        Me.lblStatus.Location = New System.Drawing.Point(10, 70)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(326, 13)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Text = "PIC FW LOADER"
        '
        'pbStatus
        '
        Me.pbStatus.Location = New System.Drawing.Point(10, 20)
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(390, 40)
        Me.pbStatus.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbStatus.TabIndex = 1
        '
        'tmr_Webcon
        '
        Me.tmr_Webcon.Interval = 30000
        '
        'frm_UpdateDomino_DXP
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(424, 200)
        Me.Controls.Add(Me.fra_Update_Fw)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frm_UpdateDomino_DXP"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Firmware updating"
        Me.fra_Update_Fw.ResumeLayout(False)
        Me.fra_Update_Fw.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fra_Update_Fw As System.Windows.Forms.GroupBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents pbStatus As System.Windows.Forms.ProgressBar
    Friend WithEvents btnProgram As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents txtStartAdd As System.Windows.Forms.TextBox
    Friend WithEvents lblStartAdd As System.Windows.Forms.Label
    Friend WithEvents txtStopAdd As System.Windows.Forms.TextBox
    Friend WithEvents lblStopAdd As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblErr As System.Windows.Forms.Label
    Friend WithEvents ttp_UpdateDominoDFX As System.Windows.Forms.ToolTip
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnActivate As System.Windows.Forms.Button
    Friend WithEvents btnId As System.Windows.Forms.Button
    Friend WithEvents btnVerify As System.Windows.Forms.Button
    Friend WithEvents chkVerify As System.Windows.Forms.CheckBox
    Friend WithEvents tmr_Webcon As System.Windows.Forms.Timer
End Class
