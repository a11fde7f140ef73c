' Drives a dsPIC bootloader over the GalvaFen.clsDriver link and reports progress on the
' Frm_UpdateDsPic_NORRORIX form. Each operation builds a request in the shared Buffer_TX: byte 0
' is 0, byte 1 is the command, byte 2 is the payload length, and the payload follows. It sends the
' request with SendGeneric and tries at most three times, accepting a reply only when Answer and
' Ack hold, GetMessage returns the expected count, and Buffer_RX(1) echoes the command. The ID
' requests build FwRevString, the boot and reset requests set and clear BootInProgress, and the
' read, verify and program routines walk FlashMemory with the shared Pointer from StartAdd toward
' StopAdd, while the validate routine writes a single block. Modules with ID &HE0 or &HEF are
' addressed by byte index in two-byte groups; all others are addressed at Pointer \ 2 in four-byte
' groups whose byte order is reversed on the wire. PullCOMSetting and PushCOMSetting save the
' serial setting, switch it to 115200 and later restore it.
Option Strict On
Option Explicit On

Imports GalvaFen
Imports BootTools.Frm_UpdateDsPic_NORRORIX
Imports System.Globalization.CultureInfo


Module mod_BootDsPic_NORRORIX

    ''' <summary>
    ''' Payload values for the NORRORIX_HSYCO command: NORRORIX_BootHsyco_StopStart sends 1 to stop
    ''' polling and 2 to start it.
    ''' </summary>
    Private Const NORRORIX_HSYCO_STOP_POLLING As Byte = &H1
    Private Const NORRORIX_HSYCO_START_POLLING As Byte = &H2

    ''' <summary>
    ''' Command byte of the polling control request.
    ''' </summary>
    Private Const NORRORIX_HSYCO As Byte = &H40

    ''' <summary>
    ''' NORRORIX_IDREQUEST asks for the eight-character module string and NORRORIX_READID asks for
    ''' the firmware revision bytes; both requests carry the two-byte payload "ID".
    ''' </summary>
    Private Const NORRORIX_IDREQUEST As Byte = &H73
    Private Const NORRORIX_READID As Byte = &H70

    ''' <summary>
    ''' Being Private, this counter is touched only by this module: both ID requests reset it to
    ''' zero, and the read, verify and program routines increment it for each failed attempt and
    ''' show it in lblErr.
    ''' </summary>
    Private ErrorCounter As Integer

    ''' <summary>
    ''' Both flash commands carry a three-byte device address followed by a count byte.
    ''' </summary>
    Const NORRORIX_dsPICREADFLASH As Byte = &H6D
    Const NORRORIX_dsPICPROGRAMFLASH As Byte = &H6C

    ''' <summary>
    ''' Boot and reset each carry a four-byte code from the selected module's structure, most
    ''' significant byte first.
    ''' </summary>
    Const NORRORIX_dsPICBOOT As Byte = &H6A
    Const NORRORIX_dsPICRESET As Byte = &H69

    ''' <summary>
    ''' Status the module returns in Buffer_RX(3) to confirm a boot, reset, program or polling
    ''' command.
    ''' </summary>
    Const NORRORIX_OK As Byte = &HFF

    Public Function NORRORIX_ID_OldRequest_dsPIC(ByVal s As String) As Boolean
        ' ReDim without Preserve creates new zero-filled arrays on every call, so no byte from an
        ' earlier frame survives beyond the ones set below.
        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)
        With Frm_UpdateDsPic_NORRORIX
            ErrorCounter = 0

            Try
                'Activate Boot Loader
                Buffer_TX(0) = 0
                Buffer_TX(1) = NORRORIX_READID
                Buffer_TX(2) = 2
                Buffer_TX(3) = Asc("I")
                Buffer_TX(4) = Asc("D")

                ' At most three attempts. A missing answer or a wrong echo on the third attempt
                ' returns False at once; a NAK or an unexpected count only moves on, and if all
                ' three attempts end that way, the code after the loop reports the failure.
                For i As Integer = 0 To 2
                    'Send Message
                    GalvaFen.clsDriver.SendGeneric(.Handle, Buffer_TX, 5)

                    'Wait until Answer
                    If GalvaFen.clsDriver.Answer Then
                        'Receive Message
                        GalvaFen.clsDriver.Receive()
                        If GalvaFen.clsDriver.Ack Then
                            ' The reply is accepted only when GetMessage returns the value of
                            ' Asc("I").
                            If GalvaFen.clsDriver.GetMessage(Buffer_RX) = Asc("I") Then
                                'FX+ Prot+
                                If Buffer_RX(1) = NORRORIX_READID Then
                                    ' Bytes 3 and 4 form a big-endian 16-bit value: bytes 01 and
                                    ' 02 give &H0102, which is 258.
                                    McpDfcp_18F_FW_Rev = CType(((CType(Buffer_RX(3), UInt16) << 8) + Buffer_RX(4)), UInt16)
                                    ' Bytes 5 and 6 are shown in hex as major.minor, so &H1 and
                                    ' &H23 display as "1.23".
                                    .lblStatus.Text = (SelectedMod.Module_Structure.Module_Name & String_LMsg(3) & Hex(Buffer_RX(5)) & "." & Hex(Buffer_RX(6)))
                                    ' Only the low nibble of each byte is kept, and the two
                                    ' nibbles are packed: &H13 and &H25 give (3 << 4) Or 5 = &H35.
                                    McpDfcp_Main_FW_Rev = CType(((Buffer_RX(5) And &HF) << 4) Or (Buffer_RX(6) And &HF), UInt16)
                                    CheckModuleFwRev(McpDfcp_Main_FW_Rev)
                                    ' FwRevString is built in two steps. The first good read,
                                    ' while the string is Nothing, starts it with the previous
                                    ' version and an arrow; a later good read appends the new
                                    ' version, so one string describes the module before and after
                                    ' an update.
                                    If FwRevString Is Nothing Then
                                        FwRevString = SelectedMod.Module_Structure.Module_Name & " (Prev. FW Ver. " & Hex(Buffer_RX(5)) & "." & Hex(Buffer_RX(6)) & ")" & " ---> "
                                    Else
                                        FwRevString = FwRevString & "(New FW Ver. " & Hex(Buffer_RX(5)) & "." & Hex(Buffer_RX(6)) & ")"
                                    End If
                                    Return True
                                Else
                                    If i = 2 Then
                                        .lblStatus.Text = String_Warnings(2)
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                    Else
                        If i = 2 Then
                            .lblStatus.Text = String_Warnings(2)
                            Return False
                        End If
                    End If
                Next i
                ' Reached when all three attempts were answered but each reply was NAKed or had an
                ' unexpected count.
                .lblStatus.Text = String_Warnings(2)
                Return False
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_ID_OldRequest_dsPIC()")
                .lblStatus.Text = String_Errors(13) & Err().Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Asks for the identification string and, on a matching 13-byte reply, runs
    ''' NORRORIX_ID_OldRequest_dsPIC to read the revision, returning that call's result. If no
    ''' attempt is ever answered, the revision read is still tried after the third attempt, so a
    ''' module that answers only NORRORIX_READID can still succeed. Each failure path here writes a
    ''' FwRevString placeholder with "#.#" in place of the version.
    ''' </summary>
    Public Function NORRORIX_ID_Request_dsPIC(ByVal frm_Handles As IntPtr) As Boolean
        Dim ModuleString As String = ""

        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)
        With Frm_UpdateDsPic_NORRORIX
            ' The counter restarts here; the flash routines only ever add to it.
            ErrorCounter = 0

            Try
                'Activate Boot Loader
                Buffer_TX(0) = 0
                Buffer_TX(1) = NORRORIX_IDREQUEST
                Buffer_TX(2) = 2
                Buffer_TX(3) = Asc("I")
                Buffer_TX(4) = Asc("D")

                For i As Integer = 0 To 2
                    'Send Message
                    GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, 5)

                    'Wait until Answer
                    If GalvaFen.clsDriver.Answer Then
                        'Receive Message
                        GalvaFen.clsDriver.Receive()
                        If GalvaFen.clsDriver.Ack Then
                            ' A 13-byte reply carries eight characters in Buffer_RX(3) through
                            ' Buffer_RX(10).
                            If GalvaFen.clsDriver.GetMessage(Buffer_RX) = 13 Then
                                If Buffer_RX(1) = NORRORIX_IDREQUEST Then
                                    ModuleString = (Chr(Buffer_RX(3)) & Chr(Buffer_RX(4)) & Chr(Buffer_RX(5)) & Chr(Buffer_RX(6)) & Chr(Buffer_RX(7)) & Chr(Buffer_RX(8)) & Chr(Buffer_RX(9)) & Chr(Buffer_RX(10)))
                                    If NORRORIX_ID_OldRequest_dsPIC(ModuleString) = False Then Return False
                                    Return True
                                Else
                                    ' A wrong echo on the third attempt fails without trying the
                                    ' revision read, unlike the no-answer path below.
                                    If i = 2 Then
                                        .lblStatus.Text = String_Warnings(2)
                                        FwRevString = SelectedMod.Module_Structure.Module_Name & " (" & String_Errors(12) & " Prev. FW Ver. #.#)" & " ---> "
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                    Else
                        If i = 2 Then
                            ' The fallback runs with ModuleString still empty, because no reply
                            ' was ever parsed.
                            If NORRORIX_ID_OldRequest_dsPIC(ModuleString) = False Then
                                .lblStatus.Text = String_Warnings(2)
                                FwRevString = SelectedMod.Module_Structure.Module_Name & " (" & String_Errors(12) & " Prev. FW Ver. #.#)" & " ---> "
                                Return False
                            End If
                            Return True
                        End If
                    End If
                Next i
                ' Reached when all three replies were NAKed or had an unexpected count; the
                ' revision read is not tried in this case.
                .lblStatus.Text = String_Warnings(2)
                FwRevString = SelectedMod.Module_Structure.Module_Name & " (" & String_Errors(12) & " Prev. FW Ver. #.#)" & " ---> "
                Return False
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_ID_Request_dsPIC()")
                .lblStatus.Text = String_Errors(13) & Err().Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Sends NORRORIX_dsPICBOOT with the module's BootActivationCode and returns True only for a
    ''' 6-byte reply that echoes the command with NORRORIX_OK in byte 3.
    ''' </summary>
    Public Function NORRORIX_BootRequest_dsPIC(ByVal frm_Handles As IntPtr) As Boolean
        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)
        With Frm_UpdateDsPic_NORRORIX
            ' BootInProgress is cleared before trying, so it becomes True only after the module
            ' confirms the boot with NORRORIX_OK. NORRORIX_Reset_dsPIC clears it again on a confirmed reset.
            BootInProgress = False

            Try
                'Activate Boot Loader
                Buffer_TX(0) = 0
                Buffer_TX(1) = NORRORIX_dsPICBOOT
                Buffer_TX(2) = 4
                ' The code is sent most significant byte first: &H12345678 fills Buffer_TX(3)
                ' through Buffer_TX(6) with 12, 34, 56, 78.
                Buffer_TX(3) = CType(CLng(SelectedMod.Module_Structure.BootActivationCode And &HFFFFFFFFFF000000UL) >> 24, Byte)
                Buffer_TX(4) = CType(CLng(SelectedMod.Module_Structure.BootActivationCode And &HFF0000UL) >> 16, Byte)
                Buffer_TX(5) = CType(CLng(SelectedMod.Module_Structure.BootActivationCode And &HFF00UL) >> 8, Byte)
                Buffer_TX(6) = CType(SelectedMod.Module_Structure.BootActivationCode And &HFFUL, Byte)

                ' The same three-attempt rule as the ID requests applies: if every attempt is
                ' NAKed or has an unexpected length, the loop ends at the failure after it.
                For i As Integer = 0 To 2
                    'Send Message
                    GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, 7)

                    'Wait until Answer
                    If GalvaFen.clsDriver.Answer Then
                        'Receive Message
                        GalvaFen.clsDriver.Receive()
                        If GalvaFen.clsDriver.Ack Then
                            If GalvaFen.clsDriver.GetMessage(Buffer_RX) = 6 Then
                                ' Both the echo and the OK status are required; a mismatch in
                                ' either on the third attempt returns False.
                                If Buffer_RX(1) = NORRORIX_dsPICBOOT And Buffer_RX(3) = NORRORIX_OK Then
                                    BootInProgress = True
                                    .lblStatus.Text = (String_Warnings(18))
                                    Return True
                                Else
                                    If i = 2 Then
                                        .lblStatus.Text = String_Warnings(2)
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                    Else
                        If i = 2 Then
                            .lblStatus.Text = String_Warnings(2)
                            Return False
                        End If
                    End If
                Next i
                .lblStatus.Text = String_Warnings(2)
                Return False
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_BootRequest_dsPIC()")
                .lblStatus.Text = String_Errors(13) & Err().Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Sends NORRORIX_dsPICRESET with the module's BootResetCode, framed like the boot request. A
    ''' confirmed reply clears BootInProgress and shows String_LMsg(9); a failed reset leaves
    ''' BootInProgress as it was.
    ''' </summary>
    Public Function NORRORIX_Reset_dsPIC(ByVal frm_Handles As IntPtr) As Boolean

        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)
        With Frm_UpdateDsPic_NORRORIX

            Try
                'Reset MCU
                Buffer_TX(0) = 0
                Buffer_TX(1) = NORRORIX_dsPICRESET
                Buffer_TX(2) = 4
                ' Big-endian as in the boot request: &HA1B2C3D4 goes out as A1, B2, C3, D4.
                Buffer_TX(3) = CType(CLng(SelectedMod.Module_Structure.BootResetCode And &HFFFFFFFFFF000000UL) >> 24, Byte)
                Buffer_TX(4) = CType(CLng(SelectedMod.Module_Structure.BootResetCode And &HFF0000UL) >> 16, Byte)
                Buffer_TX(5) = CType(CLng(SelectedMod.Module_Structure.BootResetCode And &HFF00UL) >> 8, Byte)
                Buffer_TX(6) = CType(SelectedMod.Module_Structure.BootResetCode And &HFFUL, Byte)

                For i As Integer = 0 To 2
                    'Send Message
                    GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, 7)

                    'Wait until Answer
                    If GalvaFen.clsDriver.Answer Then
                        'Receive Message
                        GalvaFen.clsDriver.Receive()
                        If GalvaFen.clsDriver.Ack Then
                            If GalvaFen.clsDriver.GetMessage(Buffer_RX) = 6 Then
                                If Buffer_RX(1) = NORRORIX_dsPICRESET And Buffer_RX(3) = NORRORIX_OK Then
                                    BootInProgress = False
                                    .lblStatus.Text = (String_LMsg(9))
                                    Return True
                                Else
                                    If i = 2 Then
                                        .lblStatus.Text = String_Warnings(2)
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                    Else
                        If i = 2 Then
                            .lblStatus.Text = String_Warnings(2)
                            Return False
                        End If
                    End If
                Next i
                .lblStatus.Text = String_Warnings(2)
                Return False
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_Reset_dsPIC()")
                .lblStatus.Text = String_Errors(13) & Err().Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Reads the device flash into FlashMemory in 256-byte blocks from StartAdd, advancing Pointer
    ''' by 256 while it stays at or below StopAdd, so the block that starts exactly at StopAdd is
    ''' read too; with StartAdd 0 and StopAdd &amp;H200, blocks at 0, &amp;H100 and &amp;H200 are
    ''' read. An abort, or a block that fails three times, returns False, and the blocks already
    ''' read stay in FlashMemory.
    ''' </summary>
    Public Function NORRORIX_ReadFLASH_dsPIC(ByVal frm_Handles As IntPtr) As Boolean

        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)
        ' Pointer is the byte index into FlashMemory; the device address sent for it is Pointer \
        ' 2.
        Pointer = StartAdd

        With Frm_UpdateDsPic_NORRORIX
            Try
                Do
                    'ABORT BUTTON PRESSED
                    If AbortedByUser Then
                        .lblStatus.Text = String_Warnings(21)
                        Return False
                    End If

                    ' Percentage done: with StartAdd 0, StopAdd &H1000 and Pointer &H400, this is
                    ' 25. StopAdd must differ from StartAdd, because an integer division by zero
                    ' throws and lands in the Catch.
                    .pbStatus.Value = CType((100 * (Pointer - StartAdd)) \ (StopAdd - StartAdd), Integer)
                    ' The label shows the device address Pointer \ 2, padded to six hex digits.
                    .lblStatus.Text = (String_Warnings(23) & RightStr(("000000" & Hex(Pointer \ 2)), 6))

                    'Read FLASH
                    Buffer_TX(0) = 0
                    Buffer_TX(1) = NORRORIX_dsPICREADFLASH
                    Buffer_TX(2) = 4
                    ' The device address Pointer \ 2 is sent as three bytes, high byte first:
                    ' Pointer &H1200 gives &H900, sent as 00, 09, 00.
                    Buffer_TX(3) = CType(((Pointer \ 2) And &HFF0000) \ &H10000, Byte)
                    Buffer_TX(4) = CType(((Pointer \ 2) And &HFF00L) \ &H100L, Byte)
                    Buffer_TX(5) = CType(((Pointer \ 2) And &HFFL), Byte)
                    ' The count byte is 0. The reply expected below is 261 bytes long, with its
                    ' 256 data bytes starting at Buffer_RX(3).
                    Buffer_TX(6) = 0

                    ' A good block leaves the retry loop through Exit For; every other outcome
                    ' falls through to the error count and the next attempt.
                    For i As Integer = 0 To 2
                        'Send Message
                        GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, 7)

                        'Wait Answer
                        If GalvaFen.clsDriver.Answer Then
                            'Receive message
                            GalvaFen.clsDriver.Receive()
                            If GalvaFen.clsDriver.Ack Then
                                If GalvaFen.clsDriver.GetMessage(Buffer_RX) = 261 Then
                                    If Buffer_RX(1) = NORRORIX_dsPICREADFLASH Then
                                        'Reading FLASH
                                        For j As Integer = 0 To 255 Step 4
                                            ' The device returns each 4-byte group in the reverse
                                            ' of FlashMemory order, so received bytes 3..6 land at
                                            ' offsets 3, 2, 1, 0. This mirrors the order
                                            ' NORRORIX_ProgramFLASH_dsPIC sends, so a read-back image
                                            ' can be programmed again unchanged.
                                            FlashMemory(Pointer + j + 3) = Buffer_RX(j + 3)
                                            FlashMemory(Pointer + j + 2) = Buffer_RX(j + 4)
                                            FlashMemory(Pointer + j + 1) = Buffer_RX(j + 5)
                                            FlashMemory(Pointer + j + 0) = Buffer_RX(j + 6)
                                        Next j
                                        Exit For
                                    End If
                                End If
                            End If
                            ' Reached after an answer that was NAKed or had the wrong length or
                            ' echo.
                            ErrorCounter += 1
                            .lblErr.Text = Format(ErrorCounter, "")
                            If i = 2 Then
                                .lblStatus.Text = String_Warnings(2)
                                Return False
                            End If
                        Else
                            ErrorCounter += 1
                            .lblErr.Text = Format(ErrorCounter, "")
                            If i = 2 Then
                                .lblStatus.Text = String_Warnings(2)
                                Return False
                            End If
                        End If
                    Next i

                    'Next Address
                    Pointer = Pointer + 256

                Loop While Pointer <= StopAdd
                ' Reaching this point means every block up to StopAdd was read.
                .pbStatus.Value = 100
                .lblStatus.Text = String_Warnings(22)
                Return True
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_ReadFLASH_dsPIC()")
                .lblStatus.Text = String_Errors(13) & Err().Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Reads the device flash back from StartAdd, FlashByteRead bytes per request, and compares it
    ''' with FlashMemory, stopping at the first mismatch with both values shown on lblStatus.
    ''' Pointer moves on only after a block passes, and the loop ends once Pointer reaches StopAdd.
    ''' When WebconTick is set, a pass sends no read; it clears the flag and, on a "Webcon"
    ''' interface, asks the device to stop polling before the same block is tried again.
    ''' </summary>
    Public Function NORRORIX_VerifyFLASH_dsPIC(ByVal frm_Handles As IntPtr) As Boolean

        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)
        Pointer = StartAdd

        With Frm_UpdateDsPic_NORRORIX
            Try
                Do
                    'ABORT BUTTON PRESSED

                    If AbortedByUser Then
                        ' The abort flag is checked once per pass, so an abort takes effect only
                        ' between blocks.
                        .lblStatus.Text = String_Warnings(25)
                        Return False
                    End If

                    If WebconTick = False Then
                        .pbStatus.Value = CType((100 * (Pointer - StartAdd)) \ (StopAdd - StartAdd), Integer)

                        'Read FLASH
                        Buffer_TX(0) = 0
                        Buffer_TX(1) = NORRORIX_dsPICREADFLASH
                        Buffer_TX(2) = 4
                        ' Modules &HE0 and &HEF take the byte index itself as the address, and all
                        ' others take Pointer \ 2. For Pointer &H1200, the first kind sends 00,
                        ' 12, 00 and the second sends 00, 09, 00.
                        If SelectedMod.Module_Structure.Module_ID <> &HE0 And SelectedMod.Module_Structure.Module_ID <> &HEF Then
                            .lblStatus.Text = (String_Warnings(24) & RightStr(("000000" & Hex(Pointer \ 2)), 6))
                            Buffer_TX(3) = CType(((Pointer \ 2) And &HFF0000) \ &H10000, Byte)
                            Buffer_TX(4) = CType(((Pointer \ 2) And &HFF00L) \ &H100L, Byte)
                            Buffer_TX(5) = CType(((Pointer \ 2) And &HFFL), Byte)
                        Else
                            .lblStatus.Text = (String_Warnings(24) & RightStr(("000000" & Hex(Pointer)), 6))
                            Buffer_TX(3) = CType((Pointer And &HFF0000L) >> 16, Byte)
                            Buffer_TX(4) = CType((Pointer And &HFF00L) >> 8, Byte)
                            Buffer_TX(5) = CType((Pointer And &HFFL), Byte)
                        End If
                        ' Only the low byte of FlashByteRead is sent, but the expected reply
                        ' length uses the full value plus 5.
                        Buffer_TX(6) = CType(SelectedMod.Module_Structure.FlashByteRead And &HFF, Byte)

                        For i As Integer = 0 To 2
                            'Send Message
                            GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, 7)

                            'Wait Answer
                            If GalvaFen.clsDriver.Answer Then
                                'Receive message
                                GalvaFen.clsDriver.Receive()
                                If GalvaFen.clsDriver.Ack Then
                                    If GalvaFen.clsDriver.GetMessage(Buffer_RX) = (SelectedMod.Module_Structure.FlashByteRead + 5) Then
                                        If Buffer_RX(1) = NORRORIX_dsPICREADFLASH Then
                                            'VERIFY
                                            If SelectedMod.Module_Structure.Module_ID <> &HE0 And SelectedMod.Module_Structure.Module_ID <> &HEF Then
                                                ' In each four-byte group, the first received byte
                                                ' must be 0, and the other three must match
                                                ' FlashMemory at offsets 2, 1 and 0, the reversed
                                                ' layout that NORRORIX_ReadFLASH_dsPIC stores;
                                                ' FlashMemory offset 3 is not compared.
                                                For j As Integer = 0 To SelectedMod.Module_Structure.FlashByteRead - 1 Step 4
                                                    If Buffer_RX(j + 3) <> &H0 Or FlashMemory(Pointer + j + 2) <> Buffer_RX(j + 4) Or FlashMemory(Pointer + j + 1) <> Buffer_RX(j + 5) Or FlashMemory(Pointer + j + 0) <> Buffer_RX(j + 6) Then
                                                        ' The message shows the device address (Pointer + j)
                                                        ' \ 2, then the received group from byte 6 down to
                                                        ' byte 3 and the file group from offset 0 up to
                                                        ' offset 3, so both read in the same order.
                                                        .lblStatus.Text = ((String_Errors(17)) & RightStr(("000000" & Hex((Pointer + j) \ 2)), 6) & String_LMsg(10) & RightStr(("00" & Hex(Buffer_RX(j + 6))), 2) & RightStr(("00" & Hex(Buffer_RX(j + 5))), 2) & RightStr(("00" & Hex(Buffer_RX(j + 4))), 2) & RightStr(("00" & Hex(Buffer_RX(j + 3))), 2) & " - File:" & RightStr(("00" & Hex(FlashMemory(Pointer + j + 0))), 2) & RightStr(("00" & Hex(FlashMemory(Pointer + j + 1))), 2) & RightStr(("00" & Hex(FlashMemory(Pointer + j + 2))), 2) & RightStr(("00" & Hex(FlashMemory(Pointer + j + 3))), 2))
                                                        Return False
                                                    End If
                                                Next j
                                            Else
                                                ' For &HE0 and &HEF, bytes are compared in pairs in
                                                ' received order: Buffer_RX(j + 3) against offset 0
                                                ' and Buffer_RX(j + 4) against offset 1.
                                                For j As Integer = 0 To SelectedMod.Module_Structure.FlashByteRead - 1 Step 2
                                                    If FlashMemory(Pointer + j + 0) <> Buffer_RX(j + 3) Or FlashMemory(Pointer + j + 1) <> Buffer_RX(j + 4) Then
                                                        ' Here the address is the byte index, shown as four
                                                        ' hex digits, and each pair is shown with the offset
                                                        ' 1 byte first.
                                                        .lblStatus.Text = ((String_Errors(17)) & RightStr(("0000" & Hex(Pointer + j)), 4) & String_LMsg(10) & RightStr(("00" & Hex(Buffer_RX(j + 4))), 2) & RightStr(("00" & Hex(Buffer_RX(j + 3))), 2) & " - File:" & RightStr(("00" & Hex(FlashMemory(Pointer + j + 1))), 2) & RightStr(("00" & Hex(FlashMemory(Pointer + j + 0))), 2))
                                                        Return False
                                                    End If
                                                Next j
                                            End If
                                            Exit For
                                        End If
                                    End If
                                End If
                                ' Reached after a NAK or a wrong length or echo; a data mismatch
                                ' never gets here, because it returns at once.
                                ErrorCounter += 1
                                .lblErr.Text = Format(ErrorCounter, "")
                                If i = 2 Then
                                    .lblStatus.Text = String_Warnings(2)
                                    Return False
                                End If
                            Else
                                ErrorCounter += 1
                                .lblErr.Text = Format(ErrorCounter, "")
                                If i = 2 Then
                                    .lblStatus.Text = String_Warnings(2)
                                    Return False
                                End If
                            End If
                        Next i
                        'Next Address
                        Pointer = Pointer + SelectedMod.Module_Structure.FlashByteRead
                    Else
                        ' This pass sends no read and does not move Pointer, so the same block is
                        ' read on the next pass. The stop-polling result is ignored, and Nothing
                        ' reaches that call as IntPtr.Zero.
                        WebconTick = False
                        If StrComp(GalvaFen.clsDriver.RemoteIPInterface, "Webcon", vbTextCompare) = 0 Then NORRORIX_BootHsyco_StopStart(Nothing, False)
                    End If
                Loop While Pointer < StopAdd
                .pbStatus.Value = 100
                ' Every block from StartAdd up to StopAdd matched.
                .lblStatus.Text = String_Warnings(26)
                Return True
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_VerifyFLASH_dsPIC()")
                .lblStatus.Text = String_Errors(13) & Err().Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Writes one block at ValidationBlock, using the same address and byte layout as
    ''' NORRORIX_ProgramFLASH_dsPIC. With Validate False every data byte is &amp;HFF; otherwise the block
    ''' comes from FlashMemory.
    ''' </summary>
    Public Function NORRORIX_ValidateFLASH_dsPIC(ByVal Validate As Boolean, ByVal ValidationBlock As UInt32) As Boolean

        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)
        With Frm_UpdateDsPic_NORRORIX
            ' This overwrites the shared Pointer with the block's byte index.
            Pointer = CInt(ValidationBlock)
            .pbStatus.Value = 0

            Try
                'WRITING FLASH ROWS
                Buffer_TX(0) = 0
                Buffer_TX(1) = NORRORIX_dsPICPROGRAMFLASH

                ' The payload length counts the data plus three address bytes and a count byte:
                ' with FlashByteWrite 192 it is 196, and the frame sent below is 199 bytes. Both
                ' values are converted to Byte, so FlashByteWrite + 7 has to stay within 255.
                Buffer_TX(2) = CType(SelectedMod.Module_Structure.FlashByteWrite + 4, Byte)

                If SelectedMod.Module_Structure.Module_ID <> &HE0 And SelectedMod.Module_Structure.Module_ID <> &HEF Then
                    Buffer_TX(3) = CType(((Pointer \ 2) And &HFF0000) \ &H10000, Byte)
                    Buffer_TX(4) = CType(((Pointer \ 2) And &HFF00L) \ &H100L, Byte)
                    Buffer_TX(5) = CType(((Pointer \ 2) And &HFFL), Byte)
                    Buffer_TX(6) = CType(SelectedMod.Module_Structure.FlashByteWrite, Byte)

                    ' With Validate False, the whole block is filled with &HFF.
                    If Validate = False Then
                        For i As Integer = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1
                            Buffer_TX(7 + i) = &HFF
                        Next i
                    Else
                        ' Each four-byte group from FlashMemory is reversed: bytes 11 22 33 44 at
                        ' offsets 0 to 3 go out as 44 33 22 11.
                        For i As Integer = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 4
                            Buffer_TX(7 + i + 0) = FlashMemory(Pointer + i + 3)
                            Buffer_TX(7 + i + 1) = FlashMemory(Pointer + i + 2)
                            Buffer_TX(7 + i + 2) = FlashMemory(Pointer + i + 1)
                            Buffer_TX(7 + i + 3) = FlashMemory(Pointer + i + 0)
                        Next i
                    End If
                Else
                    Buffer_TX(3) = CType((Pointer And &HFF0000L) >> 16, Byte)
                    Buffer_TX(4) = CType((Pointer And &HFF00L) >> 8, Byte)
                    Buffer_TX(5) = CType((Pointer And &HFFL), Byte)
                    Buffer_TX(6) = CType(SelectedMod.Module_Structure.FlashByteWrite, Byte)

                    If Validate = False Then
                        For i As Integer = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1
                            Buffer_TX(7 + i) = &HFF
                        Next i
                    Else
                        ' For &HE0 and &HEF, bytes go out in FlashMemory order, two at a time.
                        For i As Integer = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 2
                            Buffer_TX(7 + i + 0) = FlashMemory(Pointer + i + 0)
                            Buffer_TX(7 + i + 1) = FlashMemory(Pointer + i + 1)
                        Next i
                    End If
                End If
                ' This send uses the form's own Handle, and failed attempts here do not change
                ' ErrorCounter.
                For i As Integer = 0 To 2
                    'Send Message
                    GalvaFen.clsDriver.SendGeneric(.Handle, Buffer_TX, CType(SelectedMod.Module_Structure.FlashByteWrite + 7, Byte))

                    'Wait Answer
                    If GalvaFen.clsDriver.Answer Then
                        'Receive message
                        GalvaFen.clsDriver.Receive()
                        If GalvaFen.clsDriver.Ack Then
                            If GalvaFen.clsDriver.GetMessage(Buffer_RX) = 6 Then
                                If Buffer_RX(1) = NORRORIX_dsPICPROGRAMFLASH Then
                                    If Buffer_RX(3) = NORRORIX_OK Then
                                        Exit For
                                    Else
                                        ' A non-OK status on the third attempt names the failed
                                        ' write, String_Errors(21) for a data block and
                                        ' String_Errors(18) for the &HFF fill. The address is
                                        ' shown as six hex digits, Pointer \ 2 or, for &HE0 and
                                        ' &HEF, Pointer itself.
                                        If i = 2 Then
                                            If Validate Then
                                                If SelectedMod.Module_Structure.Module_ID <> &HE0 And SelectedMod.Module_Structure.Module_ID <> &HEF Then
                                                    .lblStatus.Text = (String_Errors(21) & String.Format("{0:X6}", Pointer \ 2))
                                                Else
                                                    .lblStatus.Text = (String_Errors(21) & String.Format("{0:X6}", Pointer))
                                                End If
                                            Else
                                                If SelectedMod.Module_Structure.Module_ID <> &HE0 And SelectedMod.Module_Structure.Module_ID <> &HEF Then
                                                    .lblStatus.Text = (String_Errors(18) & String.Format("{0:X6}", Pointer \ 2))
                                                Else
                                                    .lblStatus.Text = (String_Errors(18) & String.Format("{0:X6}", Pointer))
                                                End If
                                            End If
                                            Return False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' Reached for a NAK, a wrong length or echo, or a non-OK status on an
                        ' earlier attempt.
                        If i = 2 Then
                            .lblStatus.Text = String_Warnings(2)
                            Return False
                        End If
                    Else
                        If i = 2 Then
                            .lblStatus.Text = String_Warnings(2)
                            Return False
                        End If
                    End If
                Next i
                ' The closing message tells a written data block apart from an &HFF fill.
                If Validate Then
                    .lblStatus.Text = (String_Warnings(36))
                Else
                    .lblStatus.Text = (String_Warnings(29))
                End If
                Return True
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_ValidateFLASH_dsPIC()")
                .lblStatus.Text = String_Errors(13) & Err().Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Sends NORRORIX_HSYCO with a single payload byte, start polling when StartStop is True and
    ''' stop polling otherwise. It returns True once a 6-byte reply echoes the command with
    ''' NORRORIX_OK. An abort already requested returns False before anything is sent, and so do
    ''' three unconfirmed or unanswered attempts.
    ''' </summary>
    Public Function NORRORIX_BootHsyco_StopStart(ByVal frm_Handles As IntPtr, ByVal StartStop As Boolean) As Boolean
        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)
        With Frm_UpdateDsPic_NORRORIX
            Try
                If AbortedByUser Then
                    .lblStatus.Text = String_Warnings(11)
                    Return False
                End If

                'REQUEST
                Buffer_TX(0) = 0
                Buffer_TX(1) = NORRORIX_HSYCO
                Buffer_TX(2) = 1
                Buffer_TX(3) = NORRORIX_HSYCO_STOP_POLLING
                If StartStop = True Then Buffer_TX(3) = NORRORIX_HSYCO_START_POLLING

                For i As Integer = 0 To 2
                    'Send Message
                    GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, 4)

                    'Wait Answer
                    If GalvaFen.clsDriver.Answer Then
                        'Receive message
                        GalvaFen.clsDriver.Receive()

                        If GalvaFen.clsDriver.Ack Then
                            If GalvaFen.clsDriver.GetMessage(Buffer_RX) = 6 Then
                                If Buffer_RX(1) = NORRORIX_HSYCO Then
                                    If Buffer_RX(3) = NORRORIX_OK Then
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                        ' Reached for any answered reply that did not confirm; the request is
                        ' repeated until the third attempt.
                        If i = 2 Then
                            .lblStatus.Text = String_Warnings(2)
                            Return False
                        End If
                    Else
                        If i = 2 Then
                            .lblStatus.Text = String_Warnings(2)

                            Return False
                        End If
                    End If
                Next i
                Return True
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_BootHsyco_StopStart()")
                .lblStatus.Text = String_Errors(13) & Err().Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Writes FlashMemory to the device from StartAdd in rows of FlashByteWrite bytes, until
    ''' Pointer reaches StopAdd. Pointer moves on only after a row is confirmed with NORRORIX_OK,
    ''' and each failed attempt increments ErrorCounter. An abort between rows, or a row that fails
    ''' three times, returns False, with the rows before it already sent and confirmed.
    ''' </summary>
    Public Function NORRORIX_ProgramFLASH_dsPIC(ByVal frm_Handles As IntPtr) As Boolean

        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)
        With Frm_UpdateDsPic_NORRORIX

            Pointer = StartAdd
            .pbStatus.Value = 0

            Try
                Do
                    'ABORT BUTTON PRESSED
                    If AbortedByUser Then
                        .lblStatus.Text = String_Warnings(11)
                        Return False
                    End If

                    If WebconTick = False Then
                        ' Percentage done, as in the read routine; StopAdd must differ from
                        ' StartAdd to avoid a division by zero.
                        .pbStatus.Value = CType((100 * (Pointer - StartAdd)) \ (StopAdd - StartAdd), Integer)

                        'WRITING FLASH ROWS
                        Buffer_TX(0) = 0
                        Buffer_TX(1) = NORRORIX_dsPICPROGRAMFLASH
                        ' The row frame matches NORRORIX_ValidateFLASH_dsPIC: payload length
                        ' FlashByteWrite + 4, three address bytes, a count byte, then the data.
                        Buffer_TX(2) = CType(SelectedMod.Module_Structure.FlashByteWrite + 4, Byte)

                        If SelectedMod.Module_Structure.Module_ID <> &HE0 And SelectedMod.Module_Structure.Module_ID <> &HEF Then
                            ' Device address Pointer \ 2, high byte first.
                            Buffer_TX(3) = CType(((Pointer \ 2) And &HFF0000) \ &H10000, Byte)
                            Buffer_TX(4) = CType(((Pointer \ 2) And &HFF00L) \ &H100L, Byte)
                            Buffer_TX(5) = CType(((Pointer \ 2) And &HFFL), Byte)
                            Buffer_TX(6) = CType(SelectedMod.Module_Structure.FlashByteWrite, Byte)

                            ' Four-byte groups are reversed on the wire, the inverse of how
                            ' NORRORIX_ReadFLASH_dsPIC stores them: FlashMemory 11 22 33 44 is
                            ' sent as 44 33 22 11.
                            For i As Integer = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 4
                                Buffer_TX(7 + i + 0) = FlashMemory(Pointer + i + 3)
                                Buffer_TX(7 + i + 1) = FlashMemory(Pointer + i + 2)
                                Buffer_TX(7 + i + 2) = FlashMemory(Pointer + i + 1)
                                Buffer_TX(7 + i + 3) = FlashMemory(Pointer + i + 0)
                            Next i
                            .lblStatus.Text = (String_Warnings(12) & RightStr(("000000" & Hex(Pointer \ 2)), 6))
                        Else
                            ' For &HE0 and &HEF, the address is the byte index and the bytes go
                            ' out in FlashMemory order.
                            Buffer_TX(3) = CType((Pointer And &HFF0000L) >> 16, Byte)
                            Buffer_TX(4) = CType((Pointer And &HFF00L) >> 8, Byte)
                            Buffer_TX(5) = CType((Pointer And &HFFL), Byte)
                            Buffer_TX(6) = CType(SelectedMod.Module_Structure.FlashByteWrite, Byte)

                            For i As Integer = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 2
                                Buffer_TX(7 + i + 0) = FlashMemory(Pointer + i + 0)
                                Buffer_TX(7 + i + 1) = FlashMemory(Pointer + i + 1)
                            Next i
                            .lblStatus.Text = (String_Warnings(12) & RightStr(("000000" & Hex(Pointer)), 6))
                        End If
                        For i As Integer = 0 To 2
                            'Send Message
                            GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, CType(SelectedMod.Module_Structure.FlashByteWrite + 7, Byte))

                            'Wait Answer
                            If GalvaFen.clsDriver.Answer Then
                                'Receive message
                                GalvaFen.clsDriver.Receive()
                                If GalvaFen.clsDriver.Ack Then
                                    If GalvaFen.clsDriver.GetMessage(Buffer_RX) = 6 Then
                                        If Buffer_RX(1) = NORRORIX_dsPICPROGRAMFLASH Then
                                            If Buffer_RX(3) = NORRORIX_OK Then
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                                ' This is reached when a reply is NAKed, has the wrong length or
                                ' command echo, or has a status other than NORRORIX_OK. All count
                                ' as errors, and the same row is sent again.
                                ErrorCounter += 1
                                .lblErr.Text = Format(ErrorCounter, "")
                                ' A row still unconfirmed after three attempts is reported with
                                ' its address, Pointer \ 2 or, for &HE0 and &HEF, Pointer itself.
                                If i = 2 Then
                                    If SelectedMod.Module_Structure.Module_ID <> &HE0 And SelectedMod.Module_Structure.Module_ID <> &HEF Then
                                        .lblStatus.Text = (String_Errors(14) & RightStr(("000000" & Hex(Pointer \ 2)), 6))
                                    Else
                                        .lblStatus.Text = (String_Errors(14) & RightStr(("000000" & Hex(Pointer)), 6))
                                    End If
                                    Return False
                                End If
                            Else
                                ' No answer at all also counts as an error; the third such attempt
                                ' reports a communication failure rather than the row address.
                                ErrorCounter += 1
                                .lblErr.Text = Format(ErrorCounter, "")
                                If i = 2 Then
                                    .lblStatus.Text = String_Warnings(2)
                                    Return False
                                End If
                            End If
                        Next i
                        'Next Address
                        Pointer = Pointer + SelectedMod.Module_Structure.FlashByteWrite
                    Else
                        ' As in the verify routine, this pass sends no row and keeps Pointer.
                        ' tmr_Webcon is disabled while the stop-polling request is sent and
                        ' enabled again afterwards.
                        WebconTick = False
                        With Frm_UpdateDsPic_NORRORIX
                            .tmr_Webcon.Enabled = False
                            'Stop Polling
                            If StrComp(GalvaFen.clsDriver.RemoteIPInterface, "Webcon", vbTextCompare) = 0 Then NORRORIX_BootHsyco_StopStart(Nothing, False)

                            .tmr_Webcon.Enabled = True
                        End With
                    End If
                Loop While Pointer < StopAdd
                ' No completion text is set here, so lblStatus keeps the last row message.
                .pbStatus.Value = 100
                Return True
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_ProgramFLASH_dsPIC()")
                .lblStatus.Text = String_Errors(13) & Err().Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Saves the driver's ComSettings in OldSetting and replaces it with the text before the first
    ''' ':' plus ":115200". Nothing happens while the port is closed, and in that case OldSetting is
    ''' left unchanged for PushCOMSetting.
    ''' </summary>
    Public Sub PullCOMSetting()
        ' Controllo quale impostazione della velocità della seriale è presente e la salvo
        If clsDriver.PortOpen = True Then
            OldSetting = ""
            OldSetting = clsDriver.ComSettings
            clsDriver.ComSettings = LeftStr(OldSetting, InStr(OldSetting, ":") - 1) & ":115200"
        End If
    End Sub

    ''' <summary>
    ''' Writes back the setting saved by PullCOMSetting, but only while the port is open; called
    ''' without an earlier PullCOMSetting, it writes whatever OldSetting holds.
    ''' </summary>
    Public Sub PushCOMSetting()
        'Reimposto la velocità della seriale al valore iniziale, se la modo era aperta
        If clsDriver.PortOpen = True Then
            clsDriver.ComSettings = OldSetting
        End If
    End Sub
End Module
