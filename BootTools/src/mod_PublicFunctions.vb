' Shared helpers for the BootTools forms: tick-based waiting, key filtering for text boxes, menu
' toggling, settings persistence, logging, firmware-range checks and a last-resort handler for
' UI-thread exceptions. ReadIniFile and WriteIniFile share the settings Language, UsbAutoChk,
' PathName and PathFileName with the rest of the program through one KEY=value file in the startup
' folder. Save_Path_For_Ini keeps PathFileName as a recent-files list, with PathErase marking the
' slot to overwrite next, and mirrors each slot into the smnu_PathFile menu items. ReadIniFile
' must run before Save_Path_For_Ini, because it resets the slots and sets the first overwrite
' marker.
Option Explicit On

Imports System.Threading
Imports BootTools.mod_Public
Imports BootTools.modLanguage

Module mod_PublicFunctions

    ''' <summary>
    ''' Keys written before the "=" in BootTools.ini; FAST_FILE_PATH is followed by a 1-based slot
    ''' number, so slot 0 is stored as FAST_FILE_PATH1.
    ''' </summary>
    Public Const STRING_LANGUAGE As String = "LANGUAGE"
    Public Const STRING_AUTO_USB As String = "AUTO_USB"
    Public Const STRING_LAST_PATH_NAME As String = "LAST_PATH_NAME"
    Public Const STRING_FAST_FILE_PATH As String = "FAST_FILE_PATH"

    ''' <summary>
    ''' Masking off the sign bit keeps the value in 0 to &amp;H7FFFFFFF, so after the counter wraps,
    ''' callers still see a non-negative number rather than a negative one.
    ''' </summary>
    Public Function TickCount() As Integer
        'Routine TickCount return an integer that correspond to the milliseconds number passed from Windows start
        Return Environment.TickCount And &H7FFFFFFF
    End Function

    Public Function RightStr(ByVal s As String, ByVal l As Integer) As String
        ' Right and Left throw on a negative length, so a negative request is clamped to zero and
        ' returns an empty string instead.
        If l < 0 Then l = 0
        Return Right(s, l)
    End Function

    Public Function LeftStr(ByVal s As String, ByVal l As Integer) As String
        If l < 0 Then l = 0
        Return Left(s, l)
    End Function

    'Funzione che permette l'inserimento dalla textBox solo di numeri ESADECIMALI
    Public Function InputHexDigit(ByVal key As Integer) As Boolean
        ' And binds tighter than Or, so each range test pairs its own bounds; backspace is
        ' accepted so the user can still delete characters in a filtered box.
        If key >= Asc("0") And key <= Asc("9") Or key >= Asc("A") And key <= Asc("F") Or key >= Asc("a") And key <= Asc("f") Or key = Asc(ControlChars.Back) Then
            Return True
        Else
            Return False
        End If
    End Function

    'Funzione che permette l'inserimento dalla textBox solo di numeri DECIMALI
    Public Function InputDigit(ByVal key As Integer) As Boolean
        If key >= Asc("0") And key <= Asc("9") Or key = Asc(ControlChars.Back) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Busy-waits while pumping the message loop, so the form stays responsive; it always returns
    ''' True.
    ''' </summary>
    Public Function WaitForReset(ByVal msec As Integer) As Boolean
        Dim dwStart As Integer = TickCount()
        Dim dwEnd As Integer = dwStart

        Do
            Application.DoEvents()
            dwEnd = TickCount()
        Loop While ((dwEnd - dwStart) And &H7FFFFFFF) < msec
        Return True
    End Function

    Public Function MenuDisable() As Boolean
        With frm_BootTools.mnu_Module
            .Enabled = False
        End With

        Return True
    End Function

    Public Function MenuEnable() As Boolean
        With frm_BootTools.mnu_Module
            .Enabled = True
        End With

        Return True
    End Function

    Public Function WriteIniFile() As Boolean
        ' The whole file is rebuilt from the current settings on each save, so keys not written
        ' here are lost.
        Dim Path_FileName As String = Application.StartupPath & "\BootTools.ini"
        If System.IO.File.Exists(Path_FileName) Then 'File Exist
            System.IO.File.Delete(Path_FileName) 'Delete preexistence file
        End If
        Dim str_Riga As String = STRING_LANGUAGE & "=" & Language & ControlChars.CrLf
        If UsbAutoChk = False Then
            str_Riga = str_Riga & STRING_AUTO_USB & "=0" & ControlChars.CrLf
        Else
            str_Riga = str_Riga & STRING_AUTO_USB & "=1" & ControlChars.CrLf
        End If
        str_Riga = str_Riga & STRING_LAST_PATH_NAME & "=" & PathName & ControlChars.CrLf
        ' Empty slots are skipped, so the numbers after FAST_FILE_PATH can have gaps; ReadIniFile
        ' packs the surviving entries back from slot 0.
        For index As Integer = 0 To UBound(PathFileName)
            If Not PathFileName(index) Is Nothing And PathFileName(index) <> "" Then
                str_Riga = str_Riga & STRING_FAST_FILE_PATH & index + 1 & "=" & PathFileName(index) & ControlChars.CrLf
            End If
        Next
        System.IO.File.WriteAllText(Path_FileName, str_Riga)
    End Function

    Public Function ReadIniFile() As Boolean
        'The function read a "BootTools.ini" in the same directory of the current execution file
        'and returns the Value can be:
        '                   True = IniFile Read and Saved with success
        '                   False = IniFile Not read correctly--> flush ini file with flush variable of ProgramDefine.bas      
        Const index_Language As Byte = 0
        Const index_AutoUSB As Byte = 1
        Const index_LastPathName As Byte = 2
        Const index_FastFilePath As Byte = 3
        Dim Path_FileName As String
        Dim str_Buffer() As String
        Dim separatore As String = "="
        Dim chars() As Char = separatore.ToCharArray()
        Dim str_Value As String
        Dim str_FilePathIndex As Integer

        ' All slots are cleared before reading, and slot 0 is marked as the next one
        ' Save_Path_For_Ini will overwrite, even when no file exists.
        For index As Integer = 0 To UBound(PathFileName)
            PathFileName(index) = Nothing 'Clear la lista per fare in riordino in arrivo
            PathErase(index) = False
        Next
        PathErase(0) = True

        str_Buffer = Nothing
        Path_FileName = Application.StartupPath & "\BootTools.ini"
        If System.IO.File.Exists(Path_FileName) = False Then 'File Not Exist
            Return False
        End If
        'File esists
        str_Buffer = System.IO.File.ReadAllLines(Path_FileName)
        For index_Ini As Integer = 0 To UBound(str_Buffer)
            If index_Ini > UBound(str_Buffer) Then
                Return False
            End If
            str_Value = ""
            If Not str_Buffer(index_Ini) Is Nothing Then
                ' The key is the text before the first "=": for "LANGUAGE=xx", IndexOfAny gives 8
                ' and Remove(8, 3) leaves "LANGUAGE"; a line with no "=" keeps an empty key and
                ' falls to Case Else.
                If str_Buffer(index_Ini).IndexOfAny(chars) <> -1 Then 'Se Carattere trovato azzera variabile
                    str_Value = str_Buffer(index_Ini).Remove(str_Buffer(index_Ini).IndexOfAny(chars), str_Buffer(index_Ini).Length - str_Buffer(index_Ini).IndexOfAny(chars))
                End If
            End If
            Select Case str_Value

                Case STRING_LANGUAGE 'Language
                    ' Remove(0, position + 1) keeps everything after the first "=", so any later
                    ' "=" characters remain part of the value.
                    Language = str_Buffer(index_Ini).Remove(0, str_Buffer(index_Ini).IndexOfAny(chars) + 1)
                Case STRING_AUTO_USB 'Auto detect USB RTCC Chips
                    ' Any non-zero number turns the option on; a value that CByte cannot convert
                    ' raises an exception out of this function.
                    If CByte(str_Buffer(index_Ini).Remove(0, str_Buffer(index_Ini).IndexOfAny(chars) + 1)) = 0 Then
                        UsbAutoChk = False
                    Else
                        UsbAutoChk = True
                    End If
                Case STRING_LAST_PATH_NAME
                    PathName = str_Buffer(index_Ini).Remove(0, str_Buffer(index_Ini).IndexOfAny(chars) + 1)  'Last Path File Update
                    ' A folder that no longer exists falls back to the program's own folder.
                    If Not System.IO.Directory.Exists(PathName) Then 'Last HEX if fie not esist
                        PathName = Application.StartupPath
                    End If
                ' FAST_FILE_PATH1 to FAST_FILE_PATH4 each fill the next free slot, so a missing file
                ' leaves no gap and drops none of the later ones.
                Case STRING_FAST_FILE_PATH & "1" To STRING_FAST_FILE_PATH & CStr(UBound(PathFileName) + 1)
                    ' str_FilePathIndex starts at zero and advances only when the file exists, so
                    ' a missing file's slot is cleared and reused by the next entry.
                    PathFileName(str_FilePathIndex) = str_Buffer(index_Ini).Remove(0, str_Buffer(index_Ini).IndexOfAny(chars) + 1)
                    If Not System.IO.File.Exists(PathFileName(str_FilePathIndex)) Then
                        PathFileName(str_FilePathIndex) = Nothing
                    Else 'NORRORIX File Path esists
                        frm_BootTools.smnu_File_Sep2.Visible = True
                        ' Long paths are shown as "\..." plus their last 30 characters: a
                        ' 45-character path loses its first 15.
                        If PathFileName(str_FilePathIndex).Length > 30 Then
                            frm_BootTools.smnu_PathFile(str_FilePathIndex).Text = "\..." & PathFileName(str_FilePathIndex).Remove(0, PathFileName(str_FilePathIndex).Length - 30)
                        Else
                            frm_BootTools.smnu_PathFile(str_FilePathIndex).Text = PathFileName(str_FilePathIndex)
                        End If
                        frm_BootTools.smnu_PathFile(str_FilePathIndex).Visible = True
                        str_FilePathIndex += 1
                    End If
                Case Else
                    'if not present read nothing

            End Select

        Next

    End Function

    Public Function Save_Path_For_Ini(ByVal Path_Name As String) As Boolean
        'The function add on the "BootTools.ini" a path file that suffice Hex o Pix file (passed passed to function)
        'it is called in the 
        '               - functions "norrorix_OpenHexFile","norrorix_OpenPicFile" of modulo piccare.vb if chip file is opened with success
        '               - "Sub norrorix_Program_Click" into the "frm_AllinOne_ast" if program chip with success
        'and returns the Value can be:
        '                   True = IniFile Read and Saved with success
        '                   False = Path_Name Nothing    
        Dim Index_FilePath As Integer
        For Index_FilePath = 0 To UBound(PathFileName)
            ' The comparison ignores case, so a path differing only in letter case counts as
            ' already listed and nothing changes.
            If String.Equals(Path_Name, PathFileName(Index_FilePath), StringComparison.CurrentCultureIgnoreCase) Then
                Return True
            End If
        Next
        If Path_Name Is Nothing Then
            Return False
        End If
        ' The first slot that is empty or carries the overwrite marker receives the path; an empty
        ' slot earlier in the list wins over a marked slot later on.
        For index_list As Integer = 0 To UBound(PathFileName)
            If PathFileName(index_list) Is Nothing Or PathFileName(index_list) = "" Or PathErase(index_list) = True Then
                PathFileName(index_list) = Path_Name
                frm_BootTools.smnu_File_Sep2.Visible = True
                If PathFileName(index_list).Length > 30 Then
                    frm_BootTools.smnu_PathFile(index_list).Text = "\..." & PathFileName(index_list).Remove(0, (PathFileName(index_list).Length - 30))
                Else
                    frm_BootTools.smnu_PathFile(index_list).Text = PathFileName(index_list)
                End If
                frm_BootTools.smnu_PathFile(index_list).Visible = True

                ' Only one marker is kept: after writing a slot, the next slot is marked, wrapping
                ' to 0 after the last, so once every slot is full the oldest entry is replaced
                ' first.
                For index As Integer = 0 To UBound(PathErase)
                    PathErase(index) = False
                Next
                If index_list < PathFileName.Length - 1 Then
                    PathErase(index_list + 1) = True
                Else
                    PathErase(0) = True
                End If
                Exit For
            End If
        Next

    End Function

    Public Function Write_LogFile(ByVal Error_Happen As Exception, ByVal Function_Name As String) As Boolean
        'The function add on the "BootToolsLogFile\Data.log" the error happened (passed to function) for debug 
        'it is called in the 
        '               - Function Program_Hex_And_Pic of modulo "ModuloAllInOne.vb"

        'and returns the Value can be:
        '                   True = LogFile saved with success
        '                   False = LogFile not saved

        Dim Data As String = Today.Date
        ' The date text follows the current culture, and its slashes are replaced because they
        ' cannot appear in a file name; this gives one log file per day.
        Data = Data.Replace("/", "_")
        Dim Log_Path As String = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\BootToolsLogFile"
        If System.IO.Directory.Exists(Log_Path) = False Then 'Se Path non esiste KO
            System.IO.Directory.CreateDirectory(Log_Path)
        End If
        Dim Path_FileName As String = Log_Path & "\" & Data & ".log"
        ' Each entry is one line: timestamp, tab, function name and colon, tab, exception message.
        System.IO.File.AppendAllText(Path_FileName, Date.Now & ControlChars.Tab & Function_Name & ":" & ControlChars.Tab & Error_Happen.Message & ControlChars.CrLf)

    End Function

    Public Function Write_Boot_LogFile(ByVal DataString As String) As Boolean
        Dim OldDataString As String = ""
        ' the DirectoryExists() Function returns true if the directory exists, otherwise False
        ' the CreateDirectory() creates the directory if it doesn't exist
        If System.IO.Directory.Exists(PathNameLogFile) = False Then
            System.IO.Directory.CreateDirectory(PathNameLogFile)
        End If
        ' The path is stored in the shared FullPathLogFile, so other code can find the boot log
        ' after the first write.
        FullPathLogFile = PathNameLogFile & "\" & "BootPIC_LogFile.log"
        If System.IO.File.Exists(FullPathLogFile) Then
            OldDataString = System.IO.File.ReadAllText(FullPathLogFile)
        End If
        ' The new entry goes before the old contents and the whole file is rewritten, so the
        ' newest entry is always the first line; the line also records the application and both
        ' driver versions.
        DataString = Date.Now.ToString & " : " & DataString & " ***** BootTools " & " Ver. " & My.Application.Info.Version.ToString() & " ***** " & "DXP Driver Ver. " & DXPDriver.clsDriver.Version & " ***** " & "NORRORIX Driver Ver. " & GalvaFen.clsDriver.Version & ControlChars.CrLf & OldDataString
        System.IO.File.WriteAllText(FullPathLogFile, DataString)
    End Function

    Public Function CheckModuleFwRev(ByVal FwVersion As Integer) As Boolean
        Dim major As String = ""
        Dim minor As String = ""

        ' Each FwRev_Vs_PicCode entry packs a range: bits 8–15 give the lowest accepted firmware
        ' (inclusive) and bits 0–7 the upper bound (exclusive); the entry at PicPointerArray is
        ' tested first.
        If FwVersion >= ((SelectedMod.Module_Structure.FwRev_Vs_PicCode(PicPointerArray) >> 8) And &HFF) And FwVersion < (SelectedMod.Module_Structure.FwRev_Vs_PicCode(PicPointerArray) And &HFF) Then
            Return True
        Else
            Dim i As Byte = 0
            ' When the selected entry does not match, every entry is searched; if none covers the
            ' version, the function returns False without a message.
            Do
                If FwVersion >= ((SelectedMod.Module_Structure.FwRev_Vs_PicCode(i) >> 8) And &HFF) And FwVersion < (SelectedMod.Module_Structure.FwRev_Vs_PicCode(i) And &HFF) Then
                    Exit Do
                End If

                If i = SelectedMod.Module_Structure.FwRev_Vs_PicCode.Length - 1 Then
                    Return False
                Else
                    i += 1
                End If
            Loop While True

            ' The matching entry's nibbles are shown as two dotted numbers: entry &H1420 covers
            ' firmware 20 to 31 and displays "1.4" and "2.0".
            major = CStr((SelectedMod.Module_Structure.FwRev_Vs_PicCode(i) >> 12) And &HF) & "." & CStr((SelectedMod.Module_Structure.FwRev_Vs_PicCode(i) >> 8) And &HF)
            minor = CStr((SelectedMod.Module_Structure.FwRev_Vs_PicCode(i) >> 4) And &HF) & "." & CStr(SelectedMod.Module_Structure.FwRev_Vs_PicCode(i) And &HF)

            MsgBox(String_Warnings(59) & String_Warnings(60) & major & String_Warnings(61) & minor, vbExclamation, "BootTools Message")
            ' A match found in another entry still returns False, after warning the user.
            Return False
        End If
    End Function

    ''' <summary>
    ''' Application_ThreadException has the signature of a ThreadExceptionEventHandler, so it can
    ''' handle unhandled exceptions on the UI thread.
    ''' </summary>
    Friend Class ThreadExceptionHandler

        Public Sub Application_ThreadException(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
            Try
                Dim result As DialogResult = ShowThreadExceptionDialog(e.Exception)
                ' Only Abort closes the application; any other dialog result lets the program
                ' continue after the error.
                If result = DialogResult.Abort Then
                    Application.Exit()
                End If
            Catch
                ' If building or showing the report fails, a plain message is shown, and Finally
                ' exits even when that message box throws too.
                Try
                    MessageBox.Show("Fatal Error", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Finally
                    Application.Exit()
                End Try
            End Try
        End Sub

        ''' <summary>
        ''' Builds a report with the exception message, source, type and stack trace, the BootTools
        ''' and driver versions, the OS and the runtime version, then returns the button the user
        ''' chose.
        ''' </summary>
        Private Shadows Function ShowThreadExceptionDialog(ByVal ex As Exception) As DialogResult
            Dim errorMsgFrm As New frm_ErrorHandler()
            errorMsgFrm.rtb_Error.Text = "Unhandled Exception: " & ex.Message & ControlChars.CrLf
            errorMsgFrm.rtb_Error.Text &= "Source :" & ex.Source & ControlChars.CrLf
            errorMsgFrm.rtb_Error.Text &= "Type :" & ex.[GetType]().ToString() & ControlChars.CrLf & ControlChars.CrLf
            errorMsgFrm.rtb_Error.Text &= "Stack Trace:" & ControlChars.CrLf
            errorMsgFrm.rtb_Error.Text &= ex.StackTrace & ControlChars.CrLf & ControlChars.CrLf
            errorMsgFrm.rtb_Error.Text &= "Program version:" & ControlChars.CrLf
            errorMsgFrm.rtb_Error.Text &= "  BootTools:  " & Application.ProductVersion & ControlChars.CrLf
            errorMsgFrm.rtb_Error.Text &= "  GalvaFen:  " & GalvaFen.clsDriver.Version & ControlChars.CrLf
            errorMsgFrm.rtb_Error.Text &= "  DXPDriver:  " & DXPDriver.clsDriver.Version & ControlChars.CrLf & ControlChars.CrLf
            errorMsgFrm.rtb_Error.Text &= "Running on:" & ControlChars.CrLf
            errorMsgFrm.rtb_Error.Text &= "  " & Environment.OSVersion.VersionString & ControlChars.CrLf
            errorMsgFrm.rtb_Error.Text &= "  Microsoft Framework " & Environment.Version.ToString() & ControlChars.CrLf
            Return errorMsgFrm.ShowDialog()
        End Function

    End Class

End Module
