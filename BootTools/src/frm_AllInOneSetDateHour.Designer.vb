<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AllInOneSetDateHour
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_AllInOneSetDateHour))
        Me.fra_Update_DateHour = New System.Windows.Forms.GroupBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btn_ReadRtcc = New System.Windows.Forms.Button()
        Me.lbl_RtccDate = New System.Windows.Forms.Label()
        Me.lbl_RtccTime = New System.Windows.Forms.Label()
        Me.lbl_PcDate = New System.Windows.Forms.Label()
        Me.lbl_PcTime = New System.Windows.Forms.Label()
        Me.btn_StopUpdate = New System.Windows.Forms.Button()
        Me.btn_StartUpdate = New System.Windows.Forms.Button()
        Me.tmr_PcTimeAndDate = New System.Windows.Forms.Timer(Me.components)
        Me.tmr_UpdateRTCC = New System.Windows.Forms.Timer(Me.components)
        Me.ttp_UpdateAllInOneNorrorix = New System.Windows.Forms.ToolTip(Me.components)
        Me.fra_Update_DateHour.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'fra_Update_DateHour
        '
        Me.fra_Update_DateHour.Controls.Add(Me.lblStatus)
        Me.fra_Update_DateHour.Controls.Add(Me.GroupBox1)
        Me.fra_Update_DateHour.Controls.Add(Me.lbl_PcDate)
        Me.fra_Update_DateHour.Controls.Add(Me.lbl_PcTime)
        Me.fra_Update_DateHour.Controls.Add(Me.btn_StopUpdate)
        Me.fra_Update_DateHour.Controls.Add(Me.btn_StartUpdate)
        Me.fra_Update_DateHour.Location = New System.Drawing.Point(2, 1)
        Me.fra_Update_DateHour.Name = "fra_Update_DateHour"
        Me.fra_Update_DateHour.Size = New System.Drawing.Size(410, 200)
        Me.fra_Update_DateHour.TabIndex = 1
        Me.fra_Update_DateHour.TabStop = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Blue
        Me.lblStatus.Location = New System.Drawing.Point(103, 70)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(75, 13)
        Me.lblStatus.TabIndex = 13
        Me.lblStatus.Text = "UpdateRtcc"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btn_ReadRtcc)
        Me.GroupBox1.Controls.Add(Me.lbl_RtccDate)
        Me.GroupBox1.Controls.Add(Me.lbl_RtccTime)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 97)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(393, 90)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Read RTCC"
        '
        'btn_ReadRtcc
        '
        Me.btn_ReadRtcc.Location = New System.Drawing.Point(14, 55)
        Me.btn_ReadRtcc.Name = "btn_ReadRtcc"
        Me.btn_ReadRtcc.Size = New System.Drawing.Size(367, 25)
        Me.btn_ReadRtcc.TabIndex = 15
        Me.btn_ReadRtcc.Text = "Read Rtcc"
        Me.btn_ReadRtcc.UseVisualStyleBackColor = True
        '
        'lbl_RtccDate
        '
        Me.lbl_RtccDate.AutoSize = True
        Me.lbl_RtccDate.Font = New System.Drawing.Font("LCD2", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_RtccDate.ForeColor = System.Drawing.Color.Red
        Me.lbl_RtccDate.Location = New System.Drawing.Point(223, 20)
        Me.lbl_RtccDate.Name = "lbl_RtccDate"
        Me.lbl_RtccDate.Size = New System.Drawing.Size(158, 24)
        Me.lbl_RtccDate.TabIndex = 14
        Me.lbl_RtccDate.Text = "01/01/2017"
        '
        'lbl_RtccTime
        '
        Me.lbl_RtccTime.AutoSize = True
        Me.lbl_RtccTime.Font = New System.Drawing.Font("LCD2", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_RtccTime.ForeColor = System.Drawing.Color.Red
        Me.lbl_RtccTime.Location = New System.Drawing.Point(10, 20)
        Me.lbl_RtccTime.Name = "lbl_RtccTime"
        Me.lbl_RtccTime.Size = New System.Drawing.Size(110, 24)
        Me.lbl_RtccTime.TabIndex = 11
        Me.lbl_RtccTime.Text = "10:10:10"
        '
        'lbl_PcDate
        '
        Me.lbl_PcDate.AutoSize = True
        Me.lbl_PcDate.Font = New System.Drawing.Font("LCD2", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PcDate.Location = New System.Drawing.Point(197, 16)
        Me.lbl_PcDate.Name = "lbl_PcDate"
        Me.lbl_PcDate.Size = New System.Drawing.Size(203, 32)
        Me.lbl_PcDate.TabIndex = 11
        Me.lbl_PcDate.Text = "24/07/2017"
        '
        'lbl_PcTime
        '
        Me.lbl_PcTime.AutoSize = True
        Me.lbl_PcTime.Font = New System.Drawing.Font("LCD2", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PcTime.Location = New System.Drawing.Point(7, 16)
        Me.lbl_PcTime.Name = "lbl_PcTime"
        Me.lbl_PcTime.Size = New System.Drawing.Size(141, 32)
        Me.lbl_PcTime.TabIndex = 10
        Me.lbl_PcTime.Text = "15:15:15"
        '
        'btn_StopUpdate
        '
        Me.btn_StopUpdate.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_StopUpdate.Enabled = False
        Me.btn_StopUpdate.Location = New System.Drawing.Point(7, 62)
        Me.btn_StopUpdate.Name = "btn_StopUpdate"
        Me.btn_StopUpdate.Size = New System.Drawing.Size(90, 25)
        Me.btn_StopUpdate.TabIndex = 9
        Me.btn_StopUpdate.Text = "&Stop Update"
        Me.btn_StopUpdate.UseVisualStyleBackColor = True
        '
        'btn_StartUpdate
        '
        Me.btn_StartUpdate.Location = New System.Drawing.Point(310, 62)
        Me.btn_StartUpdate.Name = "btn_StartUpdate"
        Me.btn_StartUpdate.Size = New System.Drawing.Size(90, 25)
        Me.btn_StartUpdate.TabIndex = 5
        Me.btn_StartUpdate.Text = "&Start Update"
        Me.ttp_UpdateAllInOneNorrorix.SetToolTip(Me.btn_StartUpdate, "Start Update Date and Hour")
        Me.btn_StartUpdate.UseVisualStyleBackColor = True
        '
        'tmr_PcTimeAndDate
        '
        Me.tmr_PcTimeAndDate.Interval = 1000
        '
        'tmr_UpdateRTCC
        '
        Me.tmr_UpdateRTCC.Interval = 5000
        '
        'frm_AllInOneSetDateHour
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(414, 209)
        Me.Controls.Add(Me.fra_Update_DateHour)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_AllInOneSetDateHour"
        Me.Text = "Update Date and Hour (All In One system)"
        Me.fra_Update_DateHour.ResumeLayout(False)
        Me.fra_Update_DateHour.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fra_Update_DateHour As System.Windows.Forms.GroupBox
    Friend WithEvents btn_StopUpdate As System.Windows.Forms.Button
    Friend WithEvents btn_StartUpdate As System.Windows.Forms.Button
    Friend WithEvents lbl_PcTime As System.Windows.Forms.Label
    Friend WithEvents lbl_PcDate As System.Windows.Forms.Label
    Friend WithEvents tmr_PcTimeAndDate As System.Windows.Forms.Timer
    Friend WithEvents tmr_UpdateRTCC As System.Windows.Forms.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_RtccTime As System.Windows.Forms.Label
    Friend WithEvents btn_ReadRtcc As System.Windows.Forms.Button
    Friend WithEvents lbl_RtccDate As System.Windows.Forms.Label
    Friend WithEvents ttp_UpdateAllInOneNorrorix As System.Windows.Forms.ToolTip
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
