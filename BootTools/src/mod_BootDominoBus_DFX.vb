' Updates the firmware of the bus module held in SelectedMod and reports progress on
' frm_UpdateDomino_DXP. Start_BootDominoBus is the entry point. ProgramDXP first checks the
' module's identity and firmware with CheckID_DominoBus and sends a four-byte boot activation code
' through BootMessage. It then blanks the code-validation area, writes the image word by word
' through WriteFlashDXP, writes the validation words last and polls until the module answers
' again. Each bus exchange reads its reply from the shared RxData buffer after Process, and state
' passes through module fields and the shared Pointer, StartAdd, StopAdd and FwRevString, so the
' helpers must run in the order ProgramDXP uses.
Option Strict Off
Option Explicit On

Imports DXPDriver.clsDriver
Friend Module mod_BootDominoBus_DFX
    ''' <summary>
    ''' Return codes of CheckID_DominoBus: BOOT_NO stops the update, while BOOT_YES and BOOT_TEST
    ''' let ProgramDXP go on. BOOT_NO is also passed to ValidateDXP, where it converts to False.
    ''' </summary>
    Private Const BOOT_NO As Integer = 0
    Private Const BOOT_YES As Integer = 1
    Private Const BOOT_TEST As Integer = 2
    ''' <summary>
    ''' Every retry loop starts at 0 and runs while Retry &lt;= MAXRETRY, so each exchange gets 12
    ''' attempts and only the failure of the last one is reported.
    ''' </summary>
    Private Const MAXRETRY As Integer = 11
    ''' <summary>
    ''' Set by ModuleIDRequest from the module's reply; 0 means no usable reply. FwVersion packs the
    ''' major number in the high nibble and the minor in the low one, so &amp;H23 is shown as 2.3.
    ''' </summary>
    Friend IDModule, FwVersion As Integer
    ''' <summary>
    ''' Error text from the last failed BootMessage or SetResultError, read by callers to fill the
    ''' status label.
    ''' </summary>
    Private Result As String
    ''' <summary>
    ''' Count of failed attempts over the whole run, shown in lblErr; only Start_BootDominoBus
    ''' resets it.
    ''' </summary>
    Private ErrorCounter As Integer


    ''' <summary>
    ''' Runs one full update and writes one log line. On success ModuleIDRequest is called again
    ''' after programming. Because FwRevString already holds the "Prev. FW Ver." part by then, that
    ''' call appends the new version, and a String_Warnings result text is added. Module ID 143 goes
    ''' through ProgramDFPRO instead of ProgramDXP. The return value is True in every case, so
    ''' success or failure only shows in the log text. FwRevString is cleared afterwards so the next
    ''' run starts a new line.
    ''' </summary>
    Public Function Start_BootDominoBus() As Boolean
        With frm_UpdateDomino_DXP
            ErrorCounter = 0
            .lblErr.Text = Format$(ErrorCounter, "")
            If SelectedMod.Module_Structure.Module_ID = 143 Then
                If ProgramDFPRO() = True Then
                    ModuleIDRequest()
                    FwRevString = FwRevString & String_Warnings(43)
                Else
                    FwRevString = FwRevString & String_Warnings(44)
                End If
            Else
                If ProgramDXP() = True Then
                    ModuleIDRequest()
                    FwRevString = FwRevString & String_Warnings(43)
                Else
                    FwRevString = FwRevString & String_Warnings(44)
                End If
            End If
            Write_Boot_LogFile(FwRevString)
            FwRevString = Nothing
        End With
        Return True
    End Function
    ''' <summary>
    ''' Decides whether programming may start and returns BOOT_NO, BOOT_YES or BOOT_TEST. When the
    ''' ID check fails outside TestMode, the function reaches its end without a Return, which yields
    ''' the Integer default 0, the same value as BOOT_NO.
    ''' </summary>
    Public Function CheckID_DominoBus() As Integer
        With frm_UpdateDomino_DXP
            Dim Resp As MsgBoxResult
            .lblStatus.Text = String_Warnings(4)
            ' Fills IDModule and FwVersion, and the first half of FwRevString, from the module's
            ' reply.
            ModuleIDRequest()
            ' When CheckModuleFwRev rejects FwVersion, the update only stops if TestMode is on and
            ' the user answers No. Outside TestMode the status is set and the ID check below still
            ' runs.
            If CheckModuleFwRev(FwVersion) = False Then
                If TestMode = True Then
                    Resp = MsgBox(String_Warnings(62), vbYesNo + vbQuestion, "BootTools")
                    If Resp = vbYes Then
                        .lblStatus.Text = String_Warnings(14)
                        Return BOOT_TEST
                    Else
                        .lblStatus.Text = String_Warnings(63)
                        Return BOOT_NO
                    End If
                Else
                    .lblStatus.Text = String_Warnings(63)
                End If

            End If
            ' IDModule is 0 when the module gave no usable reply; that case is let through as
            ' BOOT_YES with warning 2 on the label.
            If IDModule <> 0 Then
                ' Only the low bytes are compared, so an IDModule of &H18F matches a Module_ID of
                ' &H8F and returns BOOT_YES below.
                If (IDModule And &HFF) <> (SelectedMod.Module_Structure.Module_ID And &HFF) Then
                    If SelectedMod.Module_Structure.Module_ID = 143 And SelectedMod.Module_Structure.Module_ID = (IDModule And &HFF) Then
                        If SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(1) = &HAA55 Then
                            Return BOOT_YES
                        End If
                    End If
                    If TestMode = True Then
                        ' In TestMode the user may override the mismatch. The received and
                        ' expected IDs are shown as four hex digits each, so &H8F appears as 008F.
                        Resp = MsgBox(String_Warnings(13) & RightStr("0000" & Hex(IDModule), 4) & " - " & "0x" & RightStr("0000" & Hex(SelectedMod.Module_Structure.Module_ID), 4) & String_Warnings(15), vbYesNo + vbQuestion, "BootTools")
                        If Resp = vbYes Then
                            .lblStatus.Text = String_Warnings(14)
                            Return BOOT_TEST
                        Else
                            .lblStatus.Text = String_Warnings(13) & RightStr("0000" & Hex(IDModule), 4) & " - " & "0x" & RightStr("0000" & Hex(SelectedMod.Module_Structure.Module_ID), 4) & "."
                            Return BOOT_NO
                        End If
                    Else
                        .lblStatus.Text = String_Warnings(13) & RightStr("0000" & Hex(IDModule), 4) & " - " & "0x" & RightStr("0000" & Hex(SelectedMod.Module_Structure.Module_ID), 4) & "."
                    End If

                Else
                    Return BOOT_YES
                End If
            Else
                .lblStatus.Text = String_Warnings(2)
                Return BOOT_YES
            End If
        End With
    End Function
    ''' <summary>
    ''' Turns reply byte RxData(n) into an error text in Result: &amp;HF0 and &amp;HFF map to fixed
    ''' messages, and any other value is shown in hex. The hex part always uses RxData(3); every
    ''' caller here passes 3, so it is the same byte that was tested.
    ''' </summary>
    Private Sub SetResultError(ByVal n As Integer)
        Select Case RxData(n)
            Case &HF0 '064 ... & Again???
                Result = String_Warnings(2)
            Case &HFF
                Result = String_Errors(10)
            Case Else
                Result = String_Errors(11) & Hex(RxData(3))
        End Select
    End Sub
    ''' <summary>
    ''' Asks the selected module for its ID and firmware version and returns the ID, or 0 on
    ''' failure. How the request is sent, and where the answer sits in RxData, depend on
    ''' Module_TypeCode and Module_ID. The function also sets the status label and builds
    ''' FwRevString. The first successful call writes "Name (Prev. FW Ver. x.y) ---&gt; ", and a
    ''' later call appends "(New FW Ver. x.y)".
    ''' </summary>
    Private Function ModuleIDRequest() As Integer
        Dim Retry As Integer
        With frm_UpdateDomino_DXP
            Try
                Retry = 0
                ' Each pass sends one request and checks the reply; a pass without DataAvailable
                ' just counts as a retry.
                Do
                    Select Case SelectedMod.Module_Structure.Module_TypeCode
                        Case 0
                            ' Iam ... IdNum ... [RightDataByte], [LeftDataByte]

                            Transmit(SelectedMod.Module_Structure.Bus_ID_ReqCode, SelectedMod.Module_Structure.Module_Address, &H33, &H33)
                        Case 1
                            ' Iam ... IdNum ... 
                            Transmit(SelectedMod.Module_Structure.Bus_ID_ReqCode, SelectedMod.Module_Structure.Module_Address, &H33, &H33)
                        Case 2
                            DXPWhois()
                        ' Type codes 3 and 4 get fixed IDs with no bus traffic, so they succeed on
                        ' the first call; FwRevString then gets a fixed message instead of a
                        ' version.
                        Case 3
                            If FwRevString Is Nothing Then FwRevString = SelectedMod.Module_Structure.Module_Name & String_LMsg(12)
                            IDModule = &HDF
                            Return &HDF
                        Case 4
                            If FwRevString Is Nothing Then FwRevString = SelectedMod.Module_Structure.Module_Name & String_LMsg(12)
                            IDModule = &H6F
                            Return &H6F
                        ' Unknown type codes return 0 at once, since Nothing is 0 for an Integer.
                        Case Else
                            IDModule = Nothing
                            Return Nothing
                    End Select
                    If DataAvailable Then

                        Process()
                        If Ack = True Then

                            If SelectedMod.Module_Structure.Module_ID <> 0 Then
                                ' A reply whose first byte is nonzero carries the ID in RxData(2)
                                ' and the version in RxData(3) for type codes 0 and 1. Any other
                                ' type code with such a reply returns 0 without retrying.
                                If RxData(0) <> 0 Then 'Req XX
                                    Select Case SelectedMod.Module_Structure.Module_TypeCode
                                        Case 0, 1
                                            IDModule = RxData(2)
                                            FwVersion = RxData(3)
                                            ' A reply from a module with a different ID is still
                                            ' returned in IDModule. The label and FwRevString are
                                            ' only updated on a match, which leaves
                                            ' CheckID_DominoBus to report the mismatch.
                                            If IDModule = SelectedMod.Module_Structure.Module_ID Then
                                                .lblStatus.Text = SelectedMod.Module_Structure.Module_Name & " - " & "Fw Ver. " & (FwVersion >> 4) & "." & (FwVersion And 15)
                                                If FwRevString Is Nothing Then
                                                    FwRevString = SelectedMod.Module_Structure.Module_Name & _
                                                    " (Prev. FW Ver. " & (FwVersion >> 4) & "." & (FwVersion And 15) & ") ---> "
                                                Else
                                                    FwRevString = FwRevString & "(New FW Ver. " & (FwVersion >> 4) & "." & (FwVersion And 15) & ")"
                                                End If
                                            End If
                                        Case Else
                                            IDModule = Nothing
                                    End Select
                                    Return IDModule

                                Else 'Req 0
                                    Select Case SelectedMod.Module_Structure.Module_TypeCode
                                        Case 2
                                            ' Module 143 places its ID and version one byte
                                            ' earlier than other type-2 modules, in RxData(1) and
                                            ' RxData(2).
                                            If SelectedMod.Module_Structure.Module_ID = 143 Then
                                                IDModule = RxData(1)
                                                FwVersion = RxData(2)
                                                If IDModule = SelectedMod.Module_Structure.Module_ID Then
                                                    .lblStatus.Text = SelectedMod.Module_Structure.Module_Name & " - " & "Fw Ver. " & (FwVersion >> 4) & "." & (FwVersion And 15)
                                                    If FwRevString Is Nothing Then
                                                        FwRevString = SelectedMod.Module_Structure.Module_Name & _
                                                        " (Prev. FW Ver. " & (FwVersion >> 4) & "." & (FwVersion And 15) & ") ---> "
                                                    Else
                                                        FwRevString = FwRevString & "(New FW Ver. " & (FwVersion >> 4) & "." & (FwVersion And 15) & ")"
                                                    End If
                                                End If
                                            Else
                                                IDModule = RxData(2)
                                                FwVersion = RxData(3)
                                                If IDModule = SelectedMod.Module_Structure.Module_ID Then
                                                    .lblStatus.Text = SelectedMod.Module_Structure.Module_Name & " - " & "Fw Ver. " & (FwVersion >> 4) & "." & (FwVersion And 15)
                                                    If FwRevString Is Nothing Then
                                                        FwRevString = SelectedMod.Module_Structure.Module_Name & _
                                                        " (Prev. FW Ver. " & (FwVersion >> 4) & "." & (FwVersion And 15) & ") ---> "
                                                    Else
                                                        FwRevString = FwRevString & "(New FW Ver. " & (FwVersion >> 4) & "." & (FwVersion And 15) & ")"
                                                    End If
                                                End If
                                            End If
                                            Return IDModule
                                    End Select
                                    ' For type codes other than 2, a reply with RxData(0) = 0 is
                                    ' not accepted; it is retried and reported as warning 2 on the
                                    ' last attempt.
                                    If Retry = MAXRETRY Then
                                        .lblStatus.Text = String_Warnings(2)
                                        IDModule = Nothing
                                        Return Nothing
                                    End If
                                End If
                            ElseIf Retry = MAXRETRY Then 'TENTATIVI MASSIMI
                                .lblStatus.Text = String_Warnings(2)
                                IDModule = Nothing
                                Return Nothing
                            End If
                        ElseIf Retry = MAXRETRY Then
                            SetResultError(3)
                            .lblStatus.Text = Result
                            IDModule = Nothing
                            Return Nothing
                        End If
                    End If

                    Retry = Retry + 1

                Loop While Retry <= MAXRETRY

                ' Reached when no attempt produced data.
                .lblStatus.Text = String_Warnings(3)
                IDModule = Nothing
                Return Nothing
            Catch ex As Exception
                Write_LogFile(ex, "ModuleIDRequest()")
                .lblStatus.Text = ex.Message
                IDModule = Nothing
                Return Nothing
            End Try
        End With
    End Function
    ''' <summary>
    ''' Sends one half of the boot activation code and returns True when the module acknowledges
    ''' with a nonzero RxData(0). The command depends on Module_TypeCode, Address is only passed on
    ''' for type code 2, and type code 4 succeeds without sending anything. On failure Result holds
    ''' the text that ProgramDXP shows.
    ''' </summary>
    Private Function BootMessage(ByVal Address As Byte, ByVal DataH As Byte, ByVal DataL As Byte) As Boolean
        With frm_UpdateDomino_DXP
            Dim Retry As Integer
            .lblStatus.Text = String_Warnings(5)
            Try
                Retry = 0
                Do
                    Select Case SelectedMod.Module_Structure.Module_TypeCode
                        Case 0
                            Transmit(&H71, SelectedMod.Module_Structure.Module_Address, DataH, DataL)
                        Case 1
                            Transmit(&H70, SelectedMod.Module_Structure.Module_Address, DataH, DataL)
                        Case 2
                            ' Modules 31 and 240 both use DXPBoot code 31; for any other type-2 ID
                            ' except 239, nothing is sent in the loop.
                            If SelectedMod.Module_Structure.Module_ID = 31 Or _
                            SelectedMod.Module_Structure.Module_ID = 240 Then
                                DXPBoot(31, Address, DataH, DataL)
                            ElseIf SelectedMod.Module_Structure.Module_ID = 239 Then
                                DXPBoot(239, Address, DataH, DataL)
                            End If
                        Case 3
                            Transmit(&H76, SelectedMod.Module_Structure.Module_Address, DataH, DataL)
                        Case 4
                            Result = ""
                            Return True
                    End Select

                    If DataAvailable Then
                        Process()
                        If Ack = True Then
                            If RxData(0) Then

                                Result = ""
                                Return True
                            ElseIf Retry = MAXRETRY Then 'TENTATIVI MASSIMI
                                SetResultError(3)
                                Return False
                            End If

                        ElseIf Retry = MAXRETRY Then
                            Result = AckErrorDescription
                            Return False
                        End If
                    End If

                    Retry = Retry + 1

                Loop While Retry <= MAXRETRY

                Result = String_Warnings(3)
                Return False
            Catch ex As Exception
                Write_LogFile(ex, "BootMessage()")
                Result = ex.Message
                Return False
            End Try
        End With
    End Function
    ''' <summary>
    ''' Splits the 32-bit BootActivationCode into four bytes, sent most significant first:
    ''' &amp;H12345678 goes out as (1, &amp;H12, &amp;H34) and then (2, &amp;H56, &amp;H78). The
    ''' second message is only sent if the first one succeeded.
    ''' </summary>
    Private Function BootDXP() As Boolean
        If BootMessage(&H1, (SelectedMod.Module_Structure.BootActivationCode And &HFF000000) >> &H18, (SelectedMod.Module_Structure.BootActivationCode And &HFF0000) >> &H10) = False Then Return False
        If BootMessage(&H2, (SelectedMod.Module_Structure.BootActivationCode And &HFF00) >> 8, SelectedMod.Module_Structure.BootActivationCode And &HFF) = False Then Return False
        Return True
    End Function


    ''' <summary>
    ''' Programs the module's flash from FlashMemory between StartAdd and StopAdd. The order is
    ''' fixed: identify, activate boot mode, blank the validation words, write the image, write the
    ''' validation words, then wait for the module to answer again. Address units depend on
    ''' PIC_Code: below &amp;H200, Pointer counts 14-bit words stored as two bytes each; below
    ''' &amp;H300, Pointer is a byte address.
    ''' </summary>
    Private Function ProgramDXP() As Boolean
        With frm_UpdateDomino_DXP
            Dim Data As Integer
            If CheckID_DominoBus() = BOOT_NO Then Return False
            If IDModule Then
                ' RxData(3) still holds the last byte received during the ID request, which for
                ' type codes 0 and 1 is the firmware byte. From version 4.0 (&H40 = 64) on,
                ' programming therefore never starts below address 4.
                If RxData(3) >= 64 Then
                    If StartAdd < &H4 Then
                        StartAdd = &H4
                    End If
                End If
            End If
            If BootDXP() = False Then
                .lblStatus.Text = Result
                Dim Resp As MsgBoxResult
                ' If boot activation fails, the user may go on anyway. Answering No leaves only
                ' the module name and a tab in the log line; answering Yes writes "#.#" as the
                ' previous version, since none was read.
                Resp = MsgBox(String_Errors(12) & Chr(13) & Chr(10) & String_Warnings(9), vbYesNo + vbQuestion, "BootTools")
                If Resp = vbNo Then
                    FwRevString = SelectedMod.Module_Structure.Module_Name & Chr(9)
                    Return False
                Else
                    FwRevString = SelectedMod.Module_Structure.Module_Name & " (" & String_Errors(12) & " Prev. FW Ver. #.#) ---> "
                End If
            End If
            .lblStatus.Text = String_Warnings(10)
            ' Blanking happens before any image word is written, and it moves Pointer, so Pointer
            ' is set to StartAdd only afterwards.
            If ValidateDXP(BOOT_NO) = False Then Return False
            Pointer = StartAdd
            .pbStatus.Value = 0
            Try
                Do
                    ' AbortedByUser is checked before every word, so an abort leaves the flash
                    ' partly written.
                    If AbortedByUser = True Then
                        .lblStatus.Text = String_Warnings(11)
                        Return False
                    End If
                    If Pointer <= StopAdd Then
                        ' Gives the percentage of the range done: StartAdd 4, StopAdd 1004 and
                        ' Pointer 504 give 100*500\1000 = 50.
                        .pbStatus.Value = 100 * (Pointer - StartAdd) \ (StopAdd - StartAdd)
                    End If

                    .lblStatus.Text = String_Warnings(12) & RightStr("0000" & Hex(Pointer), 4)
                    If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200& Then
                        ' Word devices keep each word low byte first at 2*Pointer, and only 14
                        ' bits are kept, so bytes &H8C and &HFF become &H3F8C.
                        Data = (FlashMemory(2 * Pointer + 1) And &H3F) * &H100& + FlashMemory(2 * Pointer)
                    ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300& Then
                        ' Byte-addressed devices read two bytes, high byte first, starting at
                        ' Pointer.
                        Data = (FlashMemory(Pointer) * &H100& + FlashMemory(Pointer + 1))
                    End If

                    If WriteFlashDXP(Pointer, Data) = False Then Return False
                    If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200& Then
                        ' Pointer advances by half of FlashByteWrite because it counts words here.
                        Pointer = Pointer + CByte(SelectedMod.Module_Structure.FlashByteWrite / 2)
                        ' Devices whose user code starts at &H400 or above end at Flash_Size. If
                        ' the image ends earlier, the 32 words at CodeValidationBlock, blanked
                        ' earlier by ValidateDXP, are now written from the image and the loop
                        ' stops.
                        If CInt(SelectedMod.PIC_Structure(PicPointerArray).Flash_UserStart) >= &H400 Then
                            If Pointer >= SelectedMod.PIC_Structure(PicPointerArray).Flash_Size Then
                                .pbStatus.Value = 100
                                ' The result of WaitForReset is not checked, so the run is counted
                                ' as done even if the module does not answer within the wait.
                                WaitForReset(8000)
                                Exit Do
                            ElseIf Pointer > StopAdd Then
                                'e' rimasta una linea
                                For n As Integer = 0 To 31
                                    Pointer = CInt(SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock + n)
                                    Data = (FlashMemory(2 * Pointer + 1) And &H3F) * &H100& + FlashMemory(2 * Pointer)
                                    If WriteFlashDXP(Pointer, Data) = False Then Return False
                                Next
                                .pbStatus.Value = 100
                                WaitForReset(8000)
                                Exit Do
                            End If
                        Else
                            ' Otherwise the area from Flash_Size - Flash_BootSize up is never
                            ' written, and the single word just below it is written last from the
                            ' image. With Flash_Size &H2000 and Flash_BootSize &H100, the loop
                            ' ends at &H1F00 and that last word is &H1EFF.
                            If Pointer >= SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - SelectedMod.PIC_Structure(PicPointerArray).Flash_BootSize Then
                                .pbStatus.Value = 100
                                WaitForReset(8000)
                                Exit Do
                            ElseIf Pointer > StopAdd Then
                                'e' rimasta una linea
                                Pointer = CInt(SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - SelectedMod.PIC_Structure(PicPointerArray).Flash_BootSize - 1)
                                Data = (FlashMemory(2 * Pointer + 1) And &H3F) * &H100& + FlashMemory(2 * Pointer)
                                If WriteFlashDXP(Pointer, Data) = False Then Return False
                                .pbStatus.Value = 100
                                WaitForReset(8000)
                                Exit Do
                            End If
                        End If
                    ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300& Then
                        Pointer = Pointer + CByte(SelectedMod.Module_Structure.FlashByteWrite)
                        ' Byte-addressed devices stop once Pointer passes the end of the 64-byte
                        ' block that holds StopAdd: StopAdd &H1234 gives 64*(72+1) = &H1240. The
                        ' &H55AA marker is then written and the wait is longer.
                        If Pointer >= 64 * (StopAdd \ 64 + 1) Then
                            .lblStatus.Text = "Validating ..."
                            If ValidateDXP(True) = False Then Return False

                            .pbStatus.Value = 100
                            WaitForReset(20000)
                            Exit Do
                        End If
                    End If

                Loop
                .pbStatus.Value = 100
                Return True
            Catch ex As Exception
                Write_LogFile(ex, "ProgramDXP()")
                .lblStatus.Text = ex.Message
                Return False
            End Try
        End With
    End Function
    ''' <summary>
    ''' With Validate set to True, writes the &amp;H55AA marker at CodeValidationStart. With False,
    ''' overwrites the validation area with the device's blank value: &amp;H3FFF for 14-bit words or
    ''' &amp;HFFFF for byte-addressed devices. Other PIC codes write nothing and return True.
    ''' Pointer is left at the last address written, because SendDataInvalidateFlash takes its
    ''' address from Pointer.
    ''' </summary>
    Private Function ValidateDXP(ByVal Validate As Boolean) As Boolean
        Dim n, Data As Integer
        With frm_UpdateDomino_DXP
            If Validate Then
                Data = &H55AA
                Pointer = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationStart
                If SendDataInvalidateFlash(Data) = False Then Return False
            Else
                If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200& Then
                    If CInt(SelectedMod.PIC_Structure(PicPointerArray).Flash_UserStart) >= &H400 Then
                        For n = 0 To 31
                            Pointer = CInt(SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock + n)
                            Data = &H3FFF
                            If SendDataInvalidateFlash(Data) = False Then Return False
                        Next
                    Else
                        Pointer = SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - SelectedMod.PIC_Structure(PicPointerArray).Flash_BootSize - 1
                        Data = &H3FFF
                        If SendDataInvalidateFlash(Data) = False Then Return False
                    End If
                ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300& Then
                    For n = 0 To 31
                        ' Byte-addressed devices step 2 per word, so the 32 words cover 64 bytes
                        ' starting at CodeValidationBlock.
                        Pointer = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock + 2 * n
                        Data = &HFFFF
                        If SendDataInvalidateFlash(Data) = False Then Return False
                    Next
                Else
                End If
            End If
            Return True
        End With
    End Function
    ''' <summary>
    ''' Writes Data at the shared Pointer and turns an exception into a logged error and False; the
    ''' log tag names ValidateDXP, its only caller.
    ''' </summary>
    Private Function SendDataInvalidateFlash(ByVal Data As Integer) As Boolean
        With frm_UpdateDomino_DXP
            Try
                If WriteFlashDXP(Pointer, Data) = False Then Return False
            Catch ex As Exception
                Write_LogFile(ex, "ValidateDXP()")
                .lblStatus.Text = ex.Message
                Return False
            End Try
            Return True
        End With
    End Function
    ''' <summary>
    ''' Writes one word and accepts it only when the module echoes it back as pointer high, pointer
    ''' low, data high, data low; pointer &amp;H0123 with data &amp;H3F8C expects 01 23 3F 8C. Only
    ''' the low 16 bits of pointer are checked. Every failed attempt raises ErrorCounter, and the
    ''' error of the twelfth attempt is left on the label.
    ''' </summary>
    Private Function WriteFlashDXP(ByVal pointer As Integer, ByVal data As Integer) As Boolean
        Dim Retry As Integer
        With frm_UpdateDomino_DXP
            Retry = 0
            Do
                If WebconTick = False Then
                    ProgramFlash(pointer, data)
                    If DataAvailable Then
                        Process()
                        If Ack = True Then 'ACK 
                            ' A reply whose first three bytes are all zero counts as an error; on
                            ' the last attempt its text comes from SetResultError.
                            If ((RxData(0) Or RxData(1)) Or RxData(2)) = 0 Then
                                ErrorCounter = ErrorCounter + 1
                                .lblErr.Text = Format$(ErrorCounter, "")
                                If Retry = MAXRETRY Then
                                    SetResultError(3)
                                    .lblStatus.Text = Result
                                    Return False
                                End If
                            End If
                            If (RxData(0) <> (((pointer And &HFF00) \ &H100) And &HFF)) Or _
                            (RxData(1) <> (pointer And &HFF)) Or _
                            (RxData(2) <> (((data And &HFF00) \ &H100) And &HFF)) Or _
                            (RxData(3) <> (data And &HFF)) Then
                                ErrorCounter = ErrorCounter + 1
                                .lblErr.Text = Format$(ErrorCounter, "")
                                If Retry = MAXRETRY Then

                                    ' The label shows the written address and value next to the
                                    ' ones read back, each as four hex digits.
                                    .lblStatus.Text = "Error: W: 0x" & RightStr("0000" & Hex(pointer), 4) & _
                                    "(0x" & RightStr("0000" & Hex(data), 4) & ") - " & _
                                    "R: 0x" & RightStr("0000" & Hex((256 * RxData(0) + RxData(1))), 4) & _
                                    "(0x" & RightStr("0000" & Hex((256 * RxData(2) + RxData(3))), 4) & ")"
                                    Return False
                                End If
                            Else
                                Return True
                            End If

                        Else 'Not Ack

                            ErrorCounter = ErrorCounter + 1
                            .lblErr.Text = Format$(ErrorCounter, "")
                            If Retry = MAXRETRY Then
                                SetResultError(3)
                                .lblStatus.Text = Result
                                Return False
                            End If
                        End If
                    End If
                Else
                    ' When WebconTick is set, this pass sends nothing: the tick is cleared and,
                    ' while the timer is paused, StopHSYCO runs if WebconStatus is set. The pass
                    ' still uses up one of the 12 attempts.
                    WebconTick = False
                    frm_UpdateDomino_DXP.tmr_Webcon.Enabled = False
                    If WebconStatus = True Then
                        StopHSYCO()
                    End If
                    frm_UpdateDomino_DXP.tmr_Webcon.Enabled = True
                End If
                Retry = Retry + 1
            Loop While Retry <= MAXRETRY

            ' Reached when no attempt got data.
            .lblStatus.Text = String_Warnings(3)
            Return False
        End With
    End Function
    ''' <summary>
    ''' Polls ModuleIDRequest until it returns a nonzero ID (True) or msec ticks have passed since
    ''' the start (False). Each poll can run its own 12 attempts, so the total wait can exceed msec.
    ''' Type codes 3 and 4 return at once because their ID is fixed.
    ''' </summary>
    Private Function WaitForReset(ByVal msec As Integer) As Boolean
        Dim t As Integer, Tf As Integer
        Dim ID As Boolean
        t = TickCount
        With frm_UpdateDomino_DXP
            .lblStatus.Text = String_Warnings(6)
            Do
                ' The Integer ID converts to Boolean, so any nonzero ID counts as an answer.
                ID = ModuleIDRequest()
                If ID Then
                    .lblStatus.Text = String_Warnings(7)
                    Return True
                End If
                .lblStatus.Text = String_Warnings(6)
                Tf = TickCount
            Loop While ((Tf - t) And &H7FFFFFFF) < msec
            .lblStatus.Text = String_Warnings(8)
            Return False
        End With
    End Function
End Module
