Partial Class frm_BootTools
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione finestre Windows Form
    'Può essere modificata in Progettazione finestre Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_BootTools))
        Me.mnu_BootTools = New System.Windows.Forms.MenuStrip()
        Me.mnu_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_New = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_Open = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_File_Sep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnu_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_File_Sep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnu_Path_File1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_Path_File2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_Path_File3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_Path_File4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Module = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_Domino = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_Contatto = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_Bralebex = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_Cyvator = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Processor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Comm = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_EnableComm = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_DisableComm = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_LoggerComm = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_Communication_Sep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnu_ProgramComm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Options = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_Language = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_Option_Sep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnu_FileNameTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_UserManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_HelpSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnu_ReleaseNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.smnu_HelpSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.smnu_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.ttp_BootTools = New System.Windows.Forms.ToolTip(Me.components)
        Me.txt_LogPIC_FW_Update = New System.Windows.Forms.RichTextBox()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tab_Memory = New System.Windows.Forms.TabControl()
        Me.tab_FlashMemory = New System.Windows.Forms.TabPage()
        Me.txt_Address = New System.Windows.Forms.TextBox()
        Me.lblNameFlash = New System.Windows.Forms.Label()
        Me.dgv_FlashMemory = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vsb_GridFlash = New System.Windows.Forms.VScrollBar()
        Me.tab_EepromMemory = New System.Windows.Forms.TabPage()
        Me.lblNameEEprom = New System.Windows.Forms.Label()
        Me.dgv_EEpromMemory = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vsb_GridEEprom = New System.Windows.Forms.VScrollBar()
        Me.tab_Fuse = New System.Windows.Forms.TabPage()
        Me.lblNameFuse = New System.Windows.Forms.Label()
        Me.dgv_FuseMemory = New System.Windows.Forms.DataGridView()
        Me.COL00 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.COL01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.COL02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Log = New System.Windows.Forms.TabPage()
        Me.sta_BootTools = New System.Windows.Forms.StatusStrip()
        Me.tss_UsbAutoChk = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tss_Sep1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tss_ModuleSelected = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tss_Sep2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tss_PicSelected = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dlg_OpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.mnu_BootTools.SuspendLayout()
        Me.tab_Memory.SuspendLayout()
        Me.tab_FlashMemory.SuspendLayout()
        CType(Me.dgv_FlashMemory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_EepromMemory.SuspendLayout()
        CType(Me.dgv_EEpromMemory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Fuse.SuspendLayout()
        CType(Me.dgv_FuseMemory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Log.SuspendLayout()
        Me.sta_BootTools.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnu_BootTools
        '
        Me.mnu_BootTools.BackColor = System.Drawing.SystemColors.Control
        Me.mnu_BootTools.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnu_BootTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_File, Me.mnu_Module, Me.mnu_Processor, Me.mnu_Comm, Me.mnu_Options, Me.mnu_Help})
        Me.mnu_BootTools.Location = New System.Drawing.Point(0, 0)
        Me.mnu_BootTools.Name = "mnu_BootTools"
        Me.mnu_BootTools.Size = New System.Drawing.Size(782, 24)
        Me.mnu_BootTools.TabIndex = 0
        Me.mnu_BootTools.Text = "MenuStrip1"
        '
        'mnu_File
        '
        Me.mnu_File.BackColor = System.Drawing.SystemColors.Control
        Me.mnu_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnu_New, Me.smnu_Open, Me.smnu_File_Sep1, Me.smnu_Exit, Me.smnu_File_Sep2, Me.smnu_Path_File1, Me.smnu_Path_File2, Me.smnu_Path_File3, Me.smnu_Path_File4})
        Me.mnu_File.Name = "mnu_File"
        Me.mnu_File.Size = New System.Drawing.Size(37, 20)
        Me.mnu_File.Text = "File"
        '
        'smnu_New
        '
        Me.smnu_New.BackColor = System.Drawing.SystemColors.Control
        Me.smnu_New.Image = My.Resources.Resources.Generic_Document
        Me.smnu_New.Name = "smnu_New"
        Me.smnu_New.Size = New System.Drawing.Size(127, 22)
        Me.smnu_New.Text = "New"
        '
        'smnu_Open
        '
        Me.smnu_Open.Image = My.Resources.Resources.folder_yellow
        Me.smnu_Open.Name = "smnu_Open"
        Me.smnu_Open.Size = New System.Drawing.Size(127, 22)
        Me.smnu_Open.Text = "Open..."
        '
        'smnu_File_Sep1
        '
        Me.smnu_File_Sep1.Name = "smnu_File_Sep1"
        Me.smnu_File_Sep1.Size = New System.Drawing.Size(124, 6)
        '
        'smnu_Exit
        '
        Me.smnu_Exit.Image = My.Resources.Resources._exit
        Me.smnu_Exit.Name = "smnu_Exit"
        Me.smnu_Exit.Size = New System.Drawing.Size(127, 22)
        Me.smnu_Exit.Text = "Exit"
        '
        'smnu_File_Sep2
        '
        Me.smnu_File_Sep2.Name = "smnu_File_Sep2"
        Me.smnu_File_Sep2.Size = New System.Drawing.Size(124, 6)
        Me.smnu_File_Sep2.Visible = False
        '
        'smnu_Path_File1
        '
        Me.smnu_Path_File1.Name = "smnu_Path_File1"
        Me.smnu_Path_File1.Size = New System.Drawing.Size(127, 22)
        Me.smnu_Path_File1.Text = "Path_File1"
        Me.smnu_Path_File1.Visible = False
        '
        'smnu_Path_File2
        '
        Me.smnu_Path_File2.Name = "smnu_Path_File2"
        Me.smnu_Path_File2.Size = New System.Drawing.Size(127, 22)
        Me.smnu_Path_File2.Text = "Path_File2"
        Me.smnu_Path_File2.Visible = False
        '
        'smnu_Path_File3
        '
        Me.smnu_Path_File3.Name = "smnu_Path_File3"
        Me.smnu_Path_File3.Size = New System.Drawing.Size(127, 22)
        Me.smnu_Path_File3.Text = "Path_File3"
        Me.smnu_Path_File3.Visible = False
        '
        'smnu_Path_File4
        '
        Me.smnu_Path_File4.Name = "smnu_Path_File4"
        Me.smnu_Path_File4.Size = New System.Drawing.Size(127, 22)
        Me.smnu_Path_File4.Text = "Path_File4"
        Me.smnu_Path_File4.Visible = False
        '
        'mnu_Module
        '
        Me.mnu_Module.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnu_Domino, Me.smnu_Contatto, Me.smnu_Bralebex, Me.smnu_Cyvator})
        Me.mnu_Module.Name = "mnu_Module"
        Me.mnu_Module.Size = New System.Drawing.Size(60, 20)
        Me.mnu_Module.Text = "Module"
        '
        'smnu_Domino
        '
        Me.smnu_Domino.Image = My.Resources.Resources.Domino
        Me.smnu_Domino.Name = "smnu_Domino"
        Me.smnu_Domino.Size = New System.Drawing.Size(125, 26)
        Me.smnu_Domino.Text = "Domino"
        '
        'smnu_Contatto
        '
        Me.smnu_Contatto.Image = My.Resources.Resources.Contatto
        Me.smnu_Contatto.Name = "smnu_Contatto"
        Me.smnu_Contatto.Size = New System.Drawing.Size(125, 26)
        Me.smnu_Contatto.Text = "Contatto"
        '
        'smnu_Bralebex
        '
        Me.smnu_Bralebex.Image = My.Resources.Resources.hardware
        Me.smnu_Bralebex.Name = "smnu_Bralebex"
        Me.smnu_Bralebex.Size = New System.Drawing.Size(125, 26)
        Me.smnu_Bralebex.Text = "Bralebex"
        '
        'smnu_Cyvator
        '
        Me.smnu_Cyvator.Image = My.Resources.Resources.CyvatorLogoMenu
        Me.smnu_Cyvator.Name = "smnu_Cyvator"
        Me.smnu_Cyvator.Size = New System.Drawing.Size(125, 26)
        Me.smnu_Cyvator.Text = "Cyvator"
        '
        'mnu_Processor
        '
        Me.mnu_Processor.Name = "mnu_Processor"
        Me.mnu_Processor.Size = New System.Drawing.Size(73, 20)
        Me.mnu_Processor.Text = "Processori"
        '
        'mnu_Comm
        '
        Me.mnu_Comm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnu_EnableComm, Me.smnu_DisableComm, Me.smnu_LoggerComm, Me.smnu_Communication_Sep1, Me.smnu_ProgramComm})
        Me.mnu_Comm.Name = "mnu_Comm"
        Me.mnu_Comm.Size = New System.Drawing.Size(106, 20)
        Me.mnu_Comm.Text = "Communication"
        '
        'smnu_EnableComm
        '
        Me.smnu_EnableComm.Image = My.Resources.Resources.USB2_Connect
        Me.smnu_EnableComm.Name = "smnu_EnableComm"
        Me.smnu_EnableComm.Size = New System.Drawing.Size(202, 22)
        Me.smnu_EnableComm.Text = "Enable Communication"
        '
        'smnu_DisableComm
        '
        Me.smnu_DisableComm.Image = My.Resources.Resources.USB2_Disconnect
        Me.smnu_DisableComm.Name = "smnu_DisableComm"
        Me.smnu_DisableComm.Size = New System.Drawing.Size(202, 22)
        Me.smnu_DisableComm.Text = "Disable Communication"
        '
        'smnu_LoggerComm
        '
        Me.smnu_LoggerComm.Image = My.Resources.Resources.terminal
        Me.smnu_LoggerComm.Name = "smnu_LoggerComm"
        Me.smnu_LoggerComm.Size = New System.Drawing.Size(202, 22)
        Me.smnu_LoggerComm.Text = "Logger Communication"
        Me.smnu_LoggerComm.Visible = False
        '
        'smnu_Communication_Sep1
        '
        Me.smnu_Communication_Sep1.Name = "smnu_Communication_Sep1"
        Me.smnu_Communication_Sep1.Size = New System.Drawing.Size(199, 6)
        '
        'smnu_ProgramComm
        '
        Me.smnu_ProgramComm.Image = My.Resources.Resources.Write2_FLASH_32x32
        Me.smnu_ProgramComm.Name = "smnu_ProgramComm"
        Me.smnu_ProgramComm.Size = New System.Drawing.Size(202, 22)
        Me.smnu_ProgramComm.Text = "Program"
        '
        'mnu_Options
        '
        Me.mnu_Options.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnu_Language, Me.smnu_Option_Sep1, Me.smnu_FileNameTest})
        Me.mnu_Options.Name = "mnu_Options"
        Me.mnu_Options.Size = New System.Drawing.Size(61, 20)
        Me.mnu_Options.Text = "Options"
        '
        'smnu_Language
        '
        Me.smnu_Language.Name = "smnu_Language"
        Me.smnu_Language.Size = New System.Drawing.Size(245, 22)
        Me.smnu_Language.Text = "Language"
        '
        'smnu_Option_Sep1
        '
        Me.smnu_Option_Sep1.Name = "smnu_Option_Sep1"
        Me.smnu_Option_Sep1.Size = New System.Drawing.Size(242, 6)
        Me.smnu_Option_Sep1.Visible = False
        '
        'smnu_FileNameTest
        '
        Me.smnu_FileNameTest.Name = "smnu_FileNameTest"
        Me.smnu_FileNameTest.Size = New System.Drawing.Size(245, 22)
        Me.smnu_FileNameTest.Text = "Abilita test nome file selezionato"
        Me.smnu_FileNameTest.Visible = False
        '
        'mnu_Help
        '
        Me.mnu_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnu_UserManual, Me.smnu_HelpSep1, Me.smnu_ReleaseNotes, Me.smnu_HelpSep2, Me.smnu_About})
        Me.mnu_Help.Name = "mnu_Help"
        Me.mnu_Help.Size = New System.Drawing.Size(44, 20)
        Me.mnu_Help.Text = "Help"
        '
        'smnu_UserManual
        '
        Me.smnu_UserManual.Image = My.Resources.Resources.Journal
        Me.smnu_UserManual.Name = "smnu_UserManual"
        Me.smnu_UserManual.Size = New System.Drawing.Size(172, 22)
        Me.smnu_UserManual.Text = "User Manual"
        '
        'smnu_HelpSep1
        '
        Me.smnu_HelpSep1.Name = "smnu_HelpSep1"
        Me.smnu_HelpSep1.Size = New System.Drawing.Size(169, 6)
        '
        'smnu_ReleaseNotes
        '
        Me.smnu_ReleaseNotes.Image = My.Resources.Resources.package_editors
        Me.smnu_ReleaseNotes.Name = "smnu_ReleaseNotes"
        Me.smnu_ReleaseNotes.Size = New System.Drawing.Size(172, 22)
        Me.smnu_ReleaseNotes.Text = "Release Notes"
        '
        'smnu_HelpSep2
        '
        Me.smnu_HelpSep2.Name = "smnu_HelpSep2"
        Me.smnu_HelpSep2.Size = New System.Drawing.Size(169, 6)
        '
        'smnu_About
        '
        Me.smnu_About.Image = My.Resources.Resources.info
        Me.smnu_About.Name = "smnu_About"
        Me.smnu_About.Size = New System.Drawing.Size(172, 22)
        Me.smnu_About.Text = "About BootTools..."
        '
        'txt_LogPIC_FW_Update
        '
        Me.txt_LogPIC_FW_Update.BackColor = System.Drawing.Color.Black
        Me.txt_LogPIC_FW_Update.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_LogPIC_FW_Update.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_LogPIC_FW_Update.ForeColor = System.Drawing.Color.White
        Me.txt_LogPIC_FW_Update.Location = New System.Drawing.Point(0, 0)
        Me.txt_LogPIC_FW_Update.Name = "txt_LogPIC_FW_Update"
        Me.txt_LogPIC_FW_Update.ReadOnly = True
        Me.txt_LogPIC_FW_Update.Size = New System.Drawing.Size(768, 385)
        Me.txt_LogPIC_FW_Update.TabIndex = 0
        Me.txt_LogPIC_FW_Update.Text = ""
        Me.ttp_BootTools.SetToolTip(Me.txt_LogPIC_FW_Update, "Cliccare con tasto destro del mouse per aprire file di log")
        Me.txt_LogPIC_FW_Update.WordWrap = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(183, 22)
        Me.ToolStripMenuItem1.Text = "ToolStripMenuItem1"
        '
        'tab_Memory
        '
        Me.tab_Memory.Controls.Add(Me.tab_FlashMemory)
        Me.tab_Memory.Controls.Add(Me.tab_EepromMemory)
        Me.tab_Memory.Controls.Add(Me.tab_Fuse)
        Me.tab_Memory.Controls.Add(Me.tab_Log)
        Me.tab_Memory.Location = New System.Drawing.Point(4, 30)
        Me.tab_Memory.Name = "tab_Memory"
        Me.tab_Memory.SelectedIndex = 0
        Me.tab_Memory.Size = New System.Drawing.Size(778, 412)
        Me.tab_Memory.TabIndex = 1
        '
        'tab_FlashMemory
        '
        Me.tab_FlashMemory.BackColor = System.Drawing.Color.LightGray
        Me.tab_FlashMemory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tab_FlashMemory.Controls.Add(Me.txt_Address)
        Me.tab_FlashMemory.Controls.Add(Me.lblNameFlash)
        Me.tab_FlashMemory.Controls.Add(Me.dgv_FlashMemory)
        Me.tab_FlashMemory.Controls.Add(Me.vsb_GridFlash)
        Me.tab_FlashMemory.Location = New System.Drawing.Point(4, 22)
        Me.tab_FlashMemory.Name = "tab_FlashMemory"
        Me.tab_FlashMemory.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_FlashMemory.Size = New System.Drawing.Size(770, 386)
        Me.tab_FlashMemory.TabIndex = 0
        Me.tab_FlashMemory.Text = "FLASH Memory"
        '
        'txt_Address
        '
        Me.txt_Address.BackColor = System.Drawing.Color.LightCyan
        Me.txt_Address.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Address.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Address.Location = New System.Drawing.Point(13, 49)
        Me.txt_Address.MaxLength = 8
        Me.txt_Address.Multiline = True
        Me.txt_Address.Name = "txt_Address"
        Me.txt_Address.Size = New System.Drawing.Size(76, 20)
        Me.txt_Address.TabIndex = 23
        Me.txt_Address.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_Address.Visible = False
        '
        'lblNameFlash
        '
        Me.lblNameFlash.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblNameFlash.Location = New System.Drawing.Point(9, 8)
        Me.lblNameFlash.Name = "lblNameFlash"
        Me.lblNameFlash.Size = New System.Drawing.Size(90, 15)
        Me.lblNameFlash.TabIndex = 22
        Me.lblNameFlash.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgv_FlashMemory
        '
        Me.dgv_FlashMemory.AllowUserToAddRows = False
        Me.dgv_FlashMemory.AllowUserToDeleteRows = False
        Me.dgv_FlashMemory.AllowUserToResizeColumns = False
        Me.dgv_FlashMemory.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_FlashMemory.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_FlashMemory.ColumnHeadersHeight = 25
        Me.dgv_FlashMemory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_FlashMemory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_FlashMemory.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_FlashMemory.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_FlashMemory.Location = New System.Drawing.Point(3, 2)
        Me.dgv_FlashMemory.MultiSelect = False
        Me.dgv_FlashMemory.Name = "dgv_FlashMemory"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_FlashMemory.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgv_FlashMemory.RowHeadersWidth = 100
        Me.dgv_FlashMemory.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_FlashMemory.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgv_FlashMemory.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgv_FlashMemory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgv_FlashMemory.ShowCellErrors = False
        Me.dgv_FlashMemory.ShowCellToolTips = False
        Me.dgv_FlashMemory.ShowEditingIcon = False
        Me.dgv_FlashMemory.ShowRowErrors = False
        Me.dgv_FlashMemory.Size = New System.Drawing.Size(741, 380)
        Me.dgv_FlashMemory.TabIndex = 21
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column1.HeaderText = "00"
        Me.Column1.MaxInputLength = 8
        Me.Column1.Name = "Column1"
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 80
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column2.HeaderText = "02"
        Me.Column2.MaxInputLength = 8
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 80
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column3.HeaderText = "04"
        Me.Column3.MaxInputLength = 8
        Me.Column3.Name = "Column3"
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 80
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column4.HeaderText = "06"
        Me.Column4.MaxInputLength = 8
        Me.Column4.Name = "Column4"
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Width = 80
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle9
        Me.Column5.HeaderText = "08"
        Me.Column5.MaxInputLength = 8
        Me.Column5.Name = "Column5"
        Me.Column5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column5.Width = 80
        '
        'Column6
        '
        Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle11
        Me.Column6.HeaderText = "0A"
        Me.Column6.MaxInputLength = 8
        Me.Column6.Name = "Column6"
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column6.Width = 80
        '
        'Column7
        '
        Me.Column7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle13
        Me.Column7.HeaderText = "0C"
        Me.Column7.MaxInputLength = 8
        Me.Column7.Name = "Column7"
        Me.Column7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column7.Width = 80
        '
        'Column8
        '
        Me.Column8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle15
        Me.Column8.HeaderText = "0E"
        Me.Column8.MaxInputLength = 8
        Me.Column8.Name = "Column8"
        Me.Column8.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column8.Width = 80
        '
        'vsb_GridFlash
        '
        Me.vsb_GridFlash.LargeChange = 16
        Me.vsb_GridFlash.Location = New System.Drawing.Point(746, 3)
        Me.vsb_GridFlash.Maximum = 8191
        Me.vsb_GridFlash.Name = "vsb_GridFlash"
        Me.vsb_GridFlash.Size = New System.Drawing.Size(18, 380)
        Me.vsb_GridFlash.TabIndex = 19
        '
        'tab_EepromMemory
        '
        Me.tab_EepromMemory.BackColor = System.Drawing.Color.LightGray
        Me.tab_EepromMemory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tab_EepromMemory.Controls.Add(Me.lblNameEEprom)
        Me.tab_EepromMemory.Controls.Add(Me.dgv_EEpromMemory)
        Me.tab_EepromMemory.Controls.Add(Me.vsb_GridEEprom)
        Me.tab_EepromMemory.Location = New System.Drawing.Point(4, 22)
        Me.tab_EepromMemory.Name = "tab_EepromMemory"
        Me.tab_EepromMemory.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_EepromMemory.Size = New System.Drawing.Size(770, 386)
        Me.tab_EepromMemory.TabIndex = 1
        Me.tab_EepromMemory.Text = "EEPROM Memory"
        '
        'lblNameEEprom
        '
        Me.lblNameEEprom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblNameEEprom.Location = New System.Drawing.Point(9, 9)
        Me.lblNameEEprom.Name = "lblNameEEprom"
        Me.lblNameEEprom.Size = New System.Drawing.Size(90, 15)
        Me.lblNameEEprom.TabIndex = 26
        Me.lblNameEEprom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgv_EEpromMemory
        '
        Me.dgv_EEpromMemory.AllowUserToAddRows = False
        Me.dgv_EEpromMemory.AllowUserToDeleteRows = False
        Me.dgv_EEpromMemory.AllowUserToResizeColumns = False
        Me.dgv_EEpromMemory.AllowUserToResizeRows = False
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_EEpromMemory.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.dgv_EEpromMemory.ColumnHeadersHeight = 25
        Me.dgv_EEpromMemory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_EEpromMemory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16})
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_EEpromMemory.DefaultCellStyle = DataGridViewCellStyle18
        Me.dgv_EEpromMemory.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_EEpromMemory.Location = New System.Drawing.Point(3, 2)
        Me.dgv_EEpromMemory.MultiSelect = False
        Me.dgv_EEpromMemory.Name = "dgv_EEpromMemory"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_EEpromMemory.RowHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.dgv_EEpromMemory.RowHeadersWidth = 100
        Me.dgv_EEpromMemory.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_EEpromMemory.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgv_EEpromMemory.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgv_EEpromMemory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgv_EEpromMemory.ShowCellErrors = False
        Me.dgv_EEpromMemory.ShowCellToolTips = False
        Me.dgv_EEpromMemory.ShowEditingIcon = False
        Me.dgv_EEpromMemory.ShowRowErrors = False
        Me.dgv_EEpromMemory.Size = New System.Drawing.Size(741, 380)
        Me.dgv_EEpromMemory.TabIndex = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridViewTextBoxColumn1.HeaderText = "00"
        Me.DataGridViewTextBoxColumn1.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 40
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridViewTextBoxColumn2.HeaderText = "01"
        Me.DataGridViewTextBoxColumn2.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 40
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle22
        Me.DataGridViewTextBoxColumn3.HeaderText = "02"
        Me.DataGridViewTextBoxColumn3.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 40
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle23
        Me.DataGridViewTextBoxColumn4.HeaderText = "03"
        Me.DataGridViewTextBoxColumn4.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 40
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle24
        Me.DataGridViewTextBoxColumn5.HeaderText = "04"
        Me.DataGridViewTextBoxColumn5.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn5.Width = 40
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle25
        Me.DataGridViewTextBoxColumn6.HeaderText = "05"
        Me.DataGridViewTextBoxColumn6.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn6.Width = 40
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle26
        Me.DataGridViewTextBoxColumn7.HeaderText = "06"
        Me.DataGridViewTextBoxColumn7.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn7.Width = 40
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle27
        Me.DataGridViewTextBoxColumn8.HeaderText = "07"
        Me.DataGridViewTextBoxColumn8.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn8.Width = 40
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn9.HeaderText = "08"
        Me.DataGridViewTextBoxColumn9.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn9.Width = 40
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn10.HeaderText = "09"
        Me.DataGridViewTextBoxColumn10.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn10.Width = 40
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn11.HeaderText = "0A"
        Me.DataGridViewTextBoxColumn11.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn11.Width = 40
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn12.HeaderText = "0B"
        Me.DataGridViewTextBoxColumn12.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn12.Width = 40
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn13.HeaderText = "0C"
        Me.DataGridViewTextBoxColumn13.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn13.Width = 40
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn14.HeaderText = "0D"
        Me.DataGridViewTextBoxColumn14.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn14.Width = 40
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn15.HeaderText = "0E"
        Me.DataGridViewTextBoxColumn15.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn15.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn15.Width = 40
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn16.HeaderText = "0F"
        Me.DataGridViewTextBoxColumn16.MaxInputLength = 2
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn16.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn16.Width = 40
        '
        'vsb_GridEEprom
        '
        Me.vsb_GridEEprom.LargeChange = 16
        Me.vsb_GridEEprom.Location = New System.Drawing.Point(746, 3)
        Me.vsb_GridEEprom.Maximum = 8191
        Me.vsb_GridEEprom.Name = "vsb_GridEEprom"
        Me.vsb_GridEEprom.Size = New System.Drawing.Size(18, 380)
        Me.vsb_GridEEprom.TabIndex = 24
        '
        'tab_Fuse
        '
        Me.tab_Fuse.BackColor = System.Drawing.Color.LightGray
        Me.tab_Fuse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tab_Fuse.Controls.Add(Me.lblNameFuse)
        Me.tab_Fuse.Controls.Add(Me.dgv_FuseMemory)
        Me.tab_Fuse.Location = New System.Drawing.Point(4, 22)
        Me.tab_Fuse.Name = "tab_Fuse"
        Me.tab_Fuse.Size = New System.Drawing.Size(770, 386)
        Me.tab_Fuse.TabIndex = 2
        Me.tab_Fuse.Text = "Fusibili"
        '
        'lblNameFuse
        '
        Me.lblNameFuse.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblNameFuse.Location = New System.Drawing.Point(10, 9)
        Me.lblNameFuse.Name = "lblNameFuse"
        Me.lblNameFuse.Size = New System.Drawing.Size(110, 15)
        Me.lblNameFuse.TabIndex = 29
        Me.lblNameFuse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgv_FuseMemory
        '
        Me.dgv_FuseMemory.AllowUserToAddRows = False
        Me.dgv_FuseMemory.AllowUserToDeleteRows = False
        Me.dgv_FuseMemory.AllowUserToResizeColumns = False
        Me.dgv_FuseMemory.AllowUserToResizeRows = False
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle28.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_FuseMemory.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle28
        Me.dgv_FuseMemory.ColumnHeadersHeight = 25
        Me.dgv_FuseMemory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_FuseMemory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.COL00, Me.COL01, Me.COL02})
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_FuseMemory.DefaultCellStyle = DataGridViewCellStyle29
        Me.dgv_FuseMemory.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_FuseMemory.Location = New System.Drawing.Point(4, 2)
        Me.dgv_FuseMemory.MultiSelect = False
        Me.dgv_FuseMemory.Name = "dgv_FuseMemory"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle30.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle30.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_FuseMemory.RowHeadersDefaultCellStyle = DataGridViewCellStyle30
        Me.dgv_FuseMemory.RowHeadersWidth = 120
        Me.dgv_FuseMemory.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_FuseMemory.RowsDefaultCellStyle = DataGridViewCellStyle31
        Me.dgv_FuseMemory.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgv_FuseMemory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgv_FuseMemory.ShowCellErrors = False
        Me.dgv_FuseMemory.ShowCellToolTips = False
        Me.dgv_FuseMemory.ShowEditingIcon = False
        Me.dgv_FuseMemory.ShowRowErrors = False
        Me.dgv_FuseMemory.Size = New System.Drawing.Size(760, 380)
        Me.dgv_FuseMemory.TabIndex = 28
        '
        'COL00
        '
        Me.COL00.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COL00.DefaultCellStyle = DataGridViewCellStyle32
        Me.COL00.HeaderText = "Indirizzo"
        Me.COL00.MaxInputLength = 2
        Me.COL00.Name = "COL00"
        Me.COL00.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.COL00.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'COL01
        '
        Me.COL01.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COL01.DefaultCellStyle = DataGridViewCellStyle33
        Me.COL01.HeaderText = "Valore"
        Me.COL01.MaxInputLength = 2
        Me.COL01.Name = "COL01"
        Me.COL01.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.COL01.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'COL02
        '
        Me.COL02.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle34.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COL02.DefaultCellStyle = DataGridViewCellStyle34
        Me.COL02.HeaderText = "Campo"
        Me.COL02.MaxInputLength = 2
        Me.COL02.Name = "COL02"
        Me.COL02.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.COL02.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.COL02.Width = 438
        '
        'tab_Log
        '
        Me.tab_Log.BackColor = System.Drawing.Color.LightGray
        Me.tab_Log.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tab_Log.Controls.Add(Me.txt_LogPIC_FW_Update)
        Me.tab_Log.Location = New System.Drawing.Point(4, 22)
        Me.tab_Log.Name = "tab_Log"
        Me.tab_Log.Size = New System.Drawing.Size(770, 386)
        Me.tab_Log.TabIndex = 3
        Me.tab_Log.Text = "Logger"
        '
        'sta_BootTools
        '
        Me.sta_BootTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tss_UsbAutoChk, Me.tss_Sep1, Me.tss_ModuleSelected, Me.tss_Sep2, Me.tss_PicSelected})
        Me.sta_BootTools.Location = New System.Drawing.Point(0, 450)
        Me.sta_BootTools.Name = "sta_BootTools"
        Me.sta_BootTools.Size = New System.Drawing.Size(782, 22)
        Me.sta_BootTools.TabIndex = 2
        Me.sta_BootTools.Text = "StatusStrip1"
        '
        'tss_UsbAutoChk
        '
        Me.tss_UsbAutoChk.Name = "tss_UsbAutoChk"
        Me.tss_UsbAutoChk.Size = New System.Drawing.Size(28, 17)
        Me.tss_UsbAutoChk.Text = "USB"
        '
        'tss_Sep1
        '
        Me.tss_Sep1.Name = "tss_Sep1"
        Me.tss_Sep1.Size = New System.Drawing.Size(18, 17)
        Me.tss_Sep1.Text = " - "
        '
        'tss_ModuleSelected
        '
        Me.tss_ModuleSelected.Name = "tss_ModuleSelected"
        Me.tss_ModuleSelected.Size = New System.Drawing.Size(48, 17)
        Me.tss_ModuleSelected.Text = "Module"
        '
        'tss_Sep2
        '
        Me.tss_Sep2.Name = "tss_Sep2"
        Me.tss_Sep2.Size = New System.Drawing.Size(18, 17)
        Me.tss_Sep2.Text = " - "
        '
        'tss_PicSelected
        '
        Me.tss_PicSelected.Name = "tss_PicSelected"
        Me.tss_PicSelected.Size = New System.Drawing.Size(25, 17)
        Me.tss_PicSelected.Text = "PIC"
        '
        'dlg_OpenFile
        '
        Me.dlg_OpenFile.FileName = "OpenFile"
        '
        'frm_BootTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(782, 472)
        Me.Controls.Add(Me.sta_BootTools)
        Me.Controls.Add(Me.tab_Memory)
        Me.Controls.Add(Me.mnu_BootTools)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnu_BootTools
        Me.MaximizeBox = False
        Me.Name = "frm_BootTools"
        Me.Text = "BootTools"
        Me.mnu_BootTools.ResumeLayout(False)
        Me.mnu_BootTools.PerformLayout()
        Me.tab_Memory.ResumeLayout(False)
        Me.tab_FlashMemory.ResumeLayout(False)
        Me.tab_FlashMemory.PerformLayout()
        CType(Me.dgv_FlashMemory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_EepromMemory.ResumeLayout(False)
        CType(Me.dgv_EEpromMemory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Fuse.ResumeLayout(False)
        CType(Me.dgv_FuseMemory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Log.ResumeLayout(False)
        Me.sta_BootTools.ResumeLayout(False)
        Me.sta_BootTools.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
