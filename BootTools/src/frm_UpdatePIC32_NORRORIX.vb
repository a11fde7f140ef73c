' Drives a firmware update of a PIC32 on the selected module from a form. Each button takes the
' driver lock on the form handle, runs one or more NORRORIX_*_PIC32 routines, then releases the
' lock. DisableButtons and EnableButtons set the shared flags BootInProgress and AbortedByUser.
' Those flags decide whether closing the form is refused and whether the Close button closes or
' only raises an abort flag. Programming requests the ID if needed, checks the boot area,
' validates, programs, optionally verifies, validates again, then resets, rereads the ID and logs
' FwRevString. StartAdd and StopAdd appear as hex in two boxes and are reformatted when those
' boxes lose focus.
Option Explicit On


Imports GalvaFen

Public Class frm_UpdatePIC32_NORRORIX

#Region " Form management"
    '------------------------------------------------------------
    ' Make sure the form stays in the foreground.
    '------------------------------------------------------------
    Private Sub frm_UpdatePIC32_NORRORIX_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.BringToFront()
    End Sub

    '------------------------------------------------------------
    ' Modify form appearance, depending upon the operation mode.
    ' (Test/Normal)
    '------------------------------------------------------------

    Private Sub frm_UpdatePIC32_NORRORIX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call SetLanguage("BootTools", Me, Nothing, Nothing, Nothing, Nothing, ttp_UpdatePIC32_NORRORIX)

        lblStatus.Text = "BootTools - Ver " & System.Windows.Forms.Application.ProductVersion & String_Warnings(1)

        ' In test mode the address boxes become editable and the verify button, verify checkbox
        ' and error counter appear. Otherwise these controls keep their designer state.
        If TestMode Then
            txtStartAdd.ReadOnly = False
            txtStopAdd.ReadOnly = False

            btnVerify.Visible = True
            chkVerify.Visible = True
            lblErr.Text = "0"
            lblErr.Visible = True
        End If
        pbStatus.Value = 0
        txtStartAdd.Text = Hex$(StartAdd)
        ' The stop address is shown with its two low bits cleared, the same mask
        ' txtStopAdd_LostFocus applies after editing.
        txtStopAdd.Text = Hex$(StopAdd And &HFFFFFFFC)

        Me.BringToFront()
        ' MenuDisable here is paired with MenuEnable in FormClosing, which runs only when no boot
        ' pass is in progress.
        Call MenuDisable()
    End Sub

    '------------------------------------------------------------
    ' Don't close if communication is in progress.
    '------------------------------------------------------------

    Private Sub frm_UpdatePIC32_NORRORIX_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' BootInProgress is True only between DisableButtons and EnableButtons, so the form cannot
        ' close during a verify or program pass.
        If BootInProgress Then
            e.Cancel = True
        Else
            Call MenuEnable()
        End If
    End Sub

#End Region

#Region " Button management"
    '------------------------------------------------------------
    ' CLOSE button 
    '------------------------------------------------------------

    Private Sub cmd_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' During a pass this button's caption reads Cancel and it only sets AbortedByUser; it does
        ' not end the pass, and EnableButtons clears the flag afterwards.
        If BootInProgress Then
            AbortedByUser = True
        Else
            Me.Close()
        End If

    End Sub


    '------------------------------------------------------------
    ' ID & VERSION button
    '------------------------------------------------------------

    Private Sub btnId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnId.Click

        lblStatus.Text = String_Warnings(4)
        ' Every device routine in this form runs between SetLock and SetUnlock on the same form
        ' handle.
        clsDriver.SetLock(Me.Handle)
        Call NORRORIX_ID_Request_PIC32(Me.Handle)
        clsDriver.SetUnlock(Me.Handle)

    End Sub

    '------------------------------------------------------------
    ' RESET button
    '------------------------------------------------------------

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click

        lblStatus.Text = String_Warnings(30)

        clsDriver.SetLock(Me.Handle)
        Call NORRORIX_Reset_PIC32(Me.Handle)
        lblStatus.Text = String_LMsg(11) & SelectedMod.Module_Structure.Module_Name
        ' The reset wait runs while the lock is still held, so the lock is released only after the
        ' pause.
        Call WaitForReset(12000)

        clsDriver.SetUnlock(Me.Handle)

    End Sub

    '------------------------------------------------------------
    ' ACTIVATE BOOT button
    '------------------------------------------------------------

    Private Sub btnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        Dim Myanswer As MsgBoxResult

        lblErr.Text = "0"

        ' Boot activation goes ahead only if the loaded image holds the expected validation words.
        ' In test mode the user may override a failed check; in normal mode it stops here.
        If CheckFlash() = False Then
            If TestMode Then
                Myanswer = MsgBox(String_Warnings(31), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "BootTools")
                If Myanswer = MsgBoxResult.No Then
                    Exit Sub
                End If
            Else
                lblStatus.Text = String_Warnings(32)
                Exit Sub
            End If
        End If

        lblStatus.Text = String_Warnings(5)

        clsDriver.SetLock(Me.Handle)
        ' FwRevString is cleared before the ID request. btnProgram_Click requests the ID itself
        ' only while FwRevString is Nothing.
        FwRevString = Nothing

        Call NORRORIX_ID_Request_PIC32(Me.Handle)
        Call NORRORIX_BootRequest_PIC32(Me.Handle)

        clsDriver.SetUnlock(Me.Handle)

    End Sub


    '------------------------------------------------------------
    ' READ FLASH button
    '------------------------------------------------------------

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click


    End Sub

    '------------------------------------------------------------
    ' VERIFY button
    '------------------------------------------------------------

    Private Sub btnVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerify.Click

        ' Marks the pass as running, so closing is refused and Close turns into Cancel until
        ' EnableButtons.
        Call DisableButtons()

        ' Verify of the Flash memory content

        clsDriver.SetLock(Me.Handle)
        Call NORRORIX_VerifyFLASH_PIC32(Me.Handle)
        clsDriver.SetUnlock(Me.Handle)
        Call EnableButtons()
    End Sub

    '------------------------------------------------------------
    ' PROGRAM FLASH button
    '------------------------------------------------------------

    Private Sub btnProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgram.Click
        Call DisableButtons()

        clsDriver.SetLock(Me.Handle)
        lblErr.Text = "0"

        ' The ID is fetched only if no earlier step left a revision string to build the log entry
        ' on.
        If FwRevString Is Nothing Then
            Call NORRORIX_ID_Request_PIC32(Me.Handle)

        End If

        ' When the boot area check fails, no programming is attempted. The status shows the
        ' mismatch and an unchanged FwRevString is still logged below.
        If NORRORIX_CheckBootAreaRequest_PIC32(Me.Handle) Then

            ' Validation runs with False before programming and with True after it. Any False
            ' result along the path appends String_Warnings(44) instead of resetting.
            If NORRORIX_ValidateFLASH_PIC32(False, Me.Handle) = True Then

                If NORRORIX_ProgramFLASH_PIC32(Me.Handle) = True Then
                    ' With the checkbox set, the device must pass both verify and the second
                    ' validation before it is reset. Without it, the second validation alone
                    ' decides.
                    If chkVerify.Checked Then
                        If NORRORIX_VerifyFLASH_PIC32(Me.Handle) = False Then
                            FwRevString = FwRevString & String_Warnings(44)
                        ElseIf NORRORIX_ValidateFLASH_PIC32(True, Me.Handle) = False Then
                            FwRevString = FwRevString & String_Warnings(44)
                        Else
                            ' The lock is released before btnReset_Click because that handler
                            ' takes and releases the lock itself. It is taken again for the ID
                            ' request that follows the reset.
                            clsDriver.SetUnlock(Me.Handle)

                            Call btnReset_Click(sender, e)

                            lblStatus.Text = String_LMsg(11) & SelectedMod.Module_Structure.Module_Name
                            Call WaitForReset(12000)
                            clsDriver.SetLock(Me.Handle)
                            Call NORRORIX_ID_Request_PIC32(Me.Handle)

                            ' Success appends String_Warnings(43) to the revision string read
                            ' after the reset, and failure appends String_Warnings(44).
                            FwRevString = FwRevString & String_Warnings(43)
                        End If
                    Else
                        If NORRORIX_ValidateFLASH_PIC32(True, Me.Handle) = True Then

                            clsDriver.SetUnlock(Me.Handle)

                            Call btnReset_Click(sender, e)
                            lblStatus.Text = String_LMsg(11) & SelectedMod.Module_Structure.Module_Name
                            Call WaitForReset(12000)
                            clsDriver.SetLock(Me.Handle)
                            Call NORRORIX_ID_Request_PIC32(Me.Handle)
                            FwRevString = FwRevString & String_Warnings(43)
                        Else
                            FwRevString = FwRevString & String_Warnings(44)
                        End If
                    End If
                Else
                    FwRevString = FwRevString & String_Warnings(44)
                End If
            Else
                FwRevString = FwRevString & String_Warnings(44)
            End If
        Else
            lblStatus.Text = "Device mismatch."
        End If

        ' Every path through this handler logs FwRevString once, then clears it so the next
        ' program pass requests the ID again.
        Call Write_Boot_LogFile(FwRevString)
        FwRevString = Nothing
        clsDriver.SetUnlock(Me.Handle)
        Call EnableButtons()

    End Sub

#End Region

#Region " Screen editions"
    '------------------------------------------------------------
    ' Text boxes management
    '------------------------------------------------------------

    Private Sub txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartAdd.GotFocus, txtStopAdd.GotFocus
        With CType(sender, TextBox)
            .SelectAll()
        End With
    End Sub

    'START ADDRESS

    Private Sub txtStartAdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStartAdd.KeyPress
        With e
            ' When InputHexDigit rejects the key's character code, setting Handled keeps the
            ' character out of the box.
            If InputHexDigit(Asc(.KeyChar)) Then
            Else
                .Handled = True
            End If
        End With
    End Sub

    Private Sub txtStartAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartAdd.LostFocus
        ' The text is a byte address, the same form the box shows at load. Both boxes align to
        ' 512-byte rows (128 words), which keep the loaded range: the user start and the row
        ' before the validation row. An empty box keeps StartAdd.
        If txtStartAdd.Text = "" Then
            txtStartAdd.Text = Hex$(StartAdd)
            Exit Sub
        End If
        ' The "&H" prefix makes CInt read the box text as hex, e.g. "1D000" becomes 118784 before
        ' GenerateStartAdd adjusts it.
        StartAdd = GenerateStartAdd(CInt("&H" & txtStartAdd.Text), 128, 4)
        txtStartAdd.Text = Hex$(StartAdd)
    End Sub

    Private Sub txt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtStartAdd.MouseDown, txtStopAdd.MouseDown
        With CType(sender, TextBox)
            .SelectAll()
        End With
    End Sub

    'STOP ADDRESS

    Private Sub txtStopAdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStopAdd.KeyPress
        With e
            If InputHexDigit(Asc(.KeyChar)) Then
            Else
                .Handled = True
            End If
        End With
    End Sub

    Private Sub txtStopAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStopAdd.LostFocus
        If txtStopAdd.Text = "" Then
            txtStopAdd.Text = Hex$(StopAdd And &HFFFFFFFC)
            Exit Sub
        End If
        ' The same hex parse as the start box. The resulting StopAdd is kept unmasked, and only
        ' the displayed value is masked.
        StopAdd = GenerateStopAdd(CInt("&H" & txtStopAdd.Text), 128, 4, False)
        ' The box shows the stop as a byte address aligned down to a 4-byte boundary, as at load,
        ' e.g. StopAdd &H1FFF shows 1FFC.
        txtStopAdd.Text = Hex$(StopAdd And &HFFFFFFFC)
    End Sub

#End Region

#Region " Boot management"
    '------------------------------------------------------------
    ' Check that the boot validation area has been programmed
    '------------------------------------------------------------
    Private Function CheckFlash() As Boolean
        Dim i As Integer
        Dim Val0 As UInteger
        Dim Val1 As UInteger
        Dim Val2 As UInteger
        Dim Val3 As UInteger

        'get the validation area
        i = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationStart And &HFFFFF

        'Get the validations as 32-bit values
        Val0 = FlashMemory(i) Or CUInt(FlashMemory(i + 1)) << 8 Or CUInt(FlashMemory(i + 2)) << 16 Or CUInt(FlashMemory(i + 3)) << 24

        Val1 = FlashMemory(i + 4) Or CUInt(FlashMemory(i + 5)) << 8 Or CUInt(FlashMemory(i + 6)) << 16 Or CUInt(FlashMemory(i + 7)) << 24

        Val2 = FlashMemory(i + 8) Or CUInt(FlashMemory(i + 9)) << 8 Or CUInt(FlashMemory(i + 10)) << 16 Or CUInt(FlashMemory(i + 11)) << 24

        Val3 = FlashMemory(i + 12) Or CUInt(FlashMemory(i + 13)) << 8 Or CUInt(FlashMemory(i + 14)) << 16 Or CUInt(FlashMemory(i + 15)) << 24

        ' The check passes only if all four words equal CodeValidation(0) to CodeValidation(3) in
        ' order.
        If (Val0 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(0)) And (Val1 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(1)) And (Val2 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(2)) And (Val3 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(3)) Then
            CheckFlash = True
        Else
            CheckFlash = False
        End If

    End Function

    '------------------------------------------------------------
    ' Disable buttons during communications
    '------------------------------------------------------------

    Private Function DisableButtons() As Boolean
        ' AbortedByUser is reset at the start of each pass, so an earlier Cancel does not carry
        ' over.
        BootInProgress = True
        AbortedByUser = False

        btnId.Enabled = False
        btnVerify.Enabled = False
        btnProgram.Enabled = False
        btnReset.Enabled = False
        btnActivate.Enabled = False
        btnRead.Enabled = False

        ' The Close button keeps working during the pass, but with the Cancel caption it only sets
        ' AbortedByUser.
        btnClose.Text = "&Cancel"

    End Function
    '------------------------------------------------------------
    ' Enable buttons
    '------------------------------------------------------------

    Private Function EnableButtons() As Boolean
        ' Clearing BootInProgress lets the form close again and restores the normal Close
        ' behavior.
        BootInProgress = False
        AbortedByUser = False

        btnId.Enabled = True
        btnVerify.Enabled = True
        btnProgram.Enabled = True
        btnActivate.Enabled = True
        btnRead.Enabled = True
        btnReset.Enabled = True

        btnClose.Text = "&Close"
    End Function

#End Region

End Class
