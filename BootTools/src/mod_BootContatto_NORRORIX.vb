' Runs a bootloader exchange with the selected module through clsDriver and reports on
' frm_UpdateContatto_NORRORIX. The steps are to identify the module, send a boot or reset code,
' then read, program, verify or validate its flash in fixed-size blocks. Every exchange builds a
' frame in the shared Buffer_TX (byte 0 zero, byte 1 a command code, byte 2 the count of bytes
' that follow) and sends it up to ten times. Each attempt goes through SendGeneric, Answer,
' Receive, Ack and GetMessage, and a reply is accepted only when its length and the code echoed in
' Buffer_RX(1) match what that command expects. Flash transfers walk the shared Pointer from
' StartAdd toward StopAdd and move bytes between FlashMemory and the wire, with the byte layout
' chosen by the PIC_Code of SelectedMod.PIC_Structure(PicPointerArray). Results come back as
' return values and as text on lblStatus, lblErr and pbStatus, and most functions log an exception
' and turn it into a failure return.
Option Explicit On
Option Strict Off

Imports GalvaFen

Module mod_BootContatto_NORRORIX

#Region "Costant Declaration"
    ''' <summary>
    ''' Each command code below goes into Buffer_TX(1), and replies are checked by reading a code
    ''' back from Buffer_RX(1), so changing a value here changes both what is sent and what is
    ''' accepted.
    ''' </summary>
    Private Const NORRORIX_IDREQUEST As Byte = &H73          'follower
    Private Const NORRORIX_READID As Byte = &H70             'follower
    Private Const NORRORIX_PICRDFLASH_N As Byte = &H6D       'ack not var
    Private Const NORRORIX_PICPRGFLASH_N As Byte = &H6C      'ack not var
    Private Const NORRORIX_dsPICBOOT As Byte = &H6A          'follower
    Private Const NORRORIX_dsPICRESET As Byte = &H69         'follower var
    Private Const NORRORIX_PICBOOT As Byte = &H68            'follower
    Private Const NORRORIX_PICRESET As Byte = &H67           'follower var
    Private Const NORRORIX_PICREADFLASH As Byte = &H66       'follower var
    Private Const NORRORIX_PICPROGRAMFLASH As Byte = &H65    'follower var
    Private Const NORRORIX_VPWM8_ECHO As Byte = &H62         'ack var
    Private Const NORRORIX_VPWMX_ECHO As Byte = &H60         'ack var
    ''' <summary>
    ''' Success byte in replies. BootPHXT, ResetDevice, ProgramDevice and ValidateFLASH look for it
    ''' at Buffer_RX(4), while BootPHXT2 and ResetdsPIC look for it at Buffer_RX(3).
    ''' </summary>
    Private Const NORRORIX_OK As Byte = &HFF
    ''' <summary>
    ''' Every loop runs For Retry = 0 To MAXRETRY, so each frame gets ten attempts. Failure handling
    ''' acts only when Retry equals MAXRETRY, so earlier failures simply resend the frame.
    ''' </summary>
    Private Const MAXRETRY = 9
    Private Const XVPWM_ID As Byte = &H5F
    Private Const XVPWM_ID2 As Byte = &H5D
    ''' <summary>
    ''' Placed in Buffer_TX(3) by BootField, right after the VPWMX echo code and its length byte.
    ''' </summary>
    Private Const XVPWM_BOOT As Byte = &H8F
#End Region

#Region "Variable Declaration"
    ''' <summary>
    ''' Running count of failed attempts, shown in lblErr. ModuleIDRequest, PHXTIDRequest, BootPHXT
    ''' and BootPHXT2 set it to zero. ReadDevice, VerifyDevice and ProgramDevice only add to it, so
    ''' the figure spans every block since the last reset.
    ''' </summary>
    Dim ErrorCounter As Integer
#End Region

    ''' <summary>
    ''' Asks the selected module for its ID by wrapping Bus_ID_ReqCode and the address byte in a
    ''' VPWMX echo frame. From a 10-byte reply it returns Buffer_RX(6) * 256 + Buffer_RX(7); for
    ''' example, bytes &amp;H01 and &amp;H2C give &amp;H012C (300). Every failure returns 0, so a
    ''' module that really reports 0 cannot be told apart from one that never answered.
    ''' </summary>
    Public Function ModuleIDRequest(ByVal frm_Handles As IntPtr) As Integer
        ' Both buffers are not local: every function here replaces them with fresh zero-filled
        ' arrays before building a frame. Buffer_TX holds indices 0 to 261, which bounds the
        ' largest frame that can be sent.
        Buffer_TX = New Byte(261) {}
        Buffer_RX = New Byte(1024) {}
        Dim Retry As Integer
        Dim AckValue As Integer
        With frm_UpdateContatto_NORRORIX
            ErrorCounter = 0
            Try
                'Field configuration
                Buffer_TX(0) = 0
                Buffer_TX(1) = NORRORIX_VPWMX_ECHO
                ' Byte 2 counts the bytes after it, three here (bytes 3 to 5), which gives the six
                ' bytes passed to SendGeneric. Every frame in this module keeps byte 2 equal to
                ' the sent length minus three.
                Buffer_TX(2) = 3
                Buffer_TX(3) = SelectedMod.Module_Structure.Bus_ID_ReqCode
                Buffer_TX(4) = 1
                Buffer_TX(5) = SelectedMod.Module_Structure.Module_Address
                ' The address byte gets bit 7 set only for a nonzero address on a module whose
                ' Module_TypeCode is 0. Address 5 with type 0 goes out as &H85, with type 1 as 5,
                ' and address 0 stays 0 for any type. The same rule is repeated in every addressed
                ' frame below.
                If SelectedMod.Module_Structure.Module_Address <> 0 Then
                    If SelectedMod.Module_Structure.Module_TypeCode = 0 Then Buffer_TX(5) = SelectedMod.Module_Structure.Module_Address Or &H80
                End If
                For Retry = 0 To MAXRETRY
                    ' Each attempt resends the same frame. The driver is consulted in a fixed
                    ' order: Answer after sending, then Receive, then Ack, then GetMessage, which
                    ' fills Buffer_RX and returns the reply length tested next.
                    Call clsDriver.SendGeneric(frm_Handles, Buffer_TX, 6)
                    If clsDriver.Answer = True Then
                        Call clsDriver.Receive()
                        If clsDriver.Ack = True Then
                            AckValue = clsDriver.GetMessage(Buffer_RX)
                            ' A reply must be exactly 10 bytes and echo the request code. A wrong
                            ' length or echo ends in String_Warnings(2), and no answer or no ack
                            ' ends in String_Warnings(37), in both cases only after the last
                            ' attempt.
                            If AckValue = 10 Then
                                If Buffer_RX(1) = NORRORIX_VPWMX_ECHO Then
                                    Return (Buffer_RX(6) * &H100) + Buffer_RX(7)
                                Else
                                    If Retry = MAXRETRY Then
                                        .lblStatus.Text = String_Warnings(2)
                                        Return 0
                                    End If
                                End If
                            Else
                                If Retry = MAXRETRY Then
                                    .lblStatus.Text = String_Warnings(2)
                                    Return 0
                                End If
                            End If
                        Else
                            If Retry = MAXRETRY Then
                                .lblStatus.Text = String_Warnings(37)
                                Return 0
                            End If
                        End If
                    Else
                        If Retry = MAXRETRY Then
                            .lblStatus.Text = String_Warnings(37)
                            Return 0
                        End If
                    End If
                Next Retry
                .lblStatus.Text = String_Warnings(37)
                Return 0
            Catch e As Exception
                ' An exception ends the exchange at once with no further retries. It is logged
                ' under the function name, and its description is appended to String_Errors(13) on
                ' the status label.
                Write_LogFile(e, "ModuleIDRequest()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return 0
            End Try
        End With
    End Function

    ''' <summary>
    ''' Sends a READID frame carrying two fixed payload bytes and no address byte. It accepts only a
    ''' reply whose length equals &amp;H49 and that echoes NORRORIX_READID. Besides returning the ID
    ''' built below, it stores bytes 3 and 4 as McpDfcp_18F_FW_Rev, byte 3 on top, so &amp;H12 and
    ''' &amp;H34 become &amp;H1234. Failures return 0 after setting the same status texts as
    ''' ModuleIDRequest.
    ''' </summary>
    Public Function PHXTIDRequest(ByVal frm_Handles As IntPtr) As Integer
        Buffer_TX = New Byte(261) {}
        Buffer_RX = New Byte(1024) {}
        Dim Retry As Integer
        Dim AckValue As Integer
        With frm_UpdateContatto_NORRORIX
            ErrorCounter = 0
            Try
                'Field configuration
                Buffer_TX(0) = 0
                Buffer_TX(1) = NORRORIX_READID
                ' Byte 2 counts the two payload bytes at 3 and 4, which makes the five-byte frame
                ' sent below.
                Buffer_TX(2) = 2
                Buffer_TX(3) = &H49
                Buffer_TX(4) = &H44
                For Retry = 0 To MAXRETRY
                    Call clsDriver.SendGeneric(frm_Handles, Buffer_TX, 5)
                    If clsDriver.Answer = True Then
                        Call clsDriver.Receive()
                        If clsDriver.Ack = True Then
                            AckValue = clsDriver.GetMessage(Buffer_RX)
                            ' The expected reply length is the same value as the first payload
                            ' byte sent. Any other length is treated as a wrong reply and retried.
                            If AckValue = &H49 Then
                                If Buffer_RX(1) = NORRORIX_READID Then
                                    ' This assignment happens only on an accepted reply and before
                                    ' the return. After a failure, McpDfcp_18F_FW_Rev keeps
                                    ' whatever it held before.
                                    McpDfcp_18F_FW_Rev = CUShort((CUShort(Buffer_RX(3)) << 8)) + Buffer_RX(4)
                                    ' The returned ID puts the low nibbles of bytes 4 and 3 into
                                    ' the high byte and ID_PHXT in the low byte. For example,
                                    ' bytes 3=&H12 and 4=&H34 give ((4*16)+2)*256+1 = &H4201.
                                    Return ((Buffer_RX(4) And 15) * &H10 + (Buffer_RX(3) And 15)) * &H100 + ID_PHXT
                                Else
                                    If Retry = MAXRETRY Then
                                        .lblStatus.Text = String_Warnings(2)
                                        Return 0
                                    End If
                                End If
                            Else
                                If Retry = MAXRETRY Then
                                    .lblStatus.Text = String_Warnings(2)
                                    Return 0
                                End If
                            End If
                        Else
                            If Retry = MAXRETRY Then
                                .lblStatus.Text = String_Warnings(37)
                                Return 0
                            End If
                        End If
                    Else
                        If Retry = MAXRETRY Then
                            .lblStatus.Text = String_Warnings(37)
                            Return 0
                        End If
                    End If
                Next Retry
                .lblStatus.Text = String_Warnings(37)
                Return 0
            Catch e As Exception
                Write_LogFile(e, "PHXTIDRequest()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return 0
            End Try
        End With
    End Function

    ''' <summary>
    ''' Asks a field module to enter boot mode. The frame is a VPWMX echo frame holding XVPWM_BOOT,
    ''' a count of 5, the address byte and the four bytes of BootActivationCode. Success needs a
    ''' 10-byte reply that echoes NORRORIX_VPWMX_ECHO with &amp;HDF at byte 3, and it then shows
    ''' String_Warnings(18). Unlike BootPHXT and BootPHXT2, it leaves ErrorCounter as it is.
    ''' </summary>
    Public Function BootField(ByVal frm_Handles As IntPtr) As Boolean
        Dim Retry As Integer
        Buffer_TX = New Byte(261) {}
        Buffer_RX = New Byte(1024) {}
        With frm_UpdateContatto_NORRORIX
            Try
                Buffer_TX(0) = 0
                Buffer_TX(1) = NORRORIX_VPWMX_ECHO
                ' Byte 2 counts the seven bytes from 3 to 9, so the frame is ten bytes long. Byte
                ' 4 is a second, inner count of the five bytes from 5 to 9.
                Buffer_TX(2) = 7
                Buffer_TX(3) = XVPWM_BOOT
                Buffer_TX(4) = 5
                'Field configuration
                Buffer_TX(5) = SelectedMod.Module_Structure.Module_Address
                If SelectedMod.Module_Structure.Module_Address <> 0 Then
                    If SelectedMod.Module_Structure.Module_TypeCode = 0 Then
                        Buffer_TX(5) = SelectedMod.Module_Structure.Module_Address Or &H80
                    End If
                End If
                ' BootActivationCode is split into bytes 6 to 9 with its most significant byte
                ' first, so &H12345678 gives &H12, &H34, &H56 and &H78. The first mask keeps every
                ' bit from 24 up. A code wider than 32 bits therefore yields a value above 255,
                ' and the implicit conversion to Byte throws, which the Catch turns into False.
                Buffer_TX(6) = (SelectedMod.Module_Structure.BootActivationCode And &HFFFFFFFFFF000000UL) >> 24
                Buffer_TX(7) = (SelectedMod.Module_Structure.BootActivationCode And &HFF0000UL) >> 16
                Buffer_TX(8) = (SelectedMod.Module_Structure.BootActivationCode And &HFF00UL) >> 8
                Buffer_TX(9) = SelectedMod.Module_Structure.BootActivationCode And &HFFUL

                For Retry = 0 To MAXRETRY
                    Call clsDriver.SendGeneric(frm_Handles, Buffer_TX, 10)
                    If clsDriver.Answer = True Then
                        Call clsDriver.Receive()
                        If clsDriver.Ack = True Then
                            If clsDriver.GetMessage(Buffer_RX) = 10 Then
                                ' The echo and the &HDF marker are both required. A 10-byte reply
                                ' that matches only one of them is handled like any wrong reply
                                ' and retried.
                                If Buffer_RX(1) = NORRORIX_VPWMX_ECHO And Buffer_RX(3) = &HDF Then
                                    .lblStatus.Text = String_Warnings(18)
                                    Return True
                                Else
                                    If Retry = MAXRETRY Then
                                        .lblStatus.Text = String_Warnings(2)
                                        Return False
                                    End If
                                End If
                            Else
                                If Retry = MAXRETRY Then
                                    .lblStatus.Text = String_Warnings(2)
                                    Return False
                                End If
                            End If
                        Else
                            If Retry = MAXRETRY Then
                                .lblStatus.Text = String_Warnings(37)
                                Return False
                            End If
                        End If
                    Else
                        If Retry = MAXRETRY Then
                            .lblStatus.Text = String_Warnings(37)
                            Return False
                        End If
                    End If
                Next Retry
                .lblStatus.Text = String_Warnings(37)
                Return False
            Catch e As Exception
                Write_LogFile(e, "BootField()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Success needs a length-7 reply that echoes NORRORIX_PICBOOT with NORRORIX_OK at byte 4.
    ''' </summary>
    Public Function BootPHXT(ByVal frm_Handles As IntPtr) As Boolean
        Dim Retry As Integer
        Buffer_TX = New Byte(261) {}
        Buffer_RX = New Byte(1024) {}
        With frm_UpdateContatto_NORRORIX
            ErrorCounter = 0
            Try
                'Field configuration
                Buffer_TX(0) = 0
                Buffer_TX(1) = NORRORIX_PICBOOT
                Buffer_TX(2) = 5
                ' Byte 3 is fixed at 0 and the activation code fills bytes 4 to 7, so byte 2 is 5
                ' and eight bytes are sent. BootPHXT2 sends the same code without this zero byte.
                Buffer_TX(3) = 0
                Buffer_TX(4) = (SelectedMod.Module_Structure.BootActivationCode And &HFFFFFFFFFF000000UL) >> 24
                Buffer_TX(5) = (SelectedMod.Module_Structure.BootActivationCode And &HFF0000UL) >> 16
                Buffer_TX(6) = (SelectedMod.Module_Structure.BootActivationCode And &HFF00UL) >> 8
                Buffer_TX(7) = SelectedMod.Module_Structure.BootActivationCode And &HFFUL
                For Retry = 0 To MAXRETRY
                    Call clsDriver.SendGeneric(frm_Handles, Buffer_TX, 8)
                    If clsDriver.Answer = True Then
                        Call clsDriver.Receive()
                        If clsDriver.Ack = True Then
                            If clsDriver.GetMessage(Buffer_RX) = 7 Then
                                If Buffer_RX(1) = NORRORIX_PICBOOT And Buffer_RX(4) = NORRORIX_OK Then
                                    .lblStatus.Text = String_Warnings(18)
                                    Return True
                                End If
                            End If
                        End If
                    End If
                    ' Every kind of failure falls through to this single check. After the tenth
                    ' attempt a wrong reply therefore reports String_Warnings(37), the same as a
                    ' missing answer.
                    If Retry = MAXRETRY Then
                        .lblStatus.Text = String_Warnings(37)
                        Return False
                    End If
                Next Retry
                .lblStatus.Text = String_Warnings(37)
                Return False
            Catch e As Exception
                Write_LogFile(e, "BootPHXT()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Success needs a length-6 reply that echoes NORRORIX_dsPICBOOT with NORRORIX_OK at byte 3.
    ''' </summary>
    Public Function BootPHXT2(ByVal frm_Handles As IntPtr) As Boolean
        Dim Retry As Integer
        Buffer_TX = New Byte(261) {}
        Buffer_RX = New Byte(1024) {}
        With frm_UpdateContatto_NORRORIX
            ErrorCounter = 0
            Try
                'Field configuration
                Buffer_TX(0) = 0
                ' The activation code starts straight at byte 3, so byte 2 is 4 and seven bytes
                ' are sent. The expected reply is one byte shorter than BootPHXT's and carries
                ' NORRORIX_OK one position earlier.
                Buffer_TX(1) = NORRORIX_dsPICBOOT
                Buffer_TX(2) = 4
                Buffer_TX(3) = (SelectedMod.Module_Structure.BootActivationCode And &HFFFFFFFFFF000000UL) >> 24
                Buffer_TX(4) = (SelectedMod.Module_Structure.BootActivationCode And &HFF0000UL) >> 16
                Buffer_TX(5) = (SelectedMod.Module_Structure.BootActivationCode And &HFF00UL) >> 8
                Buffer_TX(6) = SelectedMod.Module_Structure.BootActivationCode And &HFFUL
                For Retry = 0 To MAXRETRY
                    Call clsDriver.SendGeneric(frm_Handles, Buffer_TX, 7)
                    If clsDriver.Answer = True Then
                        Call clsDriver.Receive()
                        If clsDriver.Ack = True Then
                            If clsDriver.GetMessage(Buffer_RX) = 6 Then
                                If Buffer_RX(1) = NORRORIX_dsPICBOOT And Buffer_RX(3) = NORRORIX_OK Then
                                    .lblStatus.Text = String_Warnings(18)
                                    Return True
                                End If
                            End If
                        End If
                    End If
                    ' As in BootPHXT, wrong replies and missing replies share this one failure
                    ' message.
                    If Retry = MAXRETRY Then
                        .lblStatus.Text = String_Warnings(37)
                        Return False
                    End If
                Next Retry
                .lblStatus.Text = String_Warnings(37)
                Return False
            Catch e As Exception
                Write_LogFile(e, "BootPHXT2()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Sends a PICRESET frame with the address byte and the four bytes of BootResetCode, split most
    ''' significant byte first like the boot codes. An accepted reply shows String_LMsg(9), and
    ''' ErrorCounter is left untouched.
    ''' </summary>
    Public Function ResetDevice(ByVal frm_Handles As IntPtr) As Boolean
        Dim Retry As Integer
        Buffer_TX = New Byte(261) {}
        Buffer_RX = New Byte(1024) {}
        With frm_UpdateContatto_NORRORIX
            Try
                'Field configuration
                Buffer_TX(0) = 0
                Buffer_TX(1) = NORRORIX_PICRESET
                ' Byte 2 counts bytes 3 to 7 (the address plus four code bytes), which gives an
                ' eight-byte frame.
                Buffer_TX(2) = 5
                Buffer_TX(3) = SelectedMod.Module_Structure.Module_Address
                If SelectedMod.Module_Structure.Module_Address <> 0 Then
                    If SelectedMod.Module_Structure.Module_TypeCode = 0 Then Buffer_TX(3) = SelectedMod.Module_Structure.Module_Address Or &H80
                End If
                Buffer_TX(4) = (SelectedMod.Module_Structure.BootResetCode And &HFFFFFFFFFF000000UL) >> 24
                Buffer_TX(5) = (SelectedMod.Module_Structure.BootResetCode And &HFF0000UL) >> 16
                Buffer_TX(6) = (SelectedMod.Module_Structure.BootResetCode And &HFF00UL) >> 8
                Buffer_TX(7) = SelectedMod.Module_Structure.BootResetCode And &HFFUL
                For Retry = 0 To MAXRETRY
                    Call clsDriver.SendGeneric(frm_Handles, Buffer_TX, 8)
                    If clsDriver.Answer = True Then
                        Call clsDriver.Receive()
                        If clsDriver.Ack = True Then
                            ' Only a lower bound on the reply length is checked here. Whether the
                            ' reply is accepted then rests on the content tests below, which read
                            ' up to Buffer_RX(4).
                            If clsDriver.GetMessage(Buffer_RX) >= 4 Then
                                ' The first two clauses together accept, for any address, a
                                ' PICRESET echo with length byte 2 and NORRORIX_OK at byte 4. Address 0
                                ' alone also accepts a VPWM8 echo with length byte 2, without
                                ' looking at byte 4.
                                If (SelectedMod.Module_Structure.Module_Address = 0 And Buffer_RX(1) = NORRORIX_PICRESET And Buffer_RX(2) = 2 And Buffer_RX(4) = NORRORIX_OK) Or _
                                        (SelectedMod.Module_Structure.Module_Address <> 0 And Buffer_RX(1) = NORRORIX_PICRESET And Buffer_RX(2) = 2 And Buffer_RX(4) = NORRORIX_OK) Or _
                                        (SelectedMod.Module_Structure.Module_Address = 0 And Buffer_RX(1) = NORRORIX_VPWM8_ECHO And Buffer_RX(2) = 2) Then
                                    .lblStatus.Text = String_LMsg(9)
                                    Return True
                                Else
                                    If Retry = MAXRETRY Then
                                        .lblStatus.Text = String_Warnings(2)
                                        Return False
                                    End If
                                End If
                            Else
                                If Retry = MAXRETRY Then
                                    .lblStatus.Text = String_Warnings(2)
                                    Return False
                                End If
                            End If
                        Else
                            If Retry = MAXRETRY Then
                                .lblStatus.Text = String_Warnings(37)
                                Return False
                            End If
                        End If
                    Else
                        If Retry = MAXRETRY Then
                            .lblStatus.Text = String_Warnings(37)
                            Return False
                        End If
                    End If
                Next Retry
                .lblStatus.Text = String_Warnings(37)
                Return False
            Catch e As Exception
                Write_LogFile(e, "ResetDevice()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' This carries no address byte. Success needs a length-6 reply with NORRORIX_OK at byte 3.
    ''' </summary>
    Public Function ResetdsPIC(ByVal frm_Handles As IntPtr) As Boolean
        Dim Retry As Integer
        Buffer_TX = New Byte(261) {}
        Buffer_RX = New Byte(1024) {}
        With frm_UpdateContatto_NORRORIX
            Try
                'Field configuration
                Buffer_TX(0) = 0
                Buffer_TX(1) = NORRORIX_dsPICRESET
                Buffer_TX(2) = 4
                ' BootResetCode goes into bytes 3 to 6, most significant byte first. A value wider
                ' than 32 bits overflows the first byte and ends in the Catch.
                Buffer_TX(3) = (SelectedMod.Module_Structure.BootResetCode And &HFFFFFFFFFF000000UL) >> 24
                Buffer_TX(4) = (SelectedMod.Module_Structure.BootResetCode And &HFF0000UL) >> 16
                Buffer_TX(5) = (SelectedMod.Module_Structure.BootResetCode And &HFF00UL) >> 8
                Buffer_TX(6) = SelectedMod.Module_Structure.BootResetCode And &HFFUL
                For Retry = 0 To MAXRETRY
                    Call clsDriver.SendGeneric(frm_Handles, Buffer_TX, 7)
                    If clsDriver.Answer = True Then
                        Call clsDriver.Receive()
                        If clsDriver.Ack = True Then
                            If clsDriver.GetMessage(Buffer_RX) = 6 Then
                                If Buffer_RX(1) = NORRORIX_dsPICRESET And Buffer_RX(3) = NORRORIX_OK Then
                                    .lblStatus.Text = String_LMsg(9)
                                    Return True
                                End If
                            End If
                        End If
                    End If
                    ' Any kind of failure reaches this check, so a failed reset here always shows
                    ' String_Warnings(37).
                    If Retry = MAXRETRY Then
                        .lblStatus.Text = String_Warnings(37)
                        Return False
                    End If
                Next Retry
                .lblStatus.Text = String_Warnings(37)
                Return False
            Catch e As Exception
                Write_LogFile(e, "ResetdsPIC()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Reads device flash into FlashMemory block by block, starting at StartAdd and continuing
    ''' while Pointer stays below StopAdd. Each block is one PICREADFLASH request carrying a 16-bit
    ''' address. It needs a 14-byte reply whose data starts at Buffer_RX(4), and it gives up with
    ''' False after ten failed attempts on any one block. On success Pointer is left at or past
    ''' StopAdd, and progress, the current address and the error count are shown while it runs.
    ''' </summary>
    Public Function ReadDevice(ByVal frm_Handles As IntPtr) As Boolean
        Dim Retry As Integer
        Dim FlashCounter As Integer
        Buffer_TX = New Byte(261) {}
        Buffer_RX = New Byte(1024) {}
        ' Pointer is shared, and every transfer function loads its own start value. Read, verify
        ' and program can therefore run one after another without any reset in between.
        Pointer = StartAdd
        With frm_UpdateContatto_NORRORIX
            Try
                ' Do ... Loop While tests at the end, so at least one block is always requested,
                ' even when StartAdd is not below StopAdd.
                Do
                    'Check security key
                    If AbortedByUser Then
                        .lblStatus.Text = String_Warnings(21)
                        Return False
                    End If
                    ' Integer percentage of the range covered so far. StopAdd must be greater than
                    ' StartAdd, because equal values divide by zero and end in the Catch. For
                    ' example, StartAdd 0, StopAdd &H800 and Pointer &H200 give 25.
                    .pbStatus.Value = 100 * (Pointer - StartAdd) \ (StopAdd - StartAdd)
                    .lblStatus.Text = String_Warnings(23) & RightStr("0000" & Hex(Pointer), 6)
                    Buffer_TX(0) = 0
                    Buffer_TX(1) = NORRORIX_PICREADFLASH
                    Buffer_TX(2) = 3
                    Buffer_TX(3) = SelectedMod.Module_Structure.Module_Address  'Address
                    If SelectedMod.Module_Structure.Module_Address <> 0 Then
                        If SelectedMod.Module_Structure.Module_TypeCode = 0 Then Buffer_TX(3) = SelectedMod.Module_Structure.Module_Address Or &H80
                    End If
                    ' Only the low 16 bits of Pointer are sent, bits 8 to 15 first. Pointer &H1234
                    ' gives &H12 then &H34, and any bits above 15 are dropped.
                    Buffer_TX(4) = (Pointer And &HFF00&) \ &H100&
                    Buffer_TX(5) = Pointer And &HFF&
                    For Retry = 0 To MAXRETRY
                        Call clsDriver.SendGeneric(frm_Handles, Buffer_TX, 6)
                        If clsDriver.Answer = True Then
                            Call clsDriver.Receive()
                            If clsDriver.Ack = True Then
                                ' The reply must be exactly 14 bytes and echo
                                ' NORRORIX_PICREADFLASH. Every other outcome adds to ErrorCounter
                                ' and retries the same block.
                                If clsDriver.GetMessage(Buffer_RX) = 14 Then
                                    If Buffer_RX(1) = NORRORIX_PICREADFLASH Then
                                        ' For PIC_Code below &H200, FlashMemory is indexed at 2 *
                                        ' Pointer, and each pair from the wire is stored with its
                                        ' first byte at the odd index and its second at the even
                                        ' one. With FlashByteRead 8 and Pointer &H100, the reply
                                        ' fills FlashMemory(&H200) to FlashMemory(&H207), and
                                        ' Buffer_RX(4) lands at &H201.
                                        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
                                            For FlashCounter = 0 To SelectedMod.Module_Structure.FlashByteRead - 1 Step 2
                                                FlashMemory(2 * Pointer + FlashCounter + 1) = Buffer_RX(FlashCounter + 4)
                                                FlashMemory(2 * Pointer + FlashCounter + 0) = Buffer_RX(FlashCounter + 5)
                                            Next FlashCounter
                                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
                                            For FlashCounter = 0 To SelectedMod.Module_Structure.FlashByteRead - 1 Step 2
                                                FlashMemory(Pointer + FlashCounter + 0) = Buffer_RX(FlashCounter + 4)
                                                FlashMemory(Pointer + FlashCounter + 1) = Buffer_RX(FlashCounter + 5)
                                            Next FlashCounter
                                        End If
                                        ' Leaving the retry loop here is the only way on to the
                                        ' next block. The last failed attempt returns instead of
                                        ' reaching this point.
                                        Exit For
                                    Else
                                        ErrorCounter += 1
                                        .lblErr.Text = Format(ErrorCounter, "")
                                        If Retry = MAXRETRY Then
                                            .lblStatus.Text = String_Warnings(2)
                                            Return False
                                        End If
                                    End If
                                Else
                                    ErrorCounter += 1
                                    .lblErr.Text = Format(ErrorCounter, "")
                                    If Retry = MAXRETRY Then
                                        .lblStatus.Text = String_Warnings(2)
                                        Return False
                                    End If
                                End If
                            Else
                                ErrorCounter += 1
                                .lblErr.Text = Format(ErrorCounter, "")
                                If Retry = MAXRETRY Then
                                    .lblStatus.Text = String_Warnings(37)
                                    Return False
                                End If
                            End If
                        Else
                            ErrorCounter += 1
                            .lblErr.Text = Format(ErrorCounter, "")
                            If Retry = MAXRETRY Then
                                .lblStatus.Text = String_Warnings(37)
                                Return False
                            End If
                        End If
                    Next Retry
                    ' The step has to match the indexing above: half of FlashByteRead when
                    ' FlashMemory is indexed at 2 * Pointer, and all of it otherwise. With
                    ' FlashByteRead 8 the first case moves Pointer from &H100 to &H104, which
                    ' lines up with the eight bytes just stored from &H200.
                    If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
                        Pointer += CInt(SelectedMod.Module_Structure.FlashByteRead / 2)
                    ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
                        Pointer += SelectedMod.Module_Structure.FlashByteRead
                    End If
                Loop While Pointer < StopAdd
                .pbStatus.Value = 100
                .lblStatus.Text = String_Warnings(22)
                Return True
            Catch e As Exception
                Write_LogFile(e, "ReadDevice()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Requests the same blocks as ReadDevice and compares each one against FlashMemory instead of
    ''' storing it. A mismatch counts as a failed attempt and the block is read again. If the tenth
    ''' attempt still differs, it returns False with the address, the device bytes and the file
    ''' bytes in the message. A pass made while WebconTick is set verifies nothing and leaves
    ''' Pointer unchanged, so that block is read on the next pass.
    ''' </summary>
    Public Function VerifyDevice(ByVal frm_Handles As IntPtr) As Boolean
        Dim Retry As Integer
        Dim FlashCounter As Integer
        Buffer_TX = New Byte(261) {}
        Buffer_RX = New Byte(1024) {}
        Pointer = StartAdd 'For File Writing
        With frm_UpdateContatto_NORRORIX
            Try
                Do
                    'Check security key
                    If AbortedByUser Then
                        .lblStatus.Text = String_Warnings(25)
                        Return False
                    End If
                    ' WebconTick is examined once per pass, before a block is sent, so a block
                    ' already in its retry loop is finished first.
                    If WebconTick = False Then
                        .pbStatus.Value = 100 * (Pointer - StartAdd) \ (StopAdd - StartAdd)
                        ' Unlike in ReadDevice, the address shown here is padded to four hex
                        ' digits.
                        .lblStatus.Text = String_Warnings(24) & RightStr("0000" & Hex(Pointer), 4)
                        Buffer_TX(0) = 0
                        Buffer_TX(1) = NORRORIX_PICREADFLASH
                        Buffer_TX(2) = 3
                        Buffer_TX(3) = SelectedMod.Module_Structure.Module_Address  'Address
                        If SelectedMod.Module_Structure.Module_Address <> 0 Then
                            If SelectedMod.Module_Structure.Module_TypeCode = 0 Then _
                            Buffer_TX(3) = SelectedMod.Module_Structure.Module_Address Or &H80
                        End If
                        Buffer_TX(4) = (Pointer And &HFF00&) \ &H100&
                        Buffer_TX(5) = Pointer And &HFF&
                        For Retry = 0 To MAXRETRY
                            Call clsDriver.SendGeneric(frm_Handles, Buffer_TX, 6)
                            If clsDriver.Answer = True Then
                                Call clsDriver.Receive()
                                If clsDriver.Ack = True Then
                                    If clsDriver.GetMessage(Buffer_RX) = 14 Then
                                        If Buffer_RX(1) = NORRORIX_PICREADFLASH Then
                                            If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
                                                For FlashCounter = 0 To SelectedMod.Module_Structure.FlashByteRead - 1 Step 2
                                                    ' Only the low six bits of the odd-index byte are
                                                    ' compared, the same &H3F mask ProgramDevice applies
                                                    ' when writing. A pair stored as &H34 at the even
                                                    ' index and &HFF at the odd one is expected back
                                                    ' from the device as &H3F then &H34.
                                                    If ((FlashMemory(2 * Pointer + FlashCounter + 1) And &H3F) <> Buffer_RX(FlashCounter + 4)) Or _
                                                        FlashMemory(2 * Pointer + FlashCounter + 0) <> Buffer_RX(FlashCounter + 5) Then
                                                        ErrorCounter += 1
                                                        .lblErr.Text = Format(ErrorCounter, "")
                                                        If Retry = MAXRETRY Then
                                                            ' The device pair and the file pair are both printed
                                                            ' in wire order, the file pair with the same &H3F
                                                            ' mask, so the two line up digit for digit.
                                                            .lblStatus.Text = String_Errors(17) & _
                                                            RightStr("0000" & Hex(Pointer + FlashCounter), 4) & String_LMsg(10) & _
                                                            RightStr("00" & Hex(Buffer_RX(FlashCounter + 4)), 2) & RightStr("00" & Hex(Buffer_RX(FlashCounter + 5)), 2) & " - File:" & _
                                                            RightStr("00" & Hex(FlashMemory(2 * Pointer + FlashCounter + 1) And &H3F), 2) & RightStr("00" & Hex(FlashMemory(2 * Pointer + FlashCounter + 0)), 2)
                                                            Return False
                                                        End If
                                                        ' Jumping to NextRetry skips the Exit For and the
                                                        ' rest of the comparison, so the whole block is
                                                        ' requested again. An earlier attempt on the same
                                                        ' block that matched only partly does not count.
                                                        GoTo NextRetry
                                                    End If
                                                Next FlashCounter
                                            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
                                                For FlashCounter = 0 To SelectedMod.Module_Structure.FlashByteRead - 1 Step 2
                                                    ' When FlashMemory is indexed by Pointer itself, the
                                                    ' bytes are compared in wire order and without any
                                                    ' mask.
                                                    If (FlashMemory(Pointer + FlashCounter + 0) <> Buffer_RX(FlashCounter + 4)) Or _
                                                        FlashMemory(Pointer + FlashCounter + 1) <> Buffer_RX(FlashCounter + 5) Then
                                                        ErrorCounter += 1
                                                        .lblErr.Text = Format(ErrorCounter, "")
                                                        If Retry = MAXRETRY Then
                                                            ' In this case both pairs are printed with their
                                                            ' second byte first.
                                                            .lblStatus.Text = String_Errors(17) & _
                                                            RightStr("0000" & Hex(Pointer + FlashCounter), 4) & String_LMsg(10) & _
                                                            RightStr("00" & Hex(Buffer_RX(FlashCounter + 5)), 2) & RightStr("00" & Hex(Buffer_RX(FlashCounter + 4)), 2) & " - File:" & _
                                                            RightStr("00" & Hex(FlashMemory(Pointer + FlashCounter + 1)), 2) & RightStr("00" & Hex(FlashMemory(Pointer + FlashCounter + 0)), 2)
                                                            Return False
                                                        End If
                                                        GoTo NextRetry
                                                    End If
                                                Next FlashCounter
                                            End If
                                            Exit For
                                        Else
                                            ErrorCounter += 1
                                            .lblErr.Text = Format(ErrorCounter, "")
                                            If Retry = MAXRETRY Then
                                                .lblStatus.Text = String_Warnings(2)
                                                Return False
                                            End If
                                        End If
                                    Else
                                        ErrorCounter += 1
                                        .lblErr.Text = Format(ErrorCounter, "")
                                        If Retry = MAXRETRY Then
                                            .lblStatus.Text = String_Warnings(2)
                                            Return False
                                        End If
                                    End If
                                Else
                                    ErrorCounter += 1
                                    .lblErr.Text = Format(ErrorCounter, "")
                                    If Retry = MAXRETRY Then
                                        .lblStatus.Text = String_Warnings(37)
                                        Return False
                                    End If
                                End If
                            Else
                                ErrorCounter += 1
                                .lblErr.Text = Format(ErrorCounter, "")
                                If Retry = MAXRETRY Then
                                    .lblStatus.Text = String_Warnings(37)
                                    Return False
                                End If
                            End If
' The label sits just before Next Retry, so a mismatch moves on to the next attempt at the same
' block.
NextRetry:
                        Next Retry
                        ' Pointer advances only on a pass that actually verified a block, by the
                        ' same step ReadDevice uses.
                        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
                            Pointer += CInt(SelectedMod.Module_Structure.FlashByteRead / 2)
                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
                            Pointer += SelectedMod.Module_Structure.FlashByteRead
                        End If
                    Else
                        ' The flag is cleared first so the next pass verifies. tmr_Webcon stays
                        ' disabled while NORRORIX_BootHsyco_StopStart runs and is enabled again
                        ' afterwards. The interface name is compared case-insensitively.
                        WebconTick = False
                        frm_UpdateContatto_NORRORIX.tmr_Webcon.Enabled = False
                        If StrComp(clsDriver.RemoteIPInterface, "Webcon", CompareMethod.Text) = 0 Then
                            Call NORRORIX_BootHsyco_StopStart(IntPtr.Zero, False)
                        End If
                        frm_UpdateContatto_NORRORIX.tmr_Webcon.Enabled = True
                    End If
                Loop While Pointer < StopAdd
                .pbStatus.Value = 100
                .lblStatus.Text = String_Warnings(26)
                Return True
            Catch e As Exception
                Write_LogFile(e, "VerifyDevice()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Writes FlashByteWrite bytes per block from StartAdd to below StopAdd. Each block is sent up
    ''' to ten times until NORRORIX_OK comes back.
    ''' </summary>
    Public Function ProgramDevice(ByVal frm_Handles As IntPtr) As Boolean
        Dim Retry As Integer
        Dim FlashCounter As Integer
        Buffer_TX = New Byte(261) {}
        Buffer_RX = New Byte(1024) {}
        Pointer = StartAdd 'For File Writing
        With frm_UpdateContatto_NORRORIX
            ' Progress starts at 0 before the loop. The bar is then updated once per block that is
            ' sent.
            .pbStatus.Value = 0
            Try
                Do
                    'Check security key
                    If AbortedByUser Then
                        .lblStatus.Text = String_Warnings(11)
                        Return False
                    End If
                    If WebconTick = False Then
                        .pbStatus.Value = 100 * (Pointer - StartAdd) \ (StopAdd - StartAdd)
                        .lblStatus.Text = String_Warnings(12) & RightStr("0000" & Hex(Pointer), 4)
                        Buffer_TX(0) = 0
                        Buffer_TX(1) = NORRORIX_PICPROGRAMFLASH
                        ' Byte 2 counts the address byte, the two address bytes and the
                        ' FlashByteWrite data bytes. A FlashByteWrite above 252 makes this value
                        ' exceed a byte and throw. The sent frame of FlashByteWrite + 6 bytes must
                        ' also fit in Buffer_TX, which ends at index 261.
                        Buffer_TX(2) = SelectedMod.Module_Structure.FlashByteWrite + 3
                        Buffer_TX(3) = SelectedMod.Module_Structure.Module_Address  'Address
                        If SelectedMod.Module_Structure.Module_Address <> 0 Then
                            If SelectedMod.Module_Structure.Module_TypeCode = 0 Then Buffer_TX(3) = SelectedMod.Module_Structure.Module_Address Or &H80
                        End If
                        Buffer_TX(4) = (Pointer And &HFF00&) \ &H100&
                        Buffer_TX(5) = Pointer And &HFF&
                        ' Data is laid into the frame once per block, before the retry loop, so
                        ' every retry sends an identical frame. When FlashMemory is indexed at 2 *
                        ' Pointer, the odd-index byte goes first and is masked to six bits, so a
                        ' pair stored as &H34 (even) and &HFF (odd) goes out as &H3F, &H34.
                        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
                            For FlashCounter = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 2
                                Buffer_TX(6 + FlashCounter + 0) = FlashMemory(2 * Pointer + FlashCounter + 1) And &H3F
                                Buffer_TX(6 + FlashCounter + 1) = FlashMemory(2 * Pointer + FlashCounter + 0)
                            Next FlashCounter
                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
                            ' When FlashMemory is indexed by Pointer itself, the bytes from
                            ' FlashMemory(Pointer) onward are sent unchanged and in order.
                            For FlashCounter = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 2
                                Buffer_TX(6 + FlashCounter + 0) = FlashMemory(Pointer + FlashCounter + 0)
                                Buffer_TX(6 + FlashCounter + 1) = FlashMemory(Pointer + FlashCounter + 1)
                            Next FlashCounter
                        End If
                        For Retry = 0 To MAXRETRY
                            Call clsDriver.SendGeneric(frm_Handles, Buffer_TX, SelectedMod.Module_Structure.FlashByteWrite + 6)
                            If clsDriver.Answer = True Then
                                Call clsDriver.Receive()
                                If clsDriver.Ack = True Then
                                    ' A write is accepted only from a 7-byte reply that echoes
                                    ' NORRORIX_PICPROGRAMFLASH with NORRORIX_OK at byte 4.
                                    If clsDriver.GetMessage(Buffer_RX) = 7 Then
                                        If Buffer_RX(1) = NORRORIX_PICPROGRAMFLASH Then
                                            If Buffer_RX(4) = NORRORIX_OK Then
                                                Exit For
                                            End If
                                        End If
                                        ' This is reached by a length-7 reply that lacks the echo
                                        ' or NORRORIX_OK. A reply of any other length adds nothing
                                        ' here.
                                        ErrorCounter += 1
                                        .lblErr.Text = Format(ErrorCounter, "")
                                        If Retry = MAXRETRY Then
                                            ' After the last attempt, a reply of the right length
                                            ' but wrong content shows String_Errors(14) with the
                                            ' block address, not the no-answer warning.
                                            .lblStatus.Text = String_Errors(14) & RightStr("0000" & Hex(Pointer), 4)
                                            Return False
                                        End If
                                    End If
                                Else
                                    ErrorCounter += 1
                                    .lblErr.Text = Format(ErrorCounter, "")
                                    If Retry = MAXRETRY Then
                                        .lblStatus.Text = String_Warnings(37)
                                        Return False
                                    End If
                                End If
                            Else
                                ErrorCounter += 1
                                .lblErr.Text = Format(ErrorCounter, "")
                                If Retry = MAXRETRY Then
                                    .lblStatus.Text = String_Warnings(37)
                                    Return False
                                End If
                            End If
                            ErrorCounter += 1
                            .lblErr.Text = Format(ErrorCounter, "")
                            If Retry = MAXRETRY Then
                                .lblStatus.Text = String_Errors(14) & RightStr("0000" & Hex(Pointer), 4)
                                Return False
                            End If
                        Next Retry
                        ' The advance mirrors ReadDevice, with FlashByteWrite in place of
                        ' FlashByteRead, so StartAdd and StopAdd are read in the same units by
                        ' both functions.
                        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
                            Pointer += CInt(SelectedMod.Module_Structure.FlashByteWrite / 2)
                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
                            Pointer += SelectedMod.Module_Structure.FlashByteWrite
                        End If
                    Else
                        ' Same handling as in VerifyDevice: this pass writes nothing, and the
                        ' block still pending is sent on the next pass.
                        WebconTick = False
                        frm_UpdateContatto_NORRORIX.tmr_Webcon.Enabled = False
                        If StrComp(clsDriver.RemoteIPInterface, "Webcon", CompareMethod.Text) = 0 Then
                            Call NORRORIX_BootHsyco_StopStart(IntPtr.Zero, False)
                        End If
                        frm_UpdateContatto_NORRORIX.tmr_Webcon.Enabled = True
                    End If

                Loop While Pointer < StopAdd
                ' On success lblStatus keeps the last address written, because no completion text
                ' is set here.
                .pbStatus.Value = 100
                Return True
            Catch e As Exception
                Write_LogFile(e, "ProgramDevice()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Writes blocks starting at CodeValidationBlock. With Validate True it writes file data and
    ''' with Validate False it writes fixed fill bytes, using the same PICPROGRAMFLASH frame and
    ''' reply test as ProgramDevice. It updates nothing on the form and does not touch ErrorCounter:
    ''' a block that fails ten attempts, or any exception, simply returns False. How many blocks are
    ''' written depends on PIC_Code, as handled after the retry loop.
    ''' </summary>
    Public Function ValidateFLASH(ByVal Validate As Boolean, ByVal frm_Handles As IntPtr) As Boolean
        Dim FlashCounter As Integer
        Dim Retry As Integer
        ' Both branches load the same start block. For PIC_Code &H300 and above, Pointer keeps
        ' whatever the previous transfer left in it.
        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
            Pointer = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
            Pointer = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock
        End If
        Buffer_TX = New Byte(261) {}
        Buffer_RX = New Byte(1024) {}
        With frm_UpdateContatto_NORRORIX
            Do
                ' The Try sits inside the loop, so an exception in any block ends the whole call
                ' with False, with no log entry and no status text.
                Try
                    Buffer_TX(0) = 0
                    Buffer_TX(1) = NORRORIX_PICPROGRAMFLASH
                    Buffer_TX(2) = SelectedMod.Module_Structure.FlashByteWrite + 3
                    Buffer_TX(3) = SelectedMod.Module_Structure.Module_Address  'Address
                    If SelectedMod.Module_Structure.Module_Address <> 0 Then
                        If SelectedMod.Module_Structure.Module_TypeCode = 0 Then Buffer_TX(3) = SelectedMod.Module_Structure.Module_Address Or &H80
                    End If
                    Buffer_TX(4) = (Pointer And &HFF00&) \ &H100&
                    Buffer_TX(5) = Pointer And &HFF&
                    ' With Validate True the block is built from FlashMemory exactly as
                    ' ProgramDevice builds it, including the &H3F mask when FlashMemory is indexed
                    ' at 2 * Pointer.
                    If Validate = True Then
                        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
                            For FlashCounter = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 2
                                Buffer_TX(6 + FlashCounter + 0) = FlashMemory(2 * Pointer + FlashCounter + 1) And &H3F
                                Buffer_TX(6 + FlashCounter + 1) = FlashMemory(2 * Pointer + FlashCounter + 0)
                            Next FlashCounter
                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
                            For FlashCounter = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 2
                                Buffer_TX(6 + FlashCounter + 0) = FlashMemory(Pointer + FlashCounter + 0) 'Data
                                Buffer_TX(6 + FlashCounter + 1) = FlashMemory(Pointer + FlashCounter + 1) 'Data
                            Next FlashCounter
                        End If
                    Else
                        ' With Validate False every pair is filled with constants whatever the
                        ' file holds: &H3F then &HFF when PIC_Code is below &H200, and &HFF twice
                        ' otherwise.
                        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
                            For FlashCounter = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 2
                                Buffer_TX(6 + FlashCounter + 0) = &H3F 'Data
                                Buffer_TX(6 + FlashCounter + 1) = &HFF 'Data
                            Next FlashCounter
                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
                            For FlashCounter = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1 Step 2
                                Buffer_TX(6 + FlashCounter + 0) = &HFF 'Data
                                Buffer_TX(6 + FlashCounter + 1) = &HFF 'Data
                            Next FlashCounter
                        End If
                    End If
                    For Retry = 0 To MAXRETRY
                        Call clsDriver.SendGeneric(frm_Handles, Buffer_TX, SelectedMod.Module_Structure.FlashByteWrite + 6)
                        If clsDriver.Answer = True Then
                            Call clsDriver.Receive()
                            If clsDriver.Ack = True Then
                                If clsDriver.GetMessage(Buffer_RX) = 7 Then
                                    If Buffer_RX(1) = NORRORIX_PICPROGRAMFLASH Then
                                        If Buffer_RX(4) = NORRORIX_OK Then
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' Only the tenth failed attempt returns, and a missing answer is not told
                        ' apart from a wrong reply.
                        If Retry = MAXRETRY Then Return False
                    Next Retry
                Catch e As Exception
                    Return False
                End Try
                ' A PIC_Code below &H200 other than &H107 stops after this single block.
                If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
                    If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code <> &H107 Then
                        Return True
                    End If
                End If
                ' PIC_Code &H107 advances by half of FlashByteWrite, matching its 2 * Pointer
                ' indexing, and every other code that gets here advances by all of it. The loop
                ' runs while Pointer is below Flash_UserStart - 1. For example, with a step of 4
                ' and Flash_UserStart &H20, the block at &H1C is the last one written, because
                ' Pointer then becomes &H20.
                If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code <> &H107 Then
                    'Single word Address Increase
                    Pointer += SelectedMod.Module_Structure.FlashByteWrite
                Else
                    Pointer += SelectedMod.Module_Structure.FlashByteWrite \ 2
                End If
            Loop While Pointer < CInt(SelectedMod.PIC_Structure(PicPointerArray).Flash_UserStart - 1)
        End With
        ' Reached only by the cases that loop, once Pointer has passed the bound.
        Return True
    End Function

End Module
