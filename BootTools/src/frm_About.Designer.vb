<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_About
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_About))
    Me.cmd_Ok = New System.Windows.Forms.Button()
    Me.tmrScroll = New System.Windows.Forms.Timer(Me.components)
    Me.pnl_Splash = New System.Windows.Forms.Panel()
    Me.lbl_NORRORIX_Driver_Rev = New System.Windows.Forms.Label()
    Me.lbl_NORRORIX_Driver = New System.Windows.Forms.Label()
    Me.lbl_ToolName = New System.Windows.Forms.Label()
    Me.lbl_Version = New System.Windows.Forms.Label()
    Me.lbl_Design = New System.Windows.Forms.Label()
    Me.pct_Main = New System.Windows.Forms.PictureBox()
    Me.pnlScroll = New System.Windows.Forms.Panel()
    Me.lbl_Vigevano = New System.Windows.Forms.Label()
    Me.lbl_Electronics = New System.Windows.Forms.Label()
    Me.lbl_Norrabex = New System.Windows.Forms.Label()
    Me.pct_Logo = New System.Windows.Forms.PictureBox()
    Me.pct_Flight = New System.Windows.Forms.PictureBox()
    Me.lbl_Fax = New System.Windows.Forms.Label()
    Me.lbl_Tel = New System.Windows.Forms.Label()
    Me.lbl_Contact = New System.Windows.Forms.Label()
    Me.lkl_Email = New System.Windows.Forms.LinkLabel()
    Me.lkl_Website = New System.Windows.Forms.LinkLabel()
    Me.lbl_Web = New System.Windows.Forms.Label()
    Me.lbl_Mail = New System.Windows.Forms.Label()
    Me.rtb_Release_Notes = New System.Windows.Forms.RichTextBox()
    Me.lbl_DXP_Driver_Rev = New System.Windows.Forms.Label()
    Me.lbl_DXP_Driver = New System.Windows.Forms.Label()
    Me.pnl_Splash.SuspendLayout()
    CType(Me.pct_Main, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlScroll.SuspendLayout()
    CType(Me.pct_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pct_Flight, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'cmd_Ok
    '
    Me.cmd_Ok.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmd_Ok.Location = New System.Drawing.Point(418, 438)
    Me.cmd_Ok.Name = "cmd_Ok"
    Me.cmd_Ok.Size = New System.Drawing.Size(75, 25)
    Me.cmd_Ok.TabIndex = 0
    Me.cmd_Ok.Text = "&OK"
    Me.cmd_Ok.UseVisualStyleBackColor = True
    '
    'tmrScroll
    '
    Me.tmrScroll.Enabled = True
    Me.tmrScroll.Interval = 20
    '
    'pnl_Splash
    '
    Me.pnl_Splash.BackgroundImage = CType(resources.GetObject("pnl_Splash.BackgroundImage"), System.Drawing.Image)
    Me.pnl_Splash.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.pnl_Splash.Controls.Add(Me.lbl_DXP_Driver_Rev)
    Me.pnl_Splash.Controls.Add(Me.lbl_DXP_Driver)
    Me.pnl_Splash.Controls.Add(Me.lbl_NORRORIX_Driver_Rev)
    Me.pnl_Splash.Controls.Add(Me.lbl_NORRORIX_Driver)
    Me.pnl_Splash.Controls.Add(Me.lbl_ToolName)
    Me.pnl_Splash.Controls.Add(Me.lbl_Version)
    Me.pnl_Splash.Location = New System.Drawing.Point(12, 12)
    Me.pnl_Splash.Name = "pnl_Splash"
    Me.pnl_Splash.Size = New System.Drawing.Size(480, 300)
    Me.pnl_Splash.TabIndex = 1
    Me.pnl_Splash.Visible = False
    '
    'lbl_NORRORIX_Driver_Rev
    '
    Me.lbl_NORRORIX_Driver_Rev.BackColor = System.Drawing.Color.Transparent
    Me.lbl_NORRORIX_Driver_Rev.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_NORRORIX_Driver_Rev.ForeColor = System.Drawing.Color.White
    Me.lbl_NORRORIX_Driver_Rev.Location = New System.Drawing.Point(398, 215)
    Me.lbl_NORRORIX_Driver_Rev.Name = "lbl_NORRORIX_Driver_Rev"
    Me.lbl_NORRORIX_Driver_Rev.Size = New System.Drawing.Size(75, 17)
    Me.lbl_NORRORIX_Driver_Rev.TabIndex = 28
    Me.lbl_NORRORIX_Driver_Rev.Text = "Ver. *.*.*.*"
    Me.lbl_NORRORIX_Driver_Rev.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lbl_NORRORIX_Driver_Rev.Visible = False
    '
    'lbl_NORRORIX_Driver
    '
    Me.lbl_NORRORIX_Driver.BackColor = System.Drawing.Color.Transparent
    Me.lbl_NORRORIX_Driver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_NORRORIX_Driver.ForeColor = System.Drawing.Color.White
    Me.lbl_NORRORIX_Driver.Location = New System.Drawing.Point(319, 215)
    Me.lbl_NORRORIX_Driver.Name = "lbl_NORRORIX_Driver"
    Me.lbl_NORRORIX_Driver.Size = New System.Drawing.Size(75, 17)
    Me.lbl_NORRORIX_Driver.TabIndex = 27
    Me.lbl_NORRORIX_Driver.Text = "NORRORIX Driver:"
    Me.lbl_NORRORIX_Driver.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lbl_NORRORIX_Driver.Visible = False
    '
    'lbl_ToolName
    '
    Me.lbl_ToolName.BackColor = System.Drawing.Color.Transparent
    Me.lbl_ToolName.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_ToolName.ForeColor = System.Drawing.Color.White
    Me.lbl_ToolName.Location = New System.Drawing.Point(253, 152)
    Me.lbl_ToolName.Name = "lbl_ToolName"
    Me.lbl_ToolName.Size = New System.Drawing.Size(200, 31)
    Me.lbl_ToolName.TabIndex = 25
    Me.lbl_ToolName.Text = "BootTools"
    Me.lbl_ToolName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.lbl_ToolName.Visible = False
    '
    'lbl_Version
    '
    Me.lbl_Version.BackColor = System.Drawing.Color.Transparent
    Me.lbl_Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Version.ForeColor = System.Drawing.Color.White
    Me.lbl_Version.Location = New System.Drawing.Point(398, 183)
    Me.lbl_Version.Name = "lbl_Version"
    Me.lbl_Version.Size = New System.Drawing.Size(75, 17)
    Me.lbl_Version.TabIndex = 26
    Me.lbl_Version.Text = "Ver. *.*.*.*"
    Me.lbl_Version.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lbl_Version.Visible = False
    '
    'lbl_Design
    '
    Me.lbl_Design.Location = New System.Drawing.Point(9, 315)
    Me.lbl_Design.Name = "lbl_Design"
    Me.lbl_Design.Size = New System.Drawing.Size(484, 13)
    Me.lbl_Design.TabIndex = 20
    Me.lbl_Design.Text = "Designed and created By"
    Me.lbl_Design.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'pct_Main
    '
    Me.pct_Main.Location = New System.Drawing.Point(13, 331)
    Me.pct_Main.Name = "pct_Main"
    Me.pct_Main.Size = New System.Drawing.Size(480, 50)
    Me.pct_Main.TabIndex = 21
    Me.pct_Main.TabStop = False
    '
    'pnlScroll
    '
    Me.pnlScroll.Controls.Add(Me.lbl_Vigevano)
    Me.pnlScroll.Controls.Add(Me.lbl_Electronics)
    Me.pnlScroll.Controls.Add(Me.lbl_Norrabex)
    Me.pnlScroll.Controls.Add(Me.pct_Logo)
    Me.pnlScroll.Controls.Add(Me.pct_Flight)
    Me.pnlScroll.Location = New System.Drawing.Point(161, 331)
    Me.pnlScroll.Name = "pnlScroll"
    Me.pnlScroll.Size = New System.Drawing.Size(332, 50)
    Me.pnlScroll.TabIndex = 22
    '
    'lbl_Vigevano
    '
    Me.lbl_Vigevano.AutoSize = True
    Me.lbl_Vigevano.Location = New System.Drawing.Point(232, 16)
    Me.lbl_Vigevano.Name = "lbl_Vigevano"
    Me.lbl_Vigevano.Size = New System.Drawing.Size(80, 13)
    Me.lbl_Vigevano.TabIndex = 4
    Me.lbl_Vigevano.Text = "Sampletown - Italy"
    '
    'lbl_Electronics
    '
    Me.lbl_Electronics.AutoSize = True
    Me.lbl_Electronics.ForeColor = System.Drawing.Color.Red
    Me.lbl_Electronics.Location = New System.Drawing.Point(132, 33)
    Me.lbl_Electronics.Name = "lbl_Electronics"
    Me.lbl_Electronics.Size = New System.Drawing.Size(89, 13)
    Me.lbl_Electronics.TabIndex = 3
    Me.lbl_Electronics.Text = "electronics    s.r.l."
    '
    'lbl_Norrabex
    '
    Me.lbl_Norrabex.AutoSize = True
    Me.lbl_Norrabex.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Norrabex.ForeColor = System.Drawing.Color.Blue
    Me.lbl_Norrabex.Location = New System.Drawing.Point(130, 4)
    Me.lbl_Norrabex.Name = "lbl_Norrabex"
    Me.lbl_Norrabex.Size = New System.Drawing.Size(98, 29)
    Me.lbl_Norrabex.TabIndex = 2
    Me.lbl_Norrabex.Text = "NORRABEX"
    '
    'pct_Logo
    '
    Me.pct_Logo.Image = CType(resources.GetObject("pct_Logo.Image"), System.Drawing.Image)
    Me.pct_Logo.Location = New System.Drawing.Point(76, 0)
    Me.pct_Logo.Name = "pct_Logo"
    Me.pct_Logo.Size = New System.Drawing.Size(50, 50)
    Me.pct_Logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
    Me.pct_Logo.TabIndex = 1
    Me.pct_Logo.TabStop = False
    '
    'pct_Flight
    '
    Me.pct_Flight.Image = CType(resources.GetObject("pct_Flight.Image"), System.Drawing.Image)
    Me.pct_Flight.Location = New System.Drawing.Point(0, 0)
    Me.pct_Flight.Name = "pct_Flight"
    Me.pct_Flight.Size = New System.Drawing.Size(78, 50)
    Me.pct_Flight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
    Me.pct_Flight.TabIndex = 0
    Me.pct_Flight.TabStop = False
    '
    'lbl_Fax
    '
    Me.lbl_Fax.AutoSize = True
    Me.lbl_Fax.Location = New System.Drawing.Point(200, 424)
    Me.lbl_Fax.Name = "lbl_Fax"
    Me.lbl_Fax.Size = New System.Drawing.Size(102, 13)
    Me.lbl_Fax.TabIndex = 25
    Me.lbl_Fax.Text = "Fax: +39-000-00002"
    '
    'lbl_Tel
    '
    Me.lbl_Tel.AutoSize = True
    Me.lbl_Tel.Location = New System.Drawing.Point(200, 411)
    Me.lbl_Tel.Name = "lbl_Tel"
    Me.lbl_Tel.Size = New System.Drawing.Size(100, 13)
    Me.lbl_Tel.TabIndex = 24
    Me.lbl_Tel.Text = "Tel: +39-000-00001"
    '
    'lbl_Contact
    '
    Me.lbl_Contact.Location = New System.Drawing.Point(12, 384)
    Me.lbl_Contact.Name = "lbl_Contact"
    Me.lbl_Contact.Size = New System.Drawing.Size(482, 14)
    Me.lbl_Contact.TabIndex = 30
    Me.lbl_Contact.Text = "For technical support please contact NORRABEX at:"
    Me.lbl_Contact.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lkl_Email
    '
    Me.lkl_Email.AutoSize = True
    Me.lkl_Email.Location = New System.Drawing.Point(231, 437)
    Me.lkl_Email.Name = "lkl_Email"
    Me.lkl_Email.Size = New System.Drawing.Size(80, 13)
    Me.lkl_Email.TabIndex = 32
    Me.lkl_Email.TabStop = True
    Me.lkl_Email.Text = "info@vendor.example"
    '
    'lkl_Website
    '
    Me.lkl_Website.AutoSize = True
    Me.lkl_Website.Location = New System.Drawing.Point(231, 450)
    Me.lkl_Website.Name = "lkl_Website"
    Me.lkl_Website.Size = New System.Drawing.Size(79, 13)
    Me.lkl_Website.TabIndex = 31
    Me.lkl_Website.TabStop = True
    Me.lkl_Website.Text = "www.vendor.example"
    '
    'lbl_Web
    '
    Me.lbl_Web.Location = New System.Drawing.Point(125, 450)
    Me.lbl_Web.Name = "lbl_Web"
    Me.lbl_Web.Size = New System.Drawing.Size(100, 13)
    Me.lbl_Web.TabIndex = 33
    Me.lbl_Web.Text = "Website:"
    Me.lbl_Web.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'lbl_Mail
    '
    Me.lbl_Mail.AutoSize = True
    Me.lbl_Mail.Location = New System.Drawing.Point(186, 437)
    Me.lbl_Mail.Name = "lbl_Mail"
    Me.lbl_Mail.Size = New System.Drawing.Size(39, 13)
    Me.lbl_Mail.TabIndex = 34
    Me.lbl_Mail.Text = "E-Mail:"
    '
    'rtb_Release_Notes
    '
    Me.rtb_Release_Notes.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.rtb_Release_Notes.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.rtb_Release_Notes.Location = New System.Drawing.Point(12, 12)
    Me.rtb_Release_Notes.Name = "rtb_Release_Notes"
    Me.rtb_Release_Notes.Size = New System.Drawing.Size(33, 40)
    Me.rtb_Release_Notes.TabIndex = 37
    Me.rtb_Release_Notes.Text = ""
    Me.rtb_Release_Notes.Visible = False
    '
    'lbl_DXP_Driver_Rev
    '
    Me.lbl_DXP_Driver_Rev.BackColor = System.Drawing.Color.Transparent
    Me.lbl_DXP_Driver_Rev.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_DXP_Driver_Rev.ForeColor = System.Drawing.Color.White
    Me.lbl_DXP_Driver_Rev.Location = New System.Drawing.Point(398, 232)
    Me.lbl_DXP_Driver_Rev.Name = "lbl_DXP_Driver_Rev"
    Me.lbl_DXP_Driver_Rev.Size = New System.Drawing.Size(75, 17)
    Me.lbl_DXP_Driver_Rev.TabIndex = 30
    Me.lbl_DXP_Driver_Rev.Text = "Ver. *.*.*.*"
    Me.lbl_DXP_Driver_Rev.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lbl_DXP_Driver_Rev.Visible = False
    '
    'lbl_DXP_Driver
    '
    Me.lbl_DXP_Driver.BackColor = System.Drawing.Color.Transparent
    Me.lbl_DXP_Driver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_DXP_Driver.ForeColor = System.Drawing.Color.White
    Me.lbl_DXP_Driver.Location = New System.Drawing.Point(319, 232)
    Me.lbl_DXP_Driver.Name = "lbl_DXP_Driver"
    Me.lbl_DXP_Driver.Size = New System.Drawing.Size(75, 17)
    Me.lbl_DXP_Driver.TabIndex = 29
    Me.lbl_DXP_Driver.Text = "DXP Driver:"
    Me.lbl_DXP_Driver.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lbl_DXP_Driver.Visible = False
    '
    'frm_About
    '
    Me.AcceptButton = Me.cmd_Ok
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.cmd_Ok
    Me.ClientSize = New System.Drawing.Size(505, 480)
    Me.Controls.Add(Me.rtb_Release_Notes)
    Me.Controls.Add(Me.lbl_Mail)
    Me.Controls.Add(Me.lbl_Web)
    Me.Controls.Add(Me.lkl_Email)
    Me.Controls.Add(Me.lkl_Website)
    Me.Controls.Add(Me.lbl_Contact)
    Me.Controls.Add(Me.lbl_Fax)
    Me.Controls.Add(Me.lbl_Tel)
    Me.Controls.Add(Me.pnlScroll)
    Me.Controls.Add(Me.lbl_Design)
    Me.Controls.Add(Me.pnl_Splash)
    Me.Controls.Add(Me.cmd_Ok)
    Me.Controls.Add(Me.pct_Main)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frm_About"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "About BootTools"
    Me.pnl_Splash.ResumeLayout(False)
    CType(Me.pct_Main, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlScroll.ResumeLayout(False)
    Me.pnlScroll.PerformLayout()
    CType(Me.pct_Logo, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pct_Flight, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents cmd_Ok As System.Windows.Forms.Button
  Friend WithEvents pnl_Splash As System.Windows.Forms.Panel
  Friend WithEvents tmrScroll As System.Windows.Forms.Timer
  Friend WithEvents lbl_Design As System.Windows.Forms.Label
  Friend WithEvents pct_Main As System.Windows.Forms.PictureBox
  Friend WithEvents pnlScroll As System.Windows.Forms.Panel
  Friend WithEvents lbl_Vigevano As System.Windows.Forms.Label
  Friend WithEvents lbl_Electronics As System.Windows.Forms.Label
  Friend WithEvents lbl_Norrabex As System.Windows.Forms.Label
  Friend WithEvents pct_Logo As System.Windows.Forms.PictureBox
  Friend WithEvents pct_Flight As System.Windows.Forms.PictureBox
  Friend WithEvents lbl_ToolName As System.Windows.Forms.Label
  Friend WithEvents lbl_Version As System.Windows.Forms.Label
  Friend WithEvents lbl_Fax As System.Windows.Forms.Label
  Friend WithEvents lbl_Tel As System.Windows.Forms.Label
  Friend WithEvents lbl_Contact As System.Windows.Forms.Label
  Friend WithEvents lkl_Email As System.Windows.Forms.LinkLabel
  Friend WithEvents lkl_Website As System.Windows.Forms.LinkLabel
  Friend WithEvents lbl_Web As System.Windows.Forms.Label
  Friend WithEvents lbl_Mail As System.Windows.Forms.Label
  Friend WithEvents rtb_Release_Notes As System.Windows.Forms.RichTextBox
  Friend WithEvents lbl_NORRORIX_Driver As System.Windows.Forms.Label
  Friend WithEvents lbl_NORRORIX_Driver_Rev As System.Windows.Forms.Label
  Friend WithEvents lbl_DXP_Driver_Rev As System.Windows.Forms.Label
  Friend WithEvents lbl_DXP_Driver As System.Windows.Forms.Label
End Class
