Option Explicit On

Imports System.IO.Ports
Imports System.Threading.Thread
Imports System.Security.Cryptography

Module mod_Public
    Public SelectedMod As t_ModStructure
    Structure t_ModStructure
        Dim PIC_Index As UInt16
        Dim PIC_Structure() As mod_Domino.t_PIC_Structure
        Dim Module_Structure As mod_Domino.t_Module_Structure
    End Structure

    Public PIC_Tag_Array() As Integer
    Public PIC_Fuse_Tag_Array() As Integer
    Public ModuleType_Tag_Array() As Integer


    Public Module_Tag_Array() As Integer


    Public DominoSelected As Boolean
    Public ContattoSelected As Boolean
    Public BralebexSelected As Boolean
    Public CyvatorSelected As Boolean

    Public PicSwitchCounter As Byte

    Public FwRevString As String

    Public UsbAutoChk As Boolean
    Public TestMode As Boolean
    Public EndOfLineTestMode As Boolean

    Public ProtoModuleMode As Boolean
    Public NorrabexModuleMode As Boolean
    Public ElrotorModuleMode As Boolean
    Public CyvatorModuleMode As Boolean

    ''' <summary>
    ''' Device identity read by the NORRORIX driver (GalvaFen.clsDriver.IDDevice), compared in
    ''' Enable Communication: 1 = the device answers "MCP4", 2 = it answers "DFCP4" (GalvaFen
    ''' IS_MCP4, IS_DFCP4). 0 is an unidentified device; the driver gives no other value.
    ''' MCPXT and DFCP are the answers that suit the MCP4 and DFCP4 modules (warnings 50-53); an MCP4
    ''' or a DFAPP that cannot update the module (54, 55) is a kind the driver does not tell apart,
    ''' so those two take values it never gives and the warnings never fire on a board of the right kind.
    ''' </summary>
    Public Enum DeviceId
        MCPXT = 1
        DFCP = 2
        MCP4 = 3
        DFAPP = 4
    End Enum


    Public WebconTick As Boolean


    Public FlashMemory() As Byte
    Public EepromMemory() As Byte
    Public FuseMemory() As Byte

    ''' <summary>
    ''' Assigning one array variable to another shares the same bytes. A mirror stays independent
    ''' only if it is filled with a copy.
    ''' </summary>
    Public FlashMemoryMirror() As Byte
    Public EepromMemoryMirror() As Byte
    Public FuseMemoryMirror() As Byte

    ''' <summary>
    ''' A Byte holds 0 to 255. Going past 255 raises OverflowException while integer overflow checks
    ''' are on.
    ''' </summary>
    Public PicPointerArray As Byte
    Public MaxPicPointerArray As Byte
    Public FirstAddFlash As Integer
    Public FirstAddEEprom As Integer
    Public FirstAddFuse As Integer


    Public LastAdd As Integer
    Public StartAdd As Integer
    Public StopAdd As Integer
    Public StartAddBck As Integer
    Public StopAddBck As Integer


    Public Abort_Event As Boolean
    Public View_Release_Notes As Boolean

    Public Buffer_TX() As Byte
    Public Buffer_RX() As Byte

    Public File_Open As Boolean
    Public FileNameTestON As Boolean
    Public FullPath As String
    Public PathName As String
    Public FileName As String
    Public FileString() As String


    Public FullPathLogFile As String
    Public PathNameLogFile As String

    ''' <summary>
    ''' VB array bounds are inclusive, so (3) gives four elements with indexes 0 to 3, and PathErase
    ''' has the same four indexes.
    ''' </summary>
    Public PathFileName(3) As String
    Public PathErase(3) As Boolean

    Public McpDfcp_18F_FW_Rev As UInt16
    Public McpDfcp_Main_FW_Rev As UInt16

    Public Pointer As Integer

    Public BootInProgress As Boolean
    Public AbortedByUser As Boolean

    Public OldSetting As String

    Public TempDFInterface As String

End Module
