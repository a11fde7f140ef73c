<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ErrorHandler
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
        Me.btn_Continue = New System.Windows.Forms.Button()
        Me.btn_Copy = New System.Windows.Forms.Button()
        Me.btn_Quit = New System.Windows.Forms.Button()
        Me.rtb_Error = New System.Windows.Forms.RichTextBox()
        Me.btn_Report = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_Continue
        '
        Me.btn_Continue.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.btn_Continue.Location = New System.Drawing.Point(470, 318)
        Me.btn_Continue.Name = "btn_Continue"
        Me.btn_Continue.Size = New System.Drawing.Size(76, 25)
        Me.btn_Continue.TabIndex = 32
        Me.btn_Continue.Text = "&Continue"
        Me.btn_Continue.UseVisualStyleBackColor = True
        '
        'btn_Copy
        '
        Me.btn_Copy.Location = New System.Drawing.Point(4, 318)
        Me.btn_Copy.Name = "btn_Copy"
        Me.btn_Copy.Size = New System.Drawing.Size(76, 25)
        Me.btn_Copy.TabIndex = 32
        Me.btn_Copy.Text = "&Copy"
        Me.btn_Copy.UseVisualStyleBackColor = True
        '
        'btn_Quit
        '
        Me.btn_Quit.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.btn_Quit.Location = New System.Drawing.Point(549, 318)
        Me.btn_Quit.Name = "btn_Quit"
        Me.btn_Quit.Size = New System.Drawing.Size(76, 25)
        Me.btn_Quit.TabIndex = 32
        Me.btn_Quit.Text = "&Quit"
        Me.btn_Quit.UseVisualStyleBackColor = True
        '
        'rtb_Error
        '
        Me.rtb_Error.Location = New System.Drawing.Point(3, 5)
        Me.rtb_Error.Name = "rtb_Error"
        Me.rtb_Error.Size = New System.Drawing.Size(623, 308)
        Me.rtb_Error.TabIndex = 33
        Me.rtb_Error.Text = ""
        '
        'btn_Report
        '
        Me.btn_Report.Location = New System.Drawing.Point(82, 318)
        Me.btn_Report.Name = "btn_Report"
        Me.btn_Report.Size = New System.Drawing.Size(76, 25)
        Me.btn_Report.TabIndex = 34
        Me.btn_Report.Text = "&Mail"
        Me.btn_Report.UseVisualStyleBackColor = True
        '
        'frm_ErrorHandler
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(630, 347)
        Me.Controls.Add(Me.btn_Report)
        Me.Controls.Add(Me.rtb_Error)
        Me.Controls.Add(Me.btn_Quit)
        Me.Controls.Add(Me.btn_Copy)
        Me.Controls.Add(Me.btn_Continue)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_ErrorHandler"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BootTools ERROR"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Continue As System.Windows.Forms.Button
    Friend WithEvents btn_Copy As System.Windows.Forms.Button
    Friend WithEvents btn_Quit As System.Windows.Forms.Button
    Friend WithEvents rtb_Error As System.Windows.Forms.RichTextBox
    Friend WithEvents btn_Report As System.Windows.Forms.Button
End Class
