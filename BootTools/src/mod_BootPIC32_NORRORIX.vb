''' <summary>
''' Drives a PIC32 firmware update through a bridge device, sending fixed-layout frames with
''' GalvaFen.clsDriver.SendGeneric and reading the replies back with Answer, Receive, Ack and
''' GetMessage. Each public function fills the shared Buffer_TX (byte 0 reserved, byte 1 command
''' code, byte 2 payload length, then payload), tries the exchange up to three times, and reports
''' progress and errors on frm_UpdatePIC32_NORRORIX. The ID request records the previous firmware
''' version in FwRevString on one call and appends the new version on a later call. The boot and
''' reset requests send the module's 32-bit codes. Read, program and verify walk the shared
''' FlashMemory image between StartAdd and StopAdd with the shared Pointer: a read fills
''' FlashMemory, while programming and verifying take it as source and reference. ErrorCounter
''' counts failed attempts across those calls and is cleared only by the ID and boot requests.
''' </summary>
Module mod_BootPIC32_NORRORIX
    ''' <summary>
    ''' Command codes sent in byte 1 of each frame. NORRORIX_OK is the success status returned in reply
    ''' byte 3.
    ''' </summary>
    Const NORRORIX_READIRAM As Byte = 125
    Const NORRORIX_IDREQUEST As Byte = 115
    Const NORRORIX_READID As Byte = 112
    Const NORRORIX_WEBSBOOT As Byte = 79
    Const NORRORIX_WEBSRESET As Byte = 78
    Const NORRORIX_WEBSREADFLASH As Byte = 77
    Const NORRORIX_WEBSPROGRAMFLASH As Byte = 76
    ''' <summary>
    ''' Used only by the ID request, where it wraps an inner command in bytes 3 onward; byte 4 of
    ''' that frame counts bytes for the PIC.
    ''' </summary>
    Const NORRORIX_WEBSBRIDGE As Byte = 74
    Const NORRORIX_OK As Byte = 255

    ''' <summary>
    ''' Shown on lblErr. Read, verify, validate and program add one per failed attempt, and only the
    ''' ID and boot requests set it back to zero, so the total spans a whole read, program and
    ''' verify run.
    ''' </summary>
    Private ErrorCounter As Integer

    ''' <summary>
    ''' Returns True only when a 57-byte reply echoing NORRORIX_WEBSBRIDGE arrives within three
    ''' attempts. After three failed attempts it shows String_Warnings(2), stores a "#.#"
    ''' placeholder in FwRevString and returns False.
    ''' </summary>
    Public Function NORRORIX_ID_Request_PIC32(ByVal frm_Handles As IntPtr) As Boolean
        ' ReDim replaces the shared buffers with new zero-filled arrays of 262 and 1025 elements
        ' on every call, so no bytes from an earlier frame carry into this one.
        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)

        With My.Forms.frm_UpdatePIC32_NORRORIX

            ErrorCounter = 0

            Try
                'Building Unbuffered ID Request Message
                Buffer_TX(0) = 0    'Reserved Byte
                Buffer_TX(1) = NORRORIX_WEBSBRIDGE   'BootTools NORRORIX Code Byte
                Buffer_TX(2) = 6    'Number of Data Bytes to NORRORIX ?? (max 255 bytes)
                ' The inner frame starts here: byte 2's count of 6 covers bytes 3 to 8, byte 4's
                ' count of 4 covers bytes 5 to 8, and the frame sent is 9 bytes long.
                Buffer_TX(3) = NORRORIX_READIRAM 'Code Byte
                Buffer_TX(4) = 4    'Number of Data Bytes to PIC(max 255 bytes)
                Buffer_TX(5) = 0
                Buffer_TX(6) = 4    'Size of Current
                Buffer_TX(7) = 16   'Read the first 0x10 in Flash
                Buffer_TX(8) = 50    'RAMFUNC Code Byte

                ' Up to three attempts; every failure branch returns only when i = 2, so earlier
                ' failures just resend the same frame.
                For i As Integer = 0 To 2
                    GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, 9)

                    If GalvaFen.clsDriver.Answer Then  'Read confirmation of correct packet Receiving (ACK)
                        GalvaFen.clsDriver.Receive()
                        If GalvaFen.clsDriver.Ack Then
                            ' A reply of any other length is ignored without a status change. If
                            ' all three attempts end this way, the loop finishes and the code
                            ' after it reports the failure.
                            If GalvaFen.clsDriver.GetMessage(Buffer_RX) = 57 Then  '0-1-2-3-4-5
                                If Buffer_RX(1) = NORRORIX_WEBSBRIDGE Then
                                    ' The version is Hex of byte 6 then byte 5, unpadded, so byte
                                    ' 6 = &H02 and byte 5 = &H0A show as "2.A". The four address
                                    ' bytes 15 to 18 are printed in decimal.
                                    .lblStatus.Text = "FW Version: " & Hex(Buffer_RX(6)) & "." & Hex(Buffer_RX(5)) & "  -  IP Address: " & Format(Buffer_RX(15), "") & "." & Format(Buffer_RX(16), "") & "." & Format(Buffer_RX(17), "") & "." & Format(Buffer_RX(18), "")
                                    ' When FwRevString is empty this records "<module> (Prev. FW
                                    ' Ver. x.y) ---> ". Any later call that finds it set appends
                                    ' "(New FW Ver. x.y)", so a third call would append a second
                                    ' New entry.
                                    If FwRevString Is Nothing Then
                                        FwRevString = SelectedMod.Module_Structure.Module_Name & " (Prev. FW Ver. " & Hex(Buffer_RX(6)) & "." & Hex(Buffer_RX(5)) & ") ---> "
                                    Else
                                        FwRevString = FwRevString & "(New FW Ver. " & Hex(Buffer_RX(6)) & "." & Hex(Buffer_RX(5)) & ")"
                                    End If
                                    Return True
                                Else
                                    If i = 2 Then
                                        .lblStatus.Text = String_Warnings(2)
                                        ' On failure the placeholder replaces FwRevString
                                        ' outright, discarding any previous-version text. A later
                                        ' successful call then appends the new version to this
                                        ' placeholder.
                                        FwRevString = SelectedMod.Module_Structure.Module_Name & " (" & String_Errors(12) & " Prev. FW Ver. #.#) ---> "
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                    Else
                        If i = 2 Then
                            .lblStatus.Text = String_Warnings(2)
                            FwRevString = SelectedMod.Module_Structure.Module_Name & " (" & String_Errors(12) & " Prev. FW Ver. #.#) ---> "
                            Return False
                        End If
                    End If
                Next
                ' Reached when every attempt got an answer but no reply of the expected length.
                .lblStatus.Text = String_Warnings(2)
                FwRevString = SelectedMod.Module_Structure.Module_Name & " (" & String_Errors(12) & " Prev. FW Ver. #.#) ---> "
                Return False
            Catch ex As Exception
                ' Any exception from the driver or the form is logged under this function's name.
                ' In a VB Catch block, Err.Description holds the caught exception's message, which
                ' is shown after String_Errors(13).
                Write_LogFile(ex, "NORRORIX_ID_Request_PIC32()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try

        End With
    End Function

    ''' <summary>
    ''' Compares 256 bytes of the device's flash at offset 512 with the same range of FlashMemory
    ''' and returns True when they match. On a mismatch it returns False, unless TestMode is on and
    ''' the user answers Yes.
    ''' </summary>
    Public Function NORRORIX_CheckBootAreaRequest_PIC32(ByVal frm_Handles As IntPtr) As Boolean
        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)

        ' With Pointer fixed at 512 (&H000200), bytes 3 to 5 become &H00, &H02, &H00. This also
        ' overwrites the shared Pointer.
        Pointer = 512

        Try

            Buffer_TX(0) = 0    'Reserved Byte
            Buffer_TX(1) = NORRORIX_WEBSREADFLASH    'BootTools NORRORIX Code Byte
            Buffer_TX(2) = 4    'Number of Data Bytes
            ' The 24-bit address goes out most significant byte first: Pointer = &H012345 gives
            ' bytes 3 to 5 = &H01, &H23, &H45, and bits above 23 are dropped.
            Buffer_TX(3) = (Pointer And &HFF0000) \ &H10000
            Buffer_TX(4) = (Pointer And &HFF00&) \ &H100&
            Buffer_TX(5) = Pointer And &HFF&
            ' The count byte is 0 while a 261-byte reply with 256 data bytes is expected.
            ' FlashByteRead = 256 in the read function gives the same byte (256 And &HFF = 0) and
            ' the same reply length.
            Buffer_TX(6) = 0
            Dim Answer As MsgBoxResult

            For i As Integer = 0 To 2
                GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, 7)

                If GalvaFen.clsDriver.Answer Then  'Read confirmation of correct packet Receiving (ACK)
                    GalvaFen.clsDriver.Receive()
                    If GalvaFen.clsDriver.Ack Then
                        ' Reply data start at index 3: 261 bytes are the 256 data bytes plus 5
                        ' others.
                        If GalvaFen.clsDriver.GetMessage(Buffer_RX) = 261 Then   '0-1-2-3-4-5
                            If Buffer_RX(1) = NORRORIX_WEBSREADFLASH Then
                                ' Steps through the 256 bytes as 64 four-byte words and stops at
                                ' the first word that differs in any byte.
                                For Index As Integer = 0 To 255 Step 4
                                    If FlashMemory(Pointer + Index + 0) <> Buffer_RX(Index + 3) Or FlashMemory(Pointer + Index + 1) <> Buffer_RX(Index + 4) Or FlashMemory(Pointer + Index + 2) <> Buffer_RX(Index + 5) Or FlashMemory(Pointer + Index + 3) <> Buffer_RX(Index + 6) Then
                                        If TestMode Then
                                            ' In TestMode a mismatch can be overridden: Yes
                                            ' returns True as if the area matched, and No returns
                                            ' False.
                                            Answer = MsgBox(String_Warnings(31), MsgBoxStyle.Question Or MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "BootTools")
                                            If Answer = MsgBoxResult.No Then
                                                Return False
                                            Else
                                                Return True
                                            End If
                                        Else
                                            Return False
                                        End If
                                    End If
                                Next
                                ' Leaving the retry loop after a full match is the only way to
                                ' reach the final Return True, because every failed third attempt
                                ' returns False first.
                                Exit For
                            Else
                                If i = 2 Then
                                    Return False
                                End If
                            End If
                        End If
                    End If
                    ' A wrong-length reply after an ACK, or a wrong echo on an earlier attempt,
                    ' ends up here and just retries until the third try.
                    If i = 2 Then
                        Return False
                    End If
                Else
                    If i = 2 Then
                        Return False
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Write_LogFile(ex, "NORRORIX_CheckBootAreaRequest_PIC32()")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sends the module's BootActivationCode and succeeds only on a 6-byte reply, shown with
    ''' String_Warnings(18). After three failed tries it shows String_Warnings(2).
    ''' </summary>
    Public Function NORRORIX_BootRequest_PIC32(ByVal frm_Handles As IntPtr) As Boolean
        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)

        With My.Forms.frm_UpdatePIC32_NORRORIX
            ErrorCounter = 0

            Try
                Buffer_TX(0) = 0            'Reserved Byte
                Buffer_TX(1) = NORRORIX_WEBSBOOT 'BootTools NORRORIX Code Byte
                Buffer_TX(2) = 4            'Number of Data Bytes
                ' The 32-bit code is split most significant byte first: &H00A1B2C3 gives bytes 3
                ' to 6 = &H00, &HA1, &HB2, &HC3.
                Buffer_TX(3) = (SelectedMod.Module_Structure.BootActivationCode And &HFF000000) >> 24
                Buffer_TX(4) = (SelectedMod.Module_Structure.BootActivationCode And &HFF0000) >> 16
                Buffer_TX(5) = (SelectedMod.Module_Structure.BootActivationCode And &HFF00) >> 8
                Buffer_TX(6) = SelectedMod.Module_Structure.BootActivationCode And &HFF

                For i As Integer = 0 To 2
                    GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, 7)

                    If GalvaFen.clsDriver.Answer Then  'Read confirmation of correct packet Receiving (ACK)
                        GalvaFen.clsDriver.Receive()
                        If GalvaFen.clsDriver.Ack Then
                            If GalvaFen.clsDriver.GetMessage(Buffer_RX) = 6 Then  '0-1-2-3-4-5
                                ' Success needs a 6-byte reply that echoes the command code and
                                ' carries NORRORIX_OK (255) in byte 3.
                                If Buffer_RX(1) = NORRORIX_WEBSBOOT And Buffer_RX(3) = NORRORIX_OK Then
                                    .lblStatus.Text = String_Warnings(18)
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
                Next
                ' Reached when every attempt got an answer but a reply of another length, since
                ' such replies never end the loop early.
                .lblStatus.Text = String_Warnings(2)
                Return False
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_BootRequest_PIC32()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try

        End With
    End Function

    ''' <summary>
    ''' Same exchange as the boot request but with NORRORIX_WEBSRESET and BootResetCode, and
    ''' String_LMsg(9) on success. It leaves ErrorCounter unchanged.
    ''' </summary>
    Public Function NORRORIX_Reset_PIC32(ByVal frm_Handles As IntPtr) As Boolean
        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)

        With My.Forms.frm_UpdatePIC32_NORRORIX

            Try
                Buffer_TX(0) = 0            'Reserved Byte
                Buffer_TX(1) = NORRORIX_WEBSRESET 'BootTools NORRORIX Code Byte
                Buffer_TX(2) = 4            'Number of Data Bytes
                ' Same byte order as the boot request: the most significant byte of BootResetCode
                ' goes first.
                Buffer_TX(3) = (SelectedMod.Module_Structure.BootResetCode And &HFF000000) >> 24
                Buffer_TX(4) = (SelectedMod.Module_Structure.BootResetCode And &HFF0000) >> 16
                Buffer_TX(5) = (SelectedMod.Module_Structure.BootResetCode And &HFF00) >> 8
                Buffer_TX(6) = SelectedMod.Module_Structure.BootResetCode And &HFF

                For i As Integer = 0 To 2
                    GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, 7)

                    If GalvaFen.clsDriver.Answer Then  'Read confirmation of correct packet Receiving (ACK)
                        GalvaFen.clsDriver.Receive()
                        If GalvaFen.clsDriver.Ack Then
                            If GalvaFen.clsDriver.GetMessage(Buffer_RX) = 6 Then  '0-1-2-3-4-5
                                If Buffer_RX(1) = NORRORIX_WEBSRESET And Buffer_RX(3) = NORRORIX_OK Then
                                    .lblStatus.Text = String_LMsg(9)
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
                Next
                .lblStatus.Text = String_Warnings(2)
                Return False
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_Reset_PIC32()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try

        End With
    End Function

    ''' <summary>
    ''' Fills FlashMemory from the device, FlashByteRead bytes per frame, from StartAdd up to and
    ''' including a block that starts at StopAdd. Returns False on a user abort, three failed tries
    ''' at one address, or an exception.
    ''' </summary>
    Public Function NORRORIX_ReadFLASH_PIC32(ByVal frm_Handles As IntPtr) As Boolean
        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)

        ' Pointer is advanced only after a block has been stored, so every retry requests the same
        ' address again.
        Pointer = StartAdd

        With My.Forms.frm_UpdatePIC32_NORRORIX

            Try
                Do
                    ' AbortedByUser is checked once per block, so an abort takes effect before the
                    ' next frame is sent.
                    If AbortedByUser Then
                        .lblStatus.Text = String_Warnings(21)
                        Return False
                    End If
                    ' Progress is an integer percent: StartAdd = &H1000, StopAdd = &H3000 and
                    ' Pointer = &H2000 give 100 * &H1000 \ &H2000 = 50. StopAdd must differ from
                    ' StartAdd, or the division throws and the Catch reports the failure.
                    .pbStatus.Value = 100 * (Pointer - StartAdd) \ (StopAdd - StartAdd)
                    ' The address is shown as six hex digits, padded by prefixing "000000" and
                    ' keeping the right six characters.
                    .lblStatus.Text = "Reading: 0x" & RightStr("000000" & Hex(Pointer), 6)
                    Buffer_TX(0) = 0            'Reserved Byte
                    Buffer_TX(1) = NORRORIX_WEBSREADFLASH 'BootTools NORRORIX Code Byte
                    Buffer_TX(2) = 4            'Number of Data Bytes
                    Buffer_TX(3) = (Pointer And &HFF0000) \ &H10000
                    Buffer_TX(4) = (Pointer And &HFF00&) \ &H100&
                    Buffer_TX(5) = Pointer And &HFF&
                    ' Only the low byte of FlashByteRead is sent, while the expected reply length
                    ' below uses the full value.
                    Buffer_TX(6) = SelectedMod.Module_Structure.FlashByteRead And &HFF

                    For i As Integer = 0 To 2
                        GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, 7)

                        If GalvaFen.clsDriver.Answer Then  'Read confirmation of correct packet Receiving (ACK)
                            GalvaFen.clsDriver.Receive()
                            If GalvaFen.clsDriver.Ack Then
                                ' A reply must carry exactly FlashByteRead data bytes plus 5
                                ' others, so FlashByteRead = 128 expects 133 bytes.
                                If GalvaFen.clsDriver.GetMessage(Buffer_RX) = SelectedMod.Module_Structure.FlashByteRead + 5 Then   '0-1-2-3-4-5
                                    If Buffer_RX(1) = NORRORIX_WEBSREADFLASH Then
                                        ' Copies in four-byte groups, taking FlashByteRead as a
                                        ' multiple of 4. Reply byte 3 goes to
                                        ' FlashMemory(Pointer).
                                        For SourceIndex As Integer = 0 To SelectedMod.Module_Structure.FlashByteRead - 1 Step 4
                                            FlashMemory(Pointer + SourceIndex + 0) = Buffer_RX(SourceIndex + 3)
                                            FlashMemory(Pointer + SourceIndex + 1) = Buffer_RX(SourceIndex + 4)
                                            FlashMemory(Pointer + SourceIndex + 2) = Buffer_RX(SourceIndex + 5)
                                            FlashMemory(Pointer + SourceIndex + 3) = Buffer_RX(SourceIndex + 6)
                                        Next
                                        Exit For
                                    Else
                                        ' A wrong echo is counted on lblErr, while a wrong-length
                                        ' reply retries without counting.
                                        ErrorCounter = ErrorCounter + 1
                                        .lblErr.Text = Format(ErrorCounter, "")
                                        If i = 2 Then
                                            .lblStatus.Text = String_Warnings(2)
                                            Return False
                                        End If
                                    End If
                                End If
                            End If
                            ' Reached after an ACKed reply that did not complete the block, and
                            ' after an answer without an ACK. Only the third such attempt ends the
                            ' read.
                            If i = 2 Then
                                .lblStatus.Text = String_Warnings(2)
                                Return False
                            End If
                        Else
                            ErrorCounter = ErrorCounter + 1
                            .lblErr.Text = Format(ErrorCounter, "")
                            If i = 2 Then
                                .lblStatus.Text = String_Warnings(2)
                                Return False
                            End If
                        End If
                    Next
                    ' The loop condition uses <=, so StartAdd = 0, StopAdd = &H100 and
                    ' FlashByteRead = &H80 read the blocks at 0, &H80 and &H100, three in all.
                    Pointer = Pointer + SelectedMod.Module_Structure.FlashByteRead
                Loop While Pointer <= StopAdd
                .pbStatus.Value = 100
                .lblStatus.Text = String_Warnings(22)
                Return True
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_ReadFLASH_PIC32()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try

        End With
    End Function

    ''' <summary>
    ''' Reads the device block by block from StartAdd and compares each block with FlashMemory. It
    ''' stops at the first differing four-byte word and shows both values on lblStatus. Blank 4 KB
    ''' sectors of the image are skipped after their first block.
    ''' </summary>
    Public Function NORRORIX_VerifyFLASH_PIC32(ByVal frm_Handles As IntPtr) As Boolean
        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)

        With My.Forms.frm_UpdatePIC32_NORRORIX
            ' Declared outside the loops because the blank-sector scan reuses j and needs its
            ' value after that loop ends.
            Dim j As Integer

            Pointer = StartAdd

            Try
                Do
                    If AbortedByUser Then
                        .lblStatus.Text = String_Warnings(25)
                        Return False
                    End If
                    .pbStatus.Value = 100 * (Pointer - StartAdd) \ (StopAdd - StartAdd)
                    .lblStatus.Text = String_Warnings(24) & RightStr("000000" & Hex(Pointer), 6)
                    Buffer_TX(0) = 0            'Reserved Byte
                    Buffer_TX(1) = NORRORIX_WEBSREADFLASH 'BootTools NORRORIX Code Byte
                    Buffer_TX(2) = 4            'Number of Data Bytes
                    Buffer_TX(3) = (Pointer And &HFF0000) \ &H10000
                    Buffer_TX(4) = (Pointer And &HFF00&) \ &H100&
                    Buffer_TX(5) = Pointer And &HFF&
                    Buffer_TX(6) = SelectedMod.Module_Structure.FlashByteRead And &HFF

                    For i As Integer = 0 To 2
                        GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, 7)

                        If GalvaFen.clsDriver.Answer Then  'Read confirmation of correct packet Receiving (ACK)
                            GalvaFen.clsDriver.Receive()
                            If GalvaFen.clsDriver.Ack Then
                                If GalvaFen.clsDriver.GetMessage(Buffer_RX) = SelectedMod.Module_Structure.FlashByteRead + 5 Then   '0-1-2-3-4-5
                                    If Buffer_RX(1) = NORRORIX_WEBSREADFLASH Then
                                        For j = 0 To SelectedMod.Module_Structure.FlashByteRead - 1 Step 4
                                            If FlashMemory(Pointer + j + 0) <> Buffer_RX(j + 3) Or FlashMemory(Pointer + j + 1) <> Buffer_RX(j + 4) Or FlashMemory(Pointer + j + 2) <> Buffer_RX(j + 5) Or FlashMemory(Pointer + j + 3) <> Buffer_RX(j + 6) Then
                                                ' Each word is printed highest-indexed byte first,
                                                ' so reply bytes &H78, &H56, &H34, &H12 show as
                                                ' "12345678". The device value comes first, then the
                                                ' FlashMemory value after " - File:".
                                                .lblStatus.Text = String_Errors(17) & RightStr("000000" & Hex(Pointer + j), 6) & String_LMsg(10) & RightStr("00" & Hex(Buffer_RX(j + 6)), 2) & RightStr("00" & Hex(Buffer_RX(j + 5)), 2) & RightStr("00" & Hex(Buffer_RX(j + 4)), 2) & RightStr("00" & Hex(Buffer_RX(j + 3)), 2) & " - File:" & RightStr("00" & Hex(FlashMemory(Pointer + j + 3)), 2) & RightStr("00" & Hex(FlashMemory(Pointer + j + 2)), 2) & RightStr("00" & Hex(FlashMemory(Pointer + j + 1)), 2) & RightStr("00" & Hex(FlashMemory(Pointer + j + 0)), 2)
                                                Return False
                                            End If
                                        Next
                                        Exit For
                                    Else
                                        ErrorCounter = ErrorCounter + 1
                                        .lblErr.Text = Format(ErrorCounter, "")
                                        If i = 2 Then
                                            .lblStatus.Text = String_Warnings(2)
                                            Return False
                                        End If
                                    End If
                                End If
                            End If
                            If i = 2 Then
                                .lblStatus.Text = String_Warnings(2)
                                Return False
                            End If
                        Else
                            ErrorCounter = ErrorCounter + 1
                            .lblErr.Text = Format(ErrorCounter, "")
                            If i = 2 Then
                                .lblStatus.Text = String_Warnings(2)
                                Return False
                            End If
                        End If
                    Next
                    ' At each 4096-aligned address, after that address's block has already been
                    ' compared, the image is scanned for a sector of all &HFF.
                    If ((Pointer And &HFFF) = 0) Then
                        For j = 0 To 4096 - 1
                            If FlashMemory(Pointer + j) <> &HFF Then Exit For
                        Next
                        ' A VB For loop that runs to completion leaves j at 4096, one past its
                        ' last value, which marks an all-&HFF sector. An early Exit For leaves j
                        ' below 4096.
                        If j = 4096 Then
                            ' Subtracting one block here cancels the normal advance below, so
                            ' Pointer lands on the next sector: with FlashByteRead = 256, &H3000 +
                            ' 4096 - 256 + 256 = &H4000.
                            Pointer = Pointer + 4096 - SelectedMod.Module_Structure.FlashByteRead
                        End If
                    End If
                    ' Unlike the read, the loop stops before a block that starts at StopAdd,
                    ' because the condition is < rather than <=.
                    Pointer = Pointer + SelectedMod.Module_Structure.FlashByteRead
                Loop While Pointer < StopAdd
                .pbStatus.Value = 100
                .lblStatus.Text = String_Warnings(26)
                Return True
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_VerifyFLASH_PIC32()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try

        End With
    End Function

    ''' <summary>
    ''' Writes one FlashByteWrite-sized block at an address taken from CodeValidationStart. With
    ''' Validate set it copies that block from FlashMemory; otherwise it writes all &amp;HFF. A
    ''' 6-byte reply echoing the command with &amp;HFF in byte 3 means success.
    ''' </summary>
    Public Function NORRORIX_ValidateFLASH_PIC32(ByVal Validate As Boolean, ByVal frm_Handles As IntPtr) As Boolean
        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)
        If Validate Then
            ' Validate aligns down to a 128-byte boundary inside the low 512 KB, and the other
            ' branch aligns to a 4 KB boundary. CodeValidationStart = &H12345 gives &H12300 and
            ' &H12000.
            Pointer = (SelectedMod.PIC_Structure(PicPointerArray).CodeValidationStart And &HFFFFF And &H7FF80)
        Else
            Pointer = (SelectedMod.PIC_Structure(PicPointerArray).CodeValidationStart And &HFFFFF And &H7F000)
        End If

        With My.Forms.frm_UpdatePIC32_NORRORIX

            Try
                .pbStatus.Value = 0
                If Validate Then
                    .lblStatus.Text = String_Warnings(35) & String.Format("{0:X6}", Pointer)
                Else
                    .lblStatus.Text = String_Warnings(28) & String.Format("{0:X6}", Pointer)
                End If
                ' Bytes 3 to 5 hold the address, byte 6 the data length, and the data start at
                ' byte 7. Byte 2 counts those four header bytes plus the data, and the frame sent
                ' is FlashByteWrite + 7 bytes.
                Buffer_TX(0) = 0                            'Reserved Byte
                Buffer_TX(1) = NORRORIX_WEBSPROGRAMFLASH          'BootTools NORRORIX Code Byte
                Buffer_TX(2) = SelectedMod.Module_Structure.FlashByteWrite + 4  'Number of Data Bytes
                Buffer_TX(3) = (Pointer And &HFF0000) \ &H10000
                Buffer_TX(4) = (Pointer And &HFF00&) \ &H100&
                Buffer_TX(5) = Pointer And &HFF&
                Buffer_TX(6) = SelectedMod.Module_Structure.FlashByteWrite

                If Validate Then
                    ' Copies FlashMemory in four-byte groups, taking FlashByteWrite as a multiple
                    ' of 4.
                    For index As Integer = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 4
                        Buffer_TX(7 + index + 0) = FlashMemory(Pointer + index + 0)
                        Buffer_TX(7 + index + 1) = FlashMemory(Pointer + index + 1)
                        Buffer_TX(7 + index + 2) = FlashMemory(Pointer + index + 2)
                        Buffer_TX(7 + index + 3) = FlashMemory(Pointer + index + 3)
                    Next
                Else
                    ' The other payload is FlashByteWrite bytes of &HFF, filled one byte at a
                    ' time.
                    For index As Integer = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1
                        Buffer_TX(7 + index) = &HFF
                    Next
                End If

                For i As Integer = 0 To 2
                    GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, SelectedMod.Module_Structure.FlashByteWrite + 7)

                    If GalvaFen.clsDriver.Answer Then  'Read confirmation of correct packet Receiving (ACK)
                        GalvaFen.clsDriver.Receive()
                        If GalvaFen.clsDriver.Ack Then
                            ' Other reply lengths skip the echo and status checks and fall to the
                            ' retry test below without counting an error.
                            If GalvaFen.clsDriver.GetMessage(Buffer_RX) = 6 Then
                                If Buffer_RX(1) = NORRORIX_WEBSPROGRAMFLASH Then
                                    ' &HFF here is the same success status as NORRORIX_OK.
                                    If Buffer_RX(3) = &HFF Then
                                        Exit For
                                    Else
                                        ErrorCounter = ErrorCounter + 1    '(there's not an error code back)
                                        .lblErr.Text = Format(ErrorCounter, "")
                                        ' After the third non-OK status, the message shows whether
                                        ' a validate or an invalidate write failed, with the
                                        ' six-digit address.
                                        If i = 2 Then
                                            If Validate Then
                                                .lblStatus.Text = String_Errors(21) & String.Format("{0:X6}", Pointer)
                                            Else
                                                .lblStatus.Text = String_Errors(18) & String.Format("{0:X6}", Pointer)
                                            End If
                                            Return False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' Also reached on earlier attempts after a non-OK status, so such a status
                        ' is counted once and the frame is resent.
                        If i = 2 Then
                            .lblStatus.Text = String_Warnings(2)
                            Return False
                        End If
                    Else
                        ErrorCounter = ErrorCounter + 1
                        .lblErr.Text = Format(ErrorCounter, "")
                        If i = 2 Then
                            .lblStatus.Text = String_Warnings(2)
                            Return False
                        End If
                    End If
                Next
                If Validate Then
                    .lblStatus.Text = String_Warnings(36)
                Else
                    .lblStatus.Text = String_Warnings(29)
                End If
                Return True
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_ValidateFLASH_PIC32()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try

        End With

    End Function

    ''' <summary>
    ''' Writes FlashMemory to the device from StartAdd up to but not including StopAdd,
    ''' FlashByteWrite bytes per frame, retrying each block up to three times. On success lblStatus
    ''' keeps the last "programming" address text.
    ''' </summary>
    Public Function NORRORIX_ProgramFLASH_PIC32(ByVal frm_Handles As IntPtr) As Boolean
        ReDim Buffer_TX(261)
        ReDim Buffer_RX(1024)

        With My.Forms.frm_UpdatePIC32_NORRORIX
            Dim j As Integer

            ' Progress and address text are refreshed before each block, using the same percent
            ' formula as the read, so StopAdd must differ from StartAdd.
            Pointer = StartAdd
            .pbStatus.Value = 0

            Try
                Do
                    If AbortedByUser Then
                        .lblStatus.Text = String_Warnings(11)
                        Return False
                    End If
                    .pbStatus.Value = 100 * (Pointer - StartAdd) \ (StopAdd - StartAdd)
                    .lblStatus.Text = String_Warnings(12) & RightStr("000000" & Hex(Pointer), 6)
                    Buffer_TX(0) = 0                            'Reserved Byte
                    Buffer_TX(1) = NORRORIX_WEBSPROGRAMFLASH          'BootTools NORRORIX Code Byte
                    ' Same layout as in NORRORIX_ValidateFLASH_PIC32: 4 header bytes plus
                    ' FlashByteWrite data bytes.
                    Buffer_TX(2) = SelectedMod.Module_Structure.FlashByteWrite + 4  'Number of Data Bytes
                    Buffer_TX(3) = (Pointer And &HFF0000) \ &H10000
                    Buffer_TX(4) = (Pointer And &HFF00&) \ &H100&
                    Buffer_TX(5) = Pointer And &HFF&
                    Buffer_TX(6) = SelectedMod.Module_Structure.FlashByteWrite

                    ' The block is copied once per address, before the retries, so every attempt
                    ' resends identical data.
                    For j = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 4
                        Buffer_TX(7 + j + 0) = FlashMemory(Pointer + j + 0)
                        Buffer_TX(7 + j + 1) = FlashMemory(Pointer + j + 1)
                        Buffer_TX(7 + j + 2) = FlashMemory(Pointer + j + 2)
                        Buffer_TX(7 + j + 3) = FlashMemory(Pointer + j + 3)
                    Next

                    For i As Integer = 0 To 2
                        GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, SelectedMod.Module_Structure.FlashByteWrite + 7)

                        If GalvaFen.clsDriver.Answer Then  'Read confirmation of correct packet Receiving (ACK)
                            GalvaFen.clsDriver.Receive()
                            If GalvaFen.clsDriver.Ack Then
                                ' A wrong echo or non-OK status falls through to the error count;
                                ' only an echo with &HFF in byte 3 leaves the retry loop.
                                If GalvaFen.clsDriver.GetMessage(Buffer_RX) = 6 Then
                                    If Buffer_RX(1) = NORRORIX_WEBSPROGRAMFLASH Then
                                        If Buffer_RX(3) = &HFF Then
                                            Exit For
                                        End If
                                    End If
                                    ErrorCounter = ErrorCounter + 1    '(there's not an error code back)
                                    .lblErr.Text = Format(ErrorCounter, "")
                                    If i = 2 Then
                                        ' After the third rejected block the message carries the
                                        ' failing address. Replies of another length end instead
                                        ' with String_Warnings(2) below.
                                        .lblStatus.Text = String_Errors(14) & RightStr("000000" & Hex(Pointer), 6)
                                        Return False
                                    End If
                                End If
                            End If
                            If i = 2 Then
                                .lblStatus.Text = String_Warnings(2)
                                Return False
                            End If
                        Else
                            ErrorCounter = ErrorCounter + 1
                            .lblErr.Text = Format(ErrorCounter, "")
                            If i = 2 Then
                                .lblStatus.Text = String_Warnings(2)
                                Return False
                            End If
                        End If
                    Next
                    ' Works as in the verify: the sector's first block has already been sent, and
                    ' if all 4096 bytes of the sector in FlashMemory are &HFF, its remaining
                    ' blocks are not written.
                    If ((Pointer And &HFFF) = 0) Then
                        For j = 0 To 4096 - 1
                            If FlashMemory(Pointer + j) <> &HFF Then Exit For
                        Next
                        If j = 4096 Then
                            ' With FlashByteWrite = 128, a blank sector at &H2000 moves Pointer to
                            ' &H2000 + 4096 - 128 here and to &H3000 after the normal advance.
                            Pointer = Pointer + 4096 - SelectedMod.Module_Structure.FlashByteWrite
                        End If
                    End If
                    Pointer = Pointer + SelectedMod.Module_Structure.FlashByteWrite
                Loop While Pointer < StopAdd
                .pbStatus.Value = 100
                Return True
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_ProgramFLASH_PIC32()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With
    End Function

End Module
