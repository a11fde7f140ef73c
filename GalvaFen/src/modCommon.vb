' Holds the shared definitions and small helpers the rest of the program uses: byte codes for
' hardware modules, command codes for two device drivers, and address maps for controller RAM,
' EEPROM and program code. It also provides helpers for a tick-based wait, keystroke filters for
' text boxes, and number parsing that tolerates prefixes and either decimal separator. Module ID
' codes and display names are converted both ways by GetModuleNameFromID and GetModuleIDFromName,
' which must be kept in step with the constant tables above them. The three public fields are
' single project-wide copies shared by every caller.
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Module modCommon
    Public Const PROD_NAME = "MCPIDE"

    'Action
    Public Const IS_INP = 0
    Public Const IS_OUT = 1
    'Mode
    Public Const WR_MODE = 1
    Public Const RD_MODE = 2
    Public Const RDTF_MODE = 3
    'Erase result
    Public Const ERASE_NO_INIT = 0
    Public Const ERASE_INIT = 1
    'NORRORIX driver codes
    Public Const NORRORIX_ERR As Byte = 1
    ''' <summary>
    ''' Same value as NORRORIX_ERR.
    ''' </summary>
    Public Const NORRORIX_CODE As Byte = 1
    Public Const NORRORIX_LEN As Byte = 2
    Public Const NORRORIX_DATA As Byte = 3
    Public Const NORRORIX_OVERHEAD As Byte = 5
    'Protocol
    Public Const IS_MCP4 = 1
    Public Const IS_DFCP4 = 2
    'Module ID
    'OUTPUT TYPE 8 Bit - KEY FOR FOPnn
    Public Const ID_NULL As Byte = 0
    ''' <summary>
    ''' IDs are single bytes. ID_NULL (0) and ID_NONE (255) have no name of their own, so both give
    ''' "MOD??" when looked up by ID.
    ''' </summary>
    Public Const ID_MOD8IA As Byte = 1
    Public Const ID_MOD32IA As Byte = 2
    Public Const ID_MODINP2A As Byte = 3
    Public Const ID_MODINP2C As Byte = 4
    Public Const ID_MOANI As Byte = 5
    Public Const ID_MOANI4 As Byte = 6
    Public Const ID_MI420 As Byte = 7
    Public Const ID_MI420x4 As Byte = 8
    Public Const ID_MOD4AM12 As Byte = 9
    Public Const ID_MOD2PT As Byte = 10
    Public Const ID_CLIMA As Byte = 11
    Public Const ID_MODCNT As Byte = 12
    Public Const ID_MODNTC As Byte = 13
    Public Const ID_MODAIT As Byte = 14
    Public Const ID_MOD4IA As Byte = 15
    Public Const ID_MODCS As Byte = 16
    Public Const ID_MODWRX As Byte = 17
    Public Const ID_MOD4IS As Byte = 18
    Public Const ID_MODGSM3 As Byte = 19
    Public Const ID_MOD32IN As Byte = 20
    Public Const ID_MOD4IT As Byte = 21
    Public Const ID_MOD32IL As Byte = 22
    ''' <summary>
    ''' ID_MODLUX and ID_MODSUN are both 33, so the ID alone can't tell them apart.
    ''' GetModuleNameFromID returns MODLUX for 33.
    ''' </summary>
    Public Const ID_MODLUX As Byte = 33
    Public Const ID_MODSUN As Byte = 33
    Public Const ID_MODMETEO As Byte = 34
    Public Const ID_MODRHT As Byte = 35
    Public Const ID_MOD8R As Byte = 40
    Public Const ID_MODPNP As Byte = 41
    Public Const ID_MODREL As Byte = 42
    Public Const ID_MOANU As Byte = 43
    Public Const ID_MO420 As Byte = 44
    Public Const ID_MODLC As Byte = 49
    Public Const ID_MODCSH As Byte = 50
    Public Const ID_MOD4OUT As Byte = 64
    Public Const ID_MOD44S As Byte = 80
    Public Const ID_MOD44R As Byte = 81
    Public Const ID_MOD22R As Byte = 82
    Public Const ID_MOD44 As Byte = 83
    Public Const ID_MOD2DM As Byte = 84
    Public Const ID_MOD2DV As Byte = 85
    Public Const ID_MODGSM As Byte = 86
    Public Const ID_DISPBUS As Byte = 87
    Public Const ID_MODIR As Byte = 88
    Public Const ID_MOD8IL As Byte = 89
    Public Const ID_MOD4DV As Byte = 90
    Public Const ID_MOD4DV2 As Byte = 91
    Public Const ID_MODDMX As Byte = 97
    Public Const ID_MODDI As Byte = 98
    Public Const ID_MODDALI As Byte = 129
    Public Const ID_MOD4TP As Byte = 130
    Public Const ID_MODDALI8 As Byte = 131
    Public Const ID_MODANAM As Byte = 132
    Public Const ID_MODIGLASS As Byte = 145
    Public Const ID_SC00AC As Byte = 200
    Public Const ID_SC0008 As Byte = 201
    Public Const ID_SC0104 As Byte = 202
    Public Const ID_SC0204 As Byte = 203
    Public Const ID_SC1204 As Byte = 204
    Public Const ID_SC1404 As Byte = 205
    Public Const ID_SC2404 As Byte = 206
    Public Const ID_SC3404 As Byte = 207
    Public Const ID_SC1800 As Byte = 208
    Public Const ID_SC2800 As Byte = 209
    Public Const ID_MODR As Byte = 238
    Public Const ID_FXPRO2 As Byte = 239
    Public Const ID_TEST As Byte = 240
    Public Const ID_MODHT As Byte = 241
    Public Const ID_MODTPD As Byte = 242
    Public Const ID_MODCL As Byte = 243
    Public Const ID_CLIMA2 As Byte = 244
    Public Const ID_MODCA As Byte = 245
    Public Const ID_MODANA As Byte = 246
    Public Const ID_MODKB As Byte = 247
    Public Const ID_MODPQ5 As Byte = 248
    Public Const ID_DFMOD As Byte = 249
    Public Const ID_MODV As Byte = 250
    Public Const ID_MOD8 As Byte = 251
    Public Const ID_MOD16 As Byte = 252
    Public Const ID_MODX16 As Byte = 253
    Public Const ID_MODX64 As Byte = 254
    Public Const ID_NONE As Byte = 255
    'Input Type ( I9 - MODULE TYPE) To read FVARnn
    Public Const ID_OLDTYPE8 As Byte = 0
    ''' <summary>
    ''' These reuse the values 0 to 3 that ID_NULL through ID_MODINP2A use above, so a byte alone
    ''' doesn't say which of the two sets it belongs to.
    ''' </summary>
    Public Const ID_OLDTYPE16 As Byte = 1
    Public Const ID_NEWTYPE16 As Byte = 2
    Public Const ID_NEWTYPE64 As Byte = 3
    'Module Name
    Public Const MOD8IA = "MOD8I/A"
    ''' <summary>
    ''' MOD32I has no ID constant and no branch in either lookup function. It exists only as text.
    ''' </summary>
    Public Const MOD32I = "MOD32I"
    Public Const MOD32IA = "MOD32I/A"
    Public Const MODINP2A = "MODINP2/A"
    Public Const MODINP2C = "MODINP2/C"
    Public Const MOANI = "MOAN/I"
    Public Const MOANI4 = "MOAN/I4"
    Public Const MI420 = "MI420"
    Public Const MI420x4 = "MI420X4"
    Public Const MOD4AM12 = "MOD4AM12"
    Public Const MOD2PT = "MOD2PT"
    Public Const CLIMA = "CLIMA"
    Public Const MODCNT = "MODCNT"
    Public Const MODNTC = "MODNTC"
    Public Const MODAIT = "MODAIT"
    Public Const MOD4IA = "MOD4I/A"
    ''' <summary>
    ''' The display text differs from the constant's name. Lookups compare against the text
    ''' "ARCS-C", not against "MODCS".
    ''' </summary>
    Public Const MODCS = "ARCS-C"
    Public Const MODWRX = "MODWRX"
    Public Const MOD4IS = "MOD4I/S"
    Public Const MODGSM3 = "MODGSM3"
    Public Const MOD32IN = "MOD32IN"
    Public Const MOD4IT = "MOD4IT"
    Public Const MOD32IL = "MOD32IL"
    Public Const MODLUX = "MODLUX"
    Public Const MODSUN = "MODSUN"
    Public Const MODMETEO = "MODMETEO"
    Public Const MODRHT = "MODRHT"
    Public Const MOD8R = "MOD8R"
    Public Const MODPNP = "MODPNP"
    Public Const MODREL = "MODREL"
    Public Const MOANU = "MOAN/U"
    Public Const MO420 = "MO420"
    Public Const MODLC = "MODLC"
    Public Const MODCSH = "MODCSH"
    Public Const MOD4OUT = "MOD4OUT"
    Public Const MOD44S = "MOD4-4S"
    Public Const MOD44R = "MOD4-4R"
    Public Const MOD22R = "MOD2-2R"
    Public Const MOD44 = "MOD4-4"
    Public Const MOD2DM = "MOD2DM"
    Public Const MOD2DV = "MOD2DV"
    Public Const MODGSM = "MODGSM"
    Public Const DISPBUS = "DISP-BUS"
    Public Const MODIR = "MODIR"
    Public Const MOD8IL = "MOD8IL"
    Public Const MOD4DV = "MOD4DV"
    Public Const MOD4DV2 = "MOD4DV2"
    Public Const MODDMX = "MODDMX"
    Public Const MODDI = "MODDI"
    Public Const MODDALI = "MODDALI"
    Public Const MOD4TP = "MOD4TP"
    Public Const MODDALI8 = "MODDALI8"
    Public Const MODANAM = "MODANAM"
    Public Const MODIGLASS = "MODIGLASS"
    Public Const SC00AC = "SC00AC"
    Public Const SC0008 = "SC0008"
    Public Const SC0104 = "SC0104"
    Public Const SC0204 = "SC0204"
    Public Const SC1204 = "SC1204"
    Public Const SC1404 = "SC1404"
    Public Const SC2404 = "SC2404"
    Public Const SC3404 = "SC3404"
    Public Const SC1800 = "SC1800"
    Public Const SC2800 = "SC2800"
    ''' <summary>
    ''' MODR and MODV are the one-letter texts "R" and "V". An input of exactly "R" or "V" maps to
    ''' ID_MODR or ID_MODV.
    ''' </summary>
    Public Const MODR = "R"
    Public Const FXPRO2 = "FXPRO2"
    Public Const TEST = "TEST"
    Public Const MODHT = "MODHT"
    Public Const MODTPD = "MODTPD"
    Public Const MODCL = "MODCL"
    Public Const CLIMA2 = "CLIMA2"
    Public Const MODCA = "MODCA"
    Public Const MODANA = "MODANA"
    Public Const MODKB = "MODKB"
    Public Const MODPQ5 = "MODPQ5"
    Public Const DFMOD = "DFMOD"
    Public Const MODV = "V"
    Public Const MOD8 = "MOD8"
    Public Const MOD16 = "MOD16"
    Public Const MODX16 = "MODX16"
    Public Const MODX64 = "MODX64"
    ' XVPWM Driver
    Public Const XVPWM_READEEPROM As Byte = 80
    ''' <summary>
    ''' The request codes form one group and the matching acknowledge codes another, starting at
    ''' 208.
    ''' </summary>
    Public Const XVPWM_WRITEEEPROM As Byte = 81
    Public Const XVPWM_READRAM As Byte = 82
    Public Const XVPWM_WRITERAM As Byte = 83
    Public Const XVPWM_READXEEPROM As Byte = 84
    Public Const XVPWM_WRITEXEEPROM As Byte = 85
    Public Const XVPWM_IDREQAUX As Byte = 93
    Public Const XVPWM_IDREQ As Byte = 95
    Public Const XVPWM_RESET As Byte = 142
    ''' <summary>
    ''' For the EEPROM, RAM, XEEPROM and ID requests, the acknowledge code is the request plus 128,
    ''' e.g. 80 → 208 and 95 → 223. XVPWM_RESET_ACK (222) does not follow this, since 142 + 128
    ''' would not fit in a byte.
    ''' </summary>
    Public Const XVPWM_READEEPROM_ACK As Byte = 208
    Public Const XVPWM_WRITEEEPROM_ACK As Byte = 209
    Public Const XVPWM_READRAM_ACK As Byte = 210
    Public Const XVPWM_WRITERAM_ACK As Byte = 211
    Public Const XVPWM_READXEEPROM_ACK As Byte = 212
    Public Const XVPWM_WRITEXEEPROM_ACK As Byte = 213
    Public Const XVPWM_IDREQAUX_ACK As Byte = 221
    Public Const XVPWM_RESET_ACK As Byte = 222
    Public Const XVPWM_IDREQ_ACK As Byte = 223
    'NORRORIX Driver
    Public Const DRV_READXRAM As Byte = 127
    ''' <summary>
    ''' These codes count down from 127, with gaps. Two entries share a value, so that value by
    ''' itself does not say which command was meant.
    ''' </summary>
    Public Const DRV_WRITEXRAM As Byte = 126
    Public Const DRV_READIRAM As Byte = 125
    Public Const DRV_WRITEIRAM As Byte = 124
    Public Const DRV_READOUT As Byte = 123
    Public Const DRV_READIN As Byte = 122
    Public Const DRV_WRITEOUT As Byte = 121
    Public Const DRV_WRITEV As Byte = 120
    Public Const DRV_READEEPROM As Byte = 117
    Public Const DRV_WRITEEEPROM As Byte = 116
    Public Const DRV_IDDEVICE As Byte = 115
    Public Const DRV_DEBUGSCRIPT As Byte = 114
    Public Const DRV_READID As Byte = 112
    Public Const DRV_READFLASH As Byte = 111
    Public Const DRV_PROGRAMFLASH As Byte = 110
    Public Const DRV_READDSPIC As Byte = 109
    Public Const DRV_PROGRAMDSPIC As Byte = 108
    Public Const DRV_ERASEFLASH As Byte = 107
    Public Const DRV_BOOTDSPIC As Byte = 106
    Public Const DRV_RESETDSPIC As Byte = 105
    Public Const DRV_BOOTPIC As Byte = 104
    Public Const DRV_RESETPIC As Byte = 103
    Public Const DRV_READPIC As Byte = 102
    Public Const DRV_PROGRAMPIC As Byte = 101
    Public Const DRV_ECHOONCOM1 As Byte = 100
    Public Const DRV_ECHOONCOM2 As Byte = 99
    Public Const DRV_FXPTX8 As Byte = 98
    Public Const DRV_FXPTX16 As Byte = 97
    Public Const DRV_FXPTXX As Byte = 96
    Public Const DRV_ERASEFLASHBLOCK As Byte = 95
    Public Const DRV_VPWMTBE_WO_ACK As Byte = 94
    Public Const DRV_VPWMTBE_W_ACK As Byte = 93
    Public Const DRV_PASSWORD As Byte = 91
    ''' <summary>
    ''' DRV_FXPXT_W_ACK and DRV_WEBSBRIDGE are both 74.
    ''' </summary>
    Public Const DRV_FXPXT_W_ACK As Byte = 74
    Public Const DRV_OTHER_COM As Byte = 92
    Public Const DRV_WEBSBOOT As Byte = 79
    Public Const DRV_WEBSRESET As Byte = 78
    Public Const DRV_WEBSREADFLASH As Byte = 77
    Public Const DRV_WEBSPROGRAMFLASH As Byte = 76
    Public Const DRV_WEBSBRIDGE As Byte = 74
    Public Const DRV_WEBCON As Byte = 64
    'Controller RAM
    Public Const ADD_I_MAP = &H0          '0000
    ''' <summary>
    ''' The output map runs from 0400 to 07FF inclusive. ADD_O_MAP_END is the last address in the
    ''' range, not one past it.
    ''' </summary>
    Public Const ADD_O_MAP = &H400        '0400
    Public Const ADD_O_MAP_END = &H7FF    '07FF
    Public Const ADD_V_MAP = &H800        '0800
    Public Const ADD_VN_MAP = &H900       '0900
    Public Const ADD_VN_MAP_END = &H9FF   '09FF
    ''' <summary>
    ''' ADD_INFO_MAP and ADD_RTC are both 0F00, so they name the same address.
    ''' </summary>
    Public Const ADD_INFO_MAP = &HF00     '0F00
    Public Const ADD_EBINFO_MAP = &HF10   '0F10
    Public Const ADD_EAINFO_MAP = &HF16   '0F16
    Public Const ADD_RTC = &HF00          '0F00
    Public Const ADD_R_MAP = &H1000       '1000
    Public Const ADD_R_MAP_END = &H17FF   '17FF
    Public Const ADD_C_MAP = &H1800       '1800
    Public Const ADD_C_MAP_END = &H1FFF   '1FFF
    Public Const ADD_TIMER_MAP = &H2000   '2000
    Public Const ADD_SCHEDULER_MAP = &H3000         '3000
    Public Const BOS = &HC100
    Public Const HOS = &HC900
    Public Const TOS = &HD07E
    Public Const ADD_BEVENT_MAP = &H4000
    Public Const ADD_END_BEVENT_MAP = &H7FFF  '7FFF
    Public Const ADD_AEVENT_MAP = &HA000
    Public Const ADD_END_AEVENT_MAP = &HBFFF
    ''' <summary>
    ''' ADD_EEPROM_IMAGE and ADD_IRAM_IMAGE are both E000.
    ''' </summary>
    Public Const ADD_EEPROM_IMAGE = &HE000
    Public Const ADD_IRAM_IMAGE = &HE000  'E000
    Public Const ADD_WIZNET = &HFF8000
    ''' <summary>
    ''' ADD_ICONF matches ADD_V_MAP (0800) and ADD_OCONF matches ADD_VN_MAP (0900), so each pair
    ''' aliases one address.
    ''' </summary>
    Public Const ADD_ICONF = &H800        '0800
    Public Const ADD_OCONF = &H900        '0900
    Public Const ADD_DIAGNOSTIC = &HA00   '0A00
    Public Const ADD_EXTCOUNTER = &HB00   '0B00
    'Controller Eeprom
    Public Const ADD_EEPROM_MAP = &H7FF000
    'CODE
    Public Const ADD_SOURCECODEINI = &H0                         '0000
    ''' <summary>
    ''' The code area spans 0 through 3FFFF, which is 256 KiB. The tables below start right after
    ''' it, at 40000, and rise in address order.
    ''' </summary>
    Public Const ADD_SOURCECODEEND = &H3FFFF                     '3FFFF
    Public Const ADD_OPTROFFSET = &H40000                        '40000
    Public Const ADD_VPTROFFSET = &H44000                        '44000
    Public Const ADD_OPTRSEGMENT = &H45000                       '45000
    Public Const ADD_VPTRSEGMENT = &H45100                       '45100
    Public Const ADD_RPTR = &H45200                              '45200
    Public Const ADD_SCRIPT = &H46200
    Public Const ADD_TSCRIPT = &H46400
    Public Const ADD_FAILINIT = &H46500                          '46500
    Public Const ADD_OALIGN = &H46D00                            '46D00
    Public Const ADD_FILENAME = &H47100
    Public Const ADD_PCIDCOMP = &H47200
    Public Const ADD_PCIDPROG = &H47250
    Public Const ADD_TIMECOMP = &H472A0
    Public Const ADD_TIMEPROG = &H472A8
    Public Const ADD_MCPID = &H472B0
    Public Const ADD_TIMEMODBUS = &H472F0
    Public Const ADD_MCPPROTOCOL = &H472FA
    Public Const ADD_MCPADDRESS = &H472FC
    Public Const ADD_VBUSFAIL = &H472FE
    Public Const ADD_CFG = &H47300
    Public Const ADD_OINIT = &H47B00
    Public Const ADD_VINIT = &H48300
    Public Const ADD_RINIT = &H48600
    Public Const ADD_CINIT = &H49600
    Public Const ADD_MODBUSHEADER = &H4A600
    Public Const ADD_MODBUSOFFSET = &H4A604
    Public Const ADD_MODBUSCODE = &H4A644
    Public Const ADD_MODBUSVFAIL = &H4ABC0
    Public Const ADD_MFROMR = &H4AC00
    Public Const ADD_OFROMA = &H4B000
    Public Const ADD_VFROMA = &H4D000
    Public Const ADD_RFROMA = &H4F000
    Public Const ADD_OFROMCLK = &H4FFE0
    Public Const ADD_VFROMCLK = &H4FFF0
    Public Const ADD_OFROMI = &H50000
    Public Const ADD_VFROMI = &H70000
    Public Const ADD_RFROMI = &H90000
    Public Const ADD_OFROMV = &HA0000
    Public Const ADD_VFROMV = &HA8000
    Public Const ADD_RFROMV = &HB0000
    Public Const ADD_OFROMR = &HB8000
    Public Const ADD_VFROMR = &HBC000
    Public Const ADD_RFROMR = &HC0000
    Public Const ADD_OFROMC = &HC2000
    Public Const ADD_VFROMC = &HC6000
    Public Const ADD_RFROMC = &HCA000
    Public Const ADD_SCHEDULER = &HCA100
    Public Const ADD_EVENTR = &HCA700
    Public Const ADD_VONSEND17 = &HCAB02
    Public Const ADD_IONSEND17 = &HCAC00
    Public Const ADD_OSEND1 = &HCB000
    Public Const ADD_VONSEND1 = &HCB002
    Public Const ADD_IONSEND1 = &HCC000
    Public Const ADD_EVENTI = &HD0000
    Public Const ADD_EVENTINFO = &HD7F00
    Public Const ADD_SHARE = &HD7F10
    Public Const ADD_MCPPASSWORD = &HD7F80
    Public Const ADD_NREGAZIMUTH = &HD7FCA
    Public Const ADD_NREGELEVATION = &HD7FCC
    Public Const ADD_FIXTIME = &HD7FCE
    Public Const ADD_NREGSUNRISE = &HD7FD0
    Public Const ADD_NREGSUNSET = &HD7FD2
    Public Const ADD_TIMEZONE = &HD7FD4
    Public Const ADD_LONGITUDE = &HD7FD6
    Public Const ADD_LATITUDE = &HD7FDA
    Public Const ADD_NODESNUM = &HD7FDE
    Public Const ADD_NETWORK = &HD7FE0
    Public Const ADD_EVENTV = &HD8000
    Public Const ADD_STRINGS = &HDA000
    Public Const ADD_COMNOTIFY = &HFEEFE
    Public Const ADD_VNOTIFY = &HFEF00
    Public Const ADD_INOTIFY = &HFF000
    Public Const ADD_ONOTIFY = &HFF400
    Public Const ADD_RNOTIFY = &HFF800
    Public Const ADD_EQU = &H100000
    Public Const ADD_CONTROL = &H1FFFF0
    ''' <summary>
    ''' Members run from 1 to 7 with no member at 0, so a default CLOCKPoint value of 0 matches none
    ''' of them.
    ''' </summary>
    Public Enum CLOCKPoint As Byte
        CLOCK_HH = 1
        CLOCK_MM = 2
        CLOCK_SS = 3
        CLOCK_DW = 4
        CLOCK_DD = 5
        CLOCK_MN = 6
        CLOCK_YY = 7
    End Enum
    ''' <summary>
    ''' Module-level fields have one shared copy for the whole project. Any code that writes them
    ''' changes the value for every other reader.
    ''' </summary>
    Public TextSelect As Boolean
    Public ModuleAddress As Byte
    Public ModuleChannel As Byte
    ''' <summary>
    ''' Environment.TickCount is a signed 32-bit count that turns negative after about 24.9 days of
    ''' uptime. Masking off the sign bit keeps the result in 0..2147483647, e.g. -5 becomes
    ''' 2147483643.
    ''' </summary>
    Public Function TickCount() As Integer
        Return CInt(Environment.TickCount And &H7FFFFFFF)
    End Function
    ''' <summary>
    ''' Busy-waits for roughly msec milliseconds while still pumping window messages. A value of
    ''' zero or less returns at once.
    ''' </summary>
    Public Sub WaitFor(msec As Integer)
        Dim TC As Integer
        TC = TickCount()
        ' Both values are non-negative, so the subtraction can't overflow. The mask then recovers
        ' the true elapsed time across a wrap: with TC = 2147483640 and a current tick of 5, 5 -
        ' TC = -2147483635, and masking gives 13.
        Do While ((TickCount() - TC) And &H7FFFFFFF) < msec
            ' DoEvents lets the UI repaint and handle input during the wait. Event handlers,
            ' including ones that call back into this code, can run before WaitFor returns.
            Application.DoEvents()
        Loop
    End Sub
    ''' <summary>
    ''' Selects the whole text of the box. Len gives 0 for empty text, so an empty box just gets a
    ''' zero-length selection.
    ''' </summary>
    Public Sub HighLight(ByRef tb As TextBox)
        tb.SelectionStart = 0
        tb.SelectionLength = Len(tb.Text)
    End Sub
    ''' <summary>
    ''' The key is a character code from a key-press handler. The result tells the caller whether to
    ''' accept the key.
    ''' </summary>
    Public Function InputDigit(key As Integer) As Boolean
        ' Code 8 is backspace, accepted so the user can still delete while non-digits are blocked.
        If (key >= Asc("0") And key <= Asc("9")) Or key = 8 Then
            InputDigit = True
            Exit Function
        End If
        InputDigit = False
    End Function
    ''' <summary>
    ''' Accepts 0-9, both upper- and lower-case A-F, and backspace (8). Parsing the text later is
    ''' left to the caller.
    ''' </summary>
    Public Function InputHexDigit(key As Integer) As Boolean
        If (key >= Asc("0") And key <= Asc("9")) Or (key >= Asc("A") And key <= Asc("F")) Or (key >= Asc("a") And key <= Asc("f")) Or key = 8 Then
            InputHexDigit = True
            Exit Function
        End If
        InputHexDigit = False
    End Function
    ''' <summary>
    ''' Same as InputDigit, plus a minus sign, which is accepted only while the caret is at position
    ''' 0 of the box.
    ''' </summary>
    Public Function InputSignedDigit(key As Integer, ByRef txt As TextBox) As Boolean
        ' SelectionStart is 0 only when the caret (or the start of a selection) is before the
        ' first character. A '-' typed anywhere else is rejected.
        If txt.SelectionStart = 0 Then
            If key = Asc("-") Then
                InputSignedDigit = True
                Exit Function
            End If
        End If
        If (key >= Asc("0") And key <= Asc("9")) Or key = 8 Then
            InputSignedDigit = True
            Exit Function
        End If
        InputSignedDigit = False
    End Function
    ''' <summary>
    ''' Accepts digits, backspace and both '.' and ','. CPoint later turns either separator into a
    ''' value.
    ''' </summary>
    Public Function InputDecimal(key As Integer) As Boolean
        If Chr(key) = "." Then
            InputDecimal = True
            Exit Function
        End If
        If Chr(key) = "," Then
            InputDecimal = True
            Exit Function
        End If
        If (key >= Asc("0") And key <= Asc("9")) Or key = 8 Then
            InputDecimal = True
            Exit Function
        End If
        InputDecimal = False
    End Function
    ''' <summary>
    ''' Converts text to a Double regardless of whether the user typed '.' or ',' as the decimal
    ''' separator.
    ''' </summary>
    Public Function CPoint(s As String) As Double
        ' Val reads only '.' as a decimal point and stops at a ',', so Val("0.2") is 0.2 and
        ' Val("0,2") is 0. The probes below pick the replacement from that.
        If Val("0.2") = 0 Then
            s = s.Replace(".", ",")
        End If
        ' Because Val("0,2") is 0, commas are changed to periods, e.g. "3,5" → "3.5" → 3.5. A
        ' string with both separators, such as "1.234,5", becomes "1.234.5", and Val then stops at
        ' the second period, giving 1.234.
        If Val("0,2") = 0 Then
            s = s.Replace(",", ".")
        End If
        CPoint = Val(s)
    End Function
    ''' <summary>
    ''' Formats a Single with the current culture, then forces '.' as the separator so the text can
    ''' be read back by CPoint or Val.
    ''' </summary>
    Public Function FormatPoint(d As Single) As String
        Dim s As String
        ' An empty format string gives the general number format, with no thousands grouping. On a
        ' comma culture 1.5 becomes "1,5", which the next line turns into "1.5".
        s = Format(d, "")
        If InStr(s, ",") Then s = s.Replace(",", ".")
        FormatPoint = s
    End Function
    ''' <summary>
    ''' Shows the form modelessly and returns at once. If the form is already open, BringToFront
    ''' raises it above other windows.
    ''' </summary>
    Public Sub ShowForm(ByRef frm As Form, Optional LanguageFile As String = "")
        ' An empty LanguageFile skips both SetLanguage calls. Otherwise it is called first with
        ' the form and then without one, in that order.
        If LanguageFile <> "" Then
            SetLanguage(LanguageFile, frm)
            SetLanguage(LanguageFile)
        End If
        frm.Show()
        frm.BringToFront()
    End Sub
    ''' <summary>
    ''' Modal version of ShowForm with the same language step. It blocks until the form closes and
    ''' passes back its DialogResult.
    ''' </summary>
    Public Function ShowDialogForm(ByRef frm As Form, Optional LanguageFile As String = "") As DialogResult
        If LanguageFile <> "" Then
            SetLanguage(LanguageFile, frm)
            SetLanguage(LanguageFile)
        End If
        ' ShowDialog returns only after the dialog is closed, so the caller reads the result after
        ' the user is done.
        Return (frm.ShowDialog())
    End Function
    ''' <summary>
    ''' Maps a module ID byte to its display text. It is the reverse of GetModuleIDFromName, except
    ''' that 33 always gives MODLUX.
    ''' </summary>
    Public Function GetModuleNameFromID(IDCode As Byte) As String
        Select Case IDCode
            Case ID_MOD8IA
                GetModuleNameFromID = MOD8IA
            Case ID_MOD32IA
                GetModuleNameFromID = MOD32IA
            Case ID_MODINP2A
                GetModuleNameFromID = MODINP2A
            Case ID_MODINP2C
                GetModuleNameFromID = MODINP2C
            Case ID_MOANI
                GetModuleNameFromID = MOANI
            Case ID_MOANI4
                GetModuleNameFromID = MOANI4
            Case ID_MI420
                GetModuleNameFromID = MI420
            Case ID_MI420x4
                GetModuleNameFromID = MI420x4
            Case ID_MOD4AM12
                GetModuleNameFromID = MOD4AM12
            Case ID_MOD2PT
                GetModuleNameFromID = MOD2PT
            Case ID_CLIMA
                GetModuleNameFromID = CLIMA
            Case ID_MODCNT
                GetModuleNameFromID = MODCNT
            Case ID_MODNTC
                GetModuleNameFromID = MODNTC
            Case ID_MODAIT
                GetModuleNameFromID = MODAIT
            Case ID_MOD4IA
                GetModuleNameFromID = MOD4IA
            Case ID_MODCS
                GetModuleNameFromID = MODCS
            Case ID_MODWRX
                GetModuleNameFromID = MODWRX
            Case ID_MOD4IS
                GetModuleNameFromID = MOD4IS
            Case ID_MODGSM3
                GetModuleNameFromID = MODGSM3
            Case ID_MOD32IN
                GetModuleNameFromID = MOD32IN
            Case ID_MOD4IT
                GetModuleNameFromID = MOD4IT
            Case ID_MOD32IL
                GetModuleNameFromID = MOD32IL
            Case ID_MODLUX
                GetModuleNameFromID = MODLUX
            Case ID_MODMETEO
                GetModuleNameFromID = MODMETEO
            Case ID_MODRHT
                GetModuleNameFromID = MODRHT
            Case ID_MOD8R
                GetModuleNameFromID = MOD8R
            Case ID_MODPNP
                GetModuleNameFromID = MODPNP
            Case ID_MODREL
                GetModuleNameFromID = MODREL
            Case ID_MOANU
                GetModuleNameFromID = MOANU
            Case ID_MO420
                GetModuleNameFromID = MO420
            Case ID_MODLC
                GetModuleNameFromID = MODLC
            Case ID_MODCSH
                GetModuleNameFromID = MODCSH
            Case ID_MOD4OUT
                GetModuleNameFromID = MOD4OUT
            Case ID_MOD44S
                GetModuleNameFromID = MOD44S
            Case ID_MOD44R
                GetModuleNameFromID = MOD44R
            Case ID_MOD22R
                GetModuleNameFromID = MOD22R
            Case ID_MOD44
                GetModuleNameFromID = MOD44
            Case ID_MOD2DM
                GetModuleNameFromID = MOD2DM
            Case ID_MOD2DV
                GetModuleNameFromID = MOD2DV
            Case ID_MODGSM
                GetModuleNameFromID = MODGSM
            Case ID_DISPBUS
                GetModuleNameFromID = DISPBUS
            Case ID_MODIR
                GetModuleNameFromID = MODIR
            Case ID_MOD8IL
                GetModuleNameFromID = MOD8IL
            Case ID_MOD4DV
                GetModuleNameFromID = MOD4DV
            Case ID_MOD4DV2
                GetModuleNameFromID = MOD4DV2
            Case ID_MODDMX
                GetModuleNameFromID = MODDMX
            Case ID_MODDI
                GetModuleNameFromID = MODDI
            Case ID_MODDALI
                GetModuleNameFromID = MODDALI
            Case ID_MOD4TP
                GetModuleNameFromID = MOD4TP
            Case ID_MODDALI8
                GetModuleNameFromID = MODDALI8
            Case ID_MODANAM
                GetModuleNameFromID = MODANAM
            Case ID_MODIGLASS
                GetModuleNameFromID = MODIGLASS
            Case ID_SC00AC
                GetModuleNameFromID = SC00AC
            Case ID_SC0008
                GetModuleNameFromID = SC0008
            Case ID_SC0104
                GetModuleNameFromID = SC0104
            Case ID_SC0204
                GetModuleNameFromID = SC0204
            Case ID_SC1204
                GetModuleNameFromID = SC1204
            Case ID_SC1404
                GetModuleNameFromID = SC1404
            Case ID_SC2404
                GetModuleNameFromID = SC2404
            Case ID_SC3404
                GetModuleNameFromID = SC3404
            Case ID_SC1800
                GetModuleNameFromID = SC1800
            Case ID_SC2800
                GetModuleNameFromID = SC2800
            Case ID_MODR
                GetModuleNameFromID = MODR
            Case ID_FXPRO2
                GetModuleNameFromID = FXPRO2
            Case ID_TEST
                GetModuleNameFromID = TEST
            Case ID_MODHT
                GetModuleNameFromID = MODHT
            Case ID_MODTPD
                GetModuleNameFromID = MODTPD
            Case ID_MODCL
                GetModuleNameFromID = MODCL
            Case ID_CLIMA2
                GetModuleNameFromID = CLIMA2
            Case ID_MODCA
                GetModuleNameFromID = MODCA
            Case ID_MODANA
                GetModuleNameFromID = MODANA
            Case ID_MODKB
                GetModuleNameFromID = MODKB
            Case ID_MODPQ5
                GetModuleNameFromID = MODPQ5
            Case ID_DFMOD
                GetModuleNameFromID = DFMOD
            Case ID_MODV
                GetModuleNameFromID = MODV
            Case ID_MOD8
                GetModuleNameFromID = MOD8
            Case ID_MOD16
                GetModuleNameFromID = MOD16
            Case ID_MODX16
                GetModuleNameFromID = MODX16
            Case ID_MODX64
                GetModuleNameFromID = MODX64
            ' Any byte without a case, including ID_NULL, ID_NONE and unassigned values, gives
            ' "MOD??". Passing that text back through GetModuleIDFromName yields ID_NONE.
            Case Else
                GetModuleNameFromID = "MOD??"
        End Select
    End Function
    ''' <summary>
    ''' Names must match the constants exactly, and the first match wins. MODSUN and MOD32I
    ''' have no branch here, so they give ID_NONE.
    ''' </summary>
    Public Function GetModuleIDFromName(s As String) As Byte
        If s = MOD8IA Then
            Return ID_MOD8IA
        End If
        If s = MOD32IA Then
            Return ID_MOD32IA
        End If
        If s = MODINP2A Then
            Return ID_MODINP2A
        End If
        If s = MODINP2C Then
            Return ID_MODINP2C
        End If
        If s = MOANI Then
            Return ID_MOANI
        End If
        If s = MOANI4 Then
            Return ID_MOANI4
        End If
        If s = MI420 Then
            Return ID_MI420
        End If
        If s = MI420x4 Then
            Return ID_MI420x4
        End If
        If s = MOD4AM12 Then
            Return ID_MOD4AM12
        End If
        If s = MOD2PT Then
            Return ID_MOD2PT
        End If
        If s = CLIMA Then
            Return ID_CLIMA
        End If
        If s = MODCNT Then
            Return ID_MODCNT
        End If
        If s = MODNTC Then
            Return ID_MODNTC
        End If
        If s = MODAIT Then
            Return ID_MODAIT
        End If
        If s = MOD4IA Then
            Return ID_MOD4IA
        End If
        If s = MODCS Then
            Return ID_MODCS
        End If
        If s = MODWRX Then
            Return ID_MODWRX
        End If
        If s = MOD4IS Then
            Return ID_MOD4IS
        End If
        If s = MODGSM3 Then
            Return ID_MODGSM3
        End If
        If s = MOD32IN Then
            Return ID_MOD32IN
        End If
        If s = MOD4IT Then
            Return ID_MOD4IT
        End If
        If s = MOD32IL Then
            Return ID_MOD32IL
        End If
        If s = MODLUX Then
            Return ID_MODLUX
        End If
        If s = MODMETEO Then
            Return ID_MODMETEO
        End If
        If s = MODRHT Then
            Return ID_MODRHT
        End If
        If s = MOD8R Then
            Return ID_MOD8R
        End If
        If s = MODPNP Then
            Return ID_MODPNP
        End If
        If s = MODREL Then
            Return ID_MODREL
        End If
        If s = MOANU Then
            Return ID_MOANU
        End If
        If s = MO420 Then
            Return ID_MO420
        End If
        If s = MODLC Then
            Return ID_MODLC
        End If
        If s = MODCSH Then
            Return ID_MODCSH
        End If
        If s = MOD4OUT Then
            Return ID_MOD4OUT
        End If
        If s = MOD44S Then
            Return ID_MOD44S
        End If
        If s = MOD44R Then
            Return ID_MOD44R
        End If
        If s = MOD22R Then
            Return ID_MOD22R
        End If
        If s = MOD44 Then
            Return ID_MOD44
        End If
        If s = MOD2DM Then
            Return ID_MOD2DM
        End If
        If s = MOD2DV Then
            Return ID_MOD2DV
        End If
        If s = MODGSM Then
            Return ID_MODGSM
        End If
        If s = DISPBUS Then
            Return ID_DISPBUS
        End If
        If s = MODIR Then
            Return ID_MODIR
        End If
        If s = MOD8IL Then
            Return ID_MOD8IL
        End If
        If s = MOD4DV Then
            Return ID_MOD4DV
        End If
        If s = MOD4DV2 Then
            Return ID_MOD4DV2
        End If
        If s = MODDMX Then
            Return ID_MODDMX
        End If
        If s = MODDI Then
            Return ID_MODDI
        End If
        If s = MODDALI Then
            Return ID_MODDALI
        End If
        If s = MOD4TP Then
            Return ID_MOD4TP
        End If
        If s = MODDALI8 Then
            Return ID_MODDALI8
        End If
        If s = MODANAM Then
            Return ID_MODANAM
        End If
        If s = MODIGLASS Then
            Return ID_MODIGLASS
        End If
        If s = SC00AC Then
            Return ID_SC00AC
        End If
        If s = SC0008 Then
            Return ID_SC0008
        End If
        If s = SC0104 Then
            Return ID_SC0104
        End If
        If s = SC0204 Then
            Return ID_SC0204
        End If
        If s = SC1204 Then
            Return ID_SC1204
        End If
        If s = SC1404 Then
            Return ID_SC1404
        End If
        If s = SC2404 Then
            Return ID_SC2404
        End If
        If s = SC3404 Then
            Return ID_SC3404
        End If
        If s = SC1800 Then
            Return ID_SC1800
        End If
        If s = SC2800 Then
            Return ID_SC2800
        End If
        ' "R" and "V" are single letters, so only an input of exactly one of those letters maps to
        ' ID_MODR or ID_MODV.
        If s = MODR Then
            Return ID_MODR
        End If
        If s = FXPRO2 Then
            Return ID_FXPRO2
        End If
        If s = TEST Then
            Return ID_TEST
        End If
        If s = MODHT Then
            Return ID_MODHT
        End If
        If s = MODTPD Then
            Return ID_MODTPD
        End If
        If s = MODCL Then
            Return ID_MODCL
        End If
        If s = CLIMA2 Then
            Return ID_CLIMA2
        End If
        If s = MODCA Then
            Return ID_MODCA
        End If
        If s = MODANA Then
            Return ID_MODANA
        End If
        If s = MODKB Then
            Return ID_MODKB
        End If
        If s = MODPQ5 Then
            Return ID_MODPQ5
        End If
        If s = DFMOD Then
            Return ID_DFMOD
        End If
        If s = MODV Then
            Return ID_MODV
        End If
        If s = MOD8 Then
            Return ID_MOD8
        End If
        If s = MOD16 Then
            Return ID_MOD16
        End If
        If s = MODX16 Then
            Return ID_MODX16
        End If
        If s = MODX64 Then
            Return ID_MODX64
        End If
        ' Reached for any text with no branch, including "", "MOD??" and unknown names.
        Return ID_NONE
    End Function
    ''' <summary>
    ''' Right throws on a negative length, so negatives are clamped to 0 and give "". A length
    ''' beyond the string returns the whole string.
    ''' </summary>
    Public Function RightStr(s As String, l As Integer) As String
        If l < 0 Then l = 0
        RightStr = Microsoft.VisualBasic.Right(s, l)
    End Function
    ''' <summary>
    ''' Same clamp as RightStr for Left: l = -3 gives "", and l larger than the text returns all of
    ''' it.
    ''' </summary>
    Public Function LeftStr(s As String, l As Integer) As String
        If l < 0 Then l = 0
        LeftStr = Microsoft.VisualBasic.Left(s, l)
    End Function
    ''' <summary>
    ''' Parses an integer from text in hex ("0X" prefix), binary ("0B" prefix) or decimal. It reads
    ''' from the left until the first character that doesn't fit, and '#' characters are dropped
    ''' from the digits.
    ''' </summary>
    Public Function IVal(s As String) As Integer
        Dim i As Integer
        ' Leading spaces are removed one at a time so the prefix checks below see the first real
        ' character. Trailing text is handled by the scan loops.
        While Left(s, 1) = " "
            s = Microsoft.VisualBasic.Right(s, Len(s) - 1)
        End While
        ' Hex branch: the scan keeps 0-9, A-F and '#', deleting each '#' in place. Deleting shifts
        ' the next character into position i, so i is advanced only when nothing was removed.
        If Left(s, 2) = "0X" Then
            s = Microsoft.VisualBasic.Right(s, Len(s) - 2)
            i = 1
            Do While i <= Len(s)
                ' The pattern [!...] matches any one character not in the list, which ends the
                ' digit run.
                If Mid(s, i, 1) Like "[!#0-9A-F]" Then
                    Exit Do
                End If
                ' Example: "0X1#F" becomes "1F" and the loop ends with i = 3, so Val("&H1F") gives
                ' 31.
                If Mid(s, i, 1) = "#" Then
                    s = Left(s, i - 1) & Right(s, Len(s) - i)
                Else
                    i = i + 1
                End If
            Loop
            ' When the scan stops early, i points at the stopping character, so Left keeps it too.
            ' Val then stops at that character, e.g. "1AG" is read as &H1A = 26.
            s = Left(s, i)
            Return CInt(Val("&H" & s))
        End If
        ' Binary branch: FromBIN reads the leading 0/1 digits, so "0B101" gives 5.
        If Left(s, 2) = "0B" Then
            s = Microsoft.VisualBasic.Right(s, Len(s) - 2)
            Return Int(FromBIN(s))
        End If
        ' Decimal branch: digits, '+', '-' and '#' are kept and '#' is removed, as in the hex
        ' scan. The scan stops at '.', ',' or a space, so "3.9" is read as 3 and "12,5" as 12.
        i = 1
        Do While i <= Len(s)
            If Mid(s, i, 1) Like "[!#0-9+-]" Then
                Exit Do
            End If
            If Mid(s, i, 1) = "#" Then
                s = Microsoft.VisualBasic.Left(s, i - 1) & Microsoft.VisualBasic.Right(s, Len(s) - i)
            Else
                i = i + 1
            End If
        Loop
        ' An empty or all-space string leaves s empty, and Val("") gives 0.
        s = Microsoft.VisualBasic.Left(s, i)
        ' A value outside the Integer range, such as "99999999999", makes CInt throw an
        ' OverflowException instead of returning a number.
        IVal = CInt(Val(s))
    End Function
    ''' <summary>
    ''' Converts the leading run of '0'/'1' characters to an Integer, most significant bit first,
    ''' and ignores everything from the first other character on. Empty text, or text starting with
    ''' another character, gives 0.
    ''' </summary>
    Public Function FromBIN(ByVal s As String) As Integer
        Dim c As String
        Dim v As Integer
        Dim I As Integer
        v = 0
        For I = 1 To Len(s)
            c = Mid(s, I, 1)
            If c <> "1" And c <> "0" Then Exit For
        Next
        ' After this cut, s holds only '0' and '1'. Example: "1011x" becomes "1011".
        s = Microsoft.VisualBasic.Left$(s, I - 1)
        For I = 1 To Len(s)
            c = Mid(s, I, 1)
            If c = "1" Then
                ' Each '1' adds 2 raised to the number of positions after it: "1011" gives 8 + 0 +
                ' 2 + 1 = 11. A '1' with 31 or more positions after it doesn't fit in an Integer
                ' and the assignment overflows.
                v = v + 2 ^ (Len(s) - I)
            ElseIf c <> "0" Then
                v = -1
                Exit For
            End If
        Next
        ' v starts at 0, so an empty prefix returns 0.
        FromBIN = v
    End Function
End Module
