''' <summary>
''' A form for updating the flash of a PIC24F module. It shows and edits the flash start and stop
''' addresses and runs the NORRORIX identify, boot-request, program, verify and reset routines from
''' its buttons. BootInProgress blocks the form from closing while an operation runs, and
''' AbortedByUser records a Close click made during one. After a reset of a USB module, tmr_Wait_Usb
''' holds UsbAutoChk true for five seconds. Programming reads the ID first if FwRevString is empty.
''' It then validates, programs, optionally verifies, validates again, resets, and logs FwRevString
''' together with a success or failure warning.
''' </summary>
Public Class frm_UpdatePIC24F_NORRORIX

   Private Sub Frm_UpdatePIC24F_NORRORIX_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
      Me.BringToFront()
   End Sub

   Private Sub Frm_Firmware_Update_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
      Call SetLanguage("BootTools", Me, Nothing, Nothing, Nothing, Nothing, ttp_UpdatePIC24F_NORRORIX)

      lblStatus.Text = ("BootTools - Ver ") & Application.ProductVersion & String_Warnings(1)
      txtStartAdd.ReadOnly = True
      txtStopAdd.ReadOnly = True
      ' Address editing, the Verify button, the verify checkbox and the error label are only
      ' available in TestMode.
      If TestMode = True Then
         txtStartAdd.ReadOnly = False
         txtStopAdd.ReadOnly = False
         btnVerify.Visible = True
         chkVerify.Visible = True
         lblErr.Visible = True
      End If
      pbStatus.Value = 0
      ' The text boxes show half of the stored address, so a StartAdd of &H2000 is displayed as
      ' "1000".
      txtStartAdd.Text = Hex(StartAdd \ 2)
      ' The stop address is masked by half of Flash_AddMask minus one. For example, with
      ' Flash_AddMask &H10000 the mask is &H7FFF, so a StopAdd of &H11000 displays as "800".
      txtStopAdd.Text = Hex((StopAdd \ 2) And ((CLng(SelectedMod.PIC_Structure(PicPointerArray).Flash_AddMask) \ 2) - 1))

      Me.BringToFront()

      ' Menus stay disabled for the form's lifetime and are re-enabled in FormClosing.
      MenuDisable()
   End Sub

   Private Sub Frm_Firmware_Update_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      ' Closing is refused while an operation holds BootInProgress.
      If BootInProgress = True Then
         e.Cancel = True
      Else
         ' A pending USB wait is cancelled so that UsbAutoChk does not stay true after the form
         ' closes.
         If tmr_Wait_Usb.Enabled = True Then
            tmr_Wait_Usb.Enabled = False
            UsbAutoChk = False
         End If
         MenuEnable()
      End If
   End Sub

   Private Sub Cmd_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
      ' During an operation, Close does not close the form; it only sets AbortedByUser.
      ' Disable_Button_Cmd and Enable_Button_Cmd clear that flag again.
      If BootInProgress Then
         AbortedByUser = True
      Else
         If tmr_Wait_Usb.Enabled Then
            tmr_Wait_Usb.Enabled = False
            UsbAutoChk = False
         End If
         Me.Close()
      End If
   End Sub

   Private Sub Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartAdd.GotFocus, txtStopAdd.GotFocus
      DirectCast(sender, TextBox).SelectAll()
   End Sub

   Private Sub TxtStartAdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStartAdd.KeyPress
      ' Any key rejected by InputHexDigit is swallowed by marking the event handled.
      If Not InputHexDigit(Asc(e.KeyChar)) Then e.Handled = True
   End Sub

   Private Sub TxtStartAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartAdd.LostFocus
      Dim AddValue As Integer
      ' The typed value is the halved address, so it is doubled before use. Typing "1000" gives
      ' GenerateStartAdd(8192, 1024, 2) when PIC_Code is below 1024. A PIC_Code from 1024 to 1279,
      ' or 1536 and above, leaves StartAdd unchanged.
      If Not Integer.TryParse(txtStartAdd.Text, System.Globalization.NumberStyles.HexNumber, Nothing, AddValue) Then
         ' Not a hex number: the previous StartAdd is kept.
      ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < 1024 Then
         StartAdd = GenerateStartAdd(AddValue * 2, 1024, 2)
      ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code >= 1280 AndAlso SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < 1536 Then
         StartAdd = GenerateStartAdd(AddValue * 2, 2048, 2)
      End If
      ' The box is rewritten from StartAdd, so a rejected or adjusted entry shows the value
      ' actually stored.
      txtStartAdd.Text = Hex(StartAdd \ 2)
   End Sub

   Private Sub Txt_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtStartAdd.MouseDown, txtStopAdd.MouseDown
      DirectCast(sender, TextBox).SelectAll()
   End Sub

   Private Sub TxtStopAdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStopAdd.KeyPress
      ' Hex digits only
      If Not InputHexDigit(Asc(e.KeyChar)) Then e.Handled = True
   End Sub

   Private Sub TxtStopAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStopAdd.LostFocus
      Dim AddValue As Integer
      If Not Integer.TryParse(txtStopAdd.Text, System.Globalization.NumberStyles.HexNumber, Nothing, AddValue) Then
         ' Not a hex number: the previous StopAdd is kept.
      ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < 1024 Then
         StopAdd = GenerateStopAdd(AddValue * 2, 1024, 2, False)
      ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code >= 1280 AndAlso SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < 1536 Then
         StopAdd = GenerateStopAdd(AddValue * 2, 2048, 2, False)
      End If
      ' Unlike the Load display, this shows (StopAdd \ 2) - 1 with no mask, so a StopAdd of &H8000
      ' appears as "3FFF".
      txtStopAdd.Text = Hex((StopAdd \ 2) - 1)
   End Sub

   Private Sub BtnId_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnId.Click
      ' BootInProgress is held during the ID exchange so the form cannot close mid-request.
      BootInProgress = True
      If NORRORIX_ID_OldRequest_PIC24F(Handle) = False Then
         lblStatus.Text = (String_Errors(10)) & " - BootTools - Ver " & Application.ProductVersion
      End If
      ' Each operation leaves the driver timeout at 500.
      GalvaFen.clsDriver.ComTimeout = 500
      BootInProgress = False
   End Sub

   Private Sub Cmd_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
      NORRORIX_Reset_PIC24F(Handle)
      BootInProgress = False
      ' After a reset, the port of a USB module is closed and UsbAutoChk is held for 5000 ms. If a
      ' wait is already running, the timer is not restarted.
      If SelectedMod.Module_Structure.Boot_Protocol = 130 Then 'USB Module
         If GalvaFen.clsDriver.PortOpen Then GalvaFen.clsDriver.frmDRV.ClosePort()
         If UsbAutoChk = False Then
            UsbAutoChk = True
            tmr_Wait_Usb.Interval = 5000
            tmr_Wait_Usb.Enabled = True
         End If
         GalvaFen.clsDriver.ComTimeout = 500
      End If
   End Sub

   Private Sub Tmr_Wait_Usb_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_Wait_Usb.Tick
      ' The timer is one-shot: its first tick stops it and clears UsbAutoChk.
      tmr_Wait_Usb.Enabled = False
      UsbAutoChk = False
   End Sub

   Private Sub Cmd_Activate_Boot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
      lblStatus.Text = String_Warnings(5)
      lblErr.Text = "0"
      ' Clearing FwRevString makes the next Program click read the ID again.
      FwRevString = Nothing
      NORRORIX_ID_OldRequest_PIC24F(Handle)
      ' The boot request is only sent when the main firmware revision passes TestingFwRev. The ID
      ' result above is not checked.
      If TestingFwRev(McpDfcp_Main_FW_Rev) Then
         If SelectedMod.Module_Structure.Bus_Type = 2 Then
            NORRORIX_BootRequest_PIC24F(Handle)
         Else
            ' On a bus type other than 2 with a zero McpDfcp_18F_FW_Rev, Module_ID 1 or bus type 3
            ' shows warning 19 instead of sending the request.
            If McpDfcp_18F_FW_Rev <> 0 Then
               NORRORIX_BootRequest_PIC24F(Handle)
            Else
               'To avoid to enter 18F procedure command for the module without PIC18F
               If (SelectedMod.Module_Structure.Module_ID = 1) Or (SelectedMod.Module_Structure.Bus_Type = 3) Then
                  lblStatus.Text = String_Warnings(19)
               Else
                  NORRORIX_BootRequest_PIC24F(Handle)
               End If
            End If
         End If
      End If
   End Sub

   ''' <summary>
   ''' Returns True when CheckModuleFwRev accepts the revision. In TestMode, a failing revision can
   ''' still be accepted by answering Yes, which shows warning 14; otherwise warning 63 is shown.
   ''' </summary>
   Private Function TestingFwRev(ByVal FwVersion As Integer) As Boolean
      Dim I As MsgBoxResult
      If CheckModuleFwRev(FwVersion) = False Then
         If TestMode = True Then
            I = MsgBox(String_Warnings(62), vbYesNo + vbQuestion, ("BootTools"))
            If I = vbYes Then
               lblStatus.Text = String_Warnings(14)
               TestingFwRev = True
            Else
               lblStatus.Text = String_Warnings(63)
               TestingFwRev = False
            End If
         Else
            lblStatus.Text = String_Warnings(63)
            TestingFwRev = False
         End If
      Else
         TestingFwRev = True
      End If
   End Function

   Private Sub Cmd_Read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

   End Sub

   Private Sub Cmd_Verify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerify.Click
      ' The buttons stay disabled and BootInProgress stays set for the whole verify.
      Disable_Button_Cmd()
      btnClose.Text = String_LMsg(8)
      NORRORIX_VerifyFLASH_PIC24F(Handle)
      Enable_Button_Cmd()
      GalvaFen.clsDriver.ComTimeout = 500
   End Sub

   Private Sub Cmd_Program_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgram.Click
      Disable_Button_Cmd()
      btnClose.Text = String_LMsg(8)
      lblErr.Text = "0"
      If FwRevString Is Nothing Then NORRORIX_ID_OldRequest_PIC24F(Handle)
      ' Validation runs with False before programming and with True after it. Any failed step
      ' appends warning 44 and skips the reset.
      If (NORRORIX_ValidateFLASH_PIC24F(Handle, False)) Then
         If (NORRORIX_ProgramFLASH_PIC24F(Handle)) Then
            If (chkVerify.Checked) Then
               If NORRORIX_VerifyFLASH_PIC24F(Handle) Then
                  If (NORRORIX_ValidateFLASH_PIC24F(Handle, True)) Then
                     ' Reset ok
                     Cmd_Reset_Click(sender, e)
                     ' After the reset, the code waits 4000 ms before re-reading the ID, which
                     ' refreshes FwRevString before warning 43 is appended.
                     WaitForReset(4000)
                     NORRORIX_ID_OldRequest_PIC24F(Handle)
                     FwRevString = FwRevString & String_Warnings(43)
                  Else
                     FwRevString = FwRevString & String_Warnings(44)
                  End If
               Else
                  FwRevString = FwRevString & String_Warnings(44)
               End If
            Else
               If NORRORIX_ValidateFLASH_PIC24F(Handle, True) Then
                  ' Reset ok
                  Cmd_Reset_Click(sender, e)
                  WaitForReset(4000)
                  NORRORIX_ID_OldRequest_PIC24F(Handle)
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
      ' The combined ID text and result are logged, then cleared so the next run reads the ID
      ' again.
      Write_Boot_LogFile(FwRevString)
      FwRevString = Nothing
      Enable_Button_Cmd()
      GalvaFen.clsDriver.ComTimeout = 500
   End Sub

   ''' <summary>
   ''' Sets BootInProgress so closing is refused, and clears any earlier abort request before the
   ''' operation starts.
   ''' </summary>
   Private Function Disable_Button_Cmd() As Boolean
      BootInProgress = True
      AbortedByUser = False
      btnId.Enabled = False
      btnVerify.Enabled = False
      btnProgram.Enabled = False
      btnReset.Enabled = False
      btnActivate.Enabled = False
      btnRead.Enabled = False
   End Function

   Private Function Enable_Button_Cmd() As Boolean
      BootInProgress = False
      AbortedByUser = False
      btnId.Enabled = True
      btnVerify.Enabled = True
      btnProgram.Enabled = True
      btnActivate.Enabled = True
      btnReset.Enabled = True
      ' The Read button is only re-enabled in TestMode, and the Close caption is restored.
      If TestMode = True Then btnRead.Enabled = True
      btnClose.Text = String_LMsg(7)
   End Function

End Class
