<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Language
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
        Me.opt_Ita = New System.Windows.Forms.RadioButton()
        Me.opt_Eng = New System.Windows.Forms.RadioButton()
        Me.opt_Chi = New System.Windows.Forms.RadioButton()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.pnl_Language = New System.Windows.Forms.Panel()
        Me.pct_Fra = New System.Windows.Forms.PictureBox()
        Me.opt_Fra = New System.Windows.Forms.RadioButton()
        Me.pct_Ger = New System.Windows.Forms.PictureBox()
        Me.opt_Ger = New System.Windows.Forms.RadioButton()
        Me.pct_Spa = New System.Windows.Forms.PictureBox()
        Me.opt_Spa = New System.Windows.Forms.RadioButton()
        Me.pct_Ita = New System.Windows.Forms.PictureBox()
        Me.pct_Eng = New System.Windows.Forms.PictureBox()
        Me.pct_Chi = New System.Windows.Forms.PictureBox()
        Me.ToolTips_frm_Language = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnl_Language.SuspendLayout()
        CType(Me.pct_Fra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pct_Ger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pct_Spa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pct_Ita, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pct_Eng, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pct_Chi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'opt_Ita
        '
        Me.opt_Ita.AutoSize = True
        Me.opt_Ita.Location = New System.Drawing.Point(9, 30)
        Me.opt_Ita.Name = "opt_Ita"
        Me.opt_Ita.Size = New System.Drawing.Size(14, 13)
        Me.opt_Ita.TabIndex = 2
        Me.opt_Ita.TabStop = True
        Me.opt_Ita.UseVisualStyleBackColor = True
        '
        'opt_Eng
        '
        Me.opt_Eng.AutoSize = True
        Me.opt_Eng.Location = New System.Drawing.Point(98, 30)
        Me.opt_Eng.Name = "opt_Eng"
        Me.opt_Eng.Size = New System.Drawing.Size(14, 13)
        Me.opt_Eng.TabIndex = 3
        Me.opt_Eng.UseVisualStyleBackColor = True
        '
        'opt_Chi
        '
        Me.opt_Chi.AutoSize = True
        Me.opt_Chi.Location = New System.Drawing.Point(188, 30)
        Me.opt_Chi.Name = "opt_Chi"
        Me.opt_Chi.Size = New System.Drawing.Size(14, 13)
        Me.opt_Chi.TabIndex = 4
        Me.opt_Chi.TabStop = True
        Me.opt_Chi.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Close.Location = New System.Drawing.Point(112, 229)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(75, 25)
        Me.btn_Close.TabIndex = 8
        Me.btn_Close.Text = "&Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'pnl_Language
        '
        Me.pnl_Language.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Language.Controls.Add(Me.pct_Fra)
        Me.pnl_Language.Controls.Add(Me.opt_Fra)
        Me.pnl_Language.Controls.Add(Me.pct_Ger)
        Me.pnl_Language.Controls.Add(Me.opt_Ger)
        Me.pnl_Language.Controls.Add(Me.pct_Spa)
        Me.pnl_Language.Controls.Add(Me.opt_Spa)
        Me.pnl_Language.Controls.Add(Me.pct_Ita)
        Me.pnl_Language.Controls.Add(Me.opt_Ita)
        Me.pnl_Language.Controls.Add(Me.pct_Eng)
        Me.pnl_Language.Controls.Add(Me.opt_Eng)
        Me.pnl_Language.Controls.Add(Me.pct_Chi)
        Me.pnl_Language.Controls.Add(Me.opt_Chi)
        Me.pnl_Language.Location = New System.Drawing.Point(12, 12)
        Me.pnl_Language.Name = "pnl_Language"
        Me.pnl_Language.Size = New System.Drawing.Size(268, 174)
        Me.pnl_Language.TabIndex = 1
        '
        'pct_Fra
        '
        Me.pct_Fra.BackgroundImage = My.Resources.Resources.France
        Me.pct_Fra.ErrorImage = Nothing
        Me.pct_Fra.Location = New System.Drawing.Point(29, 93)
        Me.pct_Fra.Name = "pct_Fra"
        Me.pct_Fra.Size = New System.Drawing.Size(48, 48)
        Me.pct_Fra.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pct_Fra.TabIndex = 9
        Me.pct_Fra.TabStop = False
        '
        'opt_Fra
        '
        Me.opt_Fra.AutoSize = True
        Me.opt_Fra.Location = New System.Drawing.Point(9, 110)
        Me.opt_Fra.Name = "opt_Fra"
        Me.opt_Fra.Size = New System.Drawing.Size(14, 13)
        Me.opt_Fra.TabIndex = 5
        Me.opt_Fra.TabStop = True
        Me.opt_Fra.UseVisualStyleBackColor = True
        '
        'pct_Ger
        '
        Me.pct_Ger.BackgroundImage = My.Resources.Resources.Germany
        Me.pct_Ger.InitialImage = Nothing
        Me.pct_Ger.Location = New System.Drawing.Point(118, 93)
        Me.pct_Ger.Name = "pct_Ger"
        Me.pct_Ger.Size = New System.Drawing.Size(48, 48)
        Me.pct_Ger.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pct_Ger.TabIndex = 10
        Me.pct_Ger.TabStop = False
        '
        'opt_Ger
        '
        Me.opt_Ger.AutoSize = True
        Me.opt_Ger.Location = New System.Drawing.Point(98, 110)
        Me.opt_Ger.Name = "opt_Ger"
        Me.opt_Ger.Size = New System.Drawing.Size(14, 13)
        Me.opt_Ger.TabIndex = 6
        Me.opt_Ger.UseVisualStyleBackColor = True
        '
        'pct_Spa
        '
        Me.pct_Spa.BackgroundImage = My.Resources.Resources.Spain
        Me.pct_Spa.Location = New System.Drawing.Point(208, 93)
        Me.pct_Spa.Name = "pct_Spa"
        Me.pct_Spa.Size = New System.Drawing.Size(48, 48)
        Me.pct_Spa.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pct_Spa.TabIndex = 11
        Me.pct_Spa.TabStop = False
        '
        'opt_Spa
        '
        Me.opt_Spa.AutoSize = True
        Me.opt_Spa.Location = New System.Drawing.Point(188, 110)
        Me.opt_Spa.Name = "opt_Spa"
        Me.opt_Spa.Size = New System.Drawing.Size(14, 13)
        Me.opt_Spa.TabIndex = 7
        Me.opt_Spa.TabStop = True
        Me.opt_Spa.UseVisualStyleBackColor = True
        '
        'pct_Ita
        '
        Me.pct_Ita.BackgroundImage = My.Resources.Resources.Italy
        Me.pct_Ita.ErrorImage = Nothing
        Me.pct_Ita.Location = New System.Drawing.Point(29, 13)
        Me.pct_Ita.Name = "pct_Ita"
        Me.pct_Ita.Size = New System.Drawing.Size(48, 48)
        Me.pct_Ita.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pct_Ita.TabIndex = 3
        Me.pct_Ita.TabStop = False
        '
        'pct_Eng
        '
        Me.pct_Eng.BackgroundImage = My.Resources.Resources.United_Kingdom
        Me.pct_Eng.ErrorImage = Nothing
        Me.pct_Eng.Location = New System.Drawing.Point(118, 13)
        Me.pct_Eng.Name = "pct_Eng"
        Me.pct_Eng.Size = New System.Drawing.Size(48, 48)
        Me.pct_Eng.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pct_Eng.TabIndex = 4
        Me.pct_Eng.TabStop = False
        '
        'pct_Chi
        '
        Me.pct_Chi.BackgroundImage = My.Resources.Resources.China
        Me.pct_Chi.ErrorImage = Nothing
        Me.pct_Chi.Location = New System.Drawing.Point(208, 13)
        Me.pct_Chi.Name = "pct_Chi"
        Me.pct_Chi.Size = New System.Drawing.Size(48, 48)
        Me.pct_Chi.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pct_Chi.TabIndex = 5
        Me.pct_Chi.TabStop = False
        '
        'ToolTips_frm_Language
        '
        Me.ToolTips_frm_Language.IsBalloon = True
        Me.ToolTips_frm_Language.ShowAlways = True
        '
        'frm_Language
        '
        Me.AcceptButton = Me.btn_Close
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Close
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.pnl_Language)
        Me.Controls.Add(Me.btn_Close)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Language"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Impostazioni lingua"
        Me.pnl_Language.ResumeLayout(False)
        Me.pnl_Language.PerformLayout()
        CType(Me.pct_Fra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pct_Ger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pct_Spa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pct_Ita, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pct_Eng, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pct_Chi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents opt_Ita As System.Windows.Forms.RadioButton
    Friend WithEvents opt_Eng As System.Windows.Forms.RadioButton
    Friend WithEvents opt_Chi As System.Windows.Forms.RadioButton
    Friend WithEvents pct_Ita As System.Windows.Forms.PictureBox
    Friend WithEvents pct_Eng As System.Windows.Forms.PictureBox
    Friend WithEvents pct_Chi As System.Windows.Forms.PictureBox
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents pnl_Language As System.Windows.Forms.Panel
    Friend WithEvents pct_Fra As System.Windows.Forms.PictureBox
    Friend WithEvents opt_Fra As System.Windows.Forms.RadioButton
    Friend WithEvents pct_Ger As System.Windows.Forms.PictureBox
    Friend WithEvents opt_Ger As System.Windows.Forms.RadioButton
    Friend WithEvents pct_Spa As System.Windows.Forms.PictureBox
    Friend WithEvents opt_Spa As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTips_frm_Language As System.Windows.Forms.ToolTip
End Class
