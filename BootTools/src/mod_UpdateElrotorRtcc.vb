Option Explicit On

Imports BootTools.modLanguage
Imports BootTools.mod_Public
Imports BootTools.mod_PublicFunctions

Module mod_UpdateElrotorRtcc

    '******************  CONSTANTS  ******************'
    Private Const LEN_PACKET_ID_REQUEST As Byte = 2
    Private Const LEN_PACKET_READ_RAM_REQUEST As Byte = 4
    Private Const LEN_PACKET_WRITE_RAM_REQUEST As Byte = 11

    Private Const CMD_ID_REQUEST_NEWMODE As Byte = 115      'New id request in NORRORIX Mode
    Private Const CMD_ID_REQUEST_OLDMODE As Byte = 112      'Old id request in OLD Mode
    Private Const CMD_WRITE_PIC_RAM As Byte = 124           'Command for write RAM
    Private Const CMD_READ_PIC_RAM As Byte = 125   'Command for read RAM

    Private Const NORRORIX_OK As Byte = &HFF 'Command execute OK

#Region " NORRORIX PROTOCOL COMMANDS "

    ''' <summary>
    ''' Sends the read-RAM request up to three times and copies the seven date/time bytes of a
    ''' matching reply into the form's Rtcc fields.
    ''' </summary>
    Public Function NORRORIX_ReadRAM_PIC(ByVal frm_Handles As IntPtr) As Boolean
        'The terminal send the " share date / Hour " and the chip answer with the current value (binary, as written)
        ' This command is the readeback
        Buffer_TX = New Byte(6) {} 'Allocate space for the Tx
        ' 261 bytes of room for the reply, though only bytes 0 to 9 are read.
        Buffer_RX = New Byte(260) {} 'Allocate space for the Rx
        Pointer = StartAdd

        With frm_AllInOneSetDateHour

            Try
                ' Header bytes: byte 2 = 4 has the same value as LEN_PACKET_READ_RAM_REQUEST, and
                ' byte 6 = 7 matches the seven fields parsed from the reply at bytes 3 to 9.
                Buffer_TX(0) = 0
                Buffer_TX(1) = CMD_READ_PIC_RAM  'Command for read RAM
                Buffer_TX(2) = 4
                Buffer_TX(3) = 0
                Buffer_TX(4) = 0
                Buffer_TX(5) = 0
                Buffer_TX(6) = 7
                ' Attempts 0 to 2; failures become final only on attempt 2, and earlier ones just
                ' resend.
                For index As Integer = 0 To 2
                    GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, Buffer_TX.Length)
                    ' Pumps Windows messages while the driver is busy, so a user abort can set
                    ' AbortedByUser during the wait.
                    Do
                        If AbortedByUser Then
                            .lblStatus.Text = String_Warnings(21)
                            Return False
                        Else
                            Application.DoEvents()
                        End If
                    Loop While GalvaFen.clsDriver.Busy
                    'The Wait routine is cancelled when an answer is received and also when a TimeOut occur
                    If GalvaFen.clsDriver.Answer Then
                        GalvaFen.clsDriver.Receive()
                        If GalvaFen.clsDriver.Ack Then
                            If GalvaFen.clsDriver.GetMessage(Buffer_RX) > 0 Then
                                ' The reply must echo the command code in byte 1 before its bytes
                                ' are trusted as date/time data.
                                If Buffer_RX(1) = CMD_READ_PIC_RAM Then
                                    ' The field order is hour, minute, second, day of week, day,
                                    ' month, year, the same order the write packet uses.
                                    .Rtcc_Hour = Buffer_RX(3)
                                    .Rtcc_Minute = Buffer_RX(4)
                                    .Rtcc_Second = Buffer_RX(5)
                                    .Rtcc_DayOfWeek = Buffer_RX(6)
                                    .Rtcc_Day = Buffer_RX(7)
                                    .Rtcc_Month = Buffer_RX(8)
                                    .Rtcc_Year = Buffer_RX(9) + 2000
                                    Exit For
                                Else
                                    If index = 2 Then
                                        'Execute the Rx and check if the correct message is received
                                        .lblStatus.Text = String_Errors(26)
                                        Return False
                                    End If
                                End If
                            End If
                        ElseIf index = 2 Then
                            .lblStatus.Text = String_Errors(26)
                            Return False
                        End If
                    Else
                        ' No answer before the driver timeout on the last attempt.
                        If index = 2 Then
                            .lblStatus.Text = String_Warnings(2)
                            Return False
                        End If
                    End If
                Next
                .lblStatus.Text = String_Warnings(57)
                Return True
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_ReadRAM_PIC()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Sends the form's date/time to the chip RAM, retrying up to three times, and succeeds when
    ''' the chip echoes the command with NORRORIX_OK.
    ''' </summary>
    Public Function NORRORIX_WriteRAM_PIC(ByVal frm_Handles As IntPtr) As Boolean
        'The terminal sends the date / hour to the chip RAM and the chip answers with OK
        Buffer_TX = New Byte(13) {} 'Allocate space for the Tx
        Buffer_RX = New Byte(5) {} 'Allocate space for the Rx

        With frm_AllInOneSetDateHour

            Try
                Buffer_TX(0) = 0
                Buffer_TX(1) = CMD_WRITE_PIC_RAM 'write pic ram command
                ' 11 has the same value as LEN_PACKET_WRITE_RAM_REQUEST.
                Buffer_TX(2) = 11
                Buffer_TX(3) = 0
                Buffer_TX(4) = 0
                Buffer_TX(5) = 0
                Buffer_TX(6) = 7
                'Date Hour Format
                Buffer_TX(7) = .Date_Hour
                Buffer_TX(8) = .Date_Minute
                Buffer_TX(9) = .Date_Second
                Buffer_TX(10) = .Date_DayOfWeek
                Buffer_TX(11) = .Date_Day
                Buffer_TX(12) = .Date_Month
                ' The year is sent as its offset from 2000, so 2024 goes out as 24.
                Buffer_TX(13) = .Date_Year - 2000
                For index As Integer = 0 To 2
                    GalvaFen.clsDriver.SendGeneric(frm_Handles, Buffer_TX, Buffer_TX.Length)
                    Do
                        If AbortedByUser Then
                            .lblStatus.Text = String_Warnings(11)
                            ' The abort flag is cleared here, so the next operation does not start
                            ' already aborted.
                            AbortedByUser = False
                            Return False
                        Else
                            Application.DoEvents()
                        End If
                    Loop While GalvaFen.clsDriver.Busy
                    'The Wait routine is cancelled when an answer is received and also when a TimeOut occur
                    If GalvaFen.clsDriver.Answer Then
                        GalvaFen.clsDriver.Receive()
                        If GalvaFen.clsDriver.Ack Then
                            If GalvaFen.clsDriver.GetMessage(Buffer_RX) > 0 Then
                                ' Only an echoed command with NORRORIX_OK in byte 3 ends the retries;
                                ' any other reply counts as a failed attempt.
                                If Buffer_RX(1) = CMD_WRITE_PIC_RAM Then
                                    If Buffer_RX(3) = NORRORIX_OK Then
                                        Exit For
                                    End If
                                End If
                                If index = 2 Then
                                    'Execute the Rx and check if the correct message is received
                                    .lblStatus.Text = String_Errors(25)
                                    Return False
                                End If
                            End If
                        ElseIf index = 2 Then
                            .lblStatus.Text = String_Errors(25)
                            Return False
                        End If
                    Else
                        If index = 2 Then
                            .lblStatus.Text = String_Warnings(2)
                            Return False
                        End If
                    End If
                Next
                .lblStatus.Text = String_Warnings(56)
                Return True
            Catch ex As Exception
                Write_LogFile(ex, "NORRORIX_ProgramRAM_PIC()")
                .lblStatus.Text = String_Errors(13) & Err.Description
                Return False
            End Try
        End With
    End Function

#End Region

End Module
