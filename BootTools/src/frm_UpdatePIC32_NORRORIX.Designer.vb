<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_UpdatePIC32_NORRORIX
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_UpdatePIC32_NORRORIX))
        Me.fra_Update_Fw = New System.Windows.Forms.GroupBox
        Me.lblErr = New System.Windows.Forms.Label
        Me.chkVerify = New System.Windows.Forms.CheckBox
        Me.txtStopAdd = New System.Windows.Forms.TextBox
        Me.lblStopAdd = New System.Windows.Forms.Label
        Me.txtStartAdd = New System.Windows.Forms.TextBox
        Me.lblStartAdd = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnReset = New System.Windows.Forms.Button
        Me.btnActivate = New System.Windows.Forms.Button
        Me.btnId = New System.Windows.Forms.Button
        Me.btnRead = New System.Windows.Forms.Button
        Me.btnVerify = New System.Windows.Forms.Button
        Me.btnProgram = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.pbStatus = New System.Windows.Forms.ProgressBar
        Me.ttp_UpdatePIC32_NORRORIX = New System.Windows.Forms.ToolTip(Me.components)
        Me.fra_Update_Fw.SuspendLayout()
        Me.SuspendLayout()
        '
        'fra_Update_Fw
        '
        Me.fra_Update_Fw.Controls.Add(Me.lblErr)
        Me.fra_Update_Fw.Controls.Add(Me.chkVerify)
        Me.fra_Update_Fw.Controls.Add(Me.txtStopAdd)
        Me.fra_Update_Fw.Controls.Add(Me.lblStopAdd)
        Me.fra_Update_Fw.Controls.Add(Me.txtStartAdd)
        Me.fra_Update_Fw.Controls.Add(Me.lblStartAdd)
        Me.fra_Update_Fw.Controls.Add(Me.btnClose)
        Me.fra_Update_Fw.Controls.Add(Me.btnReset)
        Me.fra_Update_Fw.Controls.Add(Me.btnActivate)
        Me.fra_Update_Fw.Controls.Add(Me.btnId)
        Me.fra_Update_Fw.Controls.Add(Me.btnRead)
        Me.fra_Update_Fw.Controls.Add(Me.btnVerify)
        Me.fra_Update_Fw.Controls.Add(Me.btnProgram)
        Me.fra_Update_Fw.Controls.Add(Me.lblStatus)
        Me.fra_Update_Fw.Controls.Add(Me.pbStatus)
        Me.fra_Update_Fw.Location = New System.Drawing.Point(6, 4)
        Me.fra_Update_Fw.Name = "fra_Update_Fw"
        Me.fra_Update_Fw.Size = New System.Drawing.Size(410, 189)
        Me.fra_Update_Fw.TabIndex = 0
        Me.fra_Update_Fw.TabStop = False
        '
        'lblErr
        '
        Me.lblErr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErr.ForeColor = System.Drawing.Color.Blue
        Me.lblErr.Location = New System.Drawing.Point(344, 70)
        Me.lblErr.Name = "lblErr"
        Me.lblErr.Size = New System.Drawing.Size(56, 13)
        Me.lblErr.TabIndex = 18
        Me.lblErr.Text = "0"
        Me.lblErr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblErr.Visible = False
        '
        'chkVerify
        '
        Me.chkVerify.AutoSize = True
        Me.chkVerify.Checked = True
        Me.chkVerify.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVerify.Location = New System.Drawing.Point(228, 159)
        Me.chkVerify.Name = "chkVerify"
        Me.chkVerify.Size = New System.Drawing.Size(52, 17)
        Me.chkVerify.TabIndex = 14
        Me.chkVerify.Text = "Verify"
        Me.chkVerify.UseVisualStyleBackColor = True
        Me.chkVerify.Visible = False
        '
        'txtStopAdd
        '
        Me.txtStopAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtStopAdd.Location = New System.Drawing.Point(180, 92)
        Me.txtStopAdd.MaxLength = 5
        Me.txtStopAdd.Name = "txtStopAdd"
        Me.txtStopAdd.ReadOnly = True
        Me.txtStopAdd.Size = New System.Drawing.Size(60, 20)
        Me.txtStopAdd.TabIndex = 13
        '
        'lblStopAdd
        '
        Me.lblStopAdd.AutoSize = True
        Me.lblStopAdd.Location = New System.Drawing.Point(150, 95)
        Me.lblStopAdd.Name = "lblStopAdd"
        Me.lblStopAdd.Size = New System.Drawing.Size(23, 13)
        Me.lblStopAdd.TabIndex = 12
        Me.lblStopAdd.Text = "To:"
        '
        'txtStartAdd
        '
        Me.txtStartAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtStartAdd.Location = New System.Drawing.Point(55, 92)
        Me.txtStartAdd.MaxLength = 5
        Me.txtStartAdd.Name = "txtStartAdd"
        Me.txtStartAdd.ReadOnly = True
        Me.txtStartAdd.Size = New System.Drawing.Size(60, 20)
        Me.txtStartAdd.TabIndex = 11
        '
        'lblStartAdd
        '
        Me.lblStartAdd.AutoSize = True
        Me.lblStartAdd.Location = New System.Drawing.Point(10, 95)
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
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(110, 156)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(90, 25)
        Me.btnReset.TabIndex = 8
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnActivate
        '
        Me.btnActivate.Location = New System.Drawing.Point(10, 125)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(90, 25)
        Me.btnActivate.TabIndex = 7
        Me.btnActivate.Text = "Activate Boot"
        Me.btnActivate.UseVisualStyleBackColor = True
        '
        'btnId
        '
        Me.btnId.Location = New System.Drawing.Point(10, 156)
        Me.btnId.Name = "btnId"
        Me.btnId.Size = New System.Drawing.Size(90, 25)
        Me.btnId.TabIndex = 6
        Me.btnId.Text = "ID && Ver"
        Me.btnId.UseVisualStyleBackColor = True
        '
        'btnRead
        '
        Me.btnRead.Enabled = False
        Me.btnRead.Location = New System.Drawing.Point(310, 125)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(90, 25)
        Me.btnRead.TabIndex = 5
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = True
        Me.btnRead.Visible = False
        '
        'btnVerify
        '
        Me.btnVerify.Location = New System.Drawing.Point(210, 125)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(90, 25)
        Me.btnVerify.TabIndex = 4
        Me.btnVerify.Text = "Verify"
        Me.btnVerify.UseVisualStyleBackColor = True
        Me.btnVerify.Visible = False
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
        Me.lblStatus.Size = New System.Drawing.Size(120, 13)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Text = "WEBS FW LOADER"
        '
        'pbStatus
        '
        Me.pbStatus.Location = New System.Drawing.Point(10, 20)
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(390, 40)
        Me.pbStatus.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbStatus.TabIndex = 1
        '
        'frm_UpdatePIC32_NORRORIX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(424, 200)
        Me.Controls.Add(Me.fra_Update_Fw)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frm_UpdatePIC32_NORRORIX"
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
    Friend WithEvents btnVerify As System.Windows.Forms.Button
    Friend WithEvents btnProgram As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnActivate As System.Windows.Forms.Button
    Friend WithEvents btnId As System.Windows.Forms.Button
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents txtStartAdd As System.Windows.Forms.TextBox
    Friend WithEvents lblStartAdd As System.Windows.Forms.Label
    Friend WithEvents txtStopAdd As System.Windows.Forms.TextBox
    Friend WithEvents lblStopAdd As System.Windows.Forms.Label
    Friend WithEvents chkVerify As System.Windows.Forms.CheckBox
    Friend WithEvents ttp_UpdatePIC32_NORRORIX As System.Windows.Forms.ToolTip
    Friend WithEvents lblErr As System.Windows.Forms.Label
End Class
