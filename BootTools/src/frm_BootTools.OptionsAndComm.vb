#Region "Project Properties"


#End Region

#Region "Imports"
Imports BootTools.modLanguage
Imports BootTools.mod_Public
Imports BootTools.mod_PublicFunctions
Imports GalvaFen
Imports System.Runtime.InteropServices
Imports BootTools.mod_LoadDominoContattoStr

#End Region

Partial Public Class frm_BootTools
    Inherits System.Windows.Forms.Form

#Region "Variables"

    'to detect USB connection and disconnection

#End Region

#Region "Subs & functions"


    ' ******************************************************************************************************************
    '   Name: RecalcMaximumEEprom_vsbGrid
    '
    '   Description:     recalculate the scroll property on Eeprom
    '
    '   Called By:       btn_ReadEeprom_Click, Read_FromFile, btn_WriteAllEeprom_Click, Read_FromFlash,
    '                    btn_WriteEeprom_Click, Timer_readWrite_Tick
    '
    '   Modifications:
    '
    '   Date       By      Reason
    '
    ' ******************************************************************************************************************
    Public Sub RecalcMaximumEEprom_vsbGrid()
        Try
            ' The first shown address and the scrollbar position are both reset to 0, so the grid
            ' and the scrollbar agree on the first row.
            FirstAddEEprom = 0
            'set value between 1 to 10
            vsb_GridEEprom.Maximum = 10
            vsb_GridEEprom.Value = 0
            ' Maximum is the index of the last scroll position, so one row width is taken off the
            ' size first. Example: a 256-byte EEPROM gives (256-16)/16 = 15 with 16-byte rows and
            ' (256-64)/64 = 3 with 64-byte rows. "/" is floating division, and the Integer
            ' property rounds to nearest rather than truncating.
            If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
                'only 16F87x
                'Rows of 16 Bytes
                vsb_GridEEprom.Maximum = (SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size - 16) / 16
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
                'only 16F88x
                'Rows of 16 Bytes
                vsb_GridEEprom.Maximum = (SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size - 16) / 16
            ElseIf (SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900) Then
                'only 18Fx8
                'Rows of 64 Bytes
                vsb_GridEEprom.Maximum = (SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size - 64) / 64

            Else
                'only 18F2331/ 18F2431 / 18F24K20 / 18F25K20 / 18F26K20 / 18F4431 (and variations)
                'Rows of 32 Bytes
                vsb_GridEEprom.Maximum = (SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size - 32) / 32
            End If
        Catch ex As Exception
            ' Any failure, such as a bad PicPointerArray index, is only logged. If it happens
            ' before a branch assigns Maximum, the scrollbar keeps the default of 10.
            Write_LogFile(ex, "RecalcMaximumEEprom_vsbGrid()")
        End Try
    End Sub

    ' ******************************************************************************************************************
    '   Name: CalcCheckFlashForPIC16F87x
    '
    '   Description:     calculate the CodeValidation array for the 16F88x
    '
    '   Called By:       Process_connected / Process_disconnected
    '
    '   Modifications:
    '
    '   Date       By      Reason
    '
    ' ******************************************************************************************************************
    Public Sub CalcCheckFlashForPIC16F87x()
        ' Only chips with PIC_Code below &H200 are handled. Below &H105 all four CodeValidation
        ' words are written; from &H105 to &H1FF the sub exits with CodeValidation unchanged;
        ' codes of &H200 and above are never touched here.
        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
            'only 16F87x
            If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H105UI Then
                'module id equal to device id?
                If SelectedMod.Module_Structure.Bus_Type = DOMINO_BUS Then
                    'S BUS
                    If SelectedMod.Module_Structure.Module_ID > 1 Then
                        'Module_ID decoded in dipswitch
                        Dim ModuleID As UInt16 = CUShort(SelectedMod.Module_Structure.Module_ID) << 8
                        ' Module ID goes in the high byte, and its two nibbles are swapped into
                        ' the low byte; the 13-bit mask then clears bits 13 to 15. Example:
                        ' Module_ID &H25 gives ModuleID &H2500, then &H2500 Or &H50 Or &H2 =
                        ' &H2552, masked to &H0552.
                        SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(3) = ((ModuleID And &HFF00) Or (((ModuleID >> 8) And &HF) << 4) Or _
                                                                        ((ModuleID >> 12) And &HF)) And &H1FFF
                        'Module No is changed because code rev and module Id is woven together
                        'so we cant calculate the intended Code memory inside the 16F59Y
                        'instead change Module No to whatever will work. its already validated against
                        'EpromValidation Registry at start up of Board bootloader anyway so that wont change
                    Else
                        'Module_ID given by GUI (external switches or PICBootLoader)
                        SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(3) = SelectedMod.Module_Structure.Module_ID
                    End If
                Else
                    'other buses
                    SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(3) = SelectedMod.Module_Structure.Module_ID
                End If
            Else
                'for all other pic not to check id
                Exit Sub
            End If
            ' The other three words become &H3FFF, a 14-bit word with every bit set. They are
            ' written only on the path that also sets word 3, so the early exit leaves all four
            ' words as they were.
            SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(2) = &H3FFFUI
            SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(1) = &H3FFFUI
            SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(0) = &H3FFFUI
        End If
    End Sub

    ' ******************************************************************************************************************
    '   Name: MenuSelectController
    '
    '   Description:     this function selects one element in Processor menu (Main Form).
    '
    '   Called By:       HexFileComparison  at app startup
    '
    '   Modifications:   added this subroutine for release 1.0.1
    '
    '   Date       By      Reason
    ' 07/06/2012          First Version
    ' ******************************************************************************************************************
    Public Sub MenuSelectController()
        'set processor menu as in the selected module
        Dim item As Object
        ' Every drop-down item is cast to ToolStripMenuItem, so the Processor menu must hold only
        ' such items; a separator would make the cast throw.
        For Each item In mnu_Processor.DropDownItems
            ' The text comparison ignores case. Every item is set, so items that do not match are
            ' unchecked; if no name matches, nothing stays checked.
            If (StrComp(item.ToString, SelectedMod.PIC_Structure(PicPointerArray).PIC_Name, CompareMethod.Text) = 0) Then
                CType(item, ToolStripMenuItem).Checked = True
            Else
                CType(item, ToolStripMenuItem).Checked = False
            End If
        Next
    End Sub

#End Region

#Region "Click functions"

    ' ******************************************************************************************************************
    '   Name: smnu_Language_Click
    '
    '   Description:   select french or english version of firmware files updating Domino and Contatto array
    '
    '   Called By:     GUI event
    '
    '  Modifications:   
    '
    '   Date       By      Reason
    '  22/03/2010         Added all strings and object to internationalize the application
    ' ******************************************************************************************************************
    Private Sub Smnu_Language_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnu_Language.Click
        ' The dialog is modal, so module data is reloaded only after the language has been chosen.
        ' The structures are loaded before any menu is rebuilt from them.
        frm_Language.ShowDialog()
        LoadDominoStruct()
        LoadContattoStruct()
        LoadElrotorStruct()
        LoadCyvatorStruct()
        CreatePicMenu()
        ' In normal mode Bralebex and Cyvator items are only ever made visible here, never hidden,
        ' so they keep their earlier visibility when their mode is off.
        If (TestMode = False And EndOfLineTestMode = False) Then
            'normal working mode, not in test mode or end of line test mode
            If (CyvatorModuleMode = False And ElrotorModuleMode = False) Then
                smnu_Domino.Visible = True
                smnu_Contatto.Visible = True
                CreateDominoMenu()
                CreateContattoMenu()
            Else
                'it could be cause of Domino or Contatto directory !!!
                smnu_Domino.Visible = False
                smnu_Contatto.Visible = False
                If (ElrotorModuleMode = True) Then
                    'Elrotor module
                    CreateBralebexMenu()
                    smnu_Bralebex.Visible = True
                End If
                If (CyvatorModuleMode = True) Then
                    'Cyvator module
                    CreateCyvatorMenu()
                    smnu_Cyvator.Visible = True
                End If
            End If
        Else
            'in test mode or in end of line test mode
            If (ElrotorModuleMode = False And CyvatorModuleMode = False) Then
                smnu_Domino.Visible = True
                smnu_Contatto.Visible = True
                CreateDominoMenu()
                CreateContattoMenu()
            Else
                'it could be cause of Domino or Contatto directory !!!
                smnu_Domino.Visible = False
                smnu_Contatto.Visible = False
            End If
            ' End-of-line mode overrides the branch above: all four menus are shown and rebuilt,
            ' whatever the module modes are.
            If (EndOfLineTestMode = True) Then
                'all menu visible
                smnu_Domino.Visible = True
                smnu_Contatto.Visible = True
                smnu_Bralebex.Visible = True
                smnu_Cyvator.Visible = True
                CreateDominoMenu()
                CreateContattoMenu()
                CreateBralebexMenu()
                CreateCyvatorMenu()
            Else
                'it could be cause of Bralebex or Cyvator firmware directory !!
                If ElrotorModuleMode = True Then
                    CreateBralebexMenu()
                    smnu_Bralebex.Visible = True
                End If
                If CyvatorModuleMode = True Then
                    CreateCyvatorMenu()
                    smnu_Cyvator.Visible = True
                End If
            End If
        End If
    End Sub

    ' ******************************************************************************************************************
    '   Name: Smnu_FileNameTest_Click
    '
    '   Description:     used to enable/disable control filename of firmware-files
    '
    '   Called By:       GUI Event
    '
    '   Modifications:   Added this sub function for modifies in release 1.0.4
    '
    '   Date       By      Reason
    ' 10/07/2012           Disable/enable test of Filename for firmware-files
    ' ******************************************************************************************************************
    Private Sub Smnu_FileNameTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnu_FileNameTest.Click
        ' The check mark and FileNameTestON are flipped together, so the menu always shows the
        ' current flag.
        If smnu_FileNameTest.CheckState = CheckState.Checked Then
            smnu_FileNameTest.CheckState = CheckState.Unchecked
            FileNameTestON = False
        Else
            smnu_FileNameTest.CheckState = CheckState.Checked
            FileNameTestON = True
        End If
    End Sub

    ' ******************************************************************************************************************
    '   Name: WndProc
    '
    '   Description:     test about connections/disconnections of USB devices to PC
    '
    '   Modifications:  Added this sub function for modifies in release 1.2.0
    '
    '   Date       By      Reason
    ' 20/04/2012           Test about connections/disconnections of USB devices to PC
    ' ******************************************************************************************************************
    Protected Overrides Sub WndProc(ByRef m As Message)
        Dim UsbDevice As Int32
        ' USB events are skipped while a boot is running or while auto-check is off.
        If BootInProgress = False Then
            If UsbAutoChk = True Then
                If m.Msg = WM_DEVICECHANGE Then
                    'check the change device event type
                    UsbDevice = m.WParam.ToInt32()
                    If UsbDevice <> 7 Then
                        '7 = DBT_DEVNODES_CHANGED, other events are ignored
                    Else
                        ' Only S bus modules with Boot_Protocol at or above EVDELIA, and U bus
                        ' modules, react to USB changes. Both also need a non-zero
                        ' Str_Add_Validation and a Str_Validation. Every other bus is ignored.
                        If SelectedMod.Module_Structure.Bus_Type = DOMINO_BUS Then
                            'S bus
                            If (SelectedMod.Module_Structure.Boot_Protocol >= NORRORIX_MCPXT_DFCP_WEBS) Then
                                'only for modules using the NORRORIX driver
                                If (SelectedMod.Module_Structure.Str_Add_Validation <> 0) And _
                                    (SelectedMod.Module_Structure.Str_Validation <> Nothing) Then
                                    ' A device-change event does not say whether a device arrived
                                    ' or left, so the driver state decides. A closed or offline
                                    ' port is treated as an arrival and the port list is
                                    ' refreshed; an open, online port is treated as a removal.
                                    If ((clsDriver.PortOpen = False) Or (clsDriver.ComOnLine = False)) Then
                                        'USB device connected update the Combo List
                                        clsDriver.UpdatePorts(True, SelectedMod.Module_Structure.Str_Validation)
                                    Else
                                        'USB device disconnected update the Combo List and close the Driver tool
                                        clsDriver.UpdatePorts(False, SelectedMod.Module_Structure.Str_Validation)
                                        ' The port list is updated first, then the port is closed.
                                        clsDriver.frmDRV.ClosePort()
                                    End If
                                End If
                            End If
                        ElseIf SelectedMod.Module_Structure.Bus_Type = CONTATTO_BUS Then
                            'X bus USB module
                            If (SelectedMod.Module_Structure.Str_Add_Validation <> 0) And _
                                    (SelectedMod.Module_Structure.Str_Validation <> Nothing) Then
                                If ((clsDriver.PortOpen = False) Or (clsDriver.ComOnLine = False)) Then
                                    'USB device connected update the Combo List
                                    clsDriver.UpdatePorts(True, SelectedMod.Module_Structure.Str_Validation)
                                Else
                                    'USB device disconnected update the Combo List and close the Driver tool
                                    clsDriver.UpdatePorts(False, SelectedMod.Module_Structure.Str_Validation)
                                    clsDriver.frmDRV.ClosePort()
                                End If
                            End If
                        Else
                            'not supported yet
                        End If
                    End If
                End If
            End If
        End If
        ' Every message reaches the base handler on every path, including device-change messages
        ' handled above; without this call the form would stop processing messages.
        MyBase.WndProc(m)
    End Sub

    ' ******************************************************************************************************************
    '   Name: Tls_Auto_USB_Click
    '
    '   Description:     Enables or disables auto check of  USB device Connection/Disconnection
    '
    '   Called By:       GUI tool strip menu
    '
    '   Modifications:  Added this sub function for modifies in release 1.1.0
    '
    '   Date       By      Reason
    ' 20/04/2012           Test about connections/disconnections of USB devices to PC
    ' ******************************************************************************************************************
    Private Sub Tls_Auto_USB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tss_UsbAutoChk.Click
        ' The status label text follows the flag: String_LMsg(1) while auto-check is on,
        ' String_LMsg(2) while it is off.
        If UsbAutoChk = False Then
            'enable the auto check of USB device to PC
            UsbAutoChk = True
            tss_UsbAutoChk.Text = String_LMsg(1)
        Else
            'disable the auto check of USB device to PC
            UsbAutoChk = False
            tss_UsbAutoChk.Text = String_LMsg(2)
        End If
    End Sub

    ' ******************************************************************************************************************
    '   Name: smnu_EnableComm_Click
    '
    '   Description:     apri il driver NORRORIX o DXP
    '
    '   Called By:       GUI event
    '
    '   Modifications:   16/01/2012 - call of SetupAllDevice() replace the old procedure
    '
    '   Date       By      Reason
    '  17/01/2012         Change _GalvaFen to clsDriver
    '  20/03/2012         avoided to open two DFMS or DFWEB trough DF USB driver fixed bug in firmware 1.0.1
    ' ******************************************************************************************************************
    Private Sub Smnu_EnableComm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnu_EnableComm.Click
        Dim ReturnValue As Integer      'Response from msgboxes
        If SelectedMod.Module_Structure.Bus_Type = DOMINO_BUS Then
            'S bus
            If (SelectedMod.Module_Structure.Boot_Protocol < NORRORIX_MCPXT_DFCP_WEBS) Then
                'only domino so open DXP driver
                If TempDFInterface.Length > 0 Then
                    'previous remote connection
                    DXPDriver.clsDriver.DFInterface = "-"
                    ' Writing "-" first means the next assignment always changes the value, even
                    ' when DFInterface already holds TempDFInterface. The same two-step pattern is
                    ' used for DFRS below.
                    DXPDriver.clsDriver.DFInterface = TempDFInterface
                End If
                'open direct or remote connection
                DXPDriver.clsDriver.URIType = "/x/fxpxt/domino"
                DXPDriver.clsDriver.ShowDriver()
                ' Whois is sent only when WebconStatus is False.
                If DXPDriver.clsDriver.WebconStatus = False Then
                    'we are trough DF USB port 
                    DXPDriver.clsDriver.DXPWhois()
                End If
                Me.BringToFront()
                ' The interface actually used is saved before it is replaced by DFRS, so the next
                ' open restores it.
                TempDFInterface = DXPDriver.clsDriver.DFInterface
                'search backup port or DFUSB for only one time boot with same module
                If DXPDriver.clsDriver.DFInterface = "DFCP" Then
                    DXPDriver.clsDriver.DFInterface = "-"
                    DXPDriver.clsDriver.DFInterface = "DFRS"
                ElseIf DXPDriver.clsDriver.DFInterface = "DFPRO" Then
                    DXPDriver.clsDriver.DFInterface = "-"
                    DXPDriver.clsDriver.DFInterface = "DFRS"
                ElseIf DXPDriver.clsDriver.DFInterface = "DFAPP" Then
                    DXPDriver.clsDriver.DFInterface = "-"
                    DXPDriver.clsDriver.DFInterface = "DFRS"
                ElseIf DXPDriver.clsDriver.DFInterface = "DFTS" Then
                    DXPDriver.clsDriver.DFInterface = "-"
                    DXPDriver.clsDriver.DFInterface = "DFRS"
                ElseIf DXPDriver.clsDriver.DFInterface = "DFWEB" Then
                    DXPDriver.clsDriver.DFInterface = "-"
                    DXPDriver.clsDriver.DFInterface = "DFRS"
                    MsgBox(String_Warnings(45), MsgBoxStyle.Exclamation, String_Warnings(0))
                    'unloading DXP driver
                    DXPDriver.clsDriver.frmDRV.ClosePort()
                    DXPDriver.clsDriver.RemoteIPEnabled = False
                End If
            ElseIf (SelectedMod.Module_Structure.Boot_Protocol >= NORRORIX_MCPXT_DFCP_WEBS) Then
                'CC cheetah expert or EVDELIA so open NORRORIX driver
                'open direct connection only
                clsDriver.URIType = "/x/fxpxt/domino"
                ' With a validation string the driver is opened with it and no device-to-module
                ' check follows. The checks below run only when ShowDriver gets Nothing.
                If (SelectedMod.Module_Structure.Str_Add_Validation <> 0) And _
                    (SelectedMod.Module_Structure.Str_Validation <> Nothing) Then
                    clsDriver.ShowDriver(SelectedMod.Module_Structure.Str_Validation)
                Else
                    clsDriver.ShowDriver(Nothing)
                    Me.BringToFront()
                    ' DFAPP is tested first, so it warns whatever module is selected. The module
                    ' names are compared as exact strings, so any other spelling skips the
                    ' warning.
                    If clsDriver.IDDevice = BootTools.DeviceId.DFAPP Then
                        ReturnValue = MsgBox(String_Warnings(55), MsgBoxStyle.Exclamation, String_Warnings(0))
                    ElseIf (clsDriver.IDDevice <> BootTools.DeviceId.DFCP) And (SelectedMod.Module_Structure.Module_Name = "DFCP4 MAIN CONTROLLER" Or SelectedMod.Module_Structure.Module_Name = "DFCP4 BUS CONTROLLER") Then
                        ReturnValue = MsgBox(String_Warnings(52), MsgBoxStyle.Exclamation, String_Warnings(0))
                    ElseIf (clsDriver.IDDevice = BootTools.DeviceId.DFCP) And (SelectedMod.Module_Structure.Module_Name = "DFCP MAIN CONTROLLER" Or SelectedMod.Module_Structure.Module_Name = "DFCP BUS CONTROLLER") Then
                        ReturnValue = MsgBox(String_Warnings(53), MsgBoxStyle.Exclamation, String_Warnings(0))
                    End If
                End If
            Else
                'if we are here we made some error !!! 
            End If
        ElseIf SelectedMod.Module_Structure.Bus_Type = CONTATTO_BUS Then
            'X bus USB module so check that the device no is the same of selected module
            'open direct connection or trough DFMS
            clsDriver.URIType = "/x/fxpxt/contatto"
            If (SelectedMod.Module_Structure.Str_Add_Validation <> 0) And _
            (SelectedMod.Module_Structure.Str_Validation <> Nothing) Then
                clsDriver.ShowDriver(SelectedMod.Module_Structure.Str_Validation)
            Else
                clsDriver.ShowDriver(Nothing)
                Me.BringToFront()
                ' MCP4 is tested first and warns for any module. The other two warnings depend on
                ' exact module names.
                If clsDriver.IDDevice = BootTools.DeviceId.MCP4 Then
                    ReturnValue = MsgBox(String_Warnings(54), MsgBoxStyle.Exclamation, String_Warnings(0))
                ElseIf (clsDriver.IDDevice <> BootTools.DeviceId.MCPXT) And (SelectedMod.Module_Structure.Module_Name = "MCP4 MAIN CONTROLLER" Or SelectedMod.Module_Structure.Module_Name = "MCP4 BUS CONTROLLER") Then
                    ReturnValue = MsgBox(String_Warnings(50), MsgBoxStyle.Exclamation, String_Warnings(0))
                ElseIf (clsDriver.IDDevice = BootTools.DeviceId.MCPXT) And (SelectedMod.Module_Structure.Module_Name = "MCPXT MAIN CONTROLLER" Or SelectedMod.Module_Structure.Module_Name = "MCPXT BUS CONTROLLER") Then
                    ReturnValue = MsgBox(String_Warnings(51), MsgBoxStyle.Exclamation, String_Warnings(0))
                End If
            End If
        ElseIf SelectedMod.Module_Structure.Bus_Type = BRALEBEX Then
            'RS485 X bus open direct connection or trough DFMS
            clsDriver.URIType = "/x/fxpxt/contatto"
            If (SelectedMod.Module_Structure.Str_Add_Validation <> 0) And _
            (SelectedMod.Module_Structure.Str_Validation <> Nothing) Then
                clsDriver.ShowDriver(SelectedMod.Module_Structure.Str_Validation)
            Else
                clsDriver.ShowDriver(Nothing)
                Me.BringToFront()
            End If
        ElseIf SelectedMod.Module_Structure.Bus_Type = CYVATOR Then
            'RS485 E bus open direct connection
            clsDriver.URIType = "/x/fxpxt/contatto"
            If (SelectedMod.Module_Structure.Str_Add_Validation <> 0) And _
            (SelectedMod.Module_Structure.Str_Validation <> Nothing) Then
                clsDriver.ShowDriver(SelectedMod.Module_Structure.Str_Validation)
            Else
                clsDriver.ShowDriver(Nothing)
                Me.BringToFront()
            End If
        Else
            'not supported yet
        End If
    End Sub

    ' ******************************************************************************************************************
    '   Name: smnu_DisableComm_Click
    '
    '   Description:     chiude il driver NORRORIX o DXP
    '
    '   Called By:       GUI event
    '
    '   Modifications:   Added E bus for release 1.1.0
    '
    '   Date       By      Reason
    '  17/01/2012         Change _GalvaFen to clsDriver
    ' ******************************************************************************************************************
    Private Sub Smnu_DisableComm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnu_DisableComm.Click
        ' Each close is wrapped so that a failure is only logged and the menu click never raises
        ' an exception.
        If (SelectedMod.Module_Structure.Bus_Type = DOMINO_BUS) Then
            'S-bus
            'closing DXP driver
            If (SelectedMod.Module_Structure.Boot_Protocol < NORRORIX_MCPXT_DFCP_WEBS) Then
                Try
                    DXPDriver.clsDriver.frmDRV.ClosePort()
                Catch ex As Exception
                    Write_LogFile(ex, "smnu_DisableComm_Click()")
                End Try
            ElseIf (SelectedMod.Module_Structure.Boot_Protocol >= NORRORIX_MCPXT_DFCP_WEBS) Then
                Try
                    clsDriver.frmDRV.ClosePort()
                Catch ex As Exception
                    Write_LogFile(ex, "smnu_DisableComm_Click()")
                End Try
            End If
        ElseIf SelectedMod.Module_Structure.Bus_Type = CONTATTO_BUS Then
            'X bus USB module
            'closing NORRORIX driver
            Try
                clsDriver.frmDRV.ClosePort()
            Catch ex As Exception
                Write_LogFile(ex, "smnu_DisableComm_Click()")
            End Try
        ElseIf SelectedMod.Module_Structure.Bus_Type = BRALEBEX Then
            'X bus RS485 module
            'closing NORRORIX driver
            Try
                clsDriver.frmDRV.ClosePort()
            Catch ex As Exception
                Write_LogFile(ex, "smnu_DisableComm_Click()")
            End Try
        ElseIf SelectedMod.Module_Structure.Bus_Type = CYVATOR Then
            'E bus RS485 module
            'closing NORRORIX driver
            Try
                clsDriver.frmDRV.ClosePort()
            Catch ex As Exception
                Write_LogFile(ex, "smnu_DisableComm_Click()")
            End Try
        Else
            'not supported yet
        End If
    End Sub
#End Region

    ' ******************************************************************************************************************
    '   Name: smnu_LoggerComm_Click
    '
    '   Description:     apri il logger per lo standard utilizzato dal driver NORRORIX o DXP
    '
    '   Called By:       GUI event
    '
    '   Modifications:   Added E bus for release 1.1.0
    '
    '   Date       By      Reason
    '  19/01/2012         Change _GalvaFen to clsDriver
    '  25/01/2012         Added ShowLogger property
    ' ******************************************************************************************************************
    Private Sub Smnu_LoggerComm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnu_LoggerComm.Click
        If (SelectedMod.Module_Structure.Bus_Type = DOMINO_BUS) Then
            'S-bus
            'logger of DXP or NORRORIX driver
            If (SelectedMod.Module_Structure.Boot_Protocol < NORRORIX_MCPXT_DFCP_WEBS) Then
                DXPDriver.clsDriver.ShowLogger()
            ElseIf (SelectedMod.Module_Structure.Boot_Protocol >= NORRORIX_MCPXT_DFCP_WEBS) Then
                clsDriver.ShowLogger()
            End If
        ElseIf (SelectedMod.Module_Structure.Bus_Type = CONTATTO_BUS) Then
            'X bus USB module
            'logger of NORRORIX driver
            clsDriver.ShowLogger()
        ElseIf (SelectedMod.Module_Structure.Bus_Type = BRALEBEX) Then
            'X bus RS485 module
            'logger of NORRORIX driver
            clsDriver.ShowLogger()
        ElseIf (SelectedMod.Module_Structure.Bus_Type = CYVATOR) Then
            'E bus RS485 module
            'logger of NORRORIX driver
            clsDriver.ShowLogger()
        Else
            'not supported yet
        End If
    End Sub

End Class
