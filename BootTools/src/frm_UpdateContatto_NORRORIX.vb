''' <summary>
''' Drives firmware boot work for the selected module (SelectedMod) from this dialog: identifying
''' the module and its firmware revision, deciding whether a boot may start, activating the boot
''' loader, programming with optional verification, and resetting. Each button handler locks the
''' driver with SetLock on the form handle and disables the buttons. It then calls into
''' mod_BootContatto_NORRORIX, and afterwards re-enables the buttons and unlocks. Identify, activate
''' and program share the FwRevString global: identify builds the previous or new version text, and
''' program appends the outcome and writes it to the boot log. When the remote interface is Webcon,
''' operations first stop the remote side, wait six seconds and start tmr_Webcon, then restart the
''' remote side when done.
''' </summary>
Public Class frm_UpdateContatto_NORRORIX
    ''' <summary>
    ''' Return codes of CheckFlash, kept in BootMode: BOOT_NO ends activation, BOOT_YES boots with
    ''' status messages, and BOOT_TEST boots but shows no failure message.
    ''' </summary>
    Const BOOT_NO As Integer = 0
    Const BOOT_YES As Integer = 1
    Const BOOT_TEST As Integer = 2

    ''' <summary>
    ''' BootMode holds the CheckFlash result across the boot call, so the failure branches can tell
    ''' whether a message should be shown.
    ''' </summary>
    Dim BootMode As Integer, FwVersion As Integer

    ''' <summary>
    ''' Raises the dialog above other windows each time it is activated.
    ''' </summary>
    Private Sub Frm_UpdateContatto_NORRORIX_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        BringToFront()
    End Sub
    ''' <summary>
    ''' Fills the controls from SelectedMod and the StartAdd/StopAdd globals, then disables the main
    ''' menu, which FormClosing re-enables.
    ''' </summary>
    Private Sub Frm_UpdateContatto_NORRORIX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ''''''''''''''''''''''''''''''''''''''''''''''
        '   Translate Routine on Load
        ' ''''''''''''''''''''''''''''''''''''''''''''''
        SetLanguage("BootTools", Me, Nothing, Nothing, Nothing, Nothing, Me.ttp_UpdateContatto_NORRORIX)

        lblStatus.Text = "BootTools - Ver " & Windows.Forms.Application.ProductVersion & String_Warnings(1)


        ' Test mode makes the address range fields editable and shows the verify button, verify
        ' checkbox and error counter, which otherwise stay as designed.
        If TestMode = True Then
            Me.txtStartAdd.ReadOnly = False
            Me.txtStopAdd.ReadOnly = False

            Me.btnVerify.Visible = True

            Me.chkVerify.Visible = True

            Me.lblErr.Text = "0"
            Me.lblErr.Visible = True
        End If


        ' Type code 0 selects optOut and 1 selects optIn; any other code leaves both options
        ' untouched.
        If SelectedMod.Module_Structure.Module_TypeCode = 0 Then
            optOut.Checked = True
        ElseIf SelectedMod.Module_Structure.Module_TypeCode = 1 Then
            optIn.Checked = True
        End If


        txtAddress.Text = Format(SelectedMod.Module_Structure.Module_Address, "")

        ' Address 0 together with module ID 1 makes the address field read-only; any other pair
        ' stays editable.
        If SelectedMod.Module_Structure.Module_Address = 0 And SelectedMod.Module_Structure.Module_ID = 1 Then txtAddress.ReadOnly = True

        pbStatus.Value = 0


        ' StopAdd is one past the last address, so the field shows the inclusive end: StopAdd =
        ' &H8000 displays 7FFF. The LostFocus handler keeps the same minus-one offset.
        txtStartAdd.Text = Hex(StartAdd)
        txtStopAdd.Text = Hex(StopAdd - 1)


        BringToFront()

        mod_PublicFunctions.MenuDisable()
    End Sub
    ''' <summary>
    ''' Closing is refused while BootInProgress is True (set by DisableButtons), so program and
    ''' verify cannot be cut short by closing; only an allowed close re-enables the main menu.
    ''' </summary>
    Private Sub Frm_UpdateContatto_NORRORIX_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If BootInProgress = True Then
            e.Cancel = True
        Else
            mod_PublicFunctions.MenuEnable()
        End If
    End Sub
    ''' <summary>
    ''' Sets the shared WebconTick flag on each interval; the timer is enabled only between the
    ''' forced remote stop and the restart done by reset, verify and program.
    ''' </summary>
    Private Sub Tmr_Webcon_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_Webcon.Tick
        WebconTick = True
    End Sub


#Region " Private Functions "
    ''' <summary>
    ''' While BootInProgress is set, the Close button, relabelled by DisableButtons, only requests
    ''' an abort through AbortedByUser; otherwise it closes the form. DisableButtonsRenlato disables
    ''' this button instead, so identify, reset and activate offer no abort.
    ''' </summary>
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If BootInProgress = True Then
            AbortedByUser = True
        Else
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Queries the module, shows its name and version, checks the revision and records it in
    ''' FwRevString. The reply carries the module ID in the low byte and two version digits in bits
    ''' 8-11 and 12-15; 0 means no reply. It locks and disables buttons itself and re-enables them
    ''' on exit, so callers that need buttons kept disabled must disable them again.
    ''' </summary>
    Private Sub BtnId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnId.Click
        Dim CheckFwRev As Integer
        Dim Device_Name As String = ""

        lblStatus.Text = String_Warnings(4)

        GalvaFen.clsDriver.SetLock(Me.Handle)

        DisableButtonsRenlato()


        ' Address 0 is queried with PHXTIDRequest, any other address with ModuleIDRequest.
        If SelectedMod.Module_Structure.Module_Address = 0 Then
            CheckFwRev = mod_BootContatto_NORRORIX.PHXTIDRequest(Me.Handle)

        Else
            CheckFwRev = mod_BootContatto_NORRORIX.ModuleIDRequest(Me.Handle)

        End If


        If CheckFwRev <> 0 Then
            ' Bus_Type 1 names the module from Contatto_Structure and Bus_Type 0 from
            ' Domino_Structure; any other bus type updates no status text, but FwRevString is
            ' still built below.
            If SelectedMod.Module_Structure.Bus_Type = 1 Then
                ' At address 0 the reply's ID byte is not compared; the name is looked up with ID
                ' 1.
                If SelectedMod.Module_Structure.Module_Address = 0 Then
                    Device_Name = GetModuleNameFromID(1)

                    ' Reply &H1205 shows version 2.1: (reply \ 256) And 15 gives 2 and (reply \
                    ' 4096) And 15 gives 1, each prefixed with &H and parsed by Val.
                    lblStatus.Text = Device_Name & " - Fw Ver. " & Format(Val("&H" & (CheckFwRev \ (2 ^ 8) And 15)), "") & "." & Format(Val("&H" & (CheckFwRev \ (2 ^ 12) And 15)), "")

                    ' Packs the two digits into one byte, first digit high: for &H1205, (&H200 \
                    ' 16) Or (&H1000 \ 4096) = &H20 Or 1 = &H21. The Boolean result is ignored
                    ' here, so only the status text and any test-mode prompt have an effect.
                    TestingFwRev(((CheckFwRev And &HF * 2 ^ 8) \ (2 ^ 4)) Or ((CheckFwRev And &HF * 2 ^ 12) \ (2 ^ 12)))


                Else
                    ' Away from address 0 the reply's low byte must equal the expected Module_ID;
                    ' otherwise String_Errors(24) is shown with the typed address.
                    If CByte(CheckFwRev And 255) = SelectedMod.Module_Structure.Module_ID Then
                        Device_Name = GetModuleNameFromID(CByte(CheckFwRev And 255))

                        lblStatus.Text = Device_Name & " - Fw Ver. " & Format(Val("&H" & (CheckFwRev \ (2 ^ 8) And 15)), "") & "." & Format(Val("&H" & (CheckFwRev \ (2 ^ 12) And 15)), "")

                        TestingFwRev(((CheckFwRev And &HF * 2 ^ 8) \ (2 ^ 4)) Or ((CheckFwRev And &HF * 2 ^ 12) \ (2 ^ 12)))

                    Else
                        lblStatus.Text = String_Errors(24) & txtAddress.Text

                    End If
                End If

            ElseIf SelectedMod.Module_Structure.Bus_Type = 0 Then
                If SelectedMod.Module_Structure.Module_Address = 0 Then
                    Device_Name = GetModuleNameFromID2(1)

                    lblStatus.Text = Device_Name & " - Fw Ver. " & Format(Val("&H" & (CheckFwRev \ (2 ^ 8) And 15)), "") & "." & Format(Val("&H" & (CheckFwRev \ (2 ^ 12) And 15)), "")

                    TestingFwRev(((CheckFwRev And &HF * 2 ^ 8) \ (2 ^ 4)) Or ((CheckFwRev And &HF * 2 ^ 12) \ (2 ^ 12)))


                Else
                    If CByte(CheckFwRev And 255) = SelectedMod.Module_Structure.Module_ID Then
                        Device_Name = GetModuleNameFromID2(CByte(CheckFwRev And 255))

                        lblStatus.Text = Device_Name & " - Fw Ver. " & Format(Val("&H" & (CheckFwRev \ (2 ^ 8) And 15)), "") & "." & Format(Val("&H" & (CheckFwRev \ (2 ^ 12) And 15)), "")

                        TestingFwRev(((CheckFwRev And &HF * 2 ^ 8) \ (2 ^ 4)) Or ((CheckFwRev And &HF * 2 ^ 12) \ (2 ^ 12)))

                    Else
                        lblStatus.Text = String_Errors(24) & txtAddress.Text

                    End If
                End If

            End If

            ' The first successful identify starts the log line with the previous version, and a
            ' later one, as after programming, appends the new version, e.g. "name (Prev. FW Ver.
            ' 2.1) ---> (New FW Ver. 2.2)" before the result text.
            If FwRevString Is Nothing Then
                FwRevString = SelectedMod.Module_Structure.Module_Name & " (Prev. FW Ver. " & Format(Val("&H" & (CheckFwRev \ (2 ^ 8) And 15)), "") & "." & Format(Val("&H" & (CheckFwRev \ (2 ^ 12) And 15)), "") & ") ---> "
            Else
                FwRevString &= "(New FW Ver. " & Format(Val("&H" & (CheckFwRev \ (2 ^ 8) And 15)), "") & "." & Format(Val("&H" & (CheckFwRev \ (2 ^ 12) And 15)), "") & ")"
            End If


        Else
            ' No reply replaces any existing FwRevString with an unknown-version entry.
            FwRevString = SelectedMod.Module_Structure.Module_Name & " (" & String_Errors(12) & " Prev. FW Ver. #.#) ---> "

        End If

        EnableButtonsRenlato()
        GalvaFen.clsDriver.SetUnlock(Me.Handle)
    End Sub
    ''' <summary>
    ''' Returns whether a boot may go ahead for the packed version byte. When CheckModuleFwRev
    ''' rejects it, test mode asks the user and a Yes overrides; outside test mode the rejection
    ''' stands. The parameter hides the FwVersion field.
    ''' </summary>
    Private Function TestingFwRev(ByVal FwVersion As Integer) As Boolean
        Dim OutResponse As Microsoft.VisualBasic.MsgBoxResult

        If CheckModuleFwRev(FwVersion) = False Then
            If TestMode Then
                OutResponse = MsgBox(String_Warnings(62), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "BootTools")

                If OutResponse = MsgBoxResult.Yes Then
                    lblStatus.Text = String_Warnings(14)

                    Return True
                Else
                    lblStatus.Text = String_Warnings(63)

                    Return False
                End If

            Else
                lblStatus.Text = String_Warnings(63)

                Return False
            End If
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' On a successful ResetDevice this also resets the dsPIC at address 0, and over Webcon it
    ''' stops the tick timer and restarts the remote side; a failed reset skips both.
    ''' </summary>
    Private Sub BtnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        lblStatus.Text = String_Warnings(30)

        GalvaFen.clsDriver.SetLock(Me.Handle)
        DisableButtonsRenlato()

        If mod_BootContatto_NORRORIX.ResetDevice(Me.Handle) Then
            If SelectedMod.Module_Structure.Module_Address = 0 Then mod_BootContatto_NORRORIX.ResetdsPIC(Me.Handle)

            ''''''''''''''''''''''''''''''''
            'RESTART DS_PIC
            ''''''''''''''''''''''''''''''''
            If StrComp(GalvaFen.clsDriver.RemoteIPInterface, "Webcon", CompareMethod.Text) = 0 Then
                tmr_Webcon.Enabled = False
                NORRORIX_BootHsyco_StopStart(Nothing, True)
            End If
        End If

        EnableButtonsRenlato()
        GalvaFen.clsDriver.SetUnlock(Me.Handle)
    End Sub
    ''' <summary>
    ''' Uses CheckFlash to decide whether a boot is allowed, then sends the boot command to address
    ''' 0 with BootPHXT or to a field module with BootField. BOOT_NO re-enables the buttons and
    ''' stops, while BOOT_TEST carries on without the boot status text.
    ''' </summary>
    Private Sub BtnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        lblErr.Text = "0"

        DisableButtonsRenlato()

        BootMode = CheckFlash()

        Select Case BootMode
            Case BOOT_NO
                EnableButtonsRenlato()
                Exit Sub

            Case BOOT_YES
                lblStatus.Text = String_Warnings(5)

            Case BOOT_TEST

        End Select
        '''''''''''''''''''''''''''''''''''''''''''


        GalvaFen.clsDriver.SetLock(Me.Handle)
        ' Clears the log text so the identify call below starts a fresh "Prev. FW Ver." entry.
        FwRevString = Nothing


        ''''''''''''''''''''''''''''''''''''
        'FORCED RESTART DS_PIC - 6 sec
        ''''''''''''''''''''''''''''''''''''
        If StrComp(GalvaFen.clsDriver.RemoteIPInterface, "Webcon", CompareMethod.Text) = 0 Then
            ' Over Webcon the remote side is stopped and the UI thread blocks for six seconds,
            ' with ComTimeout raised to 6500. The tick timer is then started, and verify and
            ' program later read it as a sign that the stop has already happened.
            lblStatus.Text = String_Warnings(48)

            GalvaFen.clsDriver.ComTimeout = 6500

            NORRORIX_BootHsyco_StopStart(Me.Handle, False)
            Threading.Thread.Sleep(6000)

            tmr_Webcon.Enabled = True

        End If
        ''''''''''''''''''''''''''''''''''''''


        If mod_Public.McpDfcp_18F_FW_Rev <> &HF03I Then
            ' Identify runs unless the global revision equals &HF03; the same value also skips the
            ' address-0 boot below with String_Warnings(19).
            BtnId_Click(sender, e)

        End If


        ' BtnId_Click re-enabled the buttons on exit, so they are disabled again; the thread then
        ' sleeps two seconds before booting.
        DisableButtonsRenlato()
        System.Threading.Thread.Sleep(2000)
        lblStatus.Text = String_Warnings(5)


        If SelectedMod.Module_Structure.Module_Address = 0 Then
            If mod_Public.McpDfcp_18F_FW_Rev <> &HF03I Then
                ' The success branch is empty: only a failure changes the status, and in BOOT_TEST
                ' not even that.
                If mod_BootContatto_NORRORIX.BootPHXT(Me.Handle) Then
                Else
                    If BootMode <> BOOT_TEST Then
                        lblStatus.Text = String_Warnings(40)

                    End If

                End If

            Else
                lblStatus.Text = modLanguage.String_Warnings(19)

            End If

        Else
            ' Non-zero addresses use BootField, with the same failure handling.
            If mod_BootContatto_NORRORIX.BootField(Me.Handle) Then
            Else
                If BootMode <> BOOT_TEST Then
                    lblStatus.Text = String_Warnings(41)
                End If

            End If

        End If

        EnableButtonsRenlato()
        GalvaFen.clsDriver.SetUnlock(Me.Handle)

    End Sub
    Private Sub BtnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
    End Sub

    ''' <summary>
    ''' Verifies the device contents. The VerifyDevice result is not used here, and the remote side
    ''' is always restarted afterwards.
    ''' </summary>
    Private Sub BtnVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerify.Click
        DisableButtons()
        GalvaFen.clsDriver.SetLock(Me.Handle)

        ''''''''''''''''''''''''''''''''''''''''''''''
        'FORCED RESTART
        ''''''''''''''''''''''''''''''''''''''''''''''
        If StrComp(GalvaFen.clsDriver.RemoteIPInterface, "Webcon", CompareMethod.Text) = 0 Then
            ' An enabled timer means the remote side is already stopped, so the six-second stop is
            ' made only once.
            If tmr_Webcon.Enabled = False Then
                lblStatus.Text = String_Warnings(48)

                NORRORIX_BootHsyco_StopStart(Me.Handle, False)
                Threading.Thread.Sleep(6000)

                tmr_Webcon.Enabled = True
            End If

        End If
        ''''''''''''''''''''''''''''''''''''''''''''''


        mod_BootContatto_NORRORIX.VerifyDevice(Me.Handle)

        ''''''''''''''''''''''''''''''''''''''''''''''
        'RESTART DS_PIC
        ''''''''''''''''''''''''''''''''''''''''''''''
        If StrComp(GalvaFen.clsDriver.RemoteIPInterface, "Webcon", CompareMethod.Text) = 0 Then
            tmr_Webcon.Enabled = False
            NORRORIX_BootHsyco_StopStart(Nothing, True)
        End If
        ''''''''''''''''''''''''''''''''''''''''''''''

        GalvaFen.clsDriver.SetUnlock(Me.Handle)
        EnableButtons()
    End Sub

    ''' <summary>
    ''' Programs the module in order: ValidateFLASH(False), ProgramDevice, VerifyDevice when
    ''' chkVerify is ticked, then ValidateFLASH(True). Full success resets the module, waits,
    ''' identifies again to append the new version and appends String_Warnings(43). Any failed step
    ''' appends String_Warnings(44). The line is then logged and FwRevString cleared.
    ''' </summary>
    Private Sub BtnProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgram.Click
        ' Without an earlier identify the log line would lack the previous version, so one runs
        ' first; it takes and releases its own lock before the lock below.
        If FwRevString Is Nothing Then
            BtnId_Click(sender, e)
        End If

        lblErr.Text = "0"
        GalvaFen.clsDriver.SetLock(Me.Handle)
        DisableButtons()

        ''''''''''''''''''''''''''''''''''''''''''''''
        'FORCED RESTART - 6 secs.
        ''''''''''''''''''''''''''''''''''''''''''''''
        If StrComp(GalvaFen.clsDriver.RemoteIPInterface, "Webcon", CompareMethod.Text) = 0 Then
            ' As in verify, the stop is skipped when an earlier activate or verify left the timer
            ' enabled.
            If tmr_Webcon.Enabled = False Then
                lblStatus.Text = String_Warnings(48)

                GalvaFen.clsDriver.ComTimeout = 6500

                NORRORIX_BootHsyco_StopStart(Me.Handle, False)
                Threading.Thread.Sleep(6000)
                tmr_Webcon.Enabled = True

            End If

        End If
        ''''''''''''''''''''''''''''''''''''''''''''''

        If mod_BootContatto_NORRORIX.ValidateFLASH(False, Me.Handle) Then
            If mod_BootContatto_NORRORIX.ProgramDevice(Me.Handle) Then
                'SE VERIFICA E ABILITATA
                If chkVerify.Checked = True Then
                    If mod_BootContatto_NORRORIX.VerifyDevice(Me.Handle) Then
                        If mod_BootContatto_NORRORIX.ValidateFLASH(True, Me.Handle) Then
                            ' The lock is released before BtnReset_Click, which takes and releases
                            ' its own. Reset and identify both call EnableButtonsRenlato, so the
                            ' buttons are enabled again until EnableButtons runs at the end.
                            GalvaFen.clsDriver.SetUnlock(Me.Handle)
                            BtnReset_Click(sender, e)

                            'RITARDO PER RESET
                            WaitForReset(1000)

                            ' This identify appends the "New FW Ver." part, since FwRevString is
                            ' already set.
                            BtnId_Click(sender, e)

                            FwRevString &= String_Warnings(43)

                        Else
                            FwRevString &= String_Warnings(44)

                        End If
                    Else
                        FwRevString &= String_Warnings(44)

                    End If
                Else
                    ' Without verification the flow is the same minus VerifyDevice.
                    If mod_BootContatto_NORRORIX.ValidateFLASH(True, Me.Handle) Then
                        GalvaFen.clsDriver.SetUnlock(Me.Handle)
                        BtnReset_Click(sender, e)

                        'RITARDO PER RESET
                        WaitForReset(1000)

                        BtnId_Click(sender, e)

                        FwRevString &= String_Warnings(43)

                    Else
                        'Errore Durante Verifica dei Dati
                        FwRevString &= String_Warnings(44)

                    End If
                End If

            Else
                'Errore Durante Programmazione
                FwRevString &= String_Warnings(44)

            End If

        Else
            'Errore Durante Verifica Dati File/Dispositivo
            FwRevString &= String_Warnings(44)

        End If

        '''''''''''''''''''''''''''''''''''''''''

        If StrComp(GalvaFen.clsDriver.RemoteIPInterface, "Webcon", CompareMethod.Text) = 0 Then
            ' The remote side is restarted whatever the outcome.
            tmr_Webcon.Enabled = False
            NORRORIX_BootHsyco_StopStart(Nothing, True)
        End If


        ' The finished line goes to the boot log and is then cleared, so the next program starts a
        ' new entry.
        Write_Boot_LogFile(FwRevString)
        FwRevString = Nothing

        GalvaFen.clsDriver.SetUnlock(Me.Handle)
        EnableButtons()
    End Sub

    ''' <summary>
    ''' Selecting all text on focus or click lets a typed value replace the old one.
    ''' </summary>
    Private Sub Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartAdd.GotFocus, txtStopAdd.GotFocus, txtAddress.GotFocus
        CType(sender, System.Windows.Forms.TextBox).SelectAll()
    End Sub
    ''' <summary>
    ''' Keys that InputHexDigit accepts pass through; any other key is swallowed by setting Handled.
    ''' </summary>
    Private Sub TxtStartAdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStartAdd.KeyPress
        If InputHexDigit(Asc(e.KeyChar)) = True Then
            Exit Sub
        End If

        e.Handled = True
    End Sub
    ''' <summary>
    ''' Empty input restores the current StartAdd. The typed hex value goes to GenerateStartAdd with
    ''' 4 for PIC codes below 512 and with 64 for codes 512 to 767. For code 768 or above, StartAdd
    ''' is left unchanged and the text is not rewritten.
    ''' </summary>
    Private Sub TxtStartAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartAdd.LostFocus
        If txtStartAdd.Text.Length = 0 Then txtStartAdd.Text = Hex(StartAdd)
        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < 512 Then
            StartAdd = GenerateStartAdd("&H" & txtStartAdd.Text, 4, 1)
            txtStartAdd.Text = Hex(StartAdd)

        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < 768 Then
            StartAdd = GenerateStartAdd("&H" & txtStartAdd.Text, 64, 1)
            txtStartAdd.Text = Hex(StartAdd)

        End If
    End Sub
    Private Sub Txt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtStartAdd.MouseDown, txtStopAdd.MouseDown
        CType(sender, System.Windows.Forms.TextBox).SelectAll()
    End Sub
    Private Sub TxtStopAdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStopAdd.KeyPress
        If InputHexDigit(Asc(e.KeyChar)) = True Then
            Exit Sub
        End If

        e.Handled = True
    End Sub
    ''' <summary>
    ''' Works like the start field, but empty input restores StopAdd - 1 and the new StopAdd is
    ''' shown minus one, keeping StopAdd exclusive.
    ''' </summary>
    Private Sub TxtStopAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStopAdd.LostFocus
        If txtStopAdd.Text.Length = 0 Then txtStopAdd.Text = Hex(StopAdd - 1)
        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < 512 Then
            StopAdd = GenerateStopAdd("&H" & txtStopAdd.Text, 4, 1, False)
            txtStopAdd.Text = Hex(StopAdd - 1)

        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < 768 Then
            StopAdd = GenerateStopAdd("&H" & txtStopAdd.Text, 64, 1, False)
            txtStopAdd.Text = Hex(StopAdd - 1)

        End If
    End Sub

    ''' <summary>
    ''' Only keys accepted by InputDigit are kept, so the address is typed in decimal.
    ''' </summary>
    Private Sub TxtAddress_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddress.KeyPress
        If InputDigit(Asc(e.KeyChar)) = True Then
            Exit Sub
        End If

        e.Handled = True
    End Sub
    ''' <summary>
    ''' Empty input becomes 1 and values above 127 become 127 (e.g. "300" becomes "127"), so
    ''' digit-only text gives CByte 0 to 127. The value is written straight into SelectedMod.
    ''' </summary>
    Private Sub TxtAddress_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress.LostFocus
        If txtAddress.Text.Length > 0 Then
            If Val(txtAddress.Text) > 127 Then txtAddress.Text = "127"
        Else
            txtAddress.Text = "1"
        End If

        SelectedMod.Module_Structure.Module_Address = CByte(txtAddress.Text)
    End Sub

    ''' <summary>
    ''' Returns the name of the first Contatto_Structure entry whose ID, file name and name all
    ''' match the reply ID and SelectedMod; no match gives an empty string, which then leads the
    ''' status text.
    ''' </summary>
    Function GetModuleNameFromID(ByVal IDCode As Byte) As String
        Dim Count As Integer

        For Count = 0 To UBound(Contatto_Structure.Module_Structure)
            If Contatto_Structure.Module_Structure(Count).Module_ID = IDCode Then
                If Contatto_Structure.Module_Structure(Count).Module_FileName = SelectedMod.Module_Structure.Module_FileName Then
                    If Contatto_Structure.Module_Structure(Count).Module_Name = SelectedMod.Module_Structure.Module_Name Then
                        Return Contatto_Structure.Module_Structure(Count).Module_Name
                    End If
                End If
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Same search over Domino_Structure, but matching only ID and name.
    ''' </summary>
    Function GetModuleNameFromID2(ByVal IDCode As Byte) As String
        Dim Count As Integer

        For Count = 0 To UBound(Domino_Structure.Module_Structure)
            If Domino_Structure.Module_Structure(Count).Module_ID = IDCode Then
                If Domino_Structure.Module_Structure(Count).Module_Name = SelectedMod.Module_Structure.Module_Name Then
                    Return Domino_Structure.Module_Structure(Count).Module_Name
                End If
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Classifies whether a boot may start. At address 0, a module ID whose low byte is not 1 gives
    ''' BOOT_NO, or BOOT_TEST in test mode. Otherwise a matching PHXTIDRequest reply gives BOOT_YES
    ''' if the firmware check passes, and no reply (0) also gives BOOT_YES. At other addresses a
    ''' successful ResetDevice gives BOOT_NO, and only a matching ModuleIDRequest reply that passes
    ''' the firmware check gives BOOT_YES.
    ''' </summary>
    Private Function CheckFlash() As Integer
        Dim CurrentInput As Integer
        Dim Device_Name As String = ""

        lblStatus.Text = String_Warnings(42)

        If SelectedMod.Module_Structure.Module_Address = 0 Then
            If (SelectedMod.Module_Structure.Module_ID And 255) <> 1 Then
                If TestMode = False Then
                    'NO BOOT
                    lblStatus.Text = String_Warnings(32)

                    Return BOOT_NO
                Else
                    'TEST BOOT:
                    lblStatus.Text = String_Warnings(31)

                    Return BOOT_TEST

                End If

            Else
                lblStatus.Text = String_Warnings(4)

                CurrentInput = mod_BootContatto_NORRORIX.PHXTIDRequest(Me.Handle)
                If CurrentInput <> 0 Then
                    If (CurrentInput And 255) = (SelectedMod.Module_Structure.Module_ID And 255) Then
                        ' Same version packing as BtnId_Click: reply &H1205 is tested as &H21.
                        If TestingFwRev(((CurrentInput And &HF * 2 ^ 8) \ (2 ^ 4)) Or ((CurrentInput And &HF * 2 ^ 12) \ (2 ^ 12))) = True Then Return BOOT_YES Else Return BOOT_NO

                    Else
                        ' An ID mismatch is accepted only in test mode, and then as BOOT_TEST if
                        ' the firmware check passes.
                        If TestMode = True Then
                            lblStatus.Text = String_Warnings(13) & RightStr("0000" & Hex(CurrentInput), 4) & " - 0x" & RightStr("0000" & Hex(SelectedMod.Module_Structure.Module_ID), 4) & String_Warnings(14)

                            If TestingFwRev(((CurrentInput And &HF * 2 ^ 8) \ (2 ^ 4)) Or ((CurrentInput And &HF * 2 ^ 12) \ (2 ^ 12))) = True Then Return BOOT_TEST Else Return BOOT_NO

                        Else
                            ' When Module_ID is exactly 1, a mismatched reply still boots if the
                            ' firmware passes; otherwise the mismatch message is shown and BOOT_NO
                            ' returned.
                            If SelectedMod.Module_Structure.Module_Address = 0 Then
                                If SelectedMod.Module_Structure.Module_ID = 1 Then
                                    If TestingFwRev(((CurrentInput And &HF * 2 ^ 8) \ (2 ^ 4)) Or ((CurrentInput And &HF * 2 ^ 12) \ (2 ^ 12))) = True Then Return BOOT_YES Else Return BOOT_NO

                                End If
                            End If

                            'NO BOOT
                            lblStatus.Text = String_Warnings(13) & RightStr("0000" & Hex(CurrentInput), 4) & " - 0x" & RightStr("0000" & Hex(SelectedMod.Module_Structure.Module_ID), 4) & String_Warnings(38)

                            Return BOOT_NO

                        End If
                    End If
                Else
                    ' No reply at address 0 still allows the boot.
                    lblStatus.Text = String_Warnings(2)

                    Return BOOT_YES

                End If
            End If

        Else


            ' At a field address, a module that accepts the reset is not booted.
            If mod_BootContatto_NORRORIX.ResetDevice(Me.Handle) Then
                'NO BOOT
                lblStatus.Text = String_Warnings(39)

                Return BOOT_NO

            Else
                lblStatus.Text = String_Warnings(4)

                CurrentInput = mod_BootContatto_NORRORIX.ModuleIDRequest(Me.Handle)
                If CurrentInput <> 0 Then
                    If (CurrentInput And 255) = (SelectedMod.Module_Structure.Module_ID And 255) Then
                        If TestingFwRev(((CurrentInput And &HF * 2 ^ 8) \ (2 ^ 4)) Or ((CurrentInput And &HF * 2 ^ 12) \ (2 ^ 12))) = True Then Return BOOT_YES Else Return BOOT_NO

                    Else
                        If TestMode = True Then
                            lblStatus.Text = String_Warnings(13) & RightStr("0000" & Hex(CurrentInput), 4) & " - 0x" & RightStr("0000" & Hex(SelectedMod.Module_Structure.Module_ID), 4) & String_Warnings(14)

                            If TestingFwRev(((CurrentInput And &HF * 2 ^ 8) \ (2 ^ 4)) Or ((CurrentInput And &HF * 2 ^ 12) \ (2 ^ 12))) = True Then Return BOOT_TEST Else Return BOOT_NO

                        Else
                            lblStatus.Text = String_Warnings(13) & RightStr("0000" & Hex(CurrentInput), 4) & " - 0x" & RightStr("0000" & Hex(SelectedMod.Module_Structure.Module_ID), 4) & String_Warnings(38)

                        End If
                    End If

                Else
                    lblStatus.Text = String_Warnings(2)

                End If

                ' Reached by every path here that has not returned, including no reply and an ID
                ' mismatch outside test mode.
                Return BOOT_NO
            End If
        End If

    End Function

    ''' <summary>
    ''' Marks a boot in progress for FormClosing and BtnClose_Click and clears any old abort
    ''' request. Close stays enabled but is relabelled as the abort control.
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
    ''' Reverses DisableButtons, clearing BootInProgress and AbortedByUser.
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
    ''' Unlike DisableButtons, this also disables Close and leaves BootInProgress and AbortedByUser
    ''' untouched.
    ''' </summary>
    Private Function DisableButtonsRenlato() As Boolean
        btnActivate.Enabled = False
        btnId.Enabled = False
        btnProgram.Enabled = False
        btnReset.Enabled = False
        btnVerify.Enabled = False
        btnRead.Enabled = False

        btnClose.Enabled = False

    End Function
    ''' <summary>
    ''' Re-enables every button including Close without changing the boot flags.
    ''' </summary>
    Private Function EnableButtonsRenlato() As Boolean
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
