' Starts the BootTools form. On load it reads command-line switches and the ini settings, applies
' the language, and picks which tab pages and module menus to show. It then loads the module
' tables, builds the menus from them, selects the first Domino module, sizes the Flash, EEPROM and
' fuse grids, and prepares both communication drivers. On close it disables communications and
' writes the ini file. The menu builders run only after the Load*Struct calls, and they read the
' mode flags set from the switches. Each builder turns a list of type names and a module table
' into a two-level dropdown, filtered by module status.
Imports System.IO

Partial Public Class frm_BootTools
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form loads, and the order of steps matters: the mode flags are set before
    ''' tab pages and menus, the module tables are loaded before menus are built, and the first
    ''' module is selected before the grid scrollbars are sized.
    ''' </summary>
    Private Sub Frm_BootTools_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CmdSwitch As String()
        Dim CmdOption As String

        ' GetCommandLineArgs returns the program path as element 0, so the loop below also tests
        ' it; it simply matches none of the switches.
        CmdSwitch = Environment.GetCommandLineArgs()

        Dim handler As New ThreadExceptionHandler()
        ' Unhandled exceptions on the UI thread go to this handler only from here on; anything
        ' thrown earlier in Load does not reach it.
        AddHandler Application.ThreadException, AddressOf handler.Application_ThreadException

        ' Create Menu's Path array
        smnu_PathFile = New ToolStripMenuItem() {smnu_Path_File1, smnu_Path_File2, smnu_Path_File3, smnu_Path_File4}

        PathName = My.Application.Info.DirectoryPath
        ' The log path is the program folder joined with a backslash and a fixed name, with no
        ' extension added.
        PathNameLogFile = My.Application.Info.DirectoryPath & "\BootPIC_LogFile"

        ' English is set first as the default, before ReadIniFile and SetLanguage run.
        Language = L_ENGLISH
        ReadIniFile()
        SetLanguage("BootTools", Me, mnu_BootTools, Nothing, Nothing, sta_BootTools, ttp_BootTools)
        SetLanguage("BootTools", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        ' Set after SetLanguage, so this version title is the one shown.
        Me.Text = "BootTools - Ver " & Application.ProductVersion

        ' Add a TabPage
        CreateListOfTabPage()

        ' Elimina tutti i tab
        RemoveAllTabs()

        ' Only these four flags are cleared here; in this method ElrotorModuleMode and
        ' CyvatorModuleMode are only set to True by the loop below.
        TestMode = False
        EndOfLineTestMode = False
        ProtoModuleMode = False
        NorrabexModuleMode = False

        ' The file-name-test option starts checked but hidden; /TEST makes it visible further
        ' down.
        FileNameTestON = True
        smnu_FileNameTest.Checked = True
        smnu_FileNameTest.CheckState = CheckState.Checked
        smnu_FileNameTest.Visible = False
        smnu_Bralebex.Visible = False
        smnu_Cyvator.Visible = False

        ' Each argument must match a switch exactly, ignoring case: /test or /Test sets TestMode,
        ' but -TEST or /TEST=1 does not. A repeated switch is harmless, and several switches can
        ' be combined.
        For Each CmdOption In CmdSwitch
            If CmdOption.ToUpper = "/TEST" Then
                TestMode = True
            End If

            If CmdOption.ToUpper = "/ENDOFLINETEST" Then
                EndOfLineTestMode = True
            End If

            If CmdOption.ToUpper = "/PROTO" Then
                ProtoModuleMode = True
            End If

            If CmdOption.ToUpper = "/NORRABEX" Then
                NorrabexModuleMode = True
            End If

            If CmdOption.ToUpper = "/ELROTOR" Then
                ElrotorModuleMode = True
            End If

            If CmdOption.ToUpper = "/CYVATOR" Then
                CyvatorModuleMode = True
            End If

        Next CmdOption

        ' The processor menu and the PIC status items start hidden and are shown only under
        ' /ENDOFLINETEST.
        mnu_Processor.Visible = False
        tss_Sep2.Visible = False
        tss_PicSelected.Visible = False

        If EndOfLineTestMode = True Then
            mnu_Processor.Visible = True
            tss_Sep2.Visible = True
            tss_PicSelected.Visible = True

            ' All tabs were removed just above, so the pages depend only on the switches.
            ' /ENDOFLINETEST adds pages 1 and 2, /TEST adds page 3, and both switches together add
            ' all three.
            AddSingleTabPage(1)
            AddSingleTabPage(2)
        End If

        If TestMode = True Then
            smnu_Option_Sep1.Visible = True
            smnu_FileNameTest.Visible = True
            smnu_LoggerComm.Visible = True

            AddSingleTabPage(3)
        End If

        ' The tables are loaded before any menu is built, because the builders below read
        ' Domino_Structure, Contatto_Structure and Bralebex_Structure.
        Call LoadDominoStruct()
        Call LoadContattoStruct()
        Call LoadElrotorStruct()
        Call LoadCyvatorStruct()
        ' The processor list is built in every mode, even though mnu_Processor is visible only
        ' under /ENDOFLINETEST.
        Call CreatePicMenu()

        ' In normal mode, /ELROTOR or /CYVATOR replaces the Domino and Contatto menus with their
        ' own. Both switches together show both menus.
        If TestMode = False And EndOfLineTestMode = False Then
            If CyvatorModuleMode = False And ElrotorModuleMode = False Then
                smnu_Domino.Visible = True
                smnu_Contatto.Visible = True

                Call CreateDominoMenu()
                Call CreateContattoMenu()
            Else
                ' Domino/Contatto è disponibile ma non deve essere visualizzato
                smnu_Domino.Visible = False
                smnu_Contatto.Visible = False

                If ElrotorModuleMode = True Then
                    Call CreateBralebexMenu()
                    smnu_Bralebex.Visible = True
                End If

                If CyvatorModuleMode = True Then
                    Call CreateCyvatorMenu()
                    smnu_Cyvator.Visible = True
                End If

            End If
        Else
            ' With /TEST but not /ENDOFLINETEST, this branch acts like normal mode. For example,
            ' /TEST /CYVATOR hides Domino and Contatto and shows only the Cyvator menu.
            If ElrotorModuleMode = False And CyvatorModuleMode = False Then
                smnu_Domino.Visible = True
                smnu_Contatto.Visible = True

                Call CreateDominoMenu()
                Call CreateContattoMenu()
            Else
                ' Domino/Contatto è disponibile ma non deve essere visualizzato
                smnu_Domino.Visible = False
                smnu_Contatto.Visible = False
            End If

            ' /ENDOFLINETEST overrides the module switches and shows all four menus. The Domino
            ' and Contatto builders may run twice here, which does no harm because each one clears
            ' its dropdown first.
            If EndOfLineTestMode = True Then
                ' Visualizza tutto
                smnu_Domino.Visible = True
                smnu_Contatto.Visible = True
                smnu_Bralebex.Visible = True
                smnu_Cyvator.Visible = True

                Call CreateDominoMenu()
                Call CreateContattoMenu()
                Call CreateBralebexMenu()
                Call CreateCyvatorMenu()
            Else
                If ElrotorModuleMode = True Then
                    Call CreateBralebexMenu()
                    smnu_Bralebex.Visible = True
                End If

                If CyvatorModuleMode = True Then
                    Call CreateCyvatorMenu()
                    smnu_Cyvator.Visible = True
                End If
            End If
        End If

        ' Seleziona il primo modulo Domino
        SelectFirstDominoMod()

        ' Crea l'array, in memoria, per aggiornare il BootLoader
        Call CreateFlashMemoryArray()
        Call CreateEepromMemoryArray()
        Call CreateFuseMemoryArray()

        ' Aggiorna il contenuto della griglia della Flash con l'ultimo file aperto 
        FirstAddFlash = 0
        vsb_GridFlash.Value = 0
        ' Maximum is the last step of 8 entries. For example, Flash_Size &H100 gives (256 - 8) / 8
        ' = 31, so values 0 to 31 cover 32 steps. The / operator divides as Double and the result
        ' is rounded on assignment, so a size that is not a multiple of 8 rounds to even: (260 -
        ' 8) / 8 = 31.5 becomes 32.
        vsb_GridFlash.Maximum = ((SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - &H8) / &H8)
        Call UpdateGridFlash()

        ' Aggiorna il contenuto della griglia della EEPROM con l'ultimo file aperto
        FirstAddEEprom = &H0
        vsb_GridEEprom.Value = 0
        ' The same rule applies with steps of 16: Eeprom_Size &H100 gives (256 - 16) / 16 = 15.
        vsb_GridEEprom.Maximum = ((SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size - &H10) / &H10)
        Call UpdateGridEEPROM()

        ' Aggiorna il contenuto della griglia della FUSE con l'ultimo file aperto
        FirstAddFuse = 0
        ' The fuse grid gets no scrollbar sizing, only a reset start and a redraw.
        Call UpdateGridFuse()

        File_Open = False
        TempDFInterface = ""

        ' Set Language for DxpClass
        DXPDriver.clsDriver.ChangeLanguage(Language)
        ' Initialize the DynaPRO 
        DXPDriver.clsDriver.Initialize()

        ' Set RS485 paremeter 
        DXPDriver.clsDriver.ComTimeout = 1000
        ' Set UDP/TCP parameter
        DXPDriver.clsDriver.RemoteIP = "192.168.1.1"
        DXPDriver.clsDriver.RemotePort = 1001
        DXPDriver.clsDriver.RemoteProtocol = "TCP"
        ' The remote endpoint values are preset, but RemoteIPEnabled stays False, so they are
        ' stored without being switched on.
        DXPDriver.clsDriver.RemoteIPEnabled = False

        ' Set Language for NorrorixClass
        GalvaFen.clsDriver.ChangeLanguage(Language)
        ' Initialize the NORRORIX 
        GalvaFen.clsDriver.Initialize()

        ' Set RS485 parameters
        GalvaFen.clsDriver.SlaveAddress = 0
        ' Both drivers get the same timeout and remote settings, and each receives the language
        ' before Initialize is called.
        GalvaFen.clsDriver.ComTimeout = 1000

        ' Set TCP/IP parameter
        GalvaFen.clsDriver.RemoteIP = "192.168.1.1"
        GalvaFen.clsDriver.RemotePort = 1001
        GalvaFen.clsDriver.RemoteProtocol = "TCP"
        GalvaFen.clsDriver.RemoteIPEnabled = False

        ' USB Automatic Update
        tss_UsbAutoChk.Text = String_LMsg(2)
        ' The status text defaults to message 2 and changes to message 1 only when UsbAutoChk is
        ' True.
        If UsbAutoChk = True Then
            tss_UsbAutoChk.Text = String_LMsg(1)
        End If

        ' The form is centred and raised only after every menu and grid has been set up.
        Me.CenterToScreen()

        Me.Refresh()
        Me.BringToFront()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Runs on every close request: communications are disabled first, then the ini file is
    ''' written, and nothing here cancels the close.
    ''' </summary>
    Private Sub Frm_BootTools_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Disable all Communications
        DisableAllCommunications()

        ' Scrive le informazioni nel file Ini 
        WriteIniFile()

    End Sub

    Private Sub CreatePicMenu()
        Dim lmnuChoice As ToolStripMenuItem

        ' Refresh the Menù
        mnu_Processor.DropDownItems.Clear()

        ' One plain entry is added per PIC in Domino_Structure, in table order, with no click
        ' handler. UBound gives the last index, so the loop is inclusive.
        Dim PicCount As Integer = UBound(Domino_Structure.PIC_Structure)
        For i As Integer = 0 To PicCount
            lmnuChoice = New ToolStripMenuItem
            lmnuChoice.Text = Domino_Structure.PIC_Structure(i).PIC_Name
            mnu_Processor.DropDownItems.Add(lmnuChoice)
        Next i
    End Sub

    ''' <summary>
    ''' Groups modules under their type. Each String_DominoModType name gets one entry, and then
    ''' each table row whose Module_Type matches any type entry added so far goes under the newest
    ''' one. IndexStart skips rows already taken, so Module_Structure must be ordered by type in the
    ''' same order as String_DominoModType. For example, with types A and B and rows A1, A2, B1:
    ''' pass A takes A1 and A2 (IndexStart becomes 2), and pass B starts at row 2 and takes B1.
    ''' </summary>
    Private Sub CreateDominoMenu()
        Dim IndexStart As Integer = 0

        Dim lmnuChoice As ToolStripMenuItem
        Dim s As Object

        ' Refresh the Menù
        smnu_Domino.DropDownItems.Clear()

        For i As Integer = 0 To UBound(String_DominoModType)
            lmnuChoice = New ToolStripMenuItem
            lmnuChoice.Text = String_DominoModType(i)
            smnu_Domino.DropDownItems.Add(lmnuChoice)

            ' The loop bounds are read once when the loop starts, so raising IndexStart inside it
            ' only affects the next type's pass.
            For j As Integer = IndexStart To UBound(Domino_Structure.Module_Structure)

                ' ToString on a ToolStripMenuItem returns its Text, so this compares the row's
                ' type with the type names listed so far.
                For Each s In smnu_Domino.DropDownItems
                    If s.ToString = Domino_Structure.Module_Structure(j).Module_Type Then
                        Dim lmnuChoiceDesc As ToolStripMenuItem
                        lmnuChoiceDesc = New ToolStripMenuItem
                        lmnuChoiceDesc.Text = Domino_Structure.Module_Structure(j).Module_Name
                        ' Fox_Beet_Module entries are always listed. Proto and Norrabex entries
                        ' appear only with the /PROTO or /NORRABEX switch.
                        If Domino_Structure.Module_Structure(j).Module_Status = RELEASED_MOD Then
                            lmnuChoice.DropDownItems.Add(lmnuChoiceDesc)
                            AddHandler lmnuChoiceDesc.Click, AddressOf DominoModuleName_click

                        Else
                            ' LA VISUALIZZAZIONE VIENE FATTA SOLO SE SI SEGUE LA SINTASSI "SW /PROTO" OPPURE "SW /NORRABEX"
                            If ProtoModuleMode = True And Domino_Structure.Module_Structure(j).Module_Status = PROTO_MOD Then
                                lmnuChoice.DropDownItems.Add(lmnuChoiceDesc)
                                ' Items(Count - 1) is the entry just added, so the colour and
                                ' image go on lmnuChoiceDesc.
                                lmnuChoice.DropDown.Items(lmnuChoice.DropDownItems.Count - 1).ForeColor = System.Drawing.Color.Red
                                lmnuChoice.DropDown.Items(lmnuChoice.DropDownItems.Count - 1).Image = My.Resources.Gear3

                                AddHandler lmnuChoiceDesc.Click, AddressOf DominoModuleName_click
                            End If

                            ' A row has only one status, so at most one of these branches adds it;
                            ' with neither switch, such rows are left out.
                            If NorrabexModuleMode = True And Domino_Structure.Module_Structure(j).Module_Status = NORRABEX_ONLY Then
                                lmnuChoice.DropDownItems.Add(lmnuChoiceDesc)
                                lmnuChoice.DropDown.Items(lmnuChoice.DropDownItems.Count - 1).ForeColor = System.Drawing.Color.DeepSkyBlue
                                lmnuChoice.DropDown.Items(lmnuChoice.DropDownItems.Count - 1).Image = My.Resources.Norrabex

                                AddHandler lmnuChoiceDesc.Click, AddressOf DominoModuleName_click
                            End If

                        End If

                        ' This counts every matched row, shown or not, so hidden rows are also
                        ' skipped on later passes.
                        IndexStart += 1
                    End If

                Next  ' Each DominoSubMenu

            Next            'Domino Type

        Next        'Domino Mode

        Me.Controls.Add(mnu_BootTools)

    End Sub

    ''' <summary>
    ''' Uses the same grouping rule and status filter as CreateDominoMenu, applied to
    ''' String_ContattoModType and Contatto_Structure, with ContattoModuleName_click as the handler.
    ''' </summary>
    Private Sub CreateContattoMenu()
        Dim IndexStart As Integer = 0

        Dim lmnuChoice As ToolStripMenuItem
        Dim s As Object

        ' Refresh the Menù
        smnu_Contatto.DropDownItems.Clear()

        For i As Integer = 0 To UBound(String_ContattoModType)

            lmnuChoice = New ToolStripMenuItem
            lmnuChoice.Text = String_ContattoModType(i)
            smnu_Contatto.DropDownItems.Add(lmnuChoice)

            For j As Integer = IndexStart To UBound(Contatto_Structure.Module_Structure)
                For Each s In smnu_Contatto.DropDownItems
                    If s.ToString = Contatto_Structure.Module_Structure(j).Module_Type Then
                        Dim lmnuChoiceDesc As ToolStripMenuItem
                        lmnuChoiceDesc = New ToolStripMenuItem
                        lmnuChoiceDesc.Text = Contatto_Structure.Module_Structure(j).Module_Name
                        If Contatto_Structure.Module_Structure(j).Module_Status = RELEASED_MOD Then
                            lmnuChoice.DropDownItems.Add(lmnuChoiceDesc)
                            AddHandler lmnuChoiceDesc.Click, AddressOf ContattoModuleName_click
                        Else
                            If ProtoModuleMode = True And Contatto_Structure.Module_Structure(j).Module_Status = PROTO_MOD Then
                                lmnuChoice.DropDownItems.Add(lmnuChoiceDesc)
                                lmnuChoice.DropDown.Items(lmnuChoice.DropDownItems.Count - 1).ForeColor = System.Drawing.Color.Red
                                lmnuChoice.DropDown.Items(lmnuChoice.DropDownItems.Count - 1).Image = My.Resources.Gear3

                                AddHandler lmnuChoiceDesc.Click, AddressOf ContattoModuleName_click
                            End If

                            If NorrabexModuleMode = True And Contatto_Structure.Module_Structure(j).Module_Status = NORRABEX_ONLY Then
                                lmnuChoice.DropDownItems.Add(lmnuChoiceDesc)
                                lmnuChoice.DropDown.Items(lmnuChoice.DropDownItems.Count - 1).ForeColor = System.Drawing.Color.DeepSkyBlue
                                lmnuChoice.DropDown.Items(lmnuChoice.DropDownItems.Count - 1).Image = My.Resources.Norrabex

                                AddHandler lmnuChoiceDesc.Click, AddressOf ContattoModuleName_click
                            End If

                        End If

                        IndexStart += 1
                    End If

                Next

            Next

        Next

        Me.Controls.Add(mnu_BootTools)

    End Sub

    ''' <summary>
    ''' Built from String_BralebexModType and Bralebex_Structure. Load calls it for the /ELROTOR
    ''' switch and under /ENDOFLINETEST.
    ''' </summary>
    Private Sub CreateBralebexMenu()
        Dim IndexStart As Integer = 0

        Dim lmnuChoice As ToolStripMenuItem
        Dim s As Object

        ' Refresh the Menù
        smnu_Bralebex.DropDownItems.Clear()

        For i As Integer = 0 To UBound(String_BralebexModType)

            lmnuChoice = New ToolStripMenuItem
            lmnuChoice.Text = String_BralebexModType(i)
            smnu_Bralebex.DropDownItems.Add(lmnuChoice)

            ' The same grouping rule applies here. There is no Norrabex branch, so Norrabex_Module
            ' entries are counted by IndexStart but never listed.
            For j As Integer = IndexStart To UBound(Bralebex_Structure.Module_Structure)
                For Each s In smnu_Bralebex.DropDownItems
                    If s.ToString = Bralebex_Structure.Module_Structure(j).Module_Type Then
                        Dim lmnuChoiceDesc As ToolStripMenuItem
                        lmnuChoiceDesc = New ToolStripMenuItem
                        lmnuChoiceDesc.Text = Bralebex_Structure.Module_Structure(j).Module_Name
                        If Bralebex_Structure.Module_Structure(j).Module_Status = RELEASED_MOD Then
                            lmnuChoice.DropDownItems.Add(lmnuChoiceDesc)
                            AddHandler lmnuChoiceDesc.Click, AddressOf BralebexModuleName_click
                        Else
                            If ProtoModuleMode = True And Bralebex_Structure.Module_Structure(j).Module_Status = PROTO_MOD Then
                                lmnuChoice.DropDownItems.Add(lmnuChoiceDesc)
                                lmnuChoice.DropDown.Items(lmnuChoice.DropDownItems.Count - 1).ForeColor = System.Drawing.Color.Red
                                lmnuChoice.DropDown.Items(lmnuChoice.DropDownItems.Count - 1).Image = My.Resources.Gear3

                                AddHandler lmnuChoiceDesc.Click, AddressOf BralebexModuleName_click
                            End If

                        End If

                        ' Raised for every matched row, including rows that are not listed, so
                        ' later passes stay aligned with the table.
                        IndexStart += 1
                    End If

                Next

            Next

        Next

        Me.Controls.Add(mnu_BootTools)

    End Sub

End Class
