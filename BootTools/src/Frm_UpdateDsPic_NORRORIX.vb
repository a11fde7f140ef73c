' Runs a bootloader window that reads a dsPIC device's identity, puts it into boot mode, and
' erases, programs, verifies and validates its flash from the FlashMemory image. Each device call
' is wrapped in SetLock/SetUnlock on the form handle. Most handlers take the port settings with
' PullCOMSetting and hand them back with PushCOMSetting. Module 239 instead saves ComSettings into
' OldSetting, forces 57600 baud and restores the saved string afterwards. When RemoteIPInterface
' equals "Webcon", the remote end is restarted through NORRORIX_BootHsyco_StopStart and tmr_Webcon
' keeps WebconTick set while work runs. BootInProgress, set by DisableButtons, blocks closing and
' turns the close button into an abort request.
Imports GalvaFen.clsDriver

Public Class Frm_UpdateDsPic_NORRORIX

    Private Sub frm_UpdateDsPic_NORRORIX_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.BringToFront()
    End Sub

    Private Sub frm_UpdateDsPic_NORRORIX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetLanguage("BootTools", Me, Nothing, Nothing, Nothing, Nothing, ttp_UpdateDsPic_NORRORIX)

        lblStatus.Text = "BootTools" & " - Ver " & Application.ProductVersion & String_Warnings(1)
        ' Test mode unlocks both address boxes and shows the standalone verify button, the verify
        ' checkbox and the error counter; outside test mode these keep their designer state.
        If TestMode Then
            txtStartAdd.ReadOnly = False
            txtStopAdd.ReadOnly = False
            btnVerify.Visible = True
            chkVerify.Visible = True
            lblErr.Text = "0"
            lblErr.Visible = True
        End If
        pbStatus.Value = 0

        ' Outside modules 224 and 239, the addresses are halved and rounded down to a multiple of
        ' 64 by clearing the low six bits, and the stop value is shown two below its boundary.
        ' Example: StartAdd &H1234 halves to &H91A and masks to &H900; StopAdd &H2000 halves to
        ' &H1000 and is shown as FFE. Modules 224 and 239 show StartAdd unchanged and StopAdd
        ' minus one.
        If SelectedMod.Module_Structure.Module_ID <> 224 And SelectedMod.Module_Structure.Module_ID <> 239 Then
            'generate start & stop addresses because no set in the .srec file
            txtStartAdd.Text = Hex$(((StartAdd \ 2) And &HFFFFFFC0))
            txtStopAdd.Text = Hex$((((StopAdd \ 2) And &HFFFFFFC0) - 2))
        Else
            txtStartAdd.Text = Hex$(StartAdd)
            txtStopAdd.Text = Hex$((StopAdd - 1))
        End If

        Me.BringToFront()
        ' MenuDisable here pairs with MenuEnable in FormClosing, which is reached only when no
        ' boot is in progress.
        MenuDisable()
    End Sub

    Private Sub frm_UpdateDsPic_NORRORIX_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while BootInProgress is set, so the menu is re-enabled only after
        ' EnableButtons has cleared the flag.
        If BootInProgress Then
            e.Cancel = True
        Else
            MenuEnable()
        End If
    End Sub

#Region "Current Configuration"

    ''' <summary>
    ''' Sets the shared WebconTick flag on every interval while the timer runs; the other handlers
    ''' enable the timer after restarting the remote end and disable it before stopping it.
    ''' </summary>
    Private Sub Tmr_Webcon_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_Webcon.Tick
        WebconTick = True
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' During a boot the close button, relabelled by DisableButtons, only raises AbortedByUser;
        ' the form closes only when idle.
        If BootInProgress Then
            AbortedByUser = True
        Else
            Me.Close()
        End If
    End Sub

    Private Sub BtnId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnId.Click
        ' When pressed during a boot, the active port settings are taken before the ID request and
        ' handed back after it, the same Pull/Push pairing the other handlers use.
        If BootInProgress Then
            PullCOMSetting()
        End If
        lblStatus.Text = String_Warnings(4)
        SetLock(Me.Handle)
        NORRORIX_ID_Request_dsPIC(Me.Handle)

        ' A zero McpDfcp_18F_FW_Rev after the request shows warning 19, the same check BtnActivate
        ' makes before sending a boot request.
        If (McpDfcp_18F_FW_Rev = 0) Then lblStatus.Text = String_Warnings(19)
        SetUnlock(Me.Handle)
        If BootInProgress Then
            PushCOMSetting()
        End If
    End Sub

    Private Sub BtnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        PullCOMSetting()

        ' Module 239 keeps the current settings string in OldSetting and runs at 57600 baud; it
        ' gets OldSetting back at the end instead of PushCOMSetting.
        If SelectedMod.Module_Structure.Module_ID = 239 Then
            OldSetting = ""
            OldSetting = ComSettings
            ComBaudRate = "57600"
        End If
        lblStatus.Text = String_Warnings(30)

        'manage tick watchdog
        SetLock(Me.Handle)
        ' On the Webcon interface the remote end gets the True form of StopStart, and the tick
        ' timer and WebconTick are cleared before the reset, undoing what Activate, Verify and
        ' Program set up.
        If StrComp(CType(RemoteIPInterface, String), "Webcon", CompareMethod.Text) = 0 Then
            NORRORIX_BootHsyco_StopStart(Me.Handle, True)
            tmr_Webcon.Enabled = False
            WebconTick = False
        End If
        NORRORIX_Reset_dsPIC(Me.Handle)
        SetUnlock(Me.Handle)
        If SelectedMod.Module_Structure.Module_ID = 239 Then
            ComSettings = OldSetting
        Else
            PushCOMSetting()
        End If
    End Sub

    Private Sub BtnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        Dim Fl_FwRevAccepted As Boolean

        ' The error counter is cleared at the start of each activation attempt.
        lblErr.Text = "0"

        ' An image whose validation words fail CheckFlash stops activation with warning 32. In
        ' test mode the user may answer Yes to continue anyway.
        If CheckFlash() = False Then
            If TestMode Then
                Dim MsgBoxReturn As MsgBoxResult
                MsgBoxReturn = MsgBox(String_Warnings(31), MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "BootTools")
                If MsgBoxReturn = MsgBoxResult.No Then
                    Exit Sub
                End If
            Else
                lblStatus.Text = String_Warnings(32)
                Exit Sub
            End If
        End If

        ' FwRevString is cleared and the ID request repeated, so the revisions tested below come
        ' from the device as it is now.
        FwRevString = Nothing
        NORRORIX_ID_Request_dsPIC(Me.Handle)

        SetLock(Me.Handle)
        ' There are three paths: an already running Webcon session, a first Webcon session when
        ' RemoteIPEnabled is set, and direct access needing only a password.
        If StrComp(CType(RemoteIPInterface, String), "Webcon", CompareMethod.Text) = 0 Then
            ' Order here is password, then revision check, then remote restart with a 6 s wait and
            ' the timer, then the boot request. The boot request is sent only if the 18F revision
            ' is nonzero.
            If WebconStatus = True Then
                ' manage an hsyco that have already work with a computer
                ' use in place the watchdog to avoid telnet reopening

                ' request password
                'if do not get a good password quit	
                If RequestPassword(Me.Handle) = False Then
                    SetUnlock(Me.Handle)
                    Exit Sub
                End If
                ' request password must occur before be cause hsyco need to be banked 

                ' recap all button disable for activate boot
                DisableButtonsHsyco()
                lblStatus.Text = String_Warnings(5)

                'give hsyco 3 second of additional time
                'comtimeout as to be let at 5 sec for that means
                ComTimeout = 6500

                ' The boot request is sent only when TestingFwRev accepts the revision.
                Fl_FwRevAccepted = TestingFwRev(McpDfcp_Main_FW_Rev)
                If Fl_FwRevAccepted Then
                    lblStatus.Text = String_Warnings(48)
                    'stop and restart, job done by hsyco machine
                    NORRORIX_BootHsyco_StopStart(Me.Handle, False)
                    'wait for the hsyco to relaunch, this way we avoid testing connection with telnet
                    System.Threading.Thread.Sleep(6000)
                    'add tick to tick watchdog
                    tmr_Webcon.Enabled = True

                    ' request dspic to enter in boot mode
                    If (McpDfcp_18F_FW_Rev <> 0) Then
                        NORRORIX_BootRequest_dsPIC(Me.Handle)
                    Else
                        lblStatus.Text = String_Warnings(19)
                    End If
                End If
                ' The buttons, including Close, are re-enabled whether or not the revision was
                ' accepted.
                EnableButtonsHsyco()
            ElseIf RemoteIPEnabled Then
                'enter here as first time bank
                lblStatus.Text = String_Warnings(48)
                'give hsyco 3 second of additional time
                'comtimeout as to be let at 5 sec for that means
                ComTimeout = 6500

                'not include in enable/disable because close ti make use of dsPic reset completion time
                DisableButtonsHsyco()
                'stop and restart, job done by hsyco machine
                NORRORIX_BootHsyco_StopStart(Me.Handle, False)
                'wait for the hsyco to relaunch, this way we avoid testing connection with telnet
                System.Threading.Thread.Sleep(6000)
                'add tick to tick watchdog
                tmr_Webcon.Enabled = True
                EnableButtonsHsyco()
            Else
                ' Webcon with no prior session and RemoteIPEnabled off shows warning 49 and sends
                ' nothing to the device.
                lblStatus.Text = String_Warnings(49)
            End If
        Else
            ' On direct access a failed password unlocks and leaves. Module 239 gets its boot
            ' request without the 18F revision check that other modules need.
            If RequestPassword(Me.Handle) Then
                lblStatus.Text = String_Warnings(5)
                ' recap all button disable for activate boot
                DisableButtonsHsyco()
                Fl_FwRevAccepted = TestingFwRev(McpDfcp_Main_FW_Rev)
                If Fl_FwRevAccepted Then
                    If (SelectedMod.Module_Structure.Module_ID = 239) Then
                        ' request dspic to enter in boot mode
                        NORRORIX_BootRequest_dsPIC(Me.Handle)
                    Else
                        If (McpDfcp_18F_FW_Rev <> 0) Then
                            NORRORIX_BootRequest_dsPIC(Me.Handle)
                        Else
                            lblStatus.Text = String_Warnings(19)
                        End If
                    End If
                End If
                EnableButtonsHsyco()
            Else
                'if do not get a good password quit
                SetUnlock(Me.Handle)
                Exit Sub
            End If
        End If

        ' Single unlock for every path that did not already unlock and exit above.
        SetUnlock(Me.Handle)
    End Sub


    ''' <summary>
    ''' Returns True when CheckModuleFwRev accepts the revision. A rejected revision can still pass
    ''' in test mode if the user answers Yes, which shows warning 14. Otherwise warning 63 is shown
    ''' and False returned.
    ''' </summary>
    Private Function TestingFwRev(ByVal FwVersion As Integer) As Boolean

        If CheckModuleFwRev(FwVersion) = False Then
            If TestMode Then
                Dim MsgBoxReturn As MsgBoxResult
                MsgBoxReturn = MsgBox(String_Warnings(62), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "BootTools")
                If MsgBoxReturn = MsgBoxResult.Yes Then
                    lblStatus.Text = String_Warnings(14)
                    Return True
                End If
            End If

            lblStatus.Text = String_Warnings(63)
            'no valide case, waiting to now is that mean
            Return False
        Else
            Return True
        End If

    End Function

    Private Sub BtnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click


    End Sub

    Private Sub BtnVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerify.Click
        PullCOMSetting()
        DisableButtons()

        If SelectedMod.Module_Structure.Module_ID = 239 Then
            OldSetting = ""
            OldSetting = ComSettings
            ComBaudRate = "57600"
        End If

        SetLock(Me.Handle)
        If StrComp(CType(RemoteIPInterface, String), "Webcon", CompareMethod.Text) = 0 Then
            ' A running timer means an earlier Activate or Program has already restarted the
            ' remote end, so the 6 s restart is skipped.
            If tmr_Webcon.Enabled = False Then
                NORRORIX_BootHsyco_StopStart(Me.Handle, False)
                'wait for the hsyco to relaunch, this way we avoid testing connection with telnet
                System.Threading.Thread.Sleep(6000)
                'add tick to tick watchdog
                tmr_Webcon.Enabled = True
            End If
        End If
        NORRORIX_VerifyFLASH_dsPIC(Me.Handle)
        SetUnlock(Me.Handle)
        ' After verifying, the timer is stopped and the remote end gets the True form of
        ' StopStart, so each verify ends the remote session.
        If StrComp(CType(RemoteIPInterface, String), "Webcon", CompareMethod.Text) = 0 Then
            tmr_Webcon.Enabled = False
            NORRORIX_BootHsyco_StopStart(Nothing, True)
        End If
        EnableButtons()
        If SelectedMod.Module_Structure.Module_ID = 239 Then
            ComSettings = OldSetting
        Else
            PushCOMSetting()
        End If
    End Sub

    Private Sub BtnProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgram.Click
        Dim Fl_Program As Boolean
        Dim Fl_Verify As Boolean
        Dim BootVarUint As UInteger

        PullCOMSetting()
        DisableButtons()
        SetLock(Me.Handle)
        lblErr.Text = "0"

        ' The validation block address is doubled for most modules. Modules 224 and 239 pass
        ' CodeValidationBlock unchanged, e.g. block &H100 becomes &H200 elsewhere but stays &H100
        ' for them.
        BootVarUint = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock * 2

        'check if eeprom to understand if certain operation are usefull
        If SelectedMod.Module_Structure.Module_ID = 224 Or SelectedMod.Module_Structure.Module_ID = 239 Then
            BootVarUint = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock
            If SelectedMod.Module_Structure.Module_ID = 239 Then
                OldSetting = ""
                OldSetting = ComSettings
                ComBaudRate = "57600"
            End If
        End If

        If StrComp(CType(RemoteIPInterface, String), "Webcon", CompareMethod.Text) = 0 Then
            If tmr_Webcon.Enabled = False Then
                NORRORIX_BootHsyco_StopStart(Me.Handle, False)
                'wait for the hsyco to relaunch, this way we avoid testing connection with telnet
                System.Threading.Thread.Sleep(6000)
                'add tick to tick watchdog
                tmr_Webcon.Enabled = True
            End If
        End If
        'erase and validate flash
        Fl_Program = NORRORIX_ValidateFLASH_dsPIC(False, BootVarUint)
        'program flash
        If Fl_Program Then
            ' The order matters. NORRORIX_ValidateFLASH_dsPIC with False must succeed before
            ' programming, and the call with True runs only after programming, and verification
            ' when checked, succeeds. Any failure adds warning 44 to FwRevString instead of 43.
            Fl_Program = NORRORIX_ProgramFLASH_dsPIC(Me.Handle)
            'if programmed and verify selected verify
            If Fl_Program Then
                ' With Verify checked, a verify failure skips validation and adds warning 44. The
                ' timer is stopped before the final validation call in both outcomes.
                If chkVerify.Checked = True Then
                    Fl_Verify = NORRORIX_VerifyFLASH_dsPIC(Me.Handle)
                    If Fl_Verify Then
                        tmr_Webcon.Enabled = False
                        Fl_Verify = NORRORIX_ValidateFLASH_dsPIC(True, BootVarUint)
                        If Fl_Verify Then
                            ' Module 239 resets, waits, then restores OldSetting before the ID
                            ' request, so the request runs on the restored settings. Other modules
                            ' first run the reset handler, which itself resets and pushes the COM
                            ' settings, then reset and query again.
                            If SelectedMod.Module_Structure.Module_ID = 239 Then
                                NORRORIX_Reset_dsPIC(Me.Handle)
                                WaitForReset(1000)
                                ComSettings = OldSetting
                                NORRORIX_ID_Request_dsPIC(Me.Handle)
                            Else
                                BtnReset_Click(sender, e)
                                'send reset to device
                                NORRORIX_Reset_dsPIC(Me.Handle)
                                'wait for reset to complete
                                WaitForReset(1000)
                                'ID and version
                                NORRORIX_ID_Request_dsPIC(Me.Handle)
                            End If
                            FwRevString = FwRevString & String_Warnings(43)
                        Else
                            FwRevString = FwRevString & String_Warnings(44)
                        End If
                    Else
                        tmr_Webcon.Enabled = False
                        FwRevString = FwRevString & String_Warnings(44)
                    End If
                Else
                    ' Without Verify checked, the final validation with True follows programming
                    ' directly; success resets the device and adds warning 43.
                    Fl_Verify = NORRORIX_ValidateFLASH_dsPIC(True, BootVarUint)
                    If Fl_Verify Then
                        If SelectedMod.Module_Structure.Module_ID = 239 Then
                            NORRORIX_Reset_dsPIC(Me.Handle)
                            WaitForReset(1000)
                            ComSettings = OldSetting
                            NORRORIX_ID_Request_dsPIC(Me.Handle)
                        Else
                            BtnReset_Click(sender, e)

                            'send reset to device
                            NORRORIX_Reset_dsPIC(Me.Handle)
                            'wait for reset to complete
                            WaitForReset(1000)
                            'ID and version
                            NORRORIX_ID_Request_dsPIC(Me.Handle)
                        End If
                        FwRevString = FwRevString & String_Warnings(43)
                    Else
                        FwRevString = FwRevString & String_Warnings(44)
                    End If
                End If
            Else
                ' A programming failure stops the timer before warning 44 is added.
                tmr_Webcon.Enabled = False
                FwRevString = FwRevString & String_Warnings(44)
            End If
        Else
            FwRevString = FwRevString & String_Warnings(44)
        End If

        ' On the Webcon interface every program attempt, successful or not, ends with the timer
        ' off and the True form of StopStart.
        If StrComp(CType(RemoteIPInterface, String), "Webcon", CompareMethod.Text) = 0 Then
            tmr_Webcon.Enabled = False
            NORRORIX_BootHsyco_StopStart(Nothing, True)
        End If
        ' The log gets the revision text plus warning 43 or 44 collected above; clearing it
        ' afterwards keeps the next run from appending to it.
        Write_Boot_LogFile(FwRevString)
        FwRevString = Nothing
        SetUnlock(Me.Handle)
        EnableButtons()
        ' Settings are restored here as well as inside the success branch for module 239, so a
        ' failed run also gets OldSetting back.
        If SelectedMod.Module_Structure.Module_ID = 239 Then
            ComSettings = OldSetting
        Else
            PushCOMSetting()
        End If
    End Sub


    Private Sub Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStopAdd.GotFocus, txtStartAdd.GotFocus
        CType(sender, TextBox).SelectAll()
    End Sub

    Private Sub TxtStartAdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStartAdd.KeyPress
        ' Drops any keystroke that InputHexDigit rejects, so the box only ever holds hex text.
        If Not InputHexDigit(Asc(e.KeyChar)) Then e.Handled = True
    End Sub

    Private Sub TxtStartAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartAdd.LostFocus
        ' The "&H0" prefix makes an empty box parse as 0. Below PIC_Code &H300 the typed value
        ' goes to GenerateStartAdd as is. Up to &H7FF it is doubled first, with granularity 64 or
        ' 1024, and halved again for display. Example: PIC_Code &H500 with text 123 passes &H246.
        ' At &H800 and above, StartAdd and the text are left alone.
        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300UI Then
            'blocks of 32 instructions
            StartAdd = GenerateStartAdd(CInt("&H0" & txtStartAdd.Text), 64, 1)
            txtStartAdd.Text = Hex$(StartAdd)
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H700UI Then
            'blocks of 64 instructions
            StartAdd = GenerateStartAdd((CInt("&H0" & txtStartAdd.Text) * 2), 64, 2)
            txtStartAdd.Text = Hex$(StartAdd \ 2)
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H800UI Then
            'blocks of 512 instructions
            StartAdd = GenerateStartAdd((CInt("&H0" & txtStartAdd.Text) * 2), 1024, 2)
            txtStartAdd.Text = Hex$(StartAdd \ 2)
        End If
    End Sub

    Private Sub Txt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtStopAdd.MouseDown, txtStartAdd.MouseDown
        CType(sender, TextBox).SelectAll()
    End Sub

    Private Sub TxtStopAdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStopAdd.KeyPress
        If Not InputHexDigit(Asc(e.KeyChar)) Then e.Handled = True
    End Sub

    Private Sub TxtStopAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStopAdd.LostFocus
        ' An empty box leaves StopAdd unchanged. Unlike the start box, no "&H0" prefix covers this
        ' conversion.
        If txtStopAdd.Text = "" Then Exit Sub
        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300UI Then
            'blocks of 32 instructions
            StopAdd = GenerateStopAdd(CInt("&H" & txtStopAdd.Text), 64, 1, False)
            ' The box shows one below the stored StopAdd, matching how Load displays it for
            ' modules 224 and 239.
            txtStopAdd.Text = Hex$(StopAdd - 1)
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H700UI Then
            'blocks of 64 instructions
            StopAdd = GenerateStopAdd((CInt("&H" & txtStopAdd.Text) * 2), 64, 2, True)
            txtStopAdd.Text = Hex$((StopAdd \ 2) - 1)
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H800UI Then
            'blocks of 512 instructions
            StopAdd = GenerateStopAdd((CInt("&H" & txtStopAdd.Text) * 2), 1024, 2, False)
            txtStopAdd.Text = Hex$((StopAdd \ 2) - 1)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the 16-bit validation words read from FlashMemory at
    ''' CodeValidationStart match the module's CodeValidation entries. How many words are compared
    ''' and their spacing depend on the PIC_Code range. Codes below &amp;H200, codes from &amp;H300
    ''' to &amp;H5FF and codes at &amp;H900 or above always return False.
    ''' </summary>
    Private Function CheckFlash() As Boolean
        Dim Offset As Integer
        Dim Offset1 As UInteger
        Dim Offset2 As UInteger
        Dim Offset3 As UInteger

        'dsPIC30F based product, done at rev 0
        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200UI Then
            Return False
            'dsPIC30F5015 based product, done at rev 1
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H220UI Then
            Offset = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationStart
            ' Words are little-endian: bytes &H34 then &H12 give &H1234.
            Offset1 = FlashMemory(Offset) Or (CUInt(FlashMemory(Offset + 1)) << 8)
            If (Offset1 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(0)) Then
                Return True
            End If
            ' dsPIC33FJ128MC506 based product, done at rev 1 for Main and 18F2525 rev 7
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300UI Then
            Offset = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationStart
            Offset1 = FlashMemory(Offset) Or (CUInt(FlashMemory(Offset + 1)) << 8)
            Offset2 = FlashMemory(Offset + 2) Or (CUInt(FlashMemory(Offset + 3)) << 8)
            If (Offset1 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(0)) And
                (Offset2 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(1)) Then
                Return True
            End If
            ' dsPIC33FJ128GP204 based product
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H600UI Then
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900UI Then
            Offset = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationStart
            ' In this range CodeValidationStart is doubled into a byte index, and the three words
            ' sit four bytes apart, at +0, +4 and +8.
            Offset1 = FlashMemory(Offset * 2) Or (CUInt(FlashMemory(Offset * 2 + 1)) << 8)
            Offset2 = FlashMemory(Offset * 2 + 4) Or (CUInt(FlashMemory(Offset * 2 + 5)) << 8)
            Offset3 = FlashMemory(Offset * 2 + 8) Or (CUInt(FlashMemory(Offset * 2 + 9)) << 8)
            If (Offset1 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(0)) And
                (Offset2 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(1)) And
                (Offset3 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(2)) Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Besides disabling the buttons, this sets BootInProgress, which blocks closing and turns
    ''' Close into an abort, and clears AbortedByUser so a stale abort is not carried into the new
    ''' run.
    ''' </summary>
    Private Function DisableButtons() As Boolean
        BootInProgress = True
        AbortedByUser = False

        btnId.Enabled = False
        btnVerify.Enabled = False
        btnProgram.Enabled = False
        btnReset.Enabled = False
        btnActivate.Enabled = False
        btnRead.Enabled = False
        btnClose.Text = String_LMsg(8)
    End Function

    ''' <summary>
    ''' Clears BootInProgress and AbortedByUser and restores the Close label, undoing
    ''' DisableButtons.
    ''' </summary>
    Private Function EnableButtons() As Boolean
        BootInProgress = False
        AbortedByUser = False

        btnId.Enabled = True
        btnVerify.Enabled = True
        btnProgram.Enabled = True
        btnActivate.Enabled = True
        btnRead.Enabled = True
        btnReset.Enabled = True
        btnClose.Text = String_LMsg(7)
    End Function

    ''' <summary>
    ''' Unlike DisableButtons, this leaves BootInProgress untouched and disables Close outright, so
    ''' no abort can be requested during the remote activation sequence.
    ''' </summary>
    Private Function DisableButtonsHsyco() As Boolean
        btnActivate.Enabled = False
        btnId.Enabled = False
        btnProgram.Enabled = False
        btnReset.Enabled = False
        btnVerify.Enabled = False
        btnRead.Enabled = False

        btnClose.Enabled = False
    End Function

    Private Function EnableButtonsHsyco() As Boolean
        btnActivate.Enabled = True
        btnId.Enabled = True
        btnProgram.Enabled = True
        btnReset.Enabled = True
        btnVerify.Enabled = True
        btnRead.Enabled = True

        btnClose.Enabled = True
    End Function
#End Region

End Class
