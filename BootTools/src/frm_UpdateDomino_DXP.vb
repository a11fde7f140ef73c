''' <summary>
''' A firmware update dialog for the selected module that picks one of two boot paths from its
''' Module_ID and Boot_Protocol. Module 111 with Boot_Protocol at or above &amp;H80 uses the
''' NORRORIX PIC18F routines; every other module goes through Start_BootDominoBus. DisableButtons
''' and EnableButtons bracket the Program and Verify operations. The shared BootInProgress flag then
''' blocks the form from closing and turns Close into an abort request through AbortedByUser.
''' FwRevString collects the ID reply and the result text that is logged. The address boxes accept
''' only hex digits and snap StartAdd and StopAdd to page boundaries when they lose focus.
''' </summary>
Public Class frm_UpdateDomino_DXP

#Region " Form "
    Private Sub Frm_UpdateDomino_DXP_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        BringToFront()
    End Sub

    Private Sub Frm_UpdateDomino_DXP_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetLanguage("BootTools", Me, Nothing, Nothing, Nothing, Nothing, ttp_UpdateDominoDFX)

        lblStatus.Text = "BootTools - Ver " & Application.ProductVersion & String_Warnings(1)
        ' In test mode the range boxes become editable and the error counter label appears
        ' starting at zero; otherwise they keep their designer settings.
        If TestMode Then
            txtStartAdd.ReadOnly = False
            txtStopAdd.ReadOnly = False

            lblErr.Text = "0"
            lblErr.Visible = True
        End If


        ' Format with no format string renders the numeric address as plain text.
        txtAddress.Text = Format(SelectedMod.Module_Structure.Module_Address)

        ' These five module IDs have no bus address, so the address field and its label are
        ' hidden. Only ID 111 on the new boot protocol then gets the extra Id, Activate and Reset
        ' buttons.
        If SelectedMod.Module_Structure.Module_ID = 31 _
            Or SelectedMod.Module_Structure.Module_ID = 239 _
            Or SelectedMod.Module_Structure.Module_ID = 240 _
            Or SelectedMod.Module_Structure.Module_ID = 143 _
            Or SelectedMod.Module_Structure.Module_ID = 111 Then
            '------------------------------------------------------------------------------------------------------------
            '           NO ADDRESS - NORRORIX
            '------------------------------------------------------------------------------------------------------------
            txtAddress.Visible = False
            lblAddress.Visible = False
            ' Boot_Protocol &H80 counts as new boot and &H7F as old; And evaluates both sides,
            ' which is harmless for these plain comparisons.
            If SelectedMod.Module_Structure.Module_ID = 111 And SelectedMod.Module_Structure.Boot_Protocol >= &H80 Then
                '           NO ADDRESS - NORRORIX - DXP3 NEW BOOT
                btnId.Visible = True
                btnActivate.Visible = True
                btnReset.Visible = True
                If TestMode Then
                    btnVerify.Visible = True
                    chkVerify.Visible = True
                End If
            Else
                '           NO ADDRESS - NORRORIX - DXP3 OLD BOOT
                btnId.Top = btnProgram.Top
                btnClose.Top = btnProgram.Top
                fra_Update_Fw.Height -= btnId.Height + 5
                Height -= btnId.Height + 5
            End If
        Else
            ' Modules with a bus address use the same compacted layout as the old DXP3 boot.
            btnId.Top = btnProgram.Top
            btnClose.Top = btnProgram.Top
            fra_Update_Fw.Height -= btnId.Height + 5
            Height -= btnId.Height + 5
        End If

        pbStatus.Value = 0
        ' The range boxes show the shared StartAdd and StopAdd in hexadecimal.
        txtStartAdd.Text = Hex(StartAdd)
        txtStopAdd.Text = Hex(StopAdd)

        BringToFront()
        ' MenuDisable here is paired with MenuEnable in FormClosing, which runs only when the
        ' close is not cancelled.
        MenuDisable()
    End Sub

    Private Sub Frm_UpdateDomino_DXP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' While a boot runs the close is refused and the menu stays disabled; EnableButtons clears
        ' the flag afterwards.
        If BootInProgress Then
            e.Cancel = True
        Else
            MenuEnable()
        End If
    End Sub
#End Region

#Region " Buttons "
    Private Sub Cmd_Close_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' During a boot, Close (retitled by DisableButtons) only raises AbortedByUser instead of
        ' closing the form.
        If BootInProgress Then
            AbortedByUser = True
        Else
            Me.Close()
        End If
    End Sub

    Private Sub BtnProgram_Click(sender As Object, e As EventArgs) Handles btnProgram.Click
        DisableButtons()
        lblErr.Text = "0"

        ' The NORRORIX path applies only to Module_ID 111 with Boot_Protocol at or above &H80. Every
        ' other module takes the DominoBus path below.
        If SelectedMod.Module_Structure.Module_ID = 111 And SelectedMod.Module_Structure.Boot_Protocol >= &H80 Then
            '--------------------------------------------------------------------------------------------------------------------------------------------------------------
            '                                               DXP3 NEW BOOT METHOD - NORRORIX
            '--------------------------------------------------------------------------------------------------------------------------------------------------------------
            If FwRevString Is Nothing Then
                NORRORIX_ID_OldRequest_PIC18F()
            End If

            ' Each stage runs only if the previous one returned True. Any failure appends
            ' String_Warnings(44), and full success appends String_Warnings(43). Checksum
            ' validation runs with False before programming and with True afterwards.
            If NORRORIX_ValidateChkFLASH_PIC18F(Me.Handle, False) Then
                If NORRORIX_ProgramFLASH_PIC18F(Me.Handle) Then
                    If chkVerify.Checked Then
                        If NORRORIX_VerifyFLASH_PIC18F(Me.Handle) Then
                            If NORRORIX_ValidateChkFLASH_PIC18F(Me.Handle, True) Then
                                ' After success the device is reset, given 1000 to restart,
                                ' queried for its ID and reset again before the success text is
                                ' added.
                                NORRORIX_Reset_PIC18F()
    
                                WaitForReset(1000)
                                NORRORIX_ID_OldRequest_PIC18F()
                                NORRORIX_Reset_PIC18F()
                                FwRevString &= String_Warnings(43)
                            Else
                                FwRevString &= String_Warnings(44)
                            End If
                        Else
                            FwRevString &= String_Warnings(44)
                        End If
                    Else
                        If NORRORIX_ValidateChkFLASH_PIC18F(Me.Handle, True) Then
                            NORRORIX_Reset_PIC18F()

                            WaitForReset(1000)
                            NORRORIX_ID_OldRequest_PIC18F()
                            NORRORIX_Reset_PIC18F()
                            FwRevString &= String_Warnings(43)
                        Else
                            FwRevString &= String_Warnings(44)
                        End If
                    End If
                Else
                    FwRevString &= String_Warnings(44)
                End If
            Else
                FwRevString &= String_Warnings(44)
            End If

            ' The outcome is logged, then FwRevString is cleared so the next Program run requests
            ' the ID again.
            Write_Boot_LogFile(FwRevString)
            FwRevString = Nothing
        Else
            '--------------------------------------------------------------------------------------------------------------------------------------------------------------
            '                                               DXP OLD BOOT METHOD
            '--------------------------------------------------------------------------------------------------------------------------------------------------------------
            If DXPDriver.clsDriver.WebconStatus Then
                lblStatus.Text = String_Warnings(48)
                FwRevString = Nothing
                DXPDriver.clsDriver.StopHSYCO()
                WaitForReset(6000)
                tmr_Webcon.Enabled = True
                Start_BootDominoBus()
            Else
                Start_BootDominoBus()
            End If
        End If
        ' Buttons are re-enabled and BootInProgress cleared whichever path ran.
        EnableButtons()
    End Sub

    Private Sub BtnVerify_Click(sender As Object, e As EventArgs) Handles btnVerify.Click
        DisableButtons()
        ' The verify result is not shown here; only the routine's own handling of Me.Handle
        ' reports it.
        NORRORIX_VerifyFLASH_PIC18F(Me.Handle)
        EnableButtons()
    End Sub

    Private Sub BtnId_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnId.Click
        FwRevString = Nothing
        ' On the new protocol a failed ID request puts an error in the status bar. ComTimeout is
        ' then set to 500 whether or not the request succeeded.
        If SelectedMod.Module_Structure.Boot_Protocol >= &H80 Then   'DXP3
            If Not NORRORIX_ID_OldRequest_PIC18F() Then
                lblStatus.Text = String_Errors(10) & " - BootTools" & " - Ver " & Application.ProductVersion

            End If
            GalvaFen.clsDriver.ComTimeout = 500
        Else
            CheckID_DominoBus()
        End If
    End Sub

    Private Sub BtnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        ' Activation goes ahead only when CheckID_DominoBus returns non-zero; zero leaves the
        ' status and FwRevString untouched.
        If CheckID_DominoBus() = 0 Then Exit Sub

        lblStatus.Text = String_Warnings(5)
        FwRevString = Nothing

        NORRORIX_ID_OldRequest_PIC18F()

        ' A refused boot request replaces the String_Warnings(5) status with an error.
        If Not NORRORIX_BootRequest_PIC18F() Then
            lblStatus.Text = String_Errors(12)
        End If

    End Sub

    Private Sub BtnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        NORRORIX_Reset_PIC18F()
    End Sub

    ''' <summary>
    ''' Setting BootInProgress here is what blocks closing and makes Close act as an abort;
    ''' AbortedByUser starts each run cleared.
    ''' </summary>
    Private Function DisableButtons() As Boolean
        BootInProgress = True
        AbortedByUser = False
        btnProgram.Enabled = False
        btnVerify.Enabled = False
        btnId.Enabled = False
        btnActivate.Enabled = False
        btnReset.Enabled = False
        btnClose.Text = String_LMsg(8)
    End Function

    Private Function EnableButtons() As Boolean
        BootInProgress = False
        AbortedByUser = False
        btnProgram.Enabled = True
        btnVerify.Enabled = True
        btnId.Enabled = True
        btnActivate.Enabled = True
        btnReset.Enabled = True
        btnClose.Text = String_LMsg(7)
    End Function
#End Region

#Region " Webcon "
    Private Sub Tmr_Webcon_Tick(sender As Object, e As EventArgs) Handles tmr_Webcon.Tick
        ' The tick only raises WebconTick; the timer itself is started by BtnProgram_Click.
        WebconTick = True
    End Sub
#End Region

#Region " Text "
    Private Sub txt_GotFocus(sender As Object, e As EventArgs) Handles txtStartAdd.GotFocus, txtStopAdd.GotFocus, txtAddress.GotFocus
        DirectCast(sender, TextBox).SelectAll()  'A method of selecting text in a TextBox.
    End Sub

    Private Sub txtStartAdd_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtStartAdd.KeyPress
        ' Keys rejected by InputHexDigit are swallowed by setting Handled; the empty Then branch
        ' lets accepted keys through.
        If InputHexDigit(Asc(e.KeyChar)) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtStartAdd_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtStartAdd.LostFocus
        ' An empty box is first refilled from StartAdd, so the hex parse below never sees bare
        ' "&H". PIC_Code below &H200 snaps to a granularity of 4 and below &H300 to 64. At &H300
        ' or above the typed text is kept and StartAdd is left unchanged.
        If txtStartAdd.Text.Length = 0 Then txtStartAdd.Text = Hex(StartAdd)
        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
            '1 to 4 pages
            StartAdd = GenerateStartAdd(CInt("&H" & txtStartAdd.Text), 4, 1)
            txtStartAdd.Text = Hex(StartAdd)
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
            StartAdd = GenerateStartAdd(CInt("&H" & txtStartAdd.Text), 64, 1)
            txtStartAdd.Text = Hex(StartAdd)
            '64 bytes pages
        End If
    End Sub

    Private Sub txt_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles txtStartAdd.MouseDown, txtStopAdd.MouseDown
        DirectCast(sender, TextBox).SelectAll()  'A method of selecting text in a TextBox.
    End Sub
    Private Sub txtStopAdd_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtStopAdd.KeyPress
        If InputHexDigit(Asc(e.KeyChar)) Then
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub txtStopAdd_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtStopAdd.LostFocus
        ' The box shows the address one below StopAdd, so a StopAdd of &H1000 appears as FFF; an
        ' empty box is restored in that same form.
        If txtStopAdd.Text.Length = 0 Then txtStopAdd.Text = Hex(StopAdd - 1)
        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
            '1 to 4 pages
            'Do not add an extra page to the update
            StopAdd = GenerateStopAdd(CInt("&H" & txtStopAdd.Text), 4, 1, False)
            txtStopAdd.Text = Hex(StopAdd - 1)
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
            '1 to 64 pages
            'Do not add an extra page to the update
            StopAdd = GenerateStopAdd(CInt("&H" & txtStopAdd.Text), 64, 1, False)
            txtStopAdd.Text = Hex(StopAdd - 1)
        End If
    End Sub

    Private Sub txtAddress_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtAddress.KeyPress
        ' Only keys that InputDigit accepts reach the box; all others are swallowed.
        If InputDigit(Asc(e.KeyChar)) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtAddress_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtAddress.LostFocus
        If txtAddress.Text.Length > 0 Then
            ' Values above 255 are clamped to 255 and an empty box becomes 1. Val reads the
            ' leading digits, so the stored address is at most 255.
            If Val(txtAddress.Text) > 255 Then
                txtAddress.Text = "255"
            End If
        Else
            txtAddress.Text = "1"
        End If
        ' The text is assigned directly and relies on implicit conversion to the type of
        ' Module_Address.
        SelectedMod.Module_Structure.Module_Address = txtAddress.Text
    End Sub
#End Region

End Class
