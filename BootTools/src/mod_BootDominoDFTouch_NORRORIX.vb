' Drives a PIC18F bootloader through the shared driver object clsDriver: it reads the chip's ID
' text and firmware version, asks the chip to enter boot mode or to reset, writes a validation
' block, programs flash in fixed-size chunks and reads it back to compare. Every function fills
' the shared Buffer_TX with the same header: a zero byte, the command byte, a length, then the
' payload. It then waits for the driver to go idle while pumping UI events and sends the packet up
' to three times. The first reply that echoes the command byte and carries the expected status is
' accepted. Progress and results go to the status label and progress bar of frm_UpdateDomino_DXP,
' and shared state such as Pointer, StartAdd, StopAdd, FlashMemory, FwRevString and AbortedByUser
' lives outside this module. Programming and verification both walk Pointer from StartAdd towards
' StopAdd, so those bounds and the FlashMemory image must be set first.
Imports GalvaFen

Module mod_BootDominoDFTouch_NORRORIX

#Region "NORRORIX DRIVER - PIC18 CONSTANTS"

    ''' <summary>
    ''' Each length goes into byte 2 of its request and counts the bytes that follow it. For
    ''' example, the write request has 3 address bytes, 1 count byte and 64 data bytes (indices 3 to
    ''' 70), which makes 68, and the read request has indices 3 to 6, which makes 4.
    ''' </summary>
    Private Const LEN_PACKET_RESET_PIC18F As Byte = 4
    Private Const LEN_PACKET_ID_REQUEST As Byte = 2
    Private Const LEN_PACKET_BOOT_REQUEST As Byte = 4
    Private Const LEN_PACKET_READ_REQUEST As Byte = 4
    Private Const LEN_PACKET_WRITE_REQUEST As Byte = 68

    ''' <summary>
    ''' Index of the first data byte: in write requests it follows the zero byte, the command, the
    ''' length, three address bytes and the count. In ID replies the text starts at this same index.
    ''' </summary>
    Private Const OFFSET_START_DATA_I2C_EEPROM As Byte = 7

    Private Const CMD_WRITE_PIC_RAM As Byte = &H7C
    Private Const CMD_ID_REQUEST_NEWMODE As Byte = &H73
    Private Const CMD_ID_REQUEST_OLDMODE As Byte = &H70
    Private Const CMD_READ_FLASH_PIC18F As Byte = &H6D
    Private Const CMD_WRITE_FLASH_PIC18F As Byte = &H6C
    Private Const CMD_BOOT_REQ_PIC18F As Byte = &H6A
    Private Const CMD_RESET_PIC18F As Byte = &H69 '   'i'
#End Region

#Region "NORRORIX SECTION"

#Region "NORRORIX MODE - CMD SECTION"
    ''' <summary>To request PIC ID and Firmware for PIC18F block motherboard series by using NORRORIX driver.</summary>
    ''' <remarks>OUT: True - False</remarks>
    Public Function NORRORIX_ID_OldRequest_PIC18F() As Boolean
        Dim I As Integer
        Dim Frm As frm_UpdateDomino_DXP

        ' Five request bytes, and 74 reply bytes so that the 64 possible text bytes starting at
        ' index 7 (up to index 70) fit.
        ReDim Buffer_TX(4)
        ReDim Buffer_RX(73)

        Try
            ' Protocol Master-->Slave
            Buffer_TX(0) = &H0 ' id_high
            Buffer_TX(1) = CMD_ID_REQUEST_OLDMODE ' id_low command
            Buffer_TX(2) = &H2 ' len
            Buffer_TX(3) = &H49 ' crc HIGH
            Buffer_TX(4) = &H44 ' crc LOW

            ' Blocks until any earlier transfer finishes; DoEvents keeps the form responsive while
            ' the loop spins on Busy.
            Do : Application.DoEvents() : Loop While (clsDriver.Busy)

            Frm = frm_UpdateDomino_DXP
            ' Up to three attempts. Exit For on a valid reply skips both the failure checks and
            ' the I > 2 test below.
            For I = 0 To 2
                clsDriver.SendGeneric(CType(0, IntPtr), Buffer_TX, Buffer_TX.Length)
                Do : Application.DoEvents() : Loop While (clsDriver.Busy) 'wait answer
                If clsDriver.Answer = True Then  'Has answer, now verify if ACK is correct
                    clsDriver.Receive()
                    If clsDriver.Ack = True Then 'ACK is correct now verify the CRC correctness
                        If clsDriver.GetMessage(Buffer_RX) > 0 Then 'CRC and response length OK
                            ' A reply whose byte 1 does not echo the command is not accepted and
                            ' falls through to the last-attempt check.
                            If Buffer_RX(1) = CMD_ID_REQUEST_OLDMODE Then 'Command Response  Verified correctness

                                Frm.lblStatus.Text = ""
                                ' Copies up to 64 characters from offset 7 while each byte is
                                ' between 32 and 122, stopping at the first byte outside that
                                ' range. For example, bytes 65, 66, 0 give the text "AB".
                                For J As Integer = 0 To 63

                                    If Buffer_RX(J + OFFSET_START_DATA_I2C_EEPROM) >= 32 And _
                                       Buffer_RX(J + OFFSET_START_DATA_I2C_EEPROM) <= 122 Then

                                        Frm.lblStatus.Text += Chr(Buffer_RX(J + OFFSET_START_DATA_I2C_EEPROM))

                                    Else

                                        Exit For

                                    End If

                                Next

                                ' On the first call FwRevString is empty, so it gets the module
                                ' name and the previous version. A later call, after an update,
                                ' appends the new version. For example, reply bytes 5 = 1 and 6 =
                                ' 10 give "1.A", because Hex renders 10 as "A".
                                If FwRevString Is Nothing Then

                                    FwRevString = SelectedMod.Module_Structure.Module_Name & " (Prev. FW Ver. " & Hex(Buffer_RX(5)) & "." & Hex(Buffer_RX(6)) & ") ---> "
                                Else
                                    FwRevString &= "(New FW Ver. " & Hex(Buffer_RX(5)) & "." & Hex(Buffer_RX(6)) & ")"

                                End If

                                Frm.lblStatus.Text += String_LMsg(3) & Hex(Buffer_RX(5)) & "." & Hex(Buffer_RX(6))
                                Exit For

                            End If

                            ' Reached only when the message was decoded but byte 1 did not match,
                            ' on the third attempt.
                            If I = 2 Then
                                Frm.lblStatus.Text = (String_Errors(10))
                                FwRevString = SelectedMod.Module_Structure.Module_Name &
                                    " (" & String_Errors(12) & " Prev. FW Ver. #.#) ---> "
                                Return (False)
                            End If
                        End If
                    End If
                Else ' loose the answer
                    ' A missing answer is tolerated on the first two attempts; on the third the
                    ' function gives up with a warning.
                    If I = 2 Then
                        Frm.lblStatus.Text = (String_Warnings(2))
                        FwRevString = SelectedMod.Module_Structure.Module_Name &
                            " (" & String_Errors(12) & " Prev. FW Ver. #.#) ---> "
                        Return (False)
                    End If
                End If

            Next

            If I > 2 Then
                FwRevString = SelectedMod.Module_Structure.Module_Name &
                    " (" & String_Errors(12) & " Prev. FW Ver. #.#) ---> "
                Return (False)
            End If

            ' Releases only the local reference to the form.
            Frm = Nothing
            Return True

        Catch ex As Exception

            ' Any exception is logged under this function's name and reported as False.
            Write_LogFile(ex, "NORRORIX_ID_OldRequest_PIC18F()")
            Return False

        End Try

    End Function

    ''' <summary>To request Boot Mode to PIC18F block motherboard series by using NORRORIX driver.</summary>
    ''' <remarks>OUT: True - False</remarks>
    Public Function NORRORIX_BootRequest_PIC18F() As Boolean
        Dim Frm As frm_UpdateDomino_DXP
        Dim J As Integer

        ' Seven request bytes: the header plus a four-byte activation code.
        ReDim Buffer_TX(6)
        ReDim Buffer_RX(5)

        Try
            Buffer_TX(0) = &H0
            Buffer_TX(1) = CMD_BOOT_REQ_PIC18F
            Buffer_TX(2) = LEN_PACKET_BOOT_REQUEST
            ' Splits BootActivationCode into four bytes, most significant first. For example,
            ' &H12345678 gives 12, 34, 56, 78.
            Buffer_TX(3) = CByte((SelectedMod.Module_Structure.BootActivationCode And &HFF000000) >> 24)
            Buffer_TX(4) = CByte((SelectedMod.Module_Structure.BootActivationCode And &HFF0000) >> 16)
            Buffer_TX(5) = CByte((SelectedMod.Module_Structure.BootActivationCode And &HFF00) >> 8)
            Buffer_TX(6) = CByte(SelectedMod.Module_Structure.BootActivationCode And &HFF)

            Do : Application.DoEvents() : Loop While (clsDriver.Busy)

            Frm = frm_UpdateDomino_DXP
            For J = 0 To 2
                clsDriver.SendGeneric(CType(0, IntPtr), Buffer_TX, Buffer_TX.Length)
                Do : Application.DoEvents() : Loop While (clsDriver.Busy) 'wait answer
                If clsDriver.Answer = True Then  'Has answer, now verify if ACK is correct
                    clsDriver.Receive()
                    If clsDriver.Ack = True Then 'ACK is correct now verify the CRC correctness
                        If clsDriver.GetMessage(Buffer_RX) > 0 Then 'CRC and response length OK
                            If Buffer_RX(1) = CMD_BOOT_REQ_PIC18F Then 'Command Response  Verified correctness

                                ' Two status values in reply byte 3 both count as success, each
                                ' with its own status message. Any other value leads to a retry.
                                If Buffer_RX(3) = &HFF Then
                                    Frm.lblStatus.Text = String_Warnings(18)
                                    Exit For
                                End If
                                If Buffer_RX(3) = &H55 Then
                                    Frm.lblStatus.Text = String_Warnings(19)
                                    Exit For
                                End If
                            End If
                            ' Third attempt with a decodable reply but the wrong command or
                            ' status: the function fails.
                            If J = 2 Then
                                Frm.lblStatus.Text = (String_Errors(10))
                                Return (False)
                            End If
                        End If
                    Else
                        ' Unlike the sibling functions, a bad Ack here sets a status message but
                        ' still continues to the next attempt.
                        Frm.lblStatus.Text = String_Errors(15)
                    End If
                Else ' loose the answer
                    If J = 2 Then
                        Frm.lblStatus.Text = (String_Warnings(2))
                        Return (False)
                    End If
                End If

            Next

            If J > 2 Then Return (False)

            Frm = Nothing
            Return True

        Catch ex As Exception

            Write_LogFile(ex, "NORRORIX_BootRequest_PIC18F()")
            Return False

        End Try

    End Function

    ''' <summary>To restart PIC18F block motherboard series by using NORRORIX driver.</summary>
    ''' <remarks>OUT: True - False</remarks>
    Public Function NORRORIX_Reset_PIC18F() As Boolean
        Dim I As Integer
        Dim Frm As frm_UpdateDomino_DXP

        ReDim Buffer_TX(6)
        ReDim Buffer_RX(5)

        Try
            Buffer_TX(0) = &H0
            Buffer_TX(1) = CMD_RESET_PIC18F
            Buffer_TX(2) = LEN_PACKET_RESET_PIC18F
            ' Same byte layout as the boot request, but carrying BootResetCode.
            Buffer_TX(3) = CByte((SelectedMod.Module_Structure.BootResetCode And &HFF000000) >> 24)
            Buffer_TX(4) = CByte((SelectedMod.Module_Structure.BootResetCode And &HFF0000) >> 16)
            Buffer_TX(5) = CByte((SelectedMod.Module_Structure.BootResetCode And &HFF00) >> 8)
            Buffer_TX(6) = CByte(SelectedMod.Module_Structure.BootResetCode And &HFF)


            Do : Application.DoEvents() : Loop While (clsDriver.Busy)
            Frm = frm_UpdateDomino_DXP

            For I = 0 To 2

                clsDriver.SendGeneric(CType(0, IntPtr), Buffer_TX, Buffer_TX.Length)

                Do : Application.DoEvents() : Loop While (clsDriver.Busy) 'wait answer

                If clsDriver.Answer = True Then  'Has answer, now verify if ACK is correct
                    clsDriver.Receive()
                    If clsDriver.Ack = True Then 'ACK is correct now verify the CRC correctness
                        If clsDriver.GetMessage(Buffer_RX) > 0 Then 'CRC and response length OK
                            If Buffer_RX(1) = CMD_RESET_PIC18F Then 'Command Response  Verified correctness
                                ' Only &HFF in byte 3 is accepted as a successful reset.
                                If Buffer_RX(3) = &HFF Then

                                    Frm.lblStatus.Text = String_Warnings(33)
                                    Exit For

                                End If
                            End If
                            If I = 2 Then
                                Frm.lblStatus.Text = (String_Errors(10))
                                Return (False)
                            End If
                        End If
                    End If
                Else ' loose the answer
                    ' A missing answer on the last attempt fails without changing the status text.
                    If I = 2 Then
                        Return (False)
                    End If
                End If

            Next

            ' Covers the case where the attempts ran out through bad Ack or undecodable replies.
            If I > 2 Then Return (False)

            Frm = Nothing
            Return True


        Catch ex As Exception

            Write_LogFile(ex, "NORRORIX_Reset_PIC18F()")
            Return False

        End Try

    End Function

    ''' <summary>Send " ffh " through the i2cChip to CleanResetVector memory address in FLASH memory before the Chip Validation.</summary>
    ''' <remarks>IN:  Frm_Handle, Validate</remarks>
    ''' <remarks>OUT: True - False.</remarks>
    Public Function NORRORIX_ValidateChkFLASH_PIC18F(ByVal frm_Handle As IntPtr, _
                                          ByVal Validate As Boolean) As Boolean
        Dim I As Integer
        Dim J As Integer
        Dim Frm As frm_UpdateDomino_DXP

        ' 71 request bytes, enough for the header plus 64 data bytes from index 7 to index 70.
        ReDim Buffer_TX(70)
        ReDim Buffer_RX(80)

        ' Send " ffh " through the i2cChip to ResetVector memory address in FLASH
        Pointer = CInt(SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock)

        Frm = frm_UpdateDomino_DXP

        Try

            Frm.pbStatus.Value = 0
            ' The status shows the address as six hex digits; for example, 4096 shows as 001000.
            Frm.lblStatus.Text = (String_Warnings(28)) & _
                String.Format("{0:X6}", Pointer)

            Buffer_TX(0) = &H0
            Buffer_TX(1) = CMD_WRITE_FLASH_PIC18F  ' "l"
            Buffer_TX(2) = LEN_PACKET_WRITE_REQUEST
            ' Splits the 24-bit address into three bytes by masking and integer division. For
            ' example, &H01F000 gives 01, F0, 00.
            Buffer_TX(3) = CByte((Pointer And &HFF0000) \ &H10000) ' offset as word
            Buffer_TX(4) = CByte((Pointer And &HFF00) \ &H100)
            Buffer_TX(5) = CByte(Pointer And &HFF)
            ' Tells the chip how many data bytes follow. The length byte above stays 68 whatever
            ' this count is.
            Buffer_TX(6) = CByte(SelectedMod.Module_Structure.FlashByteWrite)


            ' Without validation the block is filled with &HFF. With validation the real image
            ' bytes at the same address are copied from FlashMemory.
            If Validate = False Then

                For J = 0 To CByte(SelectedMod.Module_Structure.FlashByteWrite - 1)
                    Buffer_TX(J + OFFSET_START_DATA_I2C_EEPROM) = &HFF
                Next J

            Else

                ' Copies the image two bytes at a time. CByte limits the loop bound to the byte
                ' range.
                For J = 0 To CByte(SelectedMod.Module_Structure.FlashByteWrite - 1) Step 2
                    Buffer_TX(J + OFFSET_START_DATA_I2C_EEPROM + 0) = FlashMemory((Pointer + J) + 0)
                    Buffer_TX(J + OFFSET_START_DATA_I2C_EEPROM + 1) = FlashMemory((Pointer + J) + 1)
                Next J

            End If


            For I = 0 To 2

                clsDriver.SendGeneric(frm_Handle, Buffer_TX, Buffer_TX.Length)

                Do

                    ' The abort flag is polled during every wait, so a user cancel ends the
                    ' function with a mode-specific message even while a transfer is pending.
                    If AbortedByUser = True Then

                        If Validate = False Then
                            Frm.lblStatus.Text = (String_Warnings(27))
                        Else
                            Frm.lblStatus.Text = (String_Warnings(34))
                        End If

                        Return (False)

                    End If

                    Application.DoEvents()

                Loop While (clsDriver.Busy)

                If clsDriver.Answer = True Then  'Has answer, now verify if ACK is correct
                    clsDriver.Receive()

                    If clsDriver.Ack = True Then 'ACK is correct now verify the CRC correctness

                        If clsDriver.GetMessage(Buffer_RX) > 0 Then 'CRC and response length OK

                            If Buffer_RX(1) = CMD_WRITE_FLASH_PIC18F Then

                                ' Success needs both the echoed write command and status &HFF in
                                ' byte 3.
                                If Buffer_RX(3) = &HFF Then
                                    ' Here the end for correct Response
                                    Exit For

                                End If

                            End If

                            ' The third decoded but unaccepted reply fails with an error that
                            ' names the block address.
                            If I = 2 Then

                                If Validate = False Then
                                    Frm.lblStatus.Text = (String_Errors(18)) & _
                                        String.Format("{0:X6}", Pointer)
                                Else
                                    Frm.lblStatus.Text = (String_Errors(21)) & _
                                        String.Format("{0:X6}", Pointer)
                                End If
                                Return (False)

                            End If

                        End If

                    End If

                Else  ' loose the answer
                    If I = 2 Then
                        Frm.lblStatus.Text = (String_Warnings(2))
                        Return (False)
                    End If


                End If

            Next

            ' Reached when every attempt ended with a bad Ack or an undecodable reply.
            If I > 2 Then
                Frm.lblStatus.Text = (String_Warnings(2))
                Return (False)
            End If

            ' The final message depends on whether the block was cleared or validated.
            If Validate = False Then

                Frm.lblStatus.Text = (String_Warnings(29))

            Else

                Frm.lblStatus.Text = (String_Warnings(36))

            End If
            Return (True)

        Catch ex As Exception

            Write_LogFile(ex, "NORRORIX_ValidateChkFLASH_PIC18F()")
            ' Err.Description carries the message of the exception just caught, so the user sees
            ' the cause next to the generic error text.
            Frm.lblStatus.Text = (String_Errors(13)) & Err.Description
            Return (False)

        End Try

    End Function

    ''' <summary>Topping up the transmit buffer with the bytes present in the array "FlashMemory" from StartAdd up to StopAdd. Do Loop until true condition.</summary>
    ''' <remarks>IN:  Frm_Handle, StartAdd, StopAdd, FlashByteWrite, FlashMemory</remarks>
    ''' <remarks>OUT: True - False.</remarks>
    Public Function NORRORIX_ProgramFLASH_PIC18F(ByVal frm_Handle As IntPtr) As Boolean

        Dim I As Integer
        Dim Frm As frm_UpdateDomino_DXP

        ReDim Buffer_TX(70)
        ' The reply buffer only needs the echoed command and the status byte, so it is much
        ' smaller than the request.
        ReDim Buffer_RX(20)

        ' Pointer walks from StartAdd in steps of FlashByteWrite. Because this is a Do ... Loop
        ' While, at least one packet is sent even when StartAdd is not below StopAdd.
        Pointer = StartAdd
        Frm = frm_UpdateDomino_DXP

        Try

            Frm.pbStatus.Value = 0

            Frm.lblStatus.Text = ("Reading: 0x" & String.Format("{0:X6}", StartAdd))

            Do

                Buffer_TX(0) = &H0
                Buffer_TX(1) = CMD_WRITE_FLASH_PIC18F
                Buffer_TX(2) = LEN_PACKET_WRITE_REQUEST
                Buffer_TX(3) = CByte((Pointer And &HFF0000) \ &H10000) ' offset as word
                Buffer_TX(4) = CByte((Pointer And &HFF00) \ &H100)
                Buffer_TX(5) = CByte(Pointer And &HFF)
                Buffer_TX(6) = CByte(SelectedMod.Module_Structure.FlashByteWrite)

                ' Fills the data area from FlashMemory at the current address, two bytes per step.
                For J As Integer = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 2

                    Buffer_TX(J + OFFSET_START_DATA_I2C_EEPROM + 0) = FlashMemory((Pointer + J) + 0)
                    Buffer_TX(J + OFFSET_START_DATA_I2C_EEPROM + 1) = FlashMemory((Pointer + J) + 1)

                Next J

                ' Percentage of the range done before this packet. For example, with StartAdd
                ' &H800, StopAdd &H1000 and Pointer &HC00 it gives 100 * &H400 / &H800 = 50. If
                ' StopAdd equals StartAdd the division gives a non-finite value, CInt raises an
                ' exception, and the Catch returns False.
                Frm.pbStatus.Value = CInt(100 * (Pointer - StartAdd) / (StopAdd - StartAdd))

                Frm.lblStatus.Text = ("Program: 0x" & String.Format("{0:X6}", Pointer))

                ' Each chunk gets up to three attempts; the chunk counts as written only when the
                ' echo and &HFF status arrive.
                For I = 0 To 2
                    clsDriver.SendGeneric(frm_Handle, Buffer_TX, Buffer_TX.Length)

                    Do

                        ' Cancelling while the driver is busy stops programming at the current
                        ' chunk and leaves earlier chunks written.
                        If AbortedByUser Then

                            Frm.lblStatus.Text = (String_Warnings(11))
                            Return (False)

                        End If

                        Application.DoEvents()

                    Loop While (clsDriver.Busy)


                    If clsDriver.Answer = True Then  'Has answer, now verify if ACK is correct

                        clsDriver.Receive()
                        If clsDriver.Ack = True Then 'ACK is correct now verify the CRC correctness

                            If clsDriver.GetMessage(Buffer_RX) > 0 Then 'CRC and response length OK

                                If Buffer_RX(1) = CMD_WRITE_FLASH_PIC18F Then

                                    If Buffer_RX(3) = &HFF Then
                                        ' Here the end for correct Response
                                        Exit For
                                    End If

                                End If

                                ' After three decoded but rejected replies, programming fails and
                                ' reports the chunk address.
                                If I = 2 Then
                                    Frm.lblStatus.Text = (String_Errors(14)) & _
                                                        String.Format("{0:X6}", Pointer)
                                    Return (False)
                                End If

                            End If

                        End If

                    Else
                        If I = 2 Then
                            Frm.lblStatus.Text = (String_Warnings(2))
                            Return (False)
                        End If
                    End If


                Next I

                If I > 2 Then
                    Frm.lblStatus.Text = (String_Warnings(2))
                    Return (False)
                End If

                ' Moves to the next chunk. For example, &H800 to &H1000 in steps of 64 needs 32
                ' packets; the last one starts at &HFC0, and &H1000 then ends the loop.
                Pointer = Pointer + SelectedMod.Module_Structure.FlashByteWrite


            Loop While (Pointer < StopAdd)

            Frm.pbStatus.Value = 100
            Frm.lblStatus.Text = (String_Warnings(7))

            Return (True)

        Catch ex As Exception

            Write_LogFile(ex, "NORRORIX_ProgramFLASH_PIC18F()")
            Frm.lblStatus.Text = (String_Errors(13)) & Err.Description
            Return (False)
        End Try

    End Function

    ''' <summary>Read the FLASH Pic18F block main chip from StartAdd up to StopAdd. Do Loop until true condition.</summary>
    ''' <remarks>IN:  Frm_Handle, StartAdd, StopAdd, FlashByteRead, FlashMemory</remarks>
    ''' <remarks>OUT: True - False.</remarks>
    Public Function NORRORIX_VerifyFLASH_PIC18F(ByVal frm_Handle As IntPtr) As Boolean

        Dim I As Integer
        Dim Frm As frm_UpdateDomino_DXP

        ' A read request is seven bytes: header, three address bytes and the byte count. The reply
        ' buffer holds 69 bytes.
        ReDim Buffer_TX(6)
        ReDim Buffer_RX(68)

        Pointer = StartAdd

        Frm = frm_UpdateDomino_DXP

        Try
            Frm.pbStatus.Value = 0
            Frm.lblStatus.Text = (String_Warnings(23)) & _
                                 String.Format("{0:X6}", StartAdd)

            Do

                Buffer_TX(0) = &H0
                Buffer_TX(1) = CMD_READ_FLASH_PIC18F
                Buffer_TX(2) = LEN_PACKET_READ_REQUEST
                Buffer_TX(3) = CByte((Pointer And &HFF0000) \ &H10000) ' offset as word
                Buffer_TX(4) = CByte((Pointer And &HFF00) \ &H100)
                Buffer_TX(5) = CByte(Pointer And &HFF)
                ' The read count comes from FlashByteRead, which may differ from the write chunk
                ' size.
                Buffer_TX(6) = CByte(SelectedMod.Module_Structure.FlashByteRead)

                Frm.pbStatus.Value = CInt(100 * (Pointer - StartAdd) / (StopAdd - StartAdd))

                Frm.lblStatus.Text = (String_Warnings(24)) & _
                                     String.Format("{0:X6}", Pointer)

                For I = 0 To 2
                    clsDriver.SendGeneric(frm_Handle, Buffer_TX, Buffer_TX.Length)

                    Do


                        If AbortedByUser Then


                            Frm.lblStatus.Text = (String_Warnings(25))


                            Return (False)

                        End If

                        Application.DoEvents()

                    Loop While (clsDriver.Busy)

                    If clsDriver.Answer = True Then  'Has answer, now verify if ACK is correct
                        clsDriver.Receive()
                        If clsDriver.Ack = True Then 'ACK is correct now verify the CRC correctness

                            If clsDriver.GetMessage(Buffer_RX) > 0 Then 'CRC and response length OK

                                ' In read replies the flash data starts at index 3, right after
                                ' the echoed command and length bytes, not at the write offset.
                                If Buffer_RX(1) = CMD_READ_FLASH_PIC18F Then

                                    ' Here the end for correct Response

                                    For J As Integer = 0 To CByte(SelectedMod.Module_Structure.FlashByteRead - 1) Step 2

                                        ' If FlashMemory's byte different from Buffer_RX's byte
                                        If (FlashMemory((Pointer + J) + 0) <> Buffer_RX(J + 3)) Or _
                                        FlashMemory((Pointer + J) + 1) <> Buffer_RX(J + 4) Then

                                            ' Hex already returns a string, so the {0:X6} format
                                            ' does not pad these values. The file bytes are
                                            ' printed high address first, while the device bytes
                                            ' are printed low address first.
                                            Frm.lblStatus.Text = (String_Errors(17)) & _
                                            String.Format("{0:X6}", Pointer + J) & String_LMsg(10) & _
                                            String.Format("{0:X6}", Hex(Buffer_RX(J + 3))) & _
                                            String.Format("{0:X6}", Hex(Buffer_RX(J + 4))) & " - File :" & _
                                            String.Format("{0:X6}", Hex(FlashMemory((Pointer + J) + 1))) & _
                                            String.Format("{0:X6}", Hex(FlashMemory((Pointer + J) + 0)))

                                            Return (False)

                                        End If

                                    Next J

                                    Exit For

                                End If

                                ' The third decoded reply with the wrong command fails. The
                                ' address is shown as Pointer \ 2; for example, Pointer &H1000
                                ' appears as 000800.
                                If I = 2 Then

                                    Frm.lblStatus.Text = (String_Errors(17)) & _
                                    String.Format("{0:X6}", Pointer \ 2)
                                    Return (False)

                                End If

                            End If

                        Else
                            ' Unlike the other functions, a bad Ack on the third attempt fails
                            ' here straight away with the communication warning.
                            If I = 2 Then
                                Frm.lblStatus.Text = (String_Warnings(2))
                                Return (False)
                            End If
                        End If

                    Else
                        If I = 2 Then
                            Frm.lblStatus.Text = (String_Warnings(2))
                            Return (False)
                        End If
                    End If

                Next I

                ' A safeguard for the case where the retry loop finishes with no accepted reply
                ' and no early Return.
                If I > 2 Then
                    Frm.lblStatus.Text = (String_Warnings(2))
                    Return (False)
                End If

                ' Advances by the read size, so the loop ends once Pointer reaches or passes
                ' StopAdd.
                Pointer = Pointer + SelectedMod.Module_Structure.FlashByteRead

            Loop While (Pointer < StopAdd)

            ' Reached only when every chunk in the range matched the file image.
            Frm.pbStatus.Value = 100
            Frm.lblStatus.Text = (String_Warnings(26))

            Return (True)

        Catch ex As Exception

            Write_LogFile(ex, "NORRORIX_VerifyFLASH_PIC18F()")
            Frm.lblStatus.Text = (String_Errors(13)) & Err.Description
            Return (False)
        End Try

    End Function

#End Region

#End Region

End Module
