<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogger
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.chkLog = New System.Windows.Forms.CheckBox()
        Me.chkCalls = New System.Windows.Forms.CheckBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtLog
        '
        Me.txtLog.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.txtLog.Location = New System.Drawing.Point(8, 8)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLog.Size = New System.Drawing.Size(560, 320)
        Me.txtLog.TabIndex = 0
        Me.txtLog.WordWrap = False
        '
        'chkLog
        '
        Me.chkLog.AutoSize = True
        Me.chkLog.Location = New System.Drawing.Point(8, 340)
        Me.chkLog.Name = "chkLog"
        Me.chkLog.Size = New System.Drawing.Size(70, 17)
        Me.chkLog.TabIndex = 1
        Me.chkLog.Text = "Log frames"
        '
        'chkCalls
        '
        Me.chkCalls.AutoSize = True
        Me.chkCalls.Location = New System.Drawing.Point(120, 340)
        Me.chkCalls.Name = "chkCalls"
        Me.chkCalls.Size = New System.Drawing.Size(70, 17)
        Me.chkCalls.TabIndex = 2
        Me.chkCalls.Text = "Log calls"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(392, 336)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(84, 24)
        Me.btnClear.TabIndex = 3
        Me.btnClear.Text = "C&lear"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(484, 336)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 24)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "&Close"
        '
        'frmLogger
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(576, 368)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.chkLog)
        Me.Controls.Add(Me.chkCalls)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmLogger"
        Me.ShowIcon = False
        Me.Text = "LOGGER"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents chkLog As System.Windows.Forms.CheckBox
    Friend WithEvents chkCalls As System.Windows.Forms.CheckBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
