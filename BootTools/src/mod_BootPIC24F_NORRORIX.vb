' Drives a PIC24F bootloader over the clsDriver link: it stamps the user and PC name into device
' RAM, reads the firmware ID, asks the board to enter its bootloader or reset, and reads,
' verifies, erases or validates, and programs flash in fixed-size blocks. Every function fills the
' shared Buffer_TX with a zero byte, a command byte, a payload length and the payload, then sends
' it up to three times. After each send it pumps UI events until the driver is idle and accepts a
' reply only if byte 1 echoes the command. Flash data lives in FlashMemory, indexed in bytes by
' the shared Pointer, while the device is sent Pointer \ 2 as its address. Read fills FlashMemory,
' while verify, validate and program use its contents, so it must hold the image before those run.
' Progress and errors go to the labels and progress bar of frm_UpdatePIC24F_NORRORIX, and each
' function returns False when its attempts run out, the user aborts or an exception is caught.
#Region "Imports"
Imports System.Math
Imports System.ComponentModel
Imports GalvaFen
#End Region

Friend Module mod_BootPIC24F_NORRORIX
#Region "Declarations"
#Region "Packets Length"
    ''' <summary>
    ''' Values for byte 2 of a request, the count of payload bytes after it. Reset and boot send a
    ''' 4-byte code, the ID request sends two letters, and a read sends three address bytes plus a
    ''' count. The write value sizes the write buffer: 128 data bytes plus address and count.
    ''' </summary>
    Private Const LEN_PACKET_RESET_PIC24F As Byte = 4
    Private Const LEN_PACKET_ID_REQUEST As Byte = 2
    Private Const LEN_PACKET_BOOT_REQUEST As Byte = 4
    Private Const LEN_PACKET_READ_REQUEST As Byte = 4
    Private Const LEN_PACKET_WRITE_REQUEST As Byte = 132
#End Region

    ''' <summary>
    ''' Index in Buffer_TX where data begins. It follows the zero, command and length bytes, three
    ''' address bytes (or the 0, FF, FF bytes of the RAM write) and the count byte.
    ''' </summary>
    Private Const OFFSET_START_DATA_I2C_EEPROM As Byte = 7
    ' NORRORIX COMMANDS
    Private Const CMD_WRITE_PIC_RAM As Byte = &H7C
    Private Const CMD_ID_REQUEST_NEWMODE As Byte = &H73
    Private Const CMD_ID_REQUEST_OLDMODE As Byte = &H70
    Private Const CMD_READ_FLASH_PIC24F As Byte = &H6D
    Private Const CMD_WRITE_FLASH_PIC24F As Byte = &H6C
    Private Const CMD_BOOT_REQ_PIC24F As Byte = &H6A
    Private Const CMD_RESET_PIC24F As Byte = &H69
    ''' <summary>
    ''' Status value in reply byte 3 that marks a command as accepted.
    ''' </summary>
    Private Const NORRORIX_OK As Byte = &HFF

#Region "Counters"
    ''' <summary>
    ''' Counts failed attempts during read, verify and program and is shown in lblErr. Only the ID
    ''' and boot requests reset it, so the count accumulates over every pass run after them.
    ''' </summary>
    Private ErrorCounter As Integer
#End Region

#End Region

    ''' <summary>
    ''' Writes "USER: &lt;name&gt; - PC: &lt;name&gt;" into device RAM and returns True once a reply
    ''' echoes the command with NORRORIX_OK. frm_Handles is only passed through to SendGeneric.
    ''' </summary>
    Public Function NORRORIX_UserName_PcName(ByVal frm_Handles As IntPtr) As Boolean

        Dim SingleString As String

        SingleString = "USER: " & My.User.Name & " - PC: " & My.Computer.Name
        ' Capped at 255 characters so the length fits the single count byte in Buffer_TX(6).
        If SingleString.Length > 255 Then SingleString = SingleString.Remove(255)
        ' Seven header bytes plus one byte per character, so a 20-character string gives indices 0
        ' to 26.
        ReDim Buffer_TX(6 + SingleString.Length)
        ReDim Buffer_RX(5)

        Try
            Buffer_TX(0) = 0
            Buffer_TX(1) = CMD_WRITE_PIC_RAM
            ' The length covers the four bytes at indices 3 to 6 plus the text, so 20 characters
            ' give 24.
            Buffer_TX(2) = SingleString.Length + 4
            Buffer_TX(3) = 0
            Buffer_TX(4) = &HFF
            Buffer_TX(5) = &HFF
            Buffer_TX(6) = SingleString.Length

            For Index As Integer = 0 To SingleString.Length - 1
                ' Each character goes out as its Asc code, one byte each, starting at index 7.
                Buffer_TX(OFFSET_START_DATA_I2C_EEPROM + Index) = Asc(SingleString.Substring(Index, 1))
            Next

            ' There are three attempts, and a reply counts only when it echoes the command in byte
            ' 1 and carries NORRORIX_OK in byte 3.
            For Index As Integer = 0 To 2
                clsDriver.SendGeneric(frm_Handles, Buffer_TX, Buffer_TX.Length)
                ' Keeps the form responsive through DoEvents until the driver finishes the
                ' exchange. There is no timeout, so a driver that stays busy holds the caller
                ' here.
                Do : Application.DoEvents() : Loop Until clsDriver.Busy = False
                If clsDriver.Answer Then
                    clsDriver.Receive()
                    If clsDriver.Ack Then
                        If clsDriver.GetMessage(Buffer_RX) > 0 Then
                            ' A reply with the wrong echo or a status other than NORRORIX_OK
                            ' counts as a failed attempt and is retried until the third.
                            If Buffer_RX(1) = CMD_WRITE_PIC_RAM And Buffer_RX(3) = NORRORIX_OK Then
                                Exit For
                            Else
                                If Index = 2 Then
                                    Return False
                                End If
                            End If
                        End If
                    End If
                    If Index = 2 Then
                        Return False
                    End If
                Else
                    If Index = 2 Then
                        Return False
                    End If
                End If
            Next

            ' Reached only through Exit For, because every failure on the third attempt returns
            ' False first.
            Return True

        Catch ex As Exception
            ' The exception is logged and reported only as False; the form is left unchanged.
            Write_LogFile(ex, "UserName_And_PcName()")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sends the old-mode ID request and decodes the firmware revisions from the reply into
    ''' McpDfcp_18F_FW_Rev, McpDfcp_Main_FW_Rev, lblStatus and FwRevString. It also resets
    ''' ErrorCounter.
    ''' </summary>
    Public Function NORRORIX_ID_OldRequest_PIC24F(ByVal frm_Handles As IntPtr) As Boolean

        ReDim Buffer_TX(4)
        ' Sized for a 74-byte reply, of which only bytes 1 and 3 to 6 are used.
        ReDim Buffer_RX(73)

        Try
            ErrorCounter = 0
            Buffer_TX(0) = 0
            Buffer_TX(1) = CMD_ID_REQUEST_OLDMODE
            Buffer_TX(2) = LEN_PACKET_ID_REQUEST
            Buffer_TX(3) = &H49 ' "I"
            Buffer_TX(4) = &H44 ' "D"

            ' Lets any earlier exchange finish before the first send.
            Do : Application.DoEvents() : Loop Until clsDriver.Busy = False
            With frm_UpdatePIC24F_NORRORIX
                For Index As Integer = 0 To 2
                    clsDriver.SendGeneric(frm_Handles, Buffer_TX, Buffer_TX.Length)
                    Do : Application.DoEvents() : Loop Until clsDriver.Busy = False
                    If clsDriver.Answer Then
                        clsDriver.Receive()
                        If clsDriver.Ack Then
                            If clsDriver.GetMessage(Buffer_RX) > 0 Then
                                If Buffer_RX(1) = CMD_ID_REQUEST_OLDMODE Then

                                    ' The reply carries two revisions. Bytes 3 and 4 form a 16-bit
                                    ' value, high byte first, so 01 and 20 give &H0120. Bytes 5
                                    ' and 6 are shown as major.minor in hex.
                                    .lblStatus.Text = ""

                                    ' LETTURA INFO FIRMWARE SCHEDA
                                    McpDfcp_18F_FW_Rev = (CUShort(Buffer_RX(3)) << 8) + Buffer_RX(4)
                                    ' Hex drops leading zeros, so bytes 2 and &H1A display as
                                    ' "2.1A".
                                    .lblStatus.Text = SelectedMod.Module_Structure.Module_Name & String_LMsg(3) & Hex(Buffer_RX(5)) & "." & Hex(Buffer_RX(6))

                                    ' FwRevString is Nothing on the first ID, which receives the
                                    ' "Prev." text. A later call appends the "New" text, building
                                    ' one before-and-after line.
                                    If FwRevString Is Nothing Then
                                        ' POSSIAMO ARRIVARE E NON AVERE INSTALLATO IL FW BOOT - MAIN CONTEMPORANEAMENTE
                                        FwRevString = SelectedMod.Module_Structure.Module_Name & " (Prev. FW Ver. " & Hex(Buffer_RX(5)) & "." & Hex(Buffer_RX(6)) & ") ---> "

                                        ' Packs the low nibble of each byte into one value, so 2
                                        ' and &H15 give (2 << 4) Or 5 = &H25. The high nibbles are
                                        ' dropped.
                                        McpDfcp_Main_FW_Rev = CUShort((Buffer_RX(5) And &HF) << 4) Or (Buffer_RX(6) And &HF)

                                        CheckModuleFwRev(McpDfcp_Main_FW_Rev)

                                    Else
                                        ' SE SOLO FIRMWARE MAIN
                                        FwRevString &= "(New FW Ver. " & Hex(Buffer_RX(5)) & "." & Hex(Buffer_RX(6)) & ")"

                                        ' Same packing as the first-call branch, so
                                        ' CheckModuleFwRev gets the revision in the same form
                                        ' either way.
                                        McpDfcp_Main_FW_Rev = CUShort((Buffer_RX(5) And &HF) << 4) Or (Buffer_RX(6) And &HF)

                                        CheckModuleFwRev(McpDfcp_Main_FW_Rev)

                                    End If

                                    Exit For

                                Else

                                    If Index = 2 Then
                                        .lblStatus.Text = String_Errors(10)
                                        ' After three failures FwRevString holds a placeholder
                                        ' version instead of Nothing, so a later successful call
                                        ' appends its "New" text to this placeholder.
                                        FwRevString = SelectedMod.Module_Structure.Module_Name & " (" & String_Errors(12) & " Prev. FW Ver. #.#) ---> "
                                        Return False
                                    End If

                                End If
                            End If
                        End If
                        If Index = 2 Then
                            .lblStatus.Text = String_Errors(10)
                            FwRevString = SelectedMod.Module_Structure.Module_Name & " (" & String_Errors(12) & " Prev. FW Ver. #.#) ---> "
                            Return False
                        End If
                    Else
                        If Index = 2 Then
                            ' A missing answer shows String_Warnings(2); bad or unacknowledged
                            ' replies show String_Errors(10).
                            .lblStatus.Text = String_Warnings(2)
                            FwRevString = SelectedMod.Module_Structure.Module_Name & " (" & String_Errors(12) & " Prev. FW Ver. #.#) ---> "
                            Return False
                        End If
                    End If
                Next
            End With

            ' Only Exit For leads here.
            Return True

        Catch ex As Exception
            Write_LogFile(ex, "NORRORIX_ID_OldRequest_PIC24F()")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Asks the board to enter its bootloader, sending the module's BootActivationCode as a 4-byte
    ''' payload. Either NORRORIX_OK or &amp;H55 in reply byte 3 ends the attempts as success, each
    ''' with its own status text. Also resets ErrorCounter.
    ''' </summary>
    Public Function NORRORIX_BootRequest_PIC24F(ByVal frm_Handles As IntPtr) As Boolean

        ReDim Buffer_TX(6)
        ReDim Buffer_RX(5)

        Try
            ErrorCounter = 0
            Buffer_TX(0) = 0
            Buffer_TX(1) = CMD_BOOT_REQ_PIC24F
            Buffer_TX(2) = LEN_PACKET_BOOT_REQUEST
            ' Splits the code most significant byte first, so &H12345678 goes out as 12, 34, 56,
            ' 78.
            Buffer_TX(3) = (SelectedMod.Module_Structure.BootActivationCode And &HFF_00_00_00) >> 24
            Buffer_TX(4) = (SelectedMod.Module_Structure.BootActivationCode And &HFF_00_00) >> 16
            Buffer_TX(5) = (SelectedMod.Module_Structure.BootActivationCode And &HFF_00) >> 8
            Buffer_TX(6) = (SelectedMod.Module_Structure.BootActivationCode And &HFF)

            Do : Application.DoEvents() : Loop Until clsDriver.Busy = False
            With frm_UpdatePIC24F_NORRORIX
                For Index As Integer = 0 To 2
                    clsDriver.SendGeneric(frm_Handles, Buffer_TX, Buffer_TX.Length)
                    Do : Application.DoEvents() : Loop Until clsDriver.Busy = False
                    If clsDriver.Answer Then
                        clsDriver.Receive()
                        If clsDriver.Ack Then
                            If clsDriver.GetMessage(Buffer_RX) > 0 Then
                                If Buffer_RX(1) = CMD_BOOT_REQ_PIC24F Then
                                    ' Any other status with a correct echo is treated as a failed
                                    ' attempt and resent.
                                    If Buffer_RX(3) = NORRORIX_OK Then
                                        .lblStatus.Text = String_Warnings(18)
                                        Exit For
                                    ElseIf Buffer_RX(3) = &H55 Then
                                        .lblStatus.Text = String_Warnings(19)
                                        Exit For
                                    Else
                                        ' RIPETI
                                    End If
                                End If
                                ' Reached after a wrong echo or an unaccepted status; only the
                                ' third such attempt fails the call.
                                If Index = 2 Then
                                    .lblStatus.Text = String_Errors(10)
                                    Return False
                                End If
                            End If
                        Else
                            ' RIPETI
                            .lblStatus.Text = String_Errors(15)
                            ' An unacknowledged reply sets String_Errors(15) on every attempt, not
                            ' only the last.
                            If Index = 2 Then
                                Return False
                            End If
                        End If
                    Else
                        If Index = 2 Then
                            .lblStatus.Text = String_Warnings(2)
                            Return False
                        End If
                    End If
                Next
            End With

            Return True

        Catch ex As Exception
            Write_LogFile(ex, "NORRORIX_BootRequest_PIC24F()")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Asks the board to reset, sending BootResetCode as four bytes, most significant first, as in
    ''' the boot request. Succeeds only when a reply echoes CMD_RESET_PIC24F with NORRORIX_OK.
    ''' </summary>
    Public Function NORRORIX_Reset_PIC24F(ByVal frm_Handles As IntPtr) As Boolean

        ReDim Buffer_TX(6)
        ReDim Buffer_RX(5)

        Try
            Buffer_TX(0) = 0
            Buffer_TX(1) = CMD_RESET_PIC24F
            Buffer_TX(2) = LEN_PACKET_RESET_PIC24F
            Buffer_TX(3) = (SelectedMod.Module_Structure.BootResetCode And &HFF_00_00_00) >> 24
            Buffer_TX(4) = (SelectedMod.Module_Structure.BootResetCode And &HFF_00_00) >> 16
            Buffer_TX(5) = (SelectedMod.Module_Structure.BootResetCode And &HFF_00) >> 8
            Buffer_TX(6) = (SelectedMod.Module_Structure.BootResetCode And &HFF)

            Do : Application.DoEvents() : Loop Until clsDriver.Busy = False
            With frm_UpdatePIC24F_NORRORIX
                For Index As Integer = 0 To 2
                    clsDriver.SendGeneric(frm_Handles, Buffer_TX, Buffer_TX.Length)
                    Do : Application.DoEvents() : Loop Until clsDriver.Busy = False
                    If clsDriver.Answer Then
                        clsDriver.Receive()
                        If clsDriver.Ack Then
                            If clsDriver.GetMessage(Buffer_RX) > 0 Then
                                If Buffer_RX(1) = CMD_RESET_PIC24F Then
                                    ' Any status other than NORRORIX_OK falls through and is
                                    ' retried.
                                    If Buffer_RX(3) = NORRORIX_OK Then
                                        .lblStatus.Text = String_Warnings(20)
                                        Exit For
                                    End If
                                End If
                                ' RIPETI
                                If Index = 2 Then
                                    .lblStatus.Text = String_Errors(10)
                                    Return False
                                End If
                            End If
                        End If
                        If Index = 2 Then
                            .lblStatus.Text = String_Errors(10)
                            Return False
                        End If
                    Else
                        ' With no answer at all the function returns False without updating
                        ' lblStatus.
                        If Index = 2 Then
                            Return False
                        End If
                    End If
                Next
            End With

            Return True

        Catch ex As Exception
            Write_LogFile(ex, "NORRORIX_Reset_PIC24F()")
            Return False
        End Try

    End Function

#Region "Read Flash Function"

    ''' <summary>
    ''' Reads flash from StartAdd through StopAdd into FlashMemory, FlashByteRead bytes per request.
    ''' Each block gets up to three attempts, with progress on pbStatus and abort through
    ''' AbortedByUser.
    ''' </summary>
    Public Function NORRORIX_ReadFLASH_PIC24F(ByVal frm_Handles As IntPtr) As Boolean

        ReDim Buffer_TX(6)
        ReDim Buffer_RX(260)
        ' Pointer is a byte index into FlashMemory; the device is sent Pointer \ 2.
        Pointer = StartAdd

        With frm_UpdatePIC24F_NORRORIX
            Try
                .pbStatus.Value = 0
                .lblStatus.Text = "Reading: 0x" & String.Format("{0:X6}", StartAdd \ 2)

                Do
                    Buffer_TX(0) = 0
                    Buffer_TX(1) = CMD_READ_FLASH_PIC24F
                    Buffer_TX(2) = LEN_PACKET_READ_REQUEST
                    ' Sends the address Pointer \ 2 in three bytes, high byte first; \ binds
                    ' tighter than And. For example, Pointer = &H2A00 gives address &H1500 and
                    ' bytes 00, 15, 00.
                    Buffer_TX(3) = (Pointer \ 2 And &HFF_00_00) \ &H1_00_00
                    Buffer_TX(4) = (Pointer \ 2 And &HFF_00) \ &H1_00
                    Buffer_TX(5) = (Pointer \ 2 And &HFF)
                    ' Only the low byte of FlashByteRead is sent. For a multiple of 4, the
                    ' unpacking below reads up to Buffer_RX(FlashByteRead + 2), which must lie
                    ' within the 261-byte reply buffer.
                    Buffer_TX(6) = (SelectedMod.Module_Structure.FlashByteRead And &HFF)

                    ' Percent done. With StartAdd 0, StopAdd 1024 and Pointer 256 it gives 25.
                    ' StopAdd must differ from StartAdd.
                    .pbStatus.Value = CInt(100 * (Pointer - StartAdd) / (StopAdd - StartAdd))
                    .lblStatus.Text = "Reading: 0x" & String.Format("{0:X6}", Pointer \ 2)

                    For Cont As Integer = 0 To 2
                        clsDriver.SendGeneric(frm_Handles, Buffer_TX, Buffer_TX.Length)
                        Do
                            ' The abort flag is polled at least once per attempt while waiting for
                            ' the driver, and it ends the whole read at once.
                            If AbortedByUser Then
                                .lblStatus.Text = String_Warnings(21)
                                Return False
                            End If
                            Application.DoEvents()
                        Loop Until clsDriver.Busy = False

                        If clsDriver.Answer Then
                            clsDriver.Receive()
                            If clsDriver.Ack Then
                                If clsDriver.GetMessage(Buffer_RX) > 0 Then
                                    If Buffer_RX(1) = CMD_READ_FLASH_PIC24F Then
                                        ' DEINTERLACCIO DATI
                                        For Index As Integer = 0 To SelectedMod.Module_Structure.FlashByteRead - 1 Step 4
                                            ' Reply data starts at byte 3 in groups of four, most
                                            ' significant first. Each group is stored reversed, so
                                            ' reply bytes 00 04 02 10 become FlashMemory bytes 10
                                            ' 02 04 00.
                                            FlashMemory(Pointer + Index + 3) = Buffer_RX(Index + 3)
                                            FlashMemory(Pointer + Index + 2) = Buffer_RX(Index + 4)
                                            FlashMemory(Pointer + Index + 1) = Buffer_RX(Index + 5)
                                            FlashMemory(Pointer + Index + 0) = Buffer_RX(Index + 6)
                                        Next
                                        Exit For
                                    Else
                                        ' Only a wrong echo or a missing answer adds to
                                        ' ErrorCounter. An unacknowledged or empty reply is
                                        ' retried without counting.
                                        ErrorCounter += 1
                                        .lblErr.Text = Format(ErrorCounter, "")

                                        If Cont = 2 Then
                                            .lblStatus.Text = String_Errors(16) & String.Format("{0:X6}", Pointer \ 2)
                                            Return False
                                        End If

                                    End If
                                End If
                            End If
                            If Cont = 2 Then
                                .lblStatus.Text = String_Errors(16) & String.Format("{0:X6}", Pointer \ 2)
                                Return False
                            End If
                        Else
                            ErrorCounter += 1
                            .lblErr.Text = Format(ErrorCounter, "")

                            If Cont = 2 Then
                                .lblStatus.Text = String_Warnings(2)
                                Return False
                            End If
                        End If
                    Next
                    ' The loop ends on Pointer > StopAdd, so a block starting exactly at StopAdd
                    ' is read too. With StartAdd 0, StopAdd 256 and 128-byte blocks, reads happen
                    ' at 0, 128 and 256.
                    Pointer += SelectedMod.Module_Structure.FlashByteRead
                Loop Until Pointer > StopAdd

                .pbStatus.Value = 100
                .lblStatus.Text = String_Warnings(22)

                Return True

            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_ReadFLASH_PIC24F()")
                ' Inside the Catch, Err.Description carries the caught exception's message.
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With

    End Function

#End Region

#Region "Verify Flash Function"

    ''' <summary>
    ''' Reads the device back over StartAdd to StopAdd using the same requests as the read and
    ''' compares each block with FlashMemory. It stops at the first mismatch and shows the address
    ''' and both values in lblStatus.
    ''' </summary>
    Public Function NORRORIX_VerifyFLASH_PIC24F(ByVal frm_Handles As IntPtr) As Boolean

        ReDim Buffer_TX(6)
        ReDim Buffer_RX(260)
        Pointer = StartAdd

        With frm_UpdatePIC24F_NORRORIX
            Try
                .pbStatus.Value = 0
                .lblStatus.Text = String_Warnings(23) & String.Format("{0:X6}", StartAdd \ 2)

                Do
                    Buffer_TX(0) = 0
                    Buffer_TX(1) = CMD_READ_FLASH_PIC24F
                    Buffer_TX(2) = LEN_PACKET_READ_REQUEST
                    Buffer_TX(3) = (Pointer \ 2 And &HFF_00_00) \ &H1_00_00
                    Buffer_TX(4) = (Pointer \ 2 And &HFF_00) \ &H1_00
                    Buffer_TX(5) = (Pointer \ 2 And &HFF)
                    Buffer_TX(6) = (SelectedMod.Module_Structure.FlashByteRead And &HFF)

                    .pbStatus.Value = CInt(100 * (Pointer - StartAdd) / (StopAdd - StartAdd))
                    .lblStatus.Text = String_Warnings(24) & String.Format("{0:X6}", Pointer \ 2)

                    For Cont As Integer = 0 To 2
                        clsDriver.SendGeneric(frm_Handles, Buffer_TX, Buffer_TX.Length)
                        Do
                            If AbortedByUser Then
                                .lblStatus.Text = String_Warnings(25)
                                Return False
                            End If
                            Application.DoEvents()
                        Loop Until clsDriver.Busy = False

                        If clsDriver.Answer Then
                            clsDriver.Receive()
                            If clsDriver.Ack Then
                                If clsDriver.GetMessage(Buffer_RX) > 0 Then
                                    If Buffer_RX(1) = CMD_READ_FLASH_PIC24F Then
                                        ' VERIFICA
                                        For Index As Integer = 0 To SelectedMod.Module_Structure.FlashByteRead - 1 Step 4
                                            ' In each 4-byte group the device's first byte must be
                                            ' 0 and the next three must equal FlashMemory at
                                            ' offsets 2, 1 and 0. FlashMemory's byte at offset 3
                                            ' is not compared. And evaluates every term.
                                            If Buffer_RX(Index + 3) = 0 And FlashMemory(Pointer + Index + 2) = Buffer_RX(Index + 4) And _
                                                FlashMemory(Pointer + Index + 1) = Buffer_RX(Index + 5) And FlashMemory(Pointer + Index + 0) = Buffer_RX(Index + 6) Then
                                                ' OK
                                            Else
                                                ' Reports the device address of the group as Pointer
                                                ' \ 2 + Index \ 2, so Pointer &H200 and Index 8 give
                                                ' &H104. A mismatch returns at once without
                                                ' retrying, because the transfer itself succeeded.
                                                .lblStatus.Text = String_Errors(17) & String.Format("{0:X6}", Pointer \ 2 + Index \ 2) & String_LMsg(10) & String.Format("{0:X6}", Hex(Buffer_RX(Index + 4))) & _
                                                    String.Format("{0:X6}", Hex(Buffer_RX(Index + 5))) & String.Format("{0:X6}", Hex(Buffer_RX(Index + 6))) & " - File :" & _
                                                    String.Format("{0:X6}", Hex(FlashMemory(Pointer + Index + 2))) & String.Format("{0:X6}", Hex(FlashMemory(Pointer + Index + 1))) & String.Format("{0:X6}", Hex(FlashMemory(Pointer + Index + 0)))
                                                Return False
                                            End If
                                        Next
                                        Exit For
                                    Else
                                        ErrorCounter += 1
                                        .lblErr.Text = Format(ErrorCounter, "")

                                        If Cont = 2 Then
                                            .lblStatus.Text = String_Errors(17) & String.Format("{0:X6}", Pointer \ 2)
                                            Return False
                                        End If
                                    End If
                                End If
                            End If
                            If Cont = 2 Then
                                .lblStatus.Text = String_Errors(17) & String.Format("{0:X6}", Pointer \ 2)
                                Return False
                            End If
                        Else
                            ErrorCounter += 1
                            .lblErr.Text = Format(ErrorCounter, "")

                            If Cont = 2 Then
                                .lblStatus.Text = String_Warnings(2)
                                Return False
                            End If
                        End If
                    Next
                    ' The loop stops once Pointer reaches StopAdd, so a block starting at StopAdd
                    ' is not compared even though the read fetches it.
                    Pointer += SelectedMod.Module_Structure.FlashByteRead
                Loop While Pointer < StopAdd

                .pbStatus.Value = 100
                .lblStatus.Text = String_Warnings(26)

                Return True

            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_VerifyFLASH_PIC24F()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With

    End Function

#End Region

#Region "Erase Flash Function"

    ''' <summary>
    ''' Writes a fixed region chosen from the PIC code and CodeValidationBlock. With Validate True
    ''' it sends that region of FlashMemory; with Validate False it fills every block with &amp;HFF.
    ''' It uses the same write command and reply check as programming but leaves ErrorCounter
    ''' untouched.
    ''' </summary>
    Public Function NORRORIX_ValidateFLASH_PIC24F(ByVal frm_Handles As IntPtr, ByVal Validate As Boolean) As Boolean

        Dim PointerStop As Integer = 0

        ' 135 bytes: the 7-byte header plus room for 128 data bytes, so FlashByteWrite must not
        ' exceed 128.
        ReDim Buffer_TX(LEN_PACKET_WRITE_REQUEST + 2)
        ReDim Buffer_RX(5)

        ' CARICAMENTO DATI ERASE
        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H400 Then
            ' CONVERSIONE DA ADDRESS PER 24 BIT (WORD PER 16 BIT) IN ADRESS PER 16 BIT (BYTE PER 8 BIT)
            Pointer = CInt(SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock + (&H400 \ 4) \ 2 - (&H800 \ 2)) * 2
            ' For PIC codes below &H400, (&H400 \ 4) \ 2 = 128 and &H800 \ 2 = 1024, so Pointer =
            ' (CodeValidationBlock − 896) × 2. A block of &H2C00 gives Pointer &H5100 (device
            ' address &H2880) and PointerStop &H5900, which is &H400 device addresses further.
            PointerStop = Pointer + (&H400 * 2)
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H500 Then
            ' 16K PROGRAM FLASH
            Pointer = CInt(SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock + (&H800 \ 4) \ 2 - (&H1000 \ 2)) * 2
            PointerStop = Pointer + (&H800 * 2)
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H600 Then
            ' Codes from &H400 to &H5FF share one formula: Pointer = (CodeValidationBlock − 1792)
            ' × 2, with a span of &H1000 bytes.
            Pointer = CInt(SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock + (&H800 \ 4) \ 2 - (&H1000 \ 2)) * 2
            PointerStop = Pointer + (&H800 * 2)
        Else
            ' A PIC code of &H600 or more is rejected before anything is sent.
            frm_UpdatePIC24F_NORRORIX.lblStatus.Text = String_Errors(22)
            Return False
        End If

        With frm_UpdatePIC24F_NORRORIX
            Try
                Do
                    ' The progress bar stays at 0 for this operation; only lblStatus tracks the
                    ' address.
                    .pbStatus.Value = 0
                    If Validate Then
                        .lblStatus.Text = String_Warnings(35) & String.Format("{0:X6}", Pointer \ 2)
                    Else
                        .lblStatus.Text = String_Warnings(28) & String.Format("{0:X6}", Pointer \ 2)
                    End If

                    Buffer_TX(0) = 0
                    Buffer_TX(1) = CMD_WRITE_FLASH_PIC24F
                    ' The length is the data count plus four (three address bytes and the count
                    ' byte), so 128 data bytes give 132.
                    Buffer_TX(2) = SelectedMod.Module_Structure.FlashByteWrite + 4
                    Buffer_TX(3) = (Pointer \ 2 And &HFF_00_00) \ &H1_00_00
                    Buffer_TX(4) = (Pointer \ 2 And &HFF_00) \ &H1_00
                    Buffer_TX(5) = (Pointer \ 2 And &HFF)
                    Buffer_TX(6) = SelectedMod.Module_Structure.FlashByteWrite

                    ' Each 4-byte group is reversed, the inverse of the read's unpacking, so
                    ' FlashMemory bytes 10 02 04 00 go out as 00 04 02 10.
                    If Validate Then
                        ' PACCHETTIZZAZIONE DATI DA INVIARE ALLA BOOTLOADER 
                        For Index As Integer = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 4
                            Buffer_TX(OFFSET_START_DATA_I2C_EEPROM + Index + 0) = FlashMemory(Pointer + Index + 3)
                            Buffer_TX(OFFSET_START_DATA_I2C_EEPROM + Index + 1) = FlashMemory(Pointer + Index + 2)
                            Buffer_TX(OFFSET_START_DATA_I2C_EEPROM + Index + 2) = FlashMemory(Pointer + Index + 1)
                            Buffer_TX(OFFSET_START_DATA_I2C_EEPROM + Index + 3) = FlashMemory(Pointer + Index + 0)
                        Next
                    Else
                        ' MESSAGGIO DI CANCELLAZIONE
                        For Index As Integer = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1
                            ' Erasing is an ordinary write of FlashByteWrite bytes of &HFF.
                            Buffer_TX(OFFSET_START_DATA_I2C_EEPROM + Index) = &HFF
                        Next
                    End If

                    For Cont As Integer = 0 To 2
                        clsDriver.SendGeneric(frm_Handles, Buffer_TX, Buffer_TX.Length)
                        Do
                            If AbortedByUser Then
                                If Validate Then
                                    .lblStatus.Text = String_Warnings(34)
                                Else
                                    .lblStatus.Text = String_Warnings(27)
                                End If
                                Return False
                            End If
                            Application.DoEvents()
                        Loop Until clsDriver.Busy = False

                        If clsDriver.Answer Then
                            clsDriver.Receive()
                            If clsDriver.Ack Then
                                If clsDriver.GetMessage(Buffer_RX) > 0 Then
                                    ' A block counts as written only when the reply echoes
                                    ' CMD_WRITE_FLASH_PIC24F with NORRORIX_OK; otherwise it is
                                    ' resent, up to three times.
                                    If Buffer_RX(1) = CMD_WRITE_FLASH_PIC24F Then
                                        If Buffer_RX(3) = NORRORIX_OK Then
                                            Exit For
                                        End If
                                    End If
                                    If Cont = 2 Then
                                        If Validate Then
                                            .lblStatus.Text = String_Errors(21) & String.Format("{0:X6}", Pointer \ 2)
                                        Else
                                            .lblStatus.Text = String_Errors(18) & String.Format("{0:X6}", Pointer \ 2)
                                        End If
                                        Return False
                                    End If
                                End If
                            End If
                            If Cont = 2 Then
                                If Validate Then
                                    .lblStatus.Text = String_Errors(21) & String.Format("{0:X6}", Pointer \ 2)
                                Else
                                    .lblStatus.Text = String_Errors(18) & String.Format("{0:X6}", Pointer \ 2)
                                End If
                                Return False
                            End If
                        Else
                            If Cont = 2 Then
                                .lblStatus.Text = String_Warnings(2)
                                Return False
                            End If
                        End If
                    Next
                    ' Advances one write block; the loop ends once Pointer reaches PointerStop.
                    Pointer += SelectedMod.Module_Structure.FlashByteWrite
                Loop While Pointer < PointerStop

                If Validate Then
                    .lblStatus.Text = String_Warnings(36)
                Else
                    .lblStatus.Text = String_Warnings(29)
                End If

                Return True

            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_CancelChkFLASH_PIC24F()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With

    End Function

#End Region

#Region "Program Flash Function"

    ''' <summary>
    ''' Writes FlashMemory from StartAdd up to StopAdd, FlashByteWrite bytes per request. Progress,
    ''' abort and three-attempt retry work as in the read.
    ''' </summary>
    Public Function NORRORIX_ProgramFLASH_PIC24F(ByVal frm_Handles As IntPtr) As Boolean

        ' Same 135-byte frame as the validate write, so FlashByteWrite must not exceed 128.
        ReDim Buffer_TX(LEN_PACKET_WRITE_REQUEST + 2)
        ReDim Buffer_RX(5)
        ' Starts at StartAdd, whereas the validate pass computes its own range from the PIC code.
        Pointer = StartAdd

        With frm_UpdatePIC24F_NORRORIX
            Try
                .pbStatus.Value = 0
                .lblStatus.Text = String_Warnings(12) & String.Format("{0:X6}", StartAdd \ 2)

                Do
                    Buffer_TX(0) = 0
                    Buffer_TX(1) = CMD_WRITE_FLASH_PIC24F
                    Buffer_TX(2) = SelectedMod.Module_Structure.FlashByteWrite + 4
                    Buffer_TX(3) = (Pointer \ 2 And &HFF_00_00) \ &H1_00_00
                    Buffer_TX(4) = (Pointer \ 2 And &HFF_00) \ &H1_00
                    Buffer_TX(5) = (Pointer \ 2 And &HFF)
                    Buffer_TX(6) = SelectedMod.Module_Structure.FlashByteWrite

                    ' PACCHETTIZZAZIONE DATI DA INVIARE ALLA BOOTLOADER 
                    For Index As Integer = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 4
                        ' Each group of four is reversed so the device gets it most significant
                        ' byte first, the same order the read returns.
                        Buffer_TX(OFFSET_START_DATA_I2C_EEPROM + Index + 0) = FlashMemory(Pointer + Index + 3)
                        Buffer_TX(OFFSET_START_DATA_I2C_EEPROM + Index + 1) = FlashMemory(Pointer + Index + 2)
                        Buffer_TX(OFFSET_START_DATA_I2C_EEPROM + Index + 2) = FlashMemory(Pointer + Index + 1)
                        Buffer_TX(OFFSET_START_DATA_I2C_EEPROM + Index + 3) = FlashMemory(Pointer + Index + 0)
                    Next

                    ' Computed before sending, so it shows the share already written.
                    .pbStatus.Value = CInt(100 * (Pointer - StartAdd) / (StopAdd - StartAdd))
                    .lblStatus.Text = String_Warnings(12) & String.Format("{0:X6}", Pointer \ 2)

                    For Cont As Integer = 0 To 2
                        clsDriver.SendGeneric(frm_Handles, Buffer_TX, Buffer_TX.Length)
                        Do
                            If AbortedByUser Then
                                .lblStatus.Text = String_Warnings(11)
                                Return False
                            End If
                            Application.DoEvents()
                        Loop Until clsDriver.Busy = False

                        If clsDriver.Answer Then
                            clsDriver.Receive()
                            If clsDriver.Ack Then
                                If clsDriver.GetMessage(Buffer_RX) > 0 Then
                                    If Buffer_RX(1) = CMD_WRITE_FLASH_PIC24F Then
                                        If Buffer_RX(3) = NORRORIX_OK Then
                                            Exit For
                                        End If
                                    End If
                                    ' Any acknowledged, non-empty reply that is not an accepted
                                    ' write adds to ErrorCounter, including a correct echo with a
                                    ' failing status.
                                    ErrorCounter += 1
                                    .lblErr.Text = Format(ErrorCounter, "")

                                    If Cont = 2 Then
                                        .lblStatus.Text = String_Errors(14) & String.Format("{0:X6}", Pointer \ 2)
                                        Return False
                                    End If
                                End If
                            End If
                            If Cont = 2 Then
                                .lblStatus.Text = String_Errors(14) & String.Format("{0:X6}", Pointer \ 2)
                                Return False
                            End If
                        Else
                            ErrorCounter += 1
                            .lblErr.Text = Format(ErrorCounter, "")

                            If Cont = 2 Then
                                .lblStatus.Text = String_Warnings(2)
                                Return False
                            End If
                        End If
                    Next
                    ' The loop stops once Pointer reaches StopAdd. The last block sent is the one
                    ' starting below StopAdd, and it may run past it.
                    Pointer += SelectedMod.Module_Structure.FlashByteWrite
                Loop While Pointer < StopAdd

                .pbStatus.Value = 100
                .lblStatus.Text = String_Warnings(7)
                Return True

            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_ProgramFLASH_PIC24F()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With

    End Function

#End Region
End Module
