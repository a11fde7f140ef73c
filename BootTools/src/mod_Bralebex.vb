' Holds the fixed tables of a boot loader tool as public module-level constants and string arrays.
' mod_Bralebex describes the flashable modules on bus type 0x02, and mod_PIC describes the memory
' layout of each supported PIC part. Both tables are key=value text lines grouped under bracketed
' headers. A key list (BRALEBEX_DATA_STR, PIC_DATA_STR) gives the keys in the order every block
' repeats them, and a name list gives the headers in block order, so a value can be found by
' position as well as by text. A module's PIC_TYPE names a part whose PIC_Supported block gives
' its addresses and sizes.
Option Strict Off
Option Explicit On

Imports System.Drawing.Bitmap
Imports System.Runtime.InteropServices

''' <summary>
''' Bralebex bus (BUS_TYPE 0x02): the modules that can be flashed, their IDs, and their boot
''' settings held as key=value text.
''' </summary>
Module mod_Bralebex

#Region "Definizioni"
    '003 --------------------------------------------------------
    '[Bralebex]
    'BUS_TYPE=0x02
    '
    '[INTERFACES_CONTROLLERS]
    '	[HICAN]
    '   BUS_TYPE=0x02
    '	NAME_MODULE=HiCan
    '	FILE_NAME=HiCan
    '	ID_MODULE=0x01
    '   BUS_ID_REQ_CODE=0x00
    '   TYPE_CODE_MODULE=0x02
    '   MOD_STATUS=0x00
    '   BOOT_TYPE=0x80
    '   FLASH_WR_BYTE=0x0080
    '   FLASH_RD_BYTE=0x0100
    '	PIC_TYPE=PIC24EP512GU810
    '	FW_REV_TYPE=0x1090
    '   STR_MODULE_ADD=0x000000
    '   STR_MODULE_VAL=
    '   STR_BOOT_ACT=0x55AA3CC3
    '   STR_BOOT_RST=0xAA55C33C
    '
    '[ELROTOR_TEST_DEVICE]
    '	[ALL_IN_ONE]
    '   BUS_TYPE=0x02
    '	NAME_MODULE=AllInOne
    '	FILE_NAME=AllInOne
    '	ID_MODULE=0x02
    '   BUS_ID_REQ_CODE=0x00
    '   TYPE_CODE_MODULE=0x02
    '   MOD_STATUS=0x00
    '   BOOT_TYPE=0x80
    '   FLASH_WR_BYTE=0x0080
    '   FLASH_RD_BYTE=0x0100
    '	PIC_TYPE=PIC24EP512GU810
    '	FW_REV_TYPE=0x1090
    '   STR_MODULE_ADD=0x000000
    '   STR_MODULE_VAL=
    '   STR_BOOT_ACT=0x55AA3CC3
    '   STR_BOOT_RST=0xAA55C33C
    '------------------------------------------------------------

    Public Structure t_Bralebex_Structure
        ''' <summary>
        ''' Declared without bounds, because a Structure cannot give an array field an initial size.
        ''' It stays Nothing until some code sizes it with ReDim, so reading an element before that
        ''' throws.
        ''' </summary>
        Public PIC_Structure() As t_PIC_Structure
        ''' <summary>
        ''' Holds its own array reference, sized separately from PIC_Structure. It is also Nothing
        ''' until it is ReDim'd.
        ''' </summary>
        Public Module_Structure() As t_Module_Structure
    End Structure

    ''' <summary>
    ''' The one shared instance that all code reaches through the module. The Structure is a value
    ''' type, so assigning it to a local copies the two array references, not the arrays. Element
    ''' changes made through such a copy are seen here, but a ReDim on the copy is not.
    ''' </summary>
    Public Bralebex_Structure As t_Bralebex_Structure

    ''' <summary>
    ''' Must equal ID_MODULE in the matching block of Bralebex_Module: 0x01 under [HICAN] and 0x02
    ''' under [ALL_IN_ONE].
    ''' </summary>
    Public Const ID_HICAN As Byte = &H1                 'Definizione ID modulo
    ''' <summary>
    ''' The ID_MODULE line this constant must match is element 24 of Bralebex_Module. In the [HICAN]
    ''' block the matching line is element 5.
    ''' </summary>
    Public Const ID_ALLINONE As Byte = &H2              'Definizione ID modulo

    ''' <summary>
    ''' Equal to BRALEBEX_TAG_MODULE_STR(0). In Bralebex_Module, element 1 holds the same text, but
    ''' with a leading tab and inside brackets.
    ''' </summary>
    Public Const HICAN As String = "HICAN"
    ''' <summary>
    ''' This value has no underscores, so as a string it is not equal to the tag "ALL_IN_ONE" held
    ''' in BRALEBEX_TAG_MODULE_STR(1) and element 20 of Bralebex_Module. Text comparisons against
    ''' the tag need the tag spelling.
    ''' </summary>
    Public Const ALLINONE As String = "ALLINONE"

    ''' <summary>
    ''' Section headers are written without brackets and are index-aligned with
    ''' BRALEBEX_TAG_MODULE_STR. The tag at index i is listed under the section at index i in
    ''' Bralebex_Module.
    ''' </summary>
    Public BRALEBEX_TYPE_MODULE_STR() As String = New String() {"INTERFACES_CONTROLLERS", "ELROTOR_TEST_DEVICE"}
    ''' <summary>
    ''' In Bralebex_Module each tag line comes right after its section line and starts with a tab:
    ''' "[HICAN]" is element 1 and "[ALL_IN_ONE]" is element 20.
    ''' </summary>
    Public BRALEBEX_TAG_MODULE_STR() As String = New String() {"HICAN", "ALL_IN_ONE"}

    ''' <summary>
    ''' These are the 16 keys of one module block, in the order they appear in Bralebex_Module;
    ''' index 0 is BUS_TYPE and 15 is STR_BOOT_RST.
    ''' </summary>
    Public BRALEBEX_DATA_STR() As String = New String() {"BUS_TYPE", "NAME_MODULE", _
                "FILE_NAME", "ID_MODULE", "BUS_ID_REQ_CODE", "TYPE_CODE_MODULE", _
                "MOD_STATUS", "BOOT_TYPE", "FLASH_WR_BYTE", "FLASH_RD_BYTE", "PIC_TYPE", _
                "FW_REV_TYPE", "STR_MODULE_ADD", "STR_MODULE_VAL", "STR_BOOT_ACT", "STR_BOOT_RST"}

    ''' <summary>
    ''' Same value as BUS_TYPE=0x02 in every Bralebex block.
    ''' </summary>
    Public Const BRALEBEX As Byte = &H2                                    'Micro Fw
    ''' <summary>
    ''' Its value, 5, differs from BRALEBEX_TAG (6) and from PIC_TYPE_TAG (0) in mod_PIC, so the
    ''' three Byte tag codes stay distinct.
    ''' </summary>
    Public Const BRALEBEX_TYPE_TAG As Byte = &H5                           'Identifica la sezione dei Dati Generali (BUS)
    Public Const BRALEBEX_TAG As Byte = &H6

    ''' <summary>
    ''' Each block is two header lines followed by the 16 keys of BRALEBEX_DATA_STR. The first block
    ''' has one extra element, vbCrLf, which holds a carriage return and line feed instead of key
    ''' text. So the first block spans elements 0 to 18, the second spans 19 to 36, and key k of
    ''' block b is element b*19 + 2 + k. For example, ID_MODULE (k=3) of ALL_IN_ONE is 19 + 2 + 3 =
    ''' 24. Keys are indented with either a tab or three spaces. Numbers use the 0x prefix, not VB's
    ''' &amp;H.
    ''' </summary>
    Public Bralebex_Module() As String = New String() {"[INTERFACES_CONTROLLERS]", _
                "	[HICAN]", _
                "   BUS_TYPE=0x02", _
                "	NAME_MODULE=HiCan", _
                "	FILE_NAME=HiCan", _
                "	ID_MODULE=0x01", _
                "   BUS_ID_REQ_CODE=0x00", _
                "   TYPE_CODE_MODULE=0x02", _
                "   MOD_STATUS=0x00", _
                "   BOOT_TYPE=0x80", _
                "   FLASH_WR_BYTE=0x0080", _
                "   FLASH_RD_BYTE=0x0100", _
                "	PIC_TYPE=PIC24EP512GU810", _
                "	FW_REV_TYPE=0x1090", _
                "   STR_MODULE_ADD=0x000000", _
                "   STR_MODULE_VAL=", _
                "   STR_BOOT_ACT=0x55AA3CC3", _
                "   STR_BOOT_RST=0xAA55C33C", _
                vbCrLf, _
                "[ELROTOR_TEST_DEVICE]", _
                "	[ALL_IN_ONE]", _
                "   BUS_TYPE=0x02", _
                "	NAME_MODULE=AllInOne", _
                "	FILE_NAME=AllInOne", _
                "	ID_MODULE=0x02", _
                "   BUS_ID_REQ_CODE=0x00", _
                "   TYPE_CODE_MODULE=0x02", _
                "   MOD_STATUS=0x00", _
                "   BOOT_TYPE=0x80", _
                "   FLASH_WR_BYTE=0x0080", _
                "   FLASH_RD_BYTE=0x0100", _
                "	PIC_TYPE=PIC24EP512GU810", _
                "	FW_REV_TYPE=0x1090", _
                "   STR_MODULE_ADD=0x000000", _
                "   STR_MODULE_VAL=", _
                "   STR_BOOT_ACT=0x55AA3CC3", _
                "   STR_BOOT_RST=0xAA55C33C"}
#End Region

End Module

''' <summary>
''' Describes every supported PIC part in three aligned forms: a UShort part code, a name in
''' PIC_STR, and a key=value block in PIC_Supported whose PIC_CODE line repeats that part code. The
''' Byte constants from PIC_CODE to CODE_VALIDATION4 are the positions of the 22 keys, both in
''' PIC_DATA_STR and after the header line of every block. Page-size constants give the write-latch
''' size of each family. As in mod_Bralebex, the module declares only data.
''' </summary>
Module mod_PIC

#Region "Definizioni"

    ''' <summary>
    ''' The high byte separates families: 0x01 for PIC16F, 0x02 for PIC18F, 0x03 for PIC24F, 0x05
    ''' for PIC24E, 0x06 for dsPIC30F and 0x09 for PIC32MX. The low byte counts parts within a
    ''' family. Each code equals the PIC_CODE line of the same-named block, e.g. &amp;H100 and
    ''' "PIC_CODE=0x0100" under [PIC16F872].
    ''' </summary>
    Public Const PIC16F872 As UShort = &H100              'PIC16F872             &H0100
    Public Const PIC16F873 As UShort = &H101              'PIC16F873             &H0101
    Public Const PIC16F876 As UShort = &H102              'PIC16F876             &H0102
    Public Const PIC16F882 As UShort = &H103              'PIC16F882             &H0103
    Public Const PIC16F886 As UShort = &H104              'PIC16F886             &H0104
    ''' <summary>
    ''' The PIC16F188xx blocks start user flash at 0x0400, the same value as PIC16F_USER_START_NEW
    ''' (&amp;H400). The older PIC16F blocks start it at 0x0004.
    ''' </summary>
    Public Const PIC16F18875 As UShort = &H105            'PIC16F18875           &H0105
    Public Const PIC16F18877 As UShort = &H106            'PIC16F18877           &H0106
    ''' <summary>
    ''' Apart from its own PIC_CODE (0x0107), its block differs from PIC16F18877 only in
    ''' CODE_VALIDATION1 and CODE_VALIDATION2: 0x34C3 and 0x343C instead of 0x3FFF twice.
    ''' </summary>
    Public Const PIC16F18877_C As UShort = &H107          'PIC16F18877           &H0107

    Public Const PIC18F2420 As UShort = &H200             'PIC18F2420            &H0200
    Public Const PIC18F26K22 As UShort = &H201            'PIC18F26K22           &H0201
    ''' <summary>
    ''' Compared with PIC18F26K22, this block moves five values up by 0x0200: FLASH_USER_START
    ''' (0x0400 to 0x0600), FLASH_BOOT_SIZE (0x03C0 to 0x05C0), ID_MODULE_START,
    ''' CODE_VALIDATION_BLOCK and CODE_VALIDATION_START.
    ''' </summary>
    Public Const PIC18F26K22_2 As UShort = &H202          'PIC18F26K22 ver.02    &H0202
    ''' <summary>
    ''' Its block matches PIC18F26K22_2 except for PIC_CODE and ID_MODULE_START, which is 0x05BC
    ''' instead of 0x05BE.
    ''' </summary>
    Public Const PIC18F26K22_3 As UShort = &H203          'PIC18F26K22 ver.03    &H0203
    ''' <summary>
    ''' Compared with PIC18F26K22, its block has PIC_FLASH_CODE 0xEF16, FLASH_BOOT_START 0x0020 and
    ''' CODE_VALIDATION_SIZE 0x04. It also has a second validation value, 0xC33C.
    ''' </summary>
    Public Const PIC18F26K22_C As UShort = &H204          'PIC18F26K22           &H0204
    Public Const PIC18F13K22 As UShort = &H205            'PIC18F13K22           &H0205
    Public Const PIC18F46K22 As UShort = &H206            'PIC18F46K22           &H0206
    ''' <summary>
    ''' Compared with PIC18F46K22, its block has PIC_FLASH_CODE 0xEF16, CODE_VALIDATION_SIZE 0x04
    ''' and CODE_VALIDATION2 0xC33C. Unlike PIC18F26K22_C, it keeps FLASH_BOOT_START at 0x0040.
    ''' </summary>
    Public Const PIC18F46K22_C As UShort = &H207          'PIC18F46K22           &H0207

    ''' <summary>
    ''' Sits at 0x220, apart from the 0x200 to 0x207 run. Its block is the only PIC18F one with
    ''' ID_MODULE_SIZE 0x00, and it places the validation words at the top of flash: 0x01FFFC + 4 =
    ''' 0x020000, which equals FLASH_SIZE.
    ''' </summary>
    Public Const PIC18F8722 As UShort = &H220             'PIC18F8722            &H0220

    Public Const PIC24FJ256GB108 As UShort = &H300        'PIC24FJ256GB108       &H0300

    ''' <summary>
    ''' A code is reachable by name only if it has both a PIC_STR entry and a PIC_Supported block.
    ''' This code, dsPIC33Fxxxx and dsPIC33Exxxx have neither.
    ''' </summary>
    Public Const PIC24Hxxxxxxxxx As UShort = &H400        'PIC24Hxxx......       &H0400

    Public Const PIC24EP512GU810 As UShort = &H500        'PIC24EP512GU810       &H0500

    Public Const dsPIC30F6014 As UShort = &H600           'dsPIC30F6014          &H0600

    Public Const dsPIC33Fxxxx As UShort = &H700           'dsPIC33Fxxxx          &H0700

    Public Const dsPIC33Exxxx As UShort = &H800           'dsPIC33Exxxx          &H0800

    ''' <summary>
    ''' Its block uses 32-bit virtual and physical addresses such as 0x9D07FFF0 and 0x1D002000.
    ''' These exceed Int32, so parsing them needs UInteger or Long.
    ''' </summary>
    Public Const PIC32MX460F512L As UShort = &H900        'PIC32MX460F512L       &H0900

    ''' <summary>
    ''' Page sizes are counted in the unit named in each trailing comment: words for PIC16F and
    ''' bytes for PIC18F and dsPIC30F. So PIC16F_188xxPAGE_SIZE (&amp;H20 = 32) and PIC18F_PAGE_SIZE
    ''' (&amp;H40 = 64) cannot be compared directly.
    ''' </summary>
    Public Const PIC16F_PAGE_SIZE As UShort = &H4         'PIC16FXXX             4 word/page     Write Latches
    Public Const PIC16F_88xPAGE_SIZE As UShort = &H8      'PIC16F882/6           8 word/page     Write Latches
    Public Const PIC16F_188xxPAGE_SIZE As UShort = &H20   'PIC16F188xx           32 word/page    Write Latches

    Public Const PIC18F_PAGE_SIZE As UShort = &H40        'PIC18Fxxx             64 byte/page    Write Latches
    Public Const DSPIC30F_PAGE_SIZE As UShort = &H40      'dsPIC30Fxxx           64 byte/page    Write Latches
    Public Const DSPIC33F_PAGE_SIZE As UShort = &H400     'dsPIC33Fxxx           64 Inst./page   Write Latches
    Public Const DSPIC33E_PAGE_SIZE As UShort = &H400     'dsPIC33Exxx           64 Inst./page   Write Latches
    Public Const PIC24F_PAGE_SIZE As UShort = &H400       'PIC24Fxxx             512 Inst./page  Write Latches
    ''' <summary>
    ''' &amp;H800 = 2048, twice PIC24F_PAGE_SIZE. Like every page constant here it fits in a UShort,
    ''' whose maximum is 65535.
    ''' </summary>
    Public Const PIC24E_PAGE_SIZE As UShort = &H800       'PIC24EXXX             1024 Inst./page Write Latches

    Public Const PIC32MX_PAGE_SIZE As UShort = &H1000         '(&H20*512 words) 16 kwords/page    'Write Latches"W"

    'Tabella PIC
    Public Const PIC16F_USER_START_NEW As UShort = &H400
    ''' <summary>
    ''' These Byte values are key positions. PIC_DATA_STR(i) is the key name, and in block n of
    ''' PIC_Supported that key sits at element n*24 + 1 + i. For example, FLASH_SIZE (i=4) of
    ''' PIC16F873 (n=1) is element 29, "FLASH_SIZE=0x1000".
    ''' </summary>
    Public Const PIC_CODE As Byte = &H0                 'PIC_CODE (Number PIC)
    Public Const PIC_FLASH_CODE As Byte = &H1           'PIC_FLASH_CODE (Code PIC Flash Program)
    ''' <summary>
    ''' In the first three PIC16F blocks the mask is FLASH_SIZE minus 1. For example, 0x0800 - 1 =
    ''' 0x07FF for PIC16F872, and 0x2000 - 1 = 0x1FFF for PIC16F876.
    ''' </summary>
    Public Const FLASH_ADD_MASK As Byte = &H2           'FLASH_ADD_MASK (Mask Active Address Flash & EEPROM)
    ''' <summary>
    ''' In several blocks user flash begins right where the boot region ends. For PIC24EP512GU810,
    ''' 0x0200 + 0x0E00 = 0x1000; for PIC18F2420, 0x0040 + 0x03C0 = 0x0400.
    ''' </summary>
    Public Const FLASH_USER_START As Byte = &H3         'FLASH_USER_START (Start User FLASH Address)
    ''' <summary>
    ''' Some sizes exceed UShort, such as 0x059554 and 0x080000, so this value needs at least a
    ''' 32-bit type.
    ''' </summary>
    Public Const FLASH_SIZE As Byte = &H4               'FLASH_SIZE (Size User FLASH)
    ''' <summary>
    ''' In the PIC16F87x/88x blocks the boot region sits at the top of flash: 0x0700 + 0x0100 =
    ''' 0x0800 = FLASH_SIZE for PIC16F872. In the other families it sits low, below
    ''' FLASH_USER_START.
    ''' </summary>
    Public Const FLASH_BOOT_START As Byte = &H5         'FLASH_BOOT_START (Start Boot Address)
    Public Const FLASH_BOOT_SIZE As Byte = &H6          'FLASH_BOOT_SIZE (Size Boot Address)
    ''' <summary>
    ''' EEPROM_START is 0x00 in the blocks whose EEPROM_SIZE is 0x00 (PIC24FJ256GB108 and
    ''' PIC32MX460F512L). A zero size there means there is no EEPROM range to handle.
    ''' </summary>
    Public Const EEPROM_START As Byte = &H7             'EEPROM_START (Start EEPROM Address)
    Public Const EEPROM_SIZE As Byte = &H8              'EEPROM_SIZE
    ''' <summary>
    ''' DSPIC30F6014 has ID_START and ID_SIZE both 0x00, so its block defines no ID range.
    ''' </summary>
    Public Const ID_START As Byte = &H9                 'ID_START
    Public Const ID_SIZE As Byte = &HA                  'ID_SIZE (Size)
    ''' <summary>
    ''' For PIC24FJ256GB108 the configuration words end exactly at FLASH_SIZE: 0x02ABFA + 0x06 =
    ''' 0x02AC00.
    ''' </summary>
    Public Const FUSE_START As Byte = &HB               'CONFIGURATION_START
    Public Const FUSE_SIZE As Byte = &HC                'CONFIGURATION_SIZE (Size)
    ''' <summary>
    ''' Blocks with ID_MODULE_SIZE 0x00 set ID_MODULE_START to 0x0000. These are PIC18F8722 and
    ''' every 16-bit and 32-bit part.
    ''' </summary>
    Public Const ID_MODULE_START As Byte = &HD
    Public Const ID_MODULE_SIZE As Byte = &HE
    ''' <summary>
    ''' CODE_VALIDATION_BLOCK can equal CODE_VALIDATION_START (0x06FC for PIC16F872) or lie below it
    ''' (0x03C0 and 0x03FE for PIC18F2420). In the PIC18F2420 case, 0x03FE + 0x02 = 0x0400 =
    ''' FLASH_USER_START.
    ''' </summary>
    Public Const CODE_VALIDATION_BLOCK As Byte = &HF    'CODE_VALIDATION (BLOCK)
    Public Const CODE_VALIDATION_START As Byte = &H10   'CODE_VALIDATION (Start Address)
    ''' <summary>
    ''' Outside the PIC16F blocks, this byte count equals two bytes per nonzero 16-bit value or four
    ''' per 32-bit value. PIC18F26K22_C has 0x04 for 0xAA55 and 0xC33C, PIC24EP512GU810 has 0x06 for
    ''' three values, and PIC32MX460F512L has 0x10 for four.
    ''' </summary>
    Public Const CODE_VALIDATION_SIZE As Byte = &H11    'CODE_VALIDATION (Size)
    ''' <summary>
    ''' Values are stored as 32-bit hex text even when only the low 16 bits are used, e.g.
    ''' 0x0000AA55. A value of 0x00000000 pads the unused slots.
    ''' </summary>
    Public Const CODE_VALIDATION1 As Byte = &H12        'CODE_VALIDATION (Value...)
    Public Const CODE_VALIDATION2 As Byte = &H13        'CODE_VALIDATION (Value...)
    Public Const CODE_VALIDATION3 As Byte = &H14        'CODE_VALIDATION (Value...)
    Public Const CODE_VALIDATION4 As Byte = &H15        'CODE_VALIDATION (Value...)

    ''' <summary>
    ''' Numerically equal to PIC_CODE (0), which is also the first key position.
    ''' </summary>
    Public Const PIC_TYPE_TAG As Byte = &H0             'Identifica la sezione dei Dati Generali (PIC)

    ''' <summary>
    ''' The 22 entries line up with the Byte constants from PIC_CODE (0) to CODE_VALIDATION4
    ''' (&amp;H15 = 21), so PIC_DATA_STR(FUSE_SIZE) is "FUSE_SIZE". Adding or reordering a key means
    ''' changing every PIC_Supported block and those constants together.
    ''' </summary>
    Public PIC_DATA_STR() As String = New String() {"PIC_CODE", "PIC_FLASH_CODE", _
                                                    "FLASH_ADD_MASK", "FLASH_USER_START", "FLASH_SIZE", "FLASH_BOOT_START", "FLASH_BOOT_SIZE", _
                                                    "EEPROM_START", "EEPROM_SIZE", "ID_START", "ID_SIZE", _
                                                    "FUSE_START", "FUSE_SIZE", _
                                                    "ID_MODULE_START", "ID_MODULE_SIZE", _
                                                    "CODE_VALIDATION_BLOCK", "CODE_VALIDATION_START", "CODE_VALIDATION_SIZE", _
                                                    "CODE_VALIDATION1", "CODE_VALIDATION2", "CODE_VALIDATION3", "CODE_VALIDATION4"}
    ''' <summary>
    ''' The 21 names are in the same order as the headers in PIC_Supported, so name i is at element
    ''' i*24 in brackets. For example, PIC_TYPE=PIC24EP512GU810 in Bralebex_Module is PIC_STR(18).
    ''' Its header is element 432, and element 433 reads "PIC_CODE=0x0500", which equals the
    ''' PIC24EP512GU810 constant.
    ''' </summary>
    Public PIC_STR() As String = New String() {"PIC16F872", "PIC16F873", "PIC16F876", "PIC16F882", "PIC16F886", "PIC16F18875", "PIC16F18877", "PIC16F18877_C", _
                                                "PIC18F2420", "PIC18F26K22", "PIC18F26K22_2", "PIC18F26K22_3", "PIC18F26K22_C", "PIC18F13K22", "PIC18F46K22", "PIC18F46K22_C", "PIC18F8722", _
                                                "PIC24FJ256GB108", "PIC24EP512GU810", "DSPIC30F6014", "PIC32MX460F512L"}
    ''' <summary>
    ''' Each block has 24 elements: a header, the 22 keys in PIC_DATA_STR order, and a vbCrLf
    ''' element. The last block has no vbCrLf, so the array has 21*24 - 1 = 503 elements. Values are
    ''' hex text with a 0x prefix and widths from 2 to 8 digits. Some, such as 0x9D07FFF0 and
    ''' 0xAA55C33C, need an unsigned 32-bit or wider type when parsed.
    ''' </summary>
    Public PIC_Supported() As String = New String() {"[PIC16F872]", _
            "PIC_CODE=0x0100", _
            "PIC_FLASH_CODE=0x118A", _
            "FLASH_ADD_MASK=0x000007FF", _
            "FLASH_USER_START=0x0004", _
            "FLASH_SIZE=0x0800", _
            "FLASH_BOOT_START=0x0700", _
            "FLASH_BOOT_SIZE=0x0100", _
            "EEPROM_START=0x2100", _
            "EEPROM_SIZE=0x0040", _
            "ID_START=0x2000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x2007", _
            "FUSE_SIZE=0x02", _
            "ID_MODULE_START=0x06FF", _
            "ID_MODULE_SIZE=0x02", _
            "CODE_VALIDATION_BLOCK=0x06FC", _
            "CODE_VALIDATION_START=0x06FC", _
            "CODE_VALIDATION_SIZE=0x08", _
            "CODE_VALIDATION1=0x00000000", _
            "CODE_VALIDATION2=0x00000000", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC16F873]", _
            "PIC_CODE=0x0101", _
            "PIC_FLASH_CODE=0x158A", _
            "FLASH_ADD_MASK=0x00000FFF", _
            "FLASH_USER_START=0x0004", _
            "FLASH_SIZE=0x1000", _
            "FLASH_BOOT_START=0x0F00", _
            "FLASH_BOOT_SIZE=0x0100", _
            "EEPROM_START=0x2100", _
            "EEPROM_SIZE=0x0080", _
            "ID_START=0x2000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x2007", _
            "FUSE_SIZE=0x02", _
            "ID_MODULE_START=0x0EFF", _
            "ID_MODULE_SIZE=0x02", _
            "CODE_VALIDATION_BLOCK=0x0EFC", _
            "CODE_VALIDATION_START=0x0EFC", _
            "CODE_VALIDATION_SIZE=0x08", _
            "CODE_VALIDATION1=0x00000000", _
            "CODE_VALIDATION2=0x00000000", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC16F876]", _
            "PIC_CODE=0x0102", _
            "PIC_FLASH_CODE=0x158A", _
            "FLASH_ADD_MASK=0x00001FFF", _
            "FLASH_USER_START=0x0004", _
            "FLASH_SIZE=0x2000", _
            "FLASH_BOOT_START=0x1F00", _
            "FLASH_BOOT_SIZE=0x0100", _
            "EEPROM_START=0x2100", _
            "EEPROM_SIZE=0x0100", _
            "ID_START=0x2000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x2007", _
            "FUSE_SIZE=0x02", _
            "ID_MODULE_START=0x1EFF", _
            "ID_MODULE_SIZE=0x02", _
            "CODE_VALIDATION_BLOCK=0x1EFC", _
            "CODE_VALIDATION_START=0x1EFC", _
            "CODE_VALIDATION_SIZE=0x08", _
            "CODE_VALIDATION1=0x00000000", _
            "CODE_VALIDATION2=0x00000000", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC16F882]", _
            "PIC_CODE=0x0103", _
            "PIC_FLASH_CODE=0x158A", _
            "FLASH_ADD_MASK=0x000007FF", _
            "FLASH_USER_START=0x0004", _
            "FLASH_SIZE=0x0800", _
            "FLASH_BOOT_START=0x0700", _
            "FLASH_BOOT_SIZE=0x0100", _
            "EEPROM_START=0x2100", _
            "EEPROM_SIZE=0x0100", _
            "ID_START=0x2000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x2007", _
            "FUSE_SIZE=0x02", _
            "ID_MODULE_START=0x06FF", _
            "ID_MODULE_SIZE=0x02", _
            "CODE_VALIDATION_BLOCK=0x06FC", _
            "CODE_VALIDATION_START=0x06FC", _
            "CODE_VALIDATION_SIZE=0x08", _
            "CODE_VALIDATION1=0x00000000", _
            "CODE_VALIDATION2=0x00000000", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC16F886]", _
            "PIC_CODE=0x0104", _
            "PIC_FLASH_CODE=0x158A", _
            "FLASH_ADD_MASK=0x00001FFF", _
            "FLASH_USER_START=0x0004", _
            "FLASH_SIZE=0x2000", _
            "FLASH_BOOT_START=0x1F00", _
            "FLASH_BOOT_SIZE=0x0100", _
            "EEPROM_START=0x2100", _
            "EEPROM_SIZE=0x0100", _
            "ID_START=0x2000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x2007", _
            "FUSE_SIZE=0x02", _
            "ID_MODULE_START=0x1EFF", _
            "ID_MODULE_SIZE=0x02", _
            "CODE_VALIDATION_BLOCK=0x1EFC", _
            "CODE_VALIDATION_START=0x1EFC", _
            "CODE_VALIDATION_SIZE=0x08", _
            "CODE_VALIDATION1=0x00000000", _
            "CODE_VALIDATION2=0x00000000", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC16F18875]", _
            "PIC_CODE=0x0105", _
            "PIC_FLASH_CODE=0x3180", _
            "FLASH_ADD_MASK=0x00001FFF", _
            "FLASH_USER_START=0x0400", _
            "FLASH_SIZE=0x2000", _
            "FLASH_BOOT_START=0x0010", _
            "FLASH_BOOT_SIZE=0x0400", _
            "EEPROM_START=0xF000", _
            "EEPROM_SIZE=0x0100", _
            "ID_START=0x8000", _
            "ID_SIZE=0x04", _
            "FUSE_START=0x8007", _
            "FUSE_SIZE=0x0B", _
            "ID_MODULE_START=0x03BE", _
            "ID_MODULE_SIZE=0x01", _
            "CODE_VALIDATION_BLOCK=0x03E0", _
            "CODE_VALIDATION_START=0x03FE", _
            "CODE_VALIDATION_SIZE=0x02", _
            "CODE_VALIDATION1=0x00003FFF", _
            "CODE_VALIDATION2=0x00003FFF", _
            "CODE_VALIDATION3=0x00003455", _
            "CODE_VALIDATION4=0x000034AA", _
            vbCrLf, _
            "[PIC16F18877]", _
            "PIC_CODE=0x0106", _
            "PIC_FLASH_CODE=0x3180", _
            "FLASH_ADD_MASK=0x0001FFFF", _
            "FLASH_USER_START=0x0400", _
            "FLASH_SIZE=0x8000", _
            "FLASH_BOOT_START=0x0010", _
            "FLASH_BOOT_SIZE=0x0400", _
            "EEPROM_START=0xF000", _
            "EEPROM_SIZE=0x0100", _
            "ID_START=0x8000", _
            "ID_SIZE=0x04", _
            "FUSE_START=0x8007", _
            "FUSE_SIZE=0x0B", _
            "ID_MODULE_START=0x03BE", _
            "ID_MODULE_SIZE=0x01", _
            "CODE_VALIDATION_BLOCK=0x03E0", _
            "CODE_VALIDATION_START=0x03FE", _
            "CODE_VALIDATION_SIZE=0x02", _
            "CODE_VALIDATION1=0x00003FFF", _
            "CODE_VALIDATION2=0x00003FFF", _
            "CODE_VALIDATION3=0x00003455", _
            "CODE_VALIDATION4=0x000034AA", _
            vbCrLf, _
            "[PIC16F18877_C]", _
            "PIC_CODE=0x0107", _
            "PIC_FLASH_CODE=0x3180", _
            "FLASH_ADD_MASK=0x0001FFFF", _
            "FLASH_USER_START=0x0400", _
            "FLASH_SIZE=0x8000", _
            "FLASH_BOOT_START=0x0010", _
            "FLASH_BOOT_SIZE=0x0400", _
            "EEPROM_START=0xF000", _
            "EEPROM_SIZE=0x0100", _
            "ID_START=0x8000", _
            "ID_SIZE=0x04", _
            "FUSE_START=0x8007", _
            "FUSE_SIZE=0x0B", _
            "ID_MODULE_START=0x03BE", _
            "ID_MODULE_SIZE=0x01", _
            "CODE_VALIDATION_BLOCK=0x03E0", _
            "CODE_VALIDATION_START=0x03FE", _
            "CODE_VALIDATION_SIZE=0x02", _
            "CODE_VALIDATION1=0x000034C3", _
            "CODE_VALIDATION2=0x0000343C", _
            "CODE_VALIDATION3=0x00003455", _
            "CODE_VALIDATION4=0x000034AA", _
            vbCrLf, _
            "[PIC18F2420]", _
            "PIC_CODE=0x0200", _
            "PIC_FLASH_CODE=0xEF22", _
            "FLASH_ADD_MASK=0x0001FFFF", _
            "FLASH_USER_START=0x0400", _
            "FLASH_SIZE=0x4000", _
            "FLASH_BOOT_START=0x0040", _
            "FLASH_BOOT_SIZE=0x03C0", _
            "EEPROM_START=0xF00000", _
            "EEPROM_SIZE=0x0100", _
            "ID_START=0x200000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x300000", _
            "FUSE_SIZE=0x10", _
            "ID_MODULE_START=0x03BE", _
            "ID_MODULE_SIZE=0x01", _
            "CODE_VALIDATION_BLOCK=0x03C0", _
            "CODE_VALIDATION_START=0x03FE", _
            "CODE_VALIDATION_SIZE=0x02", _
            "CODE_VALIDATION1=0x0000AA55", _
            "CODE_VALIDATION2=0x00000000", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC18F26K22]", _
            "PIC_CODE=0x0201", _
            "PIC_FLASH_CODE=0xEF22", _
            "FLASH_ADD_MASK=0x0001FFFF", _
            "FLASH_USER_START=0x0400", _
            "FLASH_SIZE=0x010000", _
            "FLASH_BOOT_START=0x0040", _
            "FLASH_BOOT_SIZE=0x03C0", _
            "EEPROM_START=0xF00000", _
            "EEPROM_SIZE=0x0400", _
            "ID_START=0x200000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x300000", _
            "FUSE_SIZE=0x10", _
            "ID_MODULE_START=0x03BE", _
            "ID_MODULE_SIZE=0x01", _
            "CODE_VALIDATION_BLOCK=0x03C0", _
            "CODE_VALIDATION_START=0x03FE", _
            "CODE_VALIDATION_SIZE=0x02", _
            "CODE_VALIDATION1=0x0000AA55", _
            "CODE_VALIDATION2=0x00000000", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC18F26K22_2]", _
            "PIC_CODE=0x0202", _
            "PIC_FLASH_CODE=0xEF22", _
            "FLASH_ADD_MASK=0x0001FFFF", _
            "FLASH_USER_START=0x0600", _
            "FLASH_SIZE=0x010000", _
            "FLASH_BOOT_START=0x0040", _
            "FLASH_BOOT_SIZE=0x05C0", _
            "EEPROM_START=0xF00000", _
            "EEPROM_SIZE=0x0400", _
            "ID_START=0x200000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x300000", _
            "FUSE_SIZE=0x10", _
            "ID_MODULE_START=0x05BE", _
            "ID_MODULE_SIZE=0x01", _
            "CODE_VALIDATION_BLOCK=0x05C0", _
            "CODE_VALIDATION_START=0x05FE", _
            "CODE_VALIDATION_SIZE=0x02", _
            "CODE_VALIDATION1=0x0000AA55", _
            "CODE_VALIDATION2=0x00000000", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC18F26K22_3]", _
            "PIC_CODE=0x0203", _
            "PIC_FLASH_CODE=0xEF22", _
            "FLASH_ADD_MASK=0x0001FFFF", _
            "FLASH_USER_START=0x0600", _
            "FLASH_SIZE=0x010000", _
            "FLASH_BOOT_START=0x0040", _
            "FLASH_BOOT_SIZE=0x05C0", _
            "EEPROM_START=0xF00000", _
            "EEPROM_SIZE=0x0400", _
            "ID_START=0x200000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x300000", _
            "FUSE_SIZE=0x10", _
            "ID_MODULE_START=0x05BC", _
            "ID_MODULE_SIZE=0x01", _
            "CODE_VALIDATION_BLOCK=0x05C0", _
            "CODE_VALIDATION_START=0x05FE", _
            "CODE_VALIDATION_SIZE=0x02", _
            "CODE_VALIDATION1=0x0000AA55", _
            "CODE_VALIDATION2=0x00000000", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC18F26K22_C]", _
            "PIC_CODE=0x0204", _
            "PIC_FLASH_CODE=0xEF16", _
            "FLASH_ADD_MASK=0x0001FFFF", _
            "FLASH_USER_START=0x0400", _
            "FLASH_SIZE=0x010000", _
            "FLASH_BOOT_START=0x0020", _
            "FLASH_BOOT_SIZE=0x03C0", _
            "EEPROM_START=0xF00000", _
            "EEPROM_SIZE=0x0400", _
            "ID_START=0x200000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x300000", _
            "FUSE_SIZE=0x10", _
            "ID_MODULE_START=0x03BE", _
            "ID_MODULE_SIZE=0x01", _
            "CODE_VALIDATION_BLOCK=0x03C0", _
            "CODE_VALIDATION_START=0x03FE", _
            "CODE_VALIDATION_SIZE=0x04", _
            "CODE_VALIDATION1=0x0000AA55", _
            "CODE_VALIDATION2=0x0000C33C", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC18F13K22]", _
            "PIC_CODE=0x0205", _
            "PIC_FLASH_CODE=0xEF22", _
            "FLASH_ADD_MASK=0x0001FFFF", _
            "FLASH_USER_START=0x0400", _
            "FLASH_SIZE=0x002000", _
            "FLASH_BOOT_START=0x0040", _
            "FLASH_BOOT_SIZE=0x03C0", _
            "EEPROM_START=0xF00000", _
            "EEPROM_SIZE=0x0100", _
            "ID_START=0x200000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x300000", _
            "FUSE_SIZE=0x10", _
            "ID_MODULE_START=0x03BE", _
            "ID_MODULE_SIZE=0x01", _
            "CODE_VALIDATION_BLOCK=0x03C0", _
            "CODE_VALIDATION_START=0x03FE", _
            "CODE_VALIDATION_SIZE=0x02", _
            "CODE_VALIDATION1=0x0000AA55", _
            "CODE_VALIDATION2=0x00000000", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC18F46K22]", _
            "PIC_CODE=0x0206", _
            "PIC_FLASH_CODE=0xEF22", _
            "FLASH_ADD_MASK=0x0001FFFF", _
            "FLASH_USER_START=0x0400", _
            "FLASH_SIZE=0x010000", _
            "FLASH_BOOT_START=0x0040", _
            "FLASH_BOOT_SIZE=0x03C0", _
            "EEPROM_START=0xF00000", _
            "EEPROM_SIZE=0x0400", _
            "ID_START=0x200000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x300000", _
            "FUSE_SIZE=0x10", _
            "ID_MODULE_START=0x03BE", _
            "ID_MODULE_SIZE=0x01", _
            "CODE_VALIDATION_BLOCK=0x03C0", _
            "CODE_VALIDATION_START=0x03FE", _
            "CODE_VALIDATION_SIZE=0x02", _
            "CODE_VALIDATION1=0x0000AA55", _
            "CODE_VALIDATION2=0x00000000", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC18F46K22_C]", _
            "PIC_CODE=0x0207", _
            "PIC_FLASH_CODE=0xEF16", _
            "FLASH_ADD_MASK=0x0001FFFF", _
            "FLASH_USER_START=0x0400", _
            "FLASH_SIZE=0x010000", _
            "FLASH_BOOT_START=0x0040", _
            "FLASH_BOOT_SIZE=0x03C0", _
            "EEPROM_START=0xF00000", _
            "EEPROM_SIZE=0x0400", _
            "ID_START=0x200000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x300000", _
            "FUSE_SIZE=0x10", _
            "ID_MODULE_START=0x03BE", _
            "ID_MODULE_SIZE=0x01", _
            "CODE_VALIDATION_BLOCK=0x03C0", _
            "CODE_VALIDATION_START=0x03FE", _
            "CODE_VALIDATION_SIZE=0x04", _
            "CODE_VALIDATION1=0x0000AA55", _
            "CODE_VALIDATION2=0x0000C33C", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC18F8722]", _
            "PIC_CODE=0x0220", _
            "PIC_FLASH_CODE=0xEF25", _
            "FLASH_ADD_MASK=0x0001FFFF", _
            "FLASH_USER_START=0x0600", _
            "FLASH_SIZE=0x020000", _
            "FLASH_BOOT_START=0x0040", _
            "FLASH_BOOT_SIZE=0x05C0", _
            "EEPROM_START=0xF00000", _
            "EEPROM_SIZE=0x0400", _
            "ID_START=0x200000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x300000", _
            "FUSE_SIZE=0x10", _
            "ID_MODULE_START=0x0000", _
            "ID_MODULE_SIZE=0x00", _
            "CODE_VALIDATION_BLOCK=0x01FFC0", _
            "CODE_VALIDATION_START=0x01FFFC", _
            "CODE_VALIDATION_SIZE=0x04", _
            "CODE_VALIDATION1=0x0000C33C", _
            "CODE_VALIDATION2=0x0000AA55", _
            "CODE_VALIDATION3=0x00000000", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC24FJ256GB108]", _
            "PIC_CODE=0x0300", _
            "PIC_FLASH_CODE=0x0402", _
            "FLASH_ADD_MASK=0x0007FFFF", _
            "FLASH_USER_START=0x2000", _
            "FLASH_SIZE=0x02AC00", _
            "FLASH_BOOT_START=0x0200", _
            "FLASH_BOOT_SIZE=0x1E00", _
            "EEPROM_START=0x00", _
            "EEPROM_SIZE=0x00", _
            "ID_START=0x200000", _
            "ID_SIZE=0x08", _
            "FUSE_START=0x02ABFA", _
            "FUSE_SIZE=0x06", _
            "ID_MODULE_START=0x0000", _
            "ID_MODULE_SIZE=0x00", _
            "CODE_VALIDATION_BLOCK=0x02A780", _
            "CODE_VALIDATION_START=0x02A7FA", _
            "CODE_VALIDATION_SIZE=0x06", _
            "CODE_VALIDATION1=0x0000AA55", _
            "CODE_VALIDATION2=0x0000C33C", _
            "CODE_VALIDATION3=0x0000F00F", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC24EP512GU810]", _
            "PIC_CODE=0x0500", _
            "PIC_FLASH_CODE=0x0402", _
            "FLASH_ADD_MASK=0x007FFFFF", _
            "FLASH_USER_START=0x1000", _
            "FLASH_SIZE=0x059554", _
            "FLASH_BOOT_START=0x0200", _
            "FLASH_BOOT_SIZE=0x0E00", _
            "EEPROM_START=0x7FF000", _
            "EEPROM_SIZE=0x1000", _
            "ID_START=0xF80012", _
            "ID_SIZE=0x08", _
            "FUSE_START=0xF80004", _
            "FUSE_SIZE=0x0E", _
            "ID_MODULE_START=0x0000", _
            "ID_MODULE_SIZE=0x00", _
            "CODE_VALIDATION_BLOCK=0x055700", _
            "CODE_VALIDATION_START=0x0557F8", _
            "CODE_VALIDATION_SIZE=0x06", _
            "CODE_VALIDATION1=0x0000AA55", _
            "CODE_VALIDATION2=0x0000C33C", _
            "CODE_VALIDATION3=0x0000F00F", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[DSPIC30F6014]", _
            "PIC_CODE=0x0600", _
            "PIC_FLASH_CODE=0x0401", _
            "FLASH_ADD_MASK=0x0001FFFF", _
            "FLASH_USER_START=0x0600", _
            "FLASH_SIZE=0x018000", _
            "FLASH_BOOT_START=0x0100", _
            "FLASH_BOOT_SIZE=0x0500", _
            "EEPROM_START=0x7FF000", _
            "EEPROM_SIZE=0x1000", _
            "ID_START=0x00", _
            "ID_SIZE=0x00", _
            "FUSE_START=0xF80000", _
            "FUSE_SIZE=0x10", _
            "ID_MODULE_START=0x0000", _
            "ID_MODULE_SIZE=0x00", _
            "CODE_VALIDATION_BLOCK=0x017FC0", _
            "CODE_VALIDATION_START=0x017FF8", _
            "CODE_VALIDATION_SIZE=0x06", _
            "CODE_VALIDATION1=0x0000AA55", _
            "CODE_VALIDATION2=0x0000C33C", _
            "CODE_VALIDATION3=0x0000F00F", _
            "CODE_VALIDATION4=0x00000000", _
            vbCrLf, _
            "[PIC32MX460F512L]", _
            "PIC_CODE=0x0900", _
            "PIC_FLASH_CODE=0x0F40", _
            "FLASH_ADD_MASK=0x007FFFFF", _
            "FLASH_USER_START=0x1D002000", _
            "FLASH_SIZE=0x080000", _
            "FLASH_BOOT_START=0x1D000000", _
            "FLASH_BOOT_SIZE=0x2000", _
            "EEPROM_START=0x00", _
            "EEPROM_SIZE=0x00", _
            "ID_START=0x1FC02FF0", _
            "ID_SIZE=0x04", _
            "FUSE_START=0x1FC02FF4", _
            "FUSE_SIZE=0x0C", _
            "ID_MODULE_START=0x0000", _
            "ID_MODULE_SIZE=0x00", _
            "CODE_VALIDATION_BLOCK=0x9D07FE00", _
            "CODE_VALIDATION_START=0x9D07FFF0", _
            "CODE_VALIDATION_SIZE=0x10", _
            "CODE_VALIDATION1=0xAA55C33C", _
            "CODE_VALIDATION2=0x55C33CAA", _
            "CODE_VALIDATION3=0xC33CAA55", _
            "CODE_VALIDATION4=0x3CAA55C3"}

#End Region

End Module
