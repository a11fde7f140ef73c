' Reflashes a DFPRO module through DXPDriver.clsDriver. ProgramDFPRO checks the module ID,
' switches the driver to the DFPRO interface, may write calibration bytes, boots the device,
' raises the port to 57600 baud, then writes the image in FlashMemory block by block.
' WriteFlashDFPRO sends each block, compares the bytes echoed back and retries up to twelve times.
' The last flash block is written blank before the image and rewritten with real data after it,
' both by ValidateDFPRO, which overwrites the module-wide Pointer. Failure text reaches the user
' through lblStatus or through the Result field that BootDFPRO fills.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO.Ports
Imports System.Security.Permissions

#Region "Enumerators"
Module mod_BootDominoDFPRO_DFX

#Region "Classes"
#End Region

#Region "Constants"

    Private Const BOOT_NO As Integer = 0
    Private Const BOOT_YES As Integer = 1
    Private Const BOOT_TEST As Integer = 2

	''' <summary>
	''' Each retry loop runs For 0 To MAXRETRY, which makes 12 attempts. A failure message is set
	''' only when the counter reaches 11, on the last attempt.
	''' </summary>
	Private Const MAXRETRY As Integer = 11
    ''' <summary>
    ''' CheckDFPROCalibration treats a read-back byte at or below this value as uncalibrated.
    ''' </summary>
    Private Const DFPROCALOK As Byte = &H5E 'Changed because of G3 Module 2008/02/21
    ''' <summary>
    ''' Its low byte 45h and high byte 73h are the two bytes CheckDFPROCalibration writes, in that
    ''' order.
    ''' </summary>
    Private Const DFPROCAL As Integer = &H7345
#End Region

#Region "Variables"
    Private BootMode As Integer
    Private IDModule As Integer
    Private FwVersion As Integer

    ''' <summary>
    ''' Holds status text from the last BootDFPRO call; ProgramDFPRO shows it when the initial boot
    ''' fails.
    ''' </summary>
    Private Result As String

    Private ErrorCounter As Integer
#End Region

#Region "Functions"

#Region "Common Functions (Error Set)"
	''' <summary>
	''' Maps the code byte RxData(n) to a message: F0h gives warning 2, FFh gives error 10, and any
	''' other value gives error 11 followed by the hex of RxData(3).
	''' </summary>
	Private Sub SetResultError(ByVal n As Integer)
		Select Case DXPDriver.clsDriver.RxData(n)
			Case &HF0
				Result = modLanguage.String_Warnings(2)
			Case &HFF
				Result = modLanguage.String_Errors(10)
			Case Else
				Result = modLanguage.String_Errors(MAXRETRY) & Hex(DXPDriver.clsDriver.RxData(3))
		End Select
	End Sub

#End Region

#Region "Sub Function List"
	''' <summary>
	''' Returns True only after the boot step, the blank write of the last block, every image block
	''' and the rewrite of the last block have all succeeded. A failed boot can still go on if the
	''' user answers Yes.
	''' </summary>
	Function ProgramDFPRO() As Boolean

		'Declaration of local variables
		Dim temp_bytes(63) As Byte
		Dim i As Integer, StoreComSettings As String
		Dim Answer As MsgBoxResult
		Dim Dfx_GUI As frm_UpdateDomino_DXP

		Dfx_GUI = frm_UpdateDomino_DXP
		'Check the ID of the connected DF
		If mod_BootDominoBus_DFX.CheckID_DominoBus() = 0 Then
			ProgramDFPRO = False
			Exit Function
		End If

		'Force DFPRO communication
		DXPDriver.clsDriver.DFInterface = "DFPRO"

		'Print Status: Upgrading firmware
		Dfx_GUI.lblStatus.Text = String_Warnings(16)
		Dfx_GUI.lblStatus.Refresh()

		'Check Calibration
		CheckDFPROCalibration()
		'Print Status: Programming started
		Dfx_GUI.lblStatus.Text = String_Warnings(5)
		Dfx_GUI.lblStatus.Refresh()

		'Boot device and check boot result OK...
		If Not (BootDFPRO(BOOT_NO, SelectedMod.Module_Structure.BootActivationCode)) Then
			Dfx_GUI.lblStatus.Text = Result
			' On No the module name alone goes into FwRevString; on Yes the text notes that the
			' previous firmware version is unknown.
			Answer = MsgBox(String_Errors(12) & vbCrLf & String_Warnings(9), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "BootTools")
			If Answer = MsgBoxResult.No Then
				FwRevString = SelectedMod.Module_Structure.Module_Name & vbTab
				ProgramDFPRO = False
				Exit Function
			Else
				FwRevString = SelectedMod.Module_Structure.Module_Name & " (" & String_Errors(12) & " Prev. FW Ver. #.#) ---> "
			End If
		End If

		'Change the baudrate for the bootloader comunication
		StoreComSettings = DXPDriver.clsDriver.ComSettings
		' ComSettings is saved first, and every exit after this point writes it back into
		' ComBaudRate.
		DXPDriver.clsDriver.ComBaudRate = "COM1:57600"

		' Writes FFh into the last flash block before any image data is sent.
		If Not ValidateDFPRO(False) Then
			DXPDriver.clsDriver.ComBaudRate = StoreComSettings
			ProgramDFPRO = False
			Exit Function
		End If

		'Program all flash data blocks (1 block = FlashByteWrite Bytes), flash memory is going to be word-addressed for this PIC
		Pointer = StartAdd
		Dfx_GUI.pbStatus.Value = 0
		Try
			Do
				If AbortedByUser Then			'check if user wants to abort
					Dfx_GUI.lblStatus.Text = String_Warnings(MAXRETRY)
					DXPDriver.clsDriver.ComBaudRate = StoreComSettings
					ProgramDFPRO = False
					Exit Function
				End If
				' Example: StartAdd 0, StopAdd 8191 and Pointer 4096 give 409600 \ 8191 = 50
				' percent. The guard keeps the bar at or below 100.
				If Pointer <= StopAdd Then Dfx_GUI.pbStatus.Value = 100 * (Pointer - StartAdd) \ (StopAdd - StartAdd)
				Dfx_GUI.lblStatus.Text = String_Warnings(12) & RightStr("000000" & Hex(Pointer), 6)

				' temp_bytes holds 64 bytes, so FlashByteWrite must not exceed 64.
				For i = 0 To CByte(SelectedMod.Module_Structure.FlashByteWrite - 1)	   'Setting the block to be programmed
					temp_bytes(i) = FlashMemory(Pointer + i)
				Next
				If Not WriteFlashDFPRO(Pointer, temp_bytes) Then
					DXPDriver.clsDriver.ComBaudRate = StoreComSettings
					ProgramDFPRO = False
					Exit Function
				End If
				' With FlashByteWrite 64 and StopAdd 8191, the loop bound is 64 * (127 + 1) =
				' 8192. The last block therefore starts at 8128 and ends exactly at 8191.
				Pointer = Pointer + SelectedMod.Module_Structure.FlashByteWrite
			Loop While (Pointer < (SelectedMod.Module_Structure.FlashByteWrite * (StopAdd \ SelectedMod.Module_Structure.FlashByteWrite + 1)))

			' Only after every block has verified is the last block rewritten with its real image
			' bytes.
			If Not ValidateDFPRO(True) Then
				DXPDriver.clsDriver.ComBaudRate = StoreComSettings
				ProgramDFPRO = False
				Exit Function
			End If

			Dfx_GUI.pbStatus.Value = 100
			' The result of this reset boot is not checked; success is reported regardless.
			BootDFPRO(&H55, SelectedMod.Module_Structure.BootResetCode)
			Dfx_GUI.lblStatus.Text = String_Warnings(7)
			Dfx_GUI.pbStatus.Value = 100
			DXPDriver.clsDriver.ComBaudRate = StoreComSettings
			'Back to the DFRS communication of the ID request
			DXPDriver.clsDriver.DFInterface = "-" : DXPDriver.clsDriver.DFInterface = "DFRS"
			ProgramDFPRO = True
		Catch ex As Exception
			Write_LogFile(ex, "ProgramDFPRO()")
			Dfx_GUI.lblStatus.Text = ex.Message
			DXPDriver.clsDriver.ComBaudRate = StoreComSettings
			ProgramDFPRO = False
		End Try

	End Function

    ''' <summary>
    ''' Runs only for bus firmware version 16. It reads two bytes at F00006h, and when RxData(1) is
    ''' at or below DFPROCALOK it writes 45h, 73h back. An acknowledged write, or a byte already
    ''' above the limit, ends it early. ProgramDFPRO continues whatever happens here.
    ''' </summary>
    Private Sub CheckDFPROCalibration()

		Dim retries As Integer
		Dim data(2) As Byte
		Dim Dfx_GUI As frm_UpdateDomino_DXP

		Dfx_GUI = frm_UpdateDomino_DXP
		If mod_BootDominoBus_DFX.FwVersion <> 16 Then Exit Sub

		Try
			'Read memory locations
			For retries = 0 To MAXRETRY
				DXPDriver.clsDriver.DXPPRead(0, &HF00006, 2)
				If DXPDriver.clsDriver.DataAvailable Then
					DXPDriver.clsDriver.Process()
					If DXPDriver.clsDriver.Ack Then
						'Checking if DF is calibrated or not then a warning message
						If DXPDriver.clsDriver.RxData(1) <= DFPROCALOK Then
							'DF is not calibrated then try to calibrate
							data(0) = &H45
							data(1) = &H73
							DXPDriver.clsDriver.DXPPWrite(0, &HF00006, 2, data)
							If DXPDriver.clsDriver.DataAvailable Then
								DXPDriver.clsDriver.Process()
								If Not DXPDriver.clsDriver.Ack Then
									If retries = MAXRETRY Then Dfx_GUI.lblStatus.Text = String_Warnings(2)
								Else
									Exit Sub
								End If
							Else
								If retries = MAXRETRY Then Dfx_GUI.lblStatus.Text = String_Warnings(2)
							End If
						Else
							Exit Sub
						End If
					Else
						If retries = MAXRETRY Then Dfx_GUI.lblStatus.Text = String_Warnings(2)
					End If
				End If
			Next retries
			' Reached only when no attempt ended early, so the warning replaces whatever the loop
			' left.
			Dfx_GUI.lblStatus.Text = String_Warnings(2)
		Catch ex As Exception
			Write_LogFile(ex, "CheckDFPROCalibration()")
			Dfx_GUI.lblStatus.Text = ex.Message
		End Try
		Dfx_GUI = Nothing

	End Sub

	''' <summary>
	''' The boot counts as successful when the device acknowledges and RxData(0) is nonzero. Replies
	''' without data just use up an attempt, ending with warning 3 in Result.
	''' </summary>
	Private Function BootDFPRO(ByVal a As Byte, ByVal CtrlWord As Long) As Boolean

		Dim retries As Integer
		Dim data(1) As Byte

		Try
			'Check if boot successful...
			For retries = 0 To MAXRETRY
				DXPDriver.clsDriver.DXPPBoot(a, CtrlWord, 0, data)
				If DXPDriver.clsDriver.DataAvailable Then
					DXPDriver.clsDriver.Process()
					If DXPDriver.clsDriver.Ack Then
						If DXPDriver.clsDriver.RxData(0) <> 0 Then
							Result = ""
							BootDFPRO = True
							Exit Function
						Else
							If retries = MAXRETRY Then
								SetResultError(3)
								BootDFPRO = False
								Exit Function
							End If
						End If
					Else
						If retries = MAXRETRY Then
							SetResultError(3)
							BootDFPRO = False
							Exit Function
						End If
					End If
				End If
			Next retries
			Result = String_Warnings(3)
			BootDFPRO = False
		Catch ex As Exception
			Write_LogFile(ex, "BootDFPRO()")
			Result = ex.Message
			BootDFPRO = False
		End Try

	End Function

	''' <summary>
	''' Points at the last flash block, for example Flash_Size 32768 and FlashByteWrite 64 give
	''' 32704. With Validate False it writes FFh there; with True it writes the image bytes. The
	''' caller resets Pointer afterwards.
	''' </summary>
	Private Function ValidateDFPRO(ByVal Validate As Boolean) As Boolean

		Dim i As Integer
		Dim Dfx_GUI As frm_UpdateDomino_DXP
		Dim temp_bytes(CByte(SelectedMod.Module_Structure.FlashByteWrite - 1)) As Byte

		Dfx_GUI = frm_UpdateDomino_DXP
		Pointer = SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - SelectedMod.Module_Structure.FlashByteWrite

		'Setting the block to be programmed
		If Validate Then
			For i = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1
				temp_bytes(i) = FlashMemory(Pointer + i)
			Next
		Else
			For i = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1
				temp_bytes(i) = 255 'BlankByte
			Next
		End If

		Try
			If Not WriteFlashDFPRO(Pointer, temp_bytes) Then
				ValidateDFPRO = False
				Exit Function
			End If
			ValidateDFPRO = True
		Catch ex As Exception
			Write_LogFile(ex, "ValidateDFPRO()")
			Dfx_GUI.lblStatus.Text = ex.Message
			ValidateDFPRO = False
		End Try

	End Function

    ''' <summary>
    ''' Each attempt resends the whole block; an acknowledged reply echoes the flash contents from
    ''' RxData(4) on.
    ''' </summary>
    Private Function WriteFlashDFPRO(ByVal flashPointer As Integer, ByVal data() As Byte) As Boolean

        Dim ByteNum, retries As Integer
        Dim Dfx_GUI As frm_UpdateDomino_DXP

        Dfx_GUI = frm_UpdateDomino_DXP

        'Program flash buffer
        For retries = 0 To MAXRETRY
            DXPDriver.clsDriver.DXPPBoot(&H55, CLng(flashPointer), SelectedMod.Module_Structure.FlashByteWrite, data)
            If DXPDriver.clsDriver.DataAvailable Then
                DXPDriver.clsDriver.Process()
                If DXPDriver.clsDriver.Ack Then
                    For ByteNum = 0 To SelectedMod.Module_Structure.FlashByteWrite - 1
                        ' A mismatch before the last attempt leaves the inner loop early, so the
                        ' block is sent again.
                        If DXPDriver.clsDriver.RxData(ByteNum + 4) <> data(ByteNum) Then
                            If retries = MAXRETRY Then
                                Dfx_GUI.lblStatus.Text = String_Errors(13) & "W: 0x" & RightStr("000000" & Hex(flashPointer + ByteNum), 6) & "(0x" & RightStr("00" & Hex(data(ByteNum)), 2) & ")" & " - R: 0x" & RightStr("000000" & Hex(flashPointer + ByteNum), 6) & "(0x" & RightStr("00" & Hex(DXPDriver.clsDriver.RxData(ByteNum + 4)), 2) & ")"
                                Return False
                            Else
                                Exit For
                            End If
                        End If
                    Next ByteNum
                    ' ByteNum passes FlashByteWrite - 1 only when the For loop ran to its end,
                    ' meaning every echoed byte matched.
                    If ByteNum > (SelectedMod.Module_Structure.FlashByteWrite - 1) Then
                        Return True
                    End If
                Else
                    If retries = MAXRETRY Then
                        Dfx_GUI.lblStatus.Text = String_Warnings(2)
                        Return False
                    End If
                End If
            End If
        Next retries
        Dfx_GUI.lblStatus.Text = String_Warnings(3)
        Return False

    End Function

#End Region

#End Region

End Module
#End Region
