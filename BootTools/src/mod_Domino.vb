''' <summary>
''' Declares the catalogue of Domino modules that the boot tools know about, as constants, name
''' lists and one built-in text table, with no procedures of its own. Domino_Module is an INI-like
''' string array in which bracketed section headers group bracketed module tags, and each tag is
''' followed by KEY=value lines covering sixteen keys. DOMINO_DATA_STR names those keys in the order
''' that the constants BUS_TYPE through STR_BOOT_RESET index. DOMINO_TYPE_MODULE_STR and
''' DOMINO_MODULE_STR list the section headers and the module tags in table order.
''' t_Module_Structure and t_PIC_Structure describe per-module and per-chip records, gathered in the
''' shared Domino_Structure, whose arrays are Nothing until sized.
''' </summary>
Module mod_Domino

    'Domino Modules STRUCTURE (MCP)
    'User Defined TYPE for Domino Modules
    Structure t_Module_Structure
        'Module Parameters From File (MCP)
        Dim Module_Address As Byte
        ''' <summary>
        ''' Members declared with Dim inside a Structure are Public, so every field of this record
        ''' can be read and written from anywhere in the program. Module_Type is a String and is
        ''' kept separate from the numeric Module_TypeCode that follows.
        ''' </summary>
        Dim Module_Type As String
        ''' <summary>
        ''' The table's TYPE_CODE_MODULE lines carry 0x00 to 0x05, the same range as OUTPUT_MODULE
        ''' through SPY_MODULE, so a Byte holds every value. The code does not follow the section
        ''' header: inside [INTERFACES_CONTROLLERS], DFART has 0x00, BRIDGE88 0x01, DFCP_BUS 0x02,
        ''' DFWEB_BUS 0x03 and DFSPY 0x05.
        ''' </summary>
        Dim Module_TypeCode As Byte
        ''' <summary>
        ''' Every BUS_TYPE line in the table reads 0x00, the same value as DOMINO_BUS; no entry uses
        ''' a different bus type.
        ''' </summary>
        Dim Bus_Type As Byte
        ''' <summary>
        ''' The table's NAME_MODULE text can differ from the bracketed tag. For example, [DF4IV]
        ''' carries DF4I/V, [DFCK3] carries DFCK III and [DFCP_BUS] carries DFCP BUS CONTROLLER.
        ''' Tags, as listed in DOMINO_MODULE_STR, and display names therefore cannot be compared
        ''' directly.
        ''' </summary>
        Dim Module_Name As String
        ''' <summary>
        ''' FILE_NAME values carry no extension and mix upper and lower case, as in df4i, DFIGlass
        ''' and PhDFCC2. [DFAPP] and [DFH] share dfapph, so the file name alone does not single out
        ''' one entry.
        ''' </summary>
        Dim Module_FileName As String
        ''' <summary>
        ''' ID_MODULE is not unique in the table. 0x39 serves DFIGLASS 2.x and DFIGLASS &gt;= 3.0,
        ''' 0x01 serves DFCP_BUS and DFCP4_BUS, and 0x7F serves both main controllers. 0xDF serves
        ''' DFWEB_BUS, DFWEB_MAIN and WEBS, and 0x6F serves DFTOUCH and DFTOUCH2. An ID can
        ''' therefore match several entries, and entries that share an ID differ in BOOT_TYPE, chip
        ''' or file.
        ''' </summary>
        Dim Module_ID As Byte
        ''' <summary>
        ''' In the table, every entry with TYPE_CODE_MODULE 0x00 has 0x6F here, and every entry
        ''' coded 0x01 has 0x6E except DFGSM3. Each of the fourteen entries with 0x00 here has a
        ''' non-zero BOOT_TYPE, while each entry with 0x6E or 0x6F boots with BOOT_TYPE 0x00.
        ''' </summary>
        Dim Bus_ID_ReqCode As Byte
        ''' <summary>
        ''' Takes RELEASED_MOD, PROTO_MOD or NORRABEX_ONLY.
        ''' </summary>
        Dim Module_Status As Byte
        ''' <summary>
        ''' Holds one of the protocol constants declared below; the table's BOOT_TYPE lines use
        ''' 0x00, 0x01, 0x02 and 0x80 to 0x83. Entries at 0x00 to 0x02 pair activation 0x333355AA
        ''' with reset 0xAA5555AA. The exception is DFPRO (0x01), whose pair is 0xAA5555AA and
        ''' 0x55AAAA55.
        ''' </summary>
        Dim Boot_Protocol As Byte
        ''' <summary>
        ''' The table's FLASH_WR_BYTE values are 0x0002, 0x0008, 0x0040 and 0x0080, all within
        ''' UInt16. Every entry with BOOT_TYPE 0x00 to 0x02 except DFPRO uses 0x0002. The value
        ''' 0x0008 appears only in the two bus controllers, DFCP_BUS and DFCP4_BUS.
        ''' </summary>
        Dim FlashByteWrite As UInt16 'V. 3.0.8
        ''' <summary>
        ''' In the table, FLASH_RD_BYTE equals FLASH_WR_BYTE except where the write size is 0x0080.
        ''' Those six entries (DFSPY, DFCP_MAIN, DFCP4_MAIN, DFWEB_MAIN, WEBS and DFGSM3) read
        ''' 0x0100, twice the write size.
        ''' </summary>
        Dim FlashByteRead As UInt16 'V. 3.0.8
        ''' <summary>
        ''' The table's PIC_TYPE lines hold one or two chip names separated by a comma and a space,
        ''' e.g. "PIC16F872, PIC16F886" for DF4I. Suffixed names such as PIC18F26K22_2 (DFH) and
        ''' PIC18F26K22_3 (DFAPP) are strings distinct from PIC18F26K22.
        ''' </summary>
        Dim PIC_Name() As String
        ''' <summary>
        ''' Uses UInt16, the same type as t_PIC_Structure.PIC_Code, so a chip code from that record
        ''' compares with these elements without conversion.
        ''' </summary>
        Dim PIC_Code() As UInt16
        ''' <summary>
        ''' In each table entry, FW_REV_TYPE lists as many values as PIC_TYPE lists chips, so the
        ''' two lists line up by position; DF4IL, for example, pairs PIC16F876 with 0x6080 and
        ''' PIC16F886 with 0x8090. [DF4RPI] lists FW_REV_TYPE twice: 0x4080 before FLASH_WR_BYTE and
        ''' 0x6080 after PIC_TYPE. Key order within an entry is therefore not fixed.
        ''' </summary>
        Dim FwRev_Vs_PicCode() As UInt16
        ''' <summary>
        ''' STR_MODULE_ADD is written with six hex digits and fits a UInt32. It is 0x000000
        ''' everywhere except DFSPY and DFGSM3, which both use 0x001FB2, BOOT_TYPE 0x82 and chip
        ''' PIC24FJ256GB108.
        ''' </summary>
        Dim Str_Add_Validation As UInt32
        ''' <summary>
        ''' STR_MODULE_VAL holds text only in the two entries with a non-zero STR_MODULE_ADD. There
        ''' it repeats the entry's FILE_NAME exactly, case included: DFSpy and DFGSM3.
        ''' </summary>
        Dim Str_Validation As String 'V. 3.0.8
        ''' <summary>
        ''' Written with eight hex digits, so it needs a UInt32 rather than the Byte or UInt16 used
        ''' for the other codes. Three activation values occur in the table: 0x333355AA, 0x55AA3CC3
        ''' and 0xAA5555AA, and the last one belongs to DFPRO alone.
        ''' </summary>
        Dim BootActivationCode As UInt32
        ''' <summary>
        ''' Each reset code in the table always comes with the same activation code: 0xAA5555AA with
        ''' 0x333355AA, 0xAA55C33C with 0x55AA3CC3, and 0x55AAAA55 with 0xAA5555AA. 0xAA5555AA is
        ''' the reset code for most entries but DFPRO's activation code, so the two fields cannot be
        ''' told apart by value alone.
        ''' </summary>
        Dim BootResetCode As UInt32
    End Structure

    'Human Table Format constant
    'TYPE 0: BUS TYPE - NAME_MODULE - FILE_NAME - ID_MODULE
    Public Const DOMINO_BUS As Byte = &H0
    ''' <summary>
    ''' DOMINO_BUS, DOMINO_TYPE_TAG and DOMINO_TAG run 0, 1 and 2. The table itself has three kinds
    ''' of line: an unindented bracketed section header, a vbTab-prefixed bracketed module tag, and
    ''' KEY=value lines.
    ''' </summary>
    Public Const DOMINO_TYPE_TAG As Byte = &H1
    Public Const DOMINO_TAG As Byte = &H2

    'For this type of Table
    Public Const BUS_TYPE As Byte = 0
    ''' <summary>
    ''' Together with BUS_TYPE (0), these constants run from 0 to 15 without gaps and index
    ''' DOMINO_DATA_STR, whose element at each index is the key text. For example, NAME_MODULE = 1
    ''' selects "NAME_MODULE".
    ''' </summary>
    Public Const NAME_MODULE As Byte = 1
    Public Const FILE_NAME As Byte = 2
    Public Const ID_MODULE As Byte = 3
    ''' <summary>
    ''' Written in hex from here on, but the sequence continues unbroken, with 0x4 following
    ''' ID_MODULE = 3.
    ''' </summary>
    Public Const BUS_ID_REQ_CODE As Byte = &H4
    ''' <summary>
    ''' Index 5 selects "TYPE_CODE_MODULE", whose values in the table are the module definition
    ''' codes OUTPUT_MODULE to SPY_MODULE.
    ''' </summary>
    Public Const TYPE_CODE_MODULE As Byte = &H5
    ''' <summary>
    ''' Indexes "MOD_STATUS", not "MODULE_STATUS". The constant's name and the key text differ, so
    ''' searching the table for the constant's name finds nothing.
    ''' </summary>
    Public Const MODULE_STATUS As Byte = &H6
    ''' <summary>
    ''' Index 7 selects "BOOT_TYPE", whose values are the protocol constants DXP_PROTOCOL to
    ''' NORRORIX_PROTOCOL_DFTOUCH.
    ''' </summary>
    Public Const BOOT_TYPE As Byte = &H7
    ''' <summary>
    ''' Indexes "FLASH_WR_BYTE"; the constant's name puts the words of the key text in a different
    ''' order.
    ''' </summary>
    Public Const BOOT_WR_FLASH As Byte = &H8
    ''' <summary>
    ''' Index 9 selects "FLASH_RD_BYTE", the read counterpart of index 8.
    ''' </summary>
    Public Const BOOT_RD_FLASH As Byte = &H9
    ''' <summary>
    ''' Index 10 selects "PIC_TYPE", a key whose value can be a comma-separated list rather than one
    ''' value.
    ''' </summary>
    Public Const PIC_TYPE As Byte = &HA
    ''' <summary>
    ''' Index 11 selects "FW_REV_TYPE", also a list, which lines up by position with PIC_TYPE.
    ''' </summary>
    Public Const FW_REV_TYPE As Byte = &HB
    ''' <summary>
    ''' Index 12 selects "STR_MODULE_ADD", whose values are six-digit hex numbers.
    ''' </summary>
    Public Const STR_MODULE_ADD As Byte = &HC
    ''' <summary>
    ''' Index 13 selects "STR_MODULE_VAL", a text value that is blank after the "=" in all but two
    ''' entries.
    ''' </summary>
    Public Const STR_MODULE_VAL As Byte = &HD
    ''' <summary>
    ''' Index 14 selects the shortened key text "STR_BOOT_ACT".
    ''' </summary>
    Public Const STR_BOOT_ACTIVATION As Byte = &HE
    ''' <summary>
    ''' Index 15 is the last element of the sixteen in DOMINO_DATA_STR. A new key needs a constant
    ''' here and a string appended there at the same position.
    ''' </summary>
    Public Const STR_BOOT_RESET As Byte = &HF

    'Module Definitions - Byte 3 for Output Modules Table
    Public Const OUTPUT_MODULE As Byte = &H0 'Output Module
    ''' <summary>
    ''' Code 0x01 covers more than the INPUT_MODULES section. The temperature, sensor, clock and
    ''' energy entries, DF8IT, BRIDGE88 and DFGSM3 also carry it.
    ''' </summary>
    Public Const INPUT_MODULE As Byte = &H1 'Input Module
    ''' <summary>
    ''' In the table, code 0x02 is carried by DFCP_BUS, DFCP_MAIN, DFCP4_BUS, DFCP4_MAIN, DFRS,
    ''' DFUSB, DFAPP, DFH and DFPRO.
    ''' </summary>
    Public Const INTERFACE_MODULE As Byte = &H2 'Interface Module
    ''' <summary>
    ''' Code 0x03 marks the three entries whose ID is 0xDF: DFWEB_BUS, DFWEB_MAIN and WEBS.
    ''' </summary>
    Public Const WEB_MODULE As Byte = &H3 'Web Module
    ''' <summary>
    ''' Code 0x04 marks DFTOUCH and DFTOUCH2.
    ''' </summary>
    Public Const DISPLAY_MODULE As Byte = &H4 'Display Module
    ''' <summary>
    ''' Code 0x05 appears once in the table, on DFSPY.
    ''' </summary>
    Public Const SPY_MODULE As Byte = &H5 'Spy Module

    'Module Status
    Public Const RELEASED_MOD As Byte = 0
    ''' <summary>
    ''' In the table, PROTO_MOD is set only for DFAM2, DFIGLASSCT and DFANA-M, and NORRABEX_ONLY only
    ''' for DFSPY.
    ''' </summary>
    Public Const PROTO_MOD As Byte = 1
    ''' <summary>
    ''' Status values run from 0 to 2, and the table's MOD_STATUS lines use no others.
    ''' </summary>
    Public Const NORRABEX_ONLY As Byte = 2

    'Domino Modules SOFTWARE Revision PROTOCOLs - Same Protocol over different Module Software version
    'Please note equals values are strongly set in Flash.
    'PROTOCOL 0: No ID_REQ, Boot_Type 0 with code for Domino Modules with only Input or only Output, NO Editable Modules
    'PROTOCOL 1: No ID_REQ, Boot_Type 1 with code for Domino Modules with Mixed modules - Editable Modules
    'PROTOCOL 2: No ID_REQ, Boot_Type 2 with code for Domino Modules with Mixed modules - Editable Modules

    Public Const DXP_PROTOCOL As Byte = &H0 'standard digital modules
    ''' <summary>
    ''' In the table, BOOT_TYPE 0x01 is set on DFRS, DFAPP and DFPRO.
    ''' </summary>
    Public Const DXP_PROTOCOL_DFRS_DFPRO As Byte = &H1 'protocol for DFRS, DF2R w/PIC16F873 & DFPRO PIC18F8722 interface modules (non fw version dependency - 2 bytes length)
    ''' <summary>
    ''' Only the DFUSB entry uses 0x02.
    ''' </summary>
    Public Const DXP_PROTOCOL_DFUSB As Byte = &H2 'protocol for DFUSB-SS (including linux validation & different length 4 bytes)

    ''' <summary>
    ''' The DXP codes sit below 0x80 and the NORRORIX codes start at 0x80, so the high bit splits the two
    ''' groups. In the table, every entry with a code from 0x80 up uses the activation and reset
    ''' pair 0x55AA3CC3 and 0xAA55C33C.
    ''' </summary>
    Public Const NORRORIX_MCPXT_DFCP_WEBS As Byte = &H80 'protocol for NORRORIX_MCPXT - DF3x & DF4x PIC18F8722 & DFWEB/DFCP
    ''' <summary>
    ''' Only DFWEB_MAIN uses 0x81. DFWEB_BUS (0x00) and WEBS (0x80) share its ID 0xDF, so the boot
    ''' protocol cannot be derived from the module ID.
    ''' </summary>
    Public Const NORRORIX_PROTOCOL_DFWEB As Byte = &H81 'protocol for DFWEB_MAIN (M32) Based
    ''' <summary>
    ''' Used by DFSPY and DFGSM3, the two entries with STR_MODULE_ADD 0x001FB2, chip
    ''' PIC24FJ256GB108, write size 0x0080 and read size 0x0100.
    ''' </summary>
    Public Const NORRORIX_PROTOCOL_MODDFGSM3 As Byte = &H82 'protocol for bluetooth based programming for GmSM3 module
    ''' <summary>
    ''' Only DFTOUCH uses 0x83. DFTOUCH2 shares its ID 0x6F but boots with 0x00 and the 0x333355AA /
    ''' 0xAA5555AA pair.
    ''' </summary>
    Public Const NORRORIX_PROTOCOL_DFTOUCH As Byte = &H83 'protocol for bluetooth based programming for DFTOUCH module

    'Output Modules
    '   DF2R - DF4R - DF4RP - DF4RP/I (& PR & PE) - DFTP - DFTP/I (& PR & PE) - DFTR
    'Input Modules
    '   DF4I - DF8I - DF4IL - DF8IL - DF4IV - DFAI
    'Mixed Modules
    '   DFIGLASS - DFDMX
    'Dimmers
    '   DFDM - DFDT - DFDI - DFDI2 - DFDI2B - DFDIM - DFDV(7V)
    'Thermo-hygrometric Sensors
    '   DFTA - DFTE - DFCT - DFTZ - DFTZC - DFTZY
    'Meteo Sensors
    '   DFLUX - DFSUN - DFMETEO
    'Clocks
    '   DFCK2 - DFCK3 - DFLS
    'Energy Management
    '   DFCC - DFCC2 - DFANA - DFANA-M
    'AMBIENTALE
    '   DFNH3
    'Interfaces
    '   DFCP - DFWEB - DFUSB
    'Display
    '   DFH
    'GSM
    '   DFGSM3

    Public DOMINO_TYPE_MODULE_STR() As String = {"INPUT_MODULES", _
                                                "OUTPUT_MODULES", _
                                                "MIXED_MODULES", _
                                                "DIMMERS", _
                                                "TEMPERATURE", _
                                                "SENSORS", _
                                                "CLOCKS", _
                                                "ENERGY_MANAGEMENT", _
                                                "LIGHTING_GATEWAY", _
                                                "INTERFACES_CONTROLLERS", _
                                                "DISPLAY", _
                                                "GSM"}

    ''' <summary>
    ''' Holds the 64 bracketed module tags of Domino_Module in the same order, without the brackets,
    ''' e.g. "DFIGLASS &lt; 2.0" and "DFLUX_DFSUN". These are tags, not NAME_MODULE values. When
    ''' entries are added to or reordered in the table, this list has to change the same way for
    ''' positions to keep matching.
    ''' </summary>
    Public DOMINO_MODULE_STR() As String = {"DF4I", _
                                            "DF8I", _
                                            "DF4IL", _
                                            "DF8IL", _
                                            "DF4IV", _
                                            "DFAI", _
                                            "DFIGLASS < 2.0", _
                                            "DFIGLASS 2.x", _
                                            "DFIGLASS >= 3.0", _
                                            "DFIR", _
                                            "DFWRX", _
                                            "DFAM2", _
                                            "DF2R", _
                                            "DF4R", _
                                            "DF4RP", _
                                            "DF4RPI", _
                                            "DFTP", _
                                            "DFTPI", _
                                            "DFTR", _
                                            "DF8RIT", _
                                            "DF4RI", _
                                            "DF8IT", _
                                            "DFDM", _
                                            "DFDT", _
                                            "DFDI", _
                                            "DFDI2", _
                                            "DFDI2B", _
                                            "DFDIM", _
                                            "DFDV", _
                                            "DF4DV", _
                                            "DFTA", _
                                            "DFTE", _
                                            "DFCT", _
                                            "DFIGLASSCT", _
                                            "DFTZ", _
                                            "DFLUX_DFSUN", _
                                            "DFMETEO", _
                                            "DFRHT", _
                                            "DFLS", _
                                            "DFCK3", _
                                            "DFCC2", _
                                            "DFANA", _
                                            "DFANA-M", _
                                            "DFDMX", _
                                            "DFDALI", _
                                            "DFDALI64", _
                                            "DFSPY", _
                                            "DFCP_BUS", _
                                            "DFCP_MAIN", _
                                            "DFCP4_BUS", _
                                            "DFCP4_MAIN", _
                                            "DFWEB_BUS", _
                                            "DFWEB_MAIN", _
                                            "WEBS", _
                                            "DFRS", _
                                            "DFUSB", _
                                            "DFAPP", _
                                            "DFH", _
                                            "DFPRO", _
                                            "DFART", _
                                            "BRIDGE88", _
                                            "DFTOUCH", _
                                            "DFTOUCH2", _
                                            "DFGSM3"}

    ''' <summary>
    ''' Sixteen key names in index order 0 to 15. Each is the text before "=" in a table line. Five
    ''' of them differ from the names of their index constants: MOD_STATUS, FLASH_WR_BYTE,
    ''' FLASH_RD_BYTE, STR_BOOT_ACT and STR_BOOT_RST.
    ''' </summary>
    Public DOMINO_DATA_STR() As String = {"BUS_TYPE", _
                                            "NAME_MODULE", _
                                            "FILE_NAME", _
                                            "ID_MODULE", _
                                            "BUS_ID_REQ_CODE", _
                                            "TYPE_CODE_MODULE", _
                                            "MOD_STATUS", _
                                            "BOOT_TYPE", _
                                            "FLASH_WR_BYTE", _
                                            "FLASH_RD_BYTE", _
                                            "PIC_TYPE", _
                                            "FW_REV_TYPE", _
                                            "STR_MODULE_ADD", _
                                            "STR_MODULE_VAL", _
                                            "STR_BOOT_ACT", _
                                            "STR_BOOT_RST"}

    'DOMINO MODULES ACTIVATION STRING
    Public Const ID_NONE As Byte = &H0
    ''' <summary>
    ''' ID_NONE and ID_NULL both equal 0, just as ID_COMMAND and ID_TEST both equal 1. Comparing a
    ''' byte against these constants cannot tell the paired names apart.
    ''' </summary>
    Public Const ID_NULL As Byte = &H0
    ''' <summary>
    ''' 0x01 is also the ID_MODULE of the DFCP_BUS and DFCP4_BUS entries.
    ''' </summary>
    Public Const ID_COMMAND As Byte = &H1        'General Command
    Public Const ID_TEST As Byte = &H1
    ''' <summary>
    ''' Same value as the DF8RIT entry's ID_MODULE 0x0A.
    ''' </summary>
    Public Const ID_DF8RIT As Byte = &HA         'Output/Input Module 8 relay 8 in no live
    ''' <summary>
    ''' No table entry carries 0x0F; the clock entry DFCK3 uses ID_DFCK3 (0x71).
    ''' </summary>
    Public Const ID_DFCK As Byte = &HF           'Clock
    ''' <summary>
    ''' No table entry uses 0x10, and the same holds for 0x20, 0x30 and 0x40 further down.
    ''' </summary>
    Public Const ID_DFDIN16 As Byte = &H10       'Input Module 16 in
    ''' <summary>
    ''' Same value as the DFDM entry's ID_MODULE 0x13.
    ''' </summary>
    Public Const ID_DFDM As Byte = &H13          'Dimmer
    ''' <summary>
    ''' Same value as the DFIR entry's ID_MODULE 0x15.
    ''' </summary>
    Public Const ID_DFIR As Byte = &H15          'Input Module IR
    Public Const ID_DFTA As Byte = &H18          'Ambiental Sensor (temperature + humidity)
    Public Const ID_DFLS As Byte = &H19           'Light Sensor
    ''' <summary>
    ''' 0x1F is the DFRS entry's ID; that entry boots with protocol 0x01.
    ''' </summary>
    Public Const ID_DFRS As Byte = &H1F          'Interface (serial/USB)
    Public Const ID_DFDOUT16 As Byte = &H20      'Output 16
    ''' <summary>
    ''' Same value as the DF2R entry's ID_MODULE 0x22.
    ''' </summary>
    Public Const ID_DF2R As Byte = &H22           'Output Module 2R
    Public Const ID_DFDT As Byte = &H23           'Double Dimmer
    Public Const ID_DFTP As Byte = &H24
    Public Const ID_DFTE As Byte = &H28           'Ambiental Sensor (Voltage - Temperature)
    Public Const ID_DFTS As Byte = &H2F           'Serial Thermal Sensor
    Public Const ID_DFAIN16 As Byte = &H30       'Analogic Input 16
    Public Const ID_DFDI As Byte = &H33          'Double Input
    Public Const ID_DFTR As Byte = &H34          'Thermostat
    ''' <summary>
    ''' 0x39 is the ID of both DFIGLASS 2.x and DFIGLASS &gt;= 3.0. Those entries differ in
    ''' FILE_NAME (DFCAP6 and Dfiglass3), chip and FW_REV_TYPE.
    ''' </summary>
    Public Const ID_DFIGLASS2 As Byte = &H39     'Input Module 16 in
    Public Const ID_DFCL As Byte = &H3F          'Clima
    Public Const ID_DFAOUT16 As Byte = &H40      'Analogic Output 16
    ''' <summary>
    ''' Same value as the DF4I entry's ID_MODULE 0x41.
    ''' </summary>
    Public Const ID_DF4I As Byte = &H41           'Input Module 4 in
    Public Const ID_DF4R As Byte = &H42           'Output Module 4R
    Public Const ID_DFDI2 As Byte = &H43         'Mixed Module - Double Input/Output
    Public Const ID_DFTPI As Byte = &H44          'Output Module 4R/Rel
    Public Const ID_DF4IV As Byte = &H45          'Input Module 4IV
    Public Const ID_DF4RI As Byte = &H4A          'Output Module 4 Rel 1 In
    Public Const ID_DFSC As Byte = &H4F          'Serial Comunication Module
    Public Const ID_TEXT As Byte = &H50          'Module identification message
    Public Const ID_DF4RP As Byte = &H52          'Output Module 4R protected
    Public Const ID_DFDI2B As Byte = &H53         'Double Input/Output Module + Serial Port
    Public Const ID_DFGSM As Byte = &H55         'GSM Module
    ''' <summary>
    ''' 0x59 matches the table entry tagged [DFTZ].
    ''' </summary>
    Public Const ID_DFTZD As Byte = &H59          'Thermostat D
    Public Const ID_DFCC As Byte = &H5F           'Count Control/Counter Module
    Public Const ID_MAP As Byte = &H60           'Matrix Acquision Point - BUS
    Public Const ID_DF16I As Byte = &H61         'Input Module 16 input
    Public Const ID_DFDIM As Byte = &H63          'Dimmer
    Public Const ID_DFTZA As Byte = &H69          'Thermostat A
    Public Const ID_DF8IT As Byte = &H6A
    ''' <summary>
    ''' 0x6F is the ID of both DFTOUCH and DFTOUCH2. The same number is also the BUS_ID_REQ_CODE of
    ''' output-coded entries, a different field.
    ''' </summary>
    Public Const ID_DFTOUCH As Byte = &H6F        'DFTOUCH
    Public Const ID_DFCPV As Byte = &H70         'Cold plate variable
    ''' <summary>
    ''' Same value as the DFCK3 entry's ID_MODULE 0x71.
    ''' </summary>
    Public Const ID_DFCK3 As Byte = &H71           'Clock 3
    Public Const ID_DF4IL As Byte = &H75
    ''' <summary>
    ''' 0x79 is the ID of the table entry tagged [DFANA].
    ''' </summary>
    Public Const ID_DFANAI As Byte = &H79         'Energy Management
    ''' <summary>
    ''' 0x7F is shared by DFCP_MAIN and DFCP4_MAIN, whose chips (DSPIC30F6014 and PIC24EP512GU810)
    ''' and files differ.
    ''' </summary>
    Public Const ID_DFCP As Byte = &H7F          'Collector Plate
    ''' <summary>
    ''' ID_DFCPR, ID_ARCS, ID_DF4RPI and ID_DFART take 0x80 to 0x83, the same byte values as the
    ''' NORRORIX protocol codes. IDs and protocol codes are separate sets of numbers.
    ''' </summary>
    Public Const ID_DFCPR As Byte = &H80         'Cold Plate reversible with boiler
    Public Const ID_ARCS As Byte = &H81          'ARCS Protocol
    ''' <summary>
    ''' Matches the DF4RPI entry, which boots with protocol 0x00 even though its ID equals the 0x82
    ''' protocol code.
    ''' </summary>
    Public Const ID_DF4RPI As Byte = &H82         'Output Module 4 input 4 relay with input
    Public Const ID_DFART As Byte = &H83          'Output Relay
    Public Const ID_DF8IL As Byte = &H85         'Input 8 Lux
    Public Const ID_DFAI As Byte = &H88           'Input Analogic
    Public Const ID_DFANAO As Byte = &H89        'Analog Output
    ''' <summary>
    ''' 0x8F is DFPRO's ID; that entry boots with protocol 0x01.
    ''' </summary>
    Public Const ID_DFPRO As Byte = &H8F         'Universal Module type - Configurable
    Public Const ID_DF8I As Byte = &H91           'Input Module 8 in
    Public Const ID_DFDMX As Byte = &H93          'DMX Gateway
    ''' <summary>
    ''' 0x95 is the ID of the table entry tagged [BRIDGE88].
    ''' </summary>
    Public Const ID_DFBR88 As Byte = &H95        'Bridge88
    Public Const ID_DFAM2 As Byte = &H98
    Public Const ID_DFCTA As Byte = &H99         'Thermostat A
    ''' <summary>
    ''' 0x9F is the ID carried by the table entry tagged [DFCT].
    ''' </summary>
    Public Const ID_DFCTD As Byte = &H9F          'Thermostat - V2
    Public Const ID_DFWRX As Byte = &HA1          'Thermostat - V2
    ''' <summary>
    ''' 0xA3 matches [DFDALI]. [DFDALI64] carries 0xB3, which has no constant in this module.
    ''' </summary>
    Public Const ID_DFDALI As Byte = &HA3        'Module DALI 64
    ''' <summary>
    ''' Same value as the DFGSM3 entry's ID_MODULE 0xA5.
    ''' </summary>
    Public Const ID_DFGSM3 As Byte = &HA5        'GSM Module 3rd Gen
    Public Const ID_DFCC2 As Byte = &HB9          'Electric Energy Management Module
    Public Const ID_DFMETEO As Byte = &HBF       'Metheo Module
    ''' <summary>
    ''' Same value as the DFSPY entry's ID_MODULE 0xCF.
    ''' </summary>
    Public Const ID_DFSPY As Byte = &HCF
    Public Const ID_CLEVHB As Byte = &HD0        'CLEVER Module ADD
    ''' <summary>
    ''' 0xD9 belongs to [DFIGLASS &lt; 2.0], while the two later DFIGLASS entries use ID_DFIGLASS2.
    ''' </summary>
    Public Const ID_DFIGLASS As Byte = &HD9       'Input Module 16 in
    ''' <summary>
    ''' 0xDF is shared by DFWEB_BUS, DFWEB_MAIN and WEBS, which boot with 0x00, 0x81 and 0x80
    ''' respectively.
    ''' </summary>
    Public Const ID_DFWEB As Byte = &HDF
    ''' <summary>
    ''' 0xE0 is DFH's ID; DFH shares its file name dfapph with DFAPP (ID_DFAPP, 0xF0).
    ''' </summary>
    Public Const ID_DFH As Byte = &HE0
    Public Const ID_DFANA_M As Byte = &HE5       'Energy Management
    Public Const ID_DFRHT As Byte = &HE8         'Total Energy Metering Module
    ''' <summary>
    ''' Matches DFUSB, the one entry with boot protocol 0x02.
    ''' </summary>
    Public Const ID_DFUSB As Byte = &HEF
    Public Const ID_DFAPP As Byte = &HF0         'Applications
    Public Const ID_DFDV As Byte = &HF3
    ''' <summary>
    ''' 0xF8 is the ID of the combined [DFLUX_DFSUN] entry.
    ''' </summary>
    Public Const ID_DFLUX As Byte = &HF8         'Input Lux
    Public Const ID_DFMOD As Byte = &HF9         'Analog Output 1-10V
    ''' <summary>
    ''' 0xFF is the top of the Byte range; no table entry uses it.
    ''' </summary>
    Public Const ID_FF As Byte = &HFF            'Emergency

    ''' <summary>
    ''' Each element is one line of INI-like text. A section header such as "[INPUT_MODULES]" has no
    ''' prefix, a module tag starts with vbTab, and KEY=value lines start with either vbTab or three
    ''' spaces. Both kinds of leading whitespace must therefore be trimmed before a key is read. A
    ''' lone vbCrLf element closes every module block except the last, [DFGSM3], which ends the
    ''' array. Numbers are written as 0x hex, and lists are split by ", ". Tags are unique, while
    ''' IDs, file names and codes repeat between entries.
    ''' </summary>
    Public Domino_Module() As String = {"[INPUT_MODULES]",
        vbTab + "[DF4I]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DF4I",
        "   FILE_NAME=df4i",
        vbTab + "ID_MODULE=0x41",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F872, PIC16F886",
        vbTab + "FW_REV_TYPE=0x3040, 0x8090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DF8I]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DF8I",
        vbTab + "FILE_NAME=df8i",
        vbTab + "ID_MODULE=0x91",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F872, PIC16F882",
        vbTab + "FW_REV_TYPE=0x3040, 0x8090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DF4IL]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DF4IL",
        vbTab + "FILE_NAME=df4il",
        vbTab + "ID_MODULE=0x75",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876, PIC16F886",
        vbTab + "FW_REV_TYPE=0x6080, 0x8090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DF8IL]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DF8IL",
        vbTab + "FILE_NAME=df8il",
        vbTab + "ID_MODULE=0x85",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876, PIC16F886",
        vbTab + "FW_REV_TYPE=0x3080, 0x8090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DF4IV]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DF4I/V",
        vbTab + "FILE_NAME=df4iv",
        vbTab + "ID_MODULE=0x45",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876, PIC16F886",
        vbTab + "FW_REV_TYPE=0x3080, 0x8090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFAI]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFAI",
        vbTab + "FILE_NAME=dfai",
        vbTab + "ID_MODULE=0x88",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F872",
        vbTab + "FW_REV_TYPE=0x3090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFIGLASS < 2.0]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFIGLASS < 2.0",
        vbTab + "FILE_NAME=DFIGlass",
        vbTab + "ID_MODULE=0xD9",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F2420",
        vbTab + "FW_REV_TYPE=0x1020",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFIGLASS 2.x]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFIGLASS 2.x",
        vbTab + "FILE_NAME=DFCAP6",
        vbTab + "ID_MODULE=0x39",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F26K22",
        vbTab + "FW_REV_TYPE=0x2030",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFIGLASS >= 3.0]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFIGLASS >= 3.0",
        vbTab + "FILE_NAME=Dfiglass3",
        vbTab + "ID_MODULE=0x39",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F18877",
        vbTab + "FW_REV_TYPE=0x3090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFIR]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFIR",
        vbTab + "FILE_NAME=dfir",
        vbTab + "ID_MODULE=0x15",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F872, PIC16F886",
        vbTab + "FW_REV_TYPE=0x3040, 0x8090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFWRX]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFWRX",
        vbTab + "FILE_NAME=Dfwrx",
        vbTab + "ID_MODULE=0xA1",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876",
        vbTab + "FW_REV_TYPE=0x3040",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFAM2]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFAM2",
        vbTab + "FILE_NAME=dfam2",
        vbTab + "ID_MODULE=0x98",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x01",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F26K22",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        "[OUTPUT_MODULES]",
        vbTab + "[DF2R]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DF2R",
        vbTab + "FILE_NAME=df2r",
        vbTab + "ID_MODULE=0x22",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876",
        vbTab + "FW_REV_TYPE=0x4080",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DF4R]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DF4R",
        vbTab + "FILE_NAME=df4r",
        vbTab + "ID_MODULE=0x42",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876",
        vbTab + "FW_REV_TYPE=0x4080",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DF4RP]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DF4RP",
        vbTab + "FILE_NAME=df4rp",
        vbTab + "ID_MODULE=0x52",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876",
        vbTab + "FW_REV_TYPE=0x4080",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DF4RPI]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DF4RP/I - DF4RPR/I",
        vbTab + "FILE_NAME=df4rpi",
        vbTab + "ID_MODULE=0x82",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        vbTab + "FW_REV_TYPE=0x4080",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876",
        vbTab + "FW_REV_TYPE=0x6080",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFTP]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFTP",
        vbTab + "FILE_NAME=dftp",
        vbTab + "ID_MODULE=0x24",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876",
        vbTab + "FW_REV_TYPE=0x4080",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFTPI]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFTP/I",
        vbTab + "FILE_NAME=dftpi",
        vbTab + "ID_MODULE=0x44",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876, PIC16F886",
        vbTab + "FW_REV_TYPE=0x4080, 0x8090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFTR]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFTR",
        vbTab + "FILE_NAME=dftr",
        vbTab + "ID_MODULE=0x34",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876",
        vbTab + "FW_REV_TYPE=0x4080",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        "[MIXED_MODULES]",
        vbTab + "[DF8RIT]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DF8RIT",
        vbTab + "FILE_NAME=Df8rit",
        vbTab + "ID_MODULE=0x0A",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F46K22",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DF4RI]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DF4RI",
        vbTab + "FILE_NAME=Df4ri",
        vbTab + "ID_MODULE=0x4A",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F46K22",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DF8IT]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DF8IT",
        vbTab + "FILE_NAME=Df8it",
        vbTab + "ID_MODULE=0xB5",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F46K22",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        "[DIMMERS]",
        vbTab + "[DFDM]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFDM",
        vbTab + "FILE_NAME=dfdm",
        vbTab + "ID_MODULE=0x13",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F872, PIC16F876",
        vbTab + "FW_REV_TYPE=0x3040, 0x4080",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFDT]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFDT",
        vbTab + "FILE_NAME=dfdt",
        vbTab + "ID_MODULE=0x23",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F2420",
        vbTab + "FW_REV_TYPE=0x6090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFDI]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFDI",
        vbTab + "FILE_NAME=dfdi",
        vbTab + "ID_MODULE=0x33",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876",
        vbTab + "FW_REV_TYPE=0x4080",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFDI2]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFDI2",
        vbTab + "FILE_NAME=dfdi2",
        vbTab + "ID_MODULE=0x43",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876",
        vbTab + "FW_REV_TYPE=0x5980",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFDI2B]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFDI2B",
        vbTab + "FILE_NAME=dfdi2b",
        vbTab + "ID_MODULE=0x53",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F2420",
        vbTab + "FW_REV_TYPE=0x8099",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFDIM]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFDIM",
        vbTab + "FILE_NAME=dfdim",
        vbTab + "ID_MODULE=0x63",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F26K22",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFDV]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFDV",
        vbTab + "FILE_NAME=dfdv",
        vbTab + "ID_MODULE=0xF3",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F873, PIC16F876",
        vbTab + "FW_REV_TYPE=0x1040, 0x4080",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DF4DV]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DF4DV",
        vbTab + "FILE_NAME=df4dv",
        vbTab + "ID_MODULE=0xE3",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F2420",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        "[TEMPERATURE]",
        vbTab + "[DFTA]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFTA",
        vbTab + "FILE_NAME=dftan",
        vbTab + "ID_MODULE=0x18",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F872",
        vbTab + "FW_REV_TYPE=0x3040",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFTE]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFTE",
        vbTab + "FILE_NAME=dftae",
        vbTab + "ID_MODULE=0x28",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F872",
        vbTab + "FW_REV_TYPE=0x3040",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFCT]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFCT",
        vbTab + "FILE_NAME=dfct",
        vbTab + "ID_MODULE=0x9F",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876, PIC16F886",
        vbTab + "FW_REV_TYPE=0x1040, 0x8090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFIGLASSCT]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFIGLASSCT",
        vbTab + "FILE_NAME=Dfiglassct",
        vbTab + "ID_MODULE=0x6A",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x01",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F18877",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFTZ]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFTZ",
        vbTab + "FILE_NAME=dftz",
        vbTab + "ID_MODULE=0x59",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F2420",
        vbTab + "FW_REV_TYPE=0x1040",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        "[SENSORS]",
        vbTab + "[DFLUX_DFSUN]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFLUX/DFSUN",
        vbTab + "FILE_NAME=dflux",
        vbTab + "ID_MODULE=0xF8",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F872",
        vbTab + "FW_REV_TYPE=0x3090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFMETEO]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFMETEO",
        vbTab + "FILE_NAME=Dfmeteo",
        vbTab + "ID_MODULE=0xBF",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F2420, PIC18F26K22",
        vbTab + "FW_REV_TYPE=0x1020, 0x2080",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFRHT]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFRHT",
        vbTab + "FILE_NAME=dfrht",
        vbTab + "ID_MODULE=0xE8",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F2420",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFLS]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFLS",
        vbTab + "FILE_NAME=dfls",
        vbTab + "ID_MODULE=0x19",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F13K22",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        "[CLOCKS]",
        vbTab + "[DFCK3]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFCK III",
        vbTab + "FILE_NAME=dfck3",
        vbTab + "ID_MODULE=0x71",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F2420",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        "[ENERGY_MANAGEMENT]",
        vbTab + "[DFCC2]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFCC II",
        vbTab + "FILE_NAME=PhDFCC2",
        vbTab + "ID_MODULE=0xB9",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F2420",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFANA]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFANA",
        vbTab + "FILE_NAME=dfana",
        vbTab + "ID_MODULE=0x79",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F2420",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFANA-M]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFANA-M",
        vbTab + "FILE_NAME=dfanam",
        vbTab + "ID_MODULE=0xE5",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x01",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F26K22",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        "[LIGHTING_GATEWAY]",
        vbTab + "[DFDMX]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFDMX",
        vbTab + "FILE_NAME=dfdmx",
        vbTab + "ID_MODULE=0x93",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F2420, PIC18F26K22",
        vbTab + "FW_REV_TYPE=0x1030, 0x3080",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFDALI]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFDALI",
        vbTab + "FILE_NAME=dfdali",
        vbTab + "ID_MODULE=0xA3",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F2420",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFDALI64]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFDALI64",
        vbTab + "FILE_NAME=dfdali64",
        vbTab + "ID_MODULE=0xB3",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F26K22",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        "[INTERFACES_CONTROLLERS]",
        vbTab + "[DFSPY]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFSPY",
        vbTab + "FILE_NAME=DFSpy",
        vbTab + "ID_MODULE=0xCF",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x05",
        "   MOD_STATUS=0x02",
        "   BOOT_TYPE=0x82",
        "   FLASH_WR_BYTE=0x0080",
        "   FLASH_RD_BYTE=0x0100",
        vbTab + "PIC_TYPE=PIC24FJ256GB108",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x001FB2",
        "   STR_MODULE_VAL=DFSpy",
        "   STR_BOOT_ACT=0x55AA3CC3",
        "   STR_BOOT_RST=0xAA55C33C", vbCrLf,
        vbTab + "[DFCP_BUS]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFCP BUS CONTROLLER",
        vbTab + "FILE_NAME=phcp",
        vbTab + "ID_MODULE=0x01",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x02",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x80",
        "   FLASH_WR_BYTE=0x0008",
        "   FLASH_RD_BYTE=0x0008",
        vbTab + "PIC_TYPE=PIC16F876",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x55AA3CC3",
        "   STR_BOOT_RST=0xAA55C33C", vbCrLf,
        vbTab + "[DFCP_MAIN]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFCP MAIN CONTROLLER",
        vbTab + "FILE_NAME=dfcp",
        vbTab + "ID_MODULE=0x7F",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x02",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x80",
        "   FLASH_WR_BYTE=0x0080",
        "   FLASH_RD_BYTE=0x0100",
        vbTab + "PIC_TYPE=DSPIC30F6014",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x55AA3CC3",
        "   STR_BOOT_RST=0xAA55C33C", vbCrLf,
        vbTab + "[DFCP4_BUS]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFCP4 BUS CONTROLLER",
        vbTab + "FILE_NAME=PhD4",
        vbTab + "ID_MODULE=0x01",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x02",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x80",
        "   FLASH_WR_BYTE=0x0008",
        "   FLASH_RD_BYTE=0x0008",
        vbTab + "PIC_TYPE=PIC18F26K22",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x55AA3CC3",
        "   STR_BOOT_RST=0xAA55C33C", vbCrLf,
        vbTab + "[DFCP4_MAIN]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFCP4 MAIN CONTROLLER",
        vbTab + "FILE_NAME=Dfcp4",
        vbTab + "ID_MODULE=0x7F",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x02",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x80",
        "   FLASH_WR_BYTE=0x0080",
        "   FLASH_RD_BYTE=0x0100",
        vbTab + "PIC_TYPE=PIC24EP512GU810",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x55AA3CC3",
        "   STR_BOOT_RST=0xAA55C33C", vbCrLf,
        vbTab + "[DFWEB_BUS]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFWEB BUS CONTROLLER",
        vbTab + "FILE_NAME=Phweb",
        vbTab + "ID_MODULE=0xDF",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x03",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F2420",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFWEB_MAIN]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFWEB MAIN CONTROLLER",
        vbTab + "FILE_NAME=Dfweb",
        vbTab + "ID_MODULE=0xDF",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x03",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x81",
        "   FLASH_WR_BYTE=0x0080",
        "   FLASH_RD_BYTE=0x0100",
        vbTab + "PIC_TYPE=PIC32MX460F512L",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x55AA3CC3",
        "   STR_BOOT_RST=0xAA55C33C", vbCrLf,
        vbTab + "[WEBS]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=WEBS",
        vbTab + "FILE_NAME=webs",
        vbTab + "ID_MODULE=0xDF",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x03",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x80",
        "   FLASH_WR_BYTE=0x0080",
        "   FLASH_RD_BYTE=0x0100",
        vbTab + "PIC_TYPE=PIC32MX460F512L",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x55AA3CC3",
        "   STR_BOOT_RST=0xAA55C33C", vbCrLf,
        vbTab + "[DFRS]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFRS",
        vbTab + "FILE_NAME=dfrs",
        vbTab + "ID_MODULE=0x1F",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x02",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x01",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F873",
        vbTab + "FW_REV_TYPE=0x3040",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFUSB]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFUSB",
        vbTab + "FILE_NAME=dfusb",
        vbTab + "ID_MODULE=0xEF",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x02",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x02",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876, PIC16F886",
        vbTab + "FW_REV_TYPE=0x1080, 0x8090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFAPP]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFAPP",
        vbTab + "FILE_NAME=dfapph",
        vbTab + "ID_MODULE=0xF0",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x02",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x01",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F26K22_3",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[DFH]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFH",
        vbTab + "FILE_NAME=dfapph",
        vbTab + "ID_MODULE=0xE0",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x02",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x80",
        "   FLASH_WR_BYTE=0x0040",
        "   FLASH_RD_BYTE=0x0040",
        vbTab + "PIC_TYPE=PIC18F26K22_2",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x55AA3CC3",
        "   STR_BOOT_RST=0xAA55C33C", vbCrLf,
        vbTab + "[DFPRO]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFPRO",
        vbTab + "FILE_NAME=dfpro",
        vbTab + "ID_MODULE=0x8F",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x02",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x01",
        "   FLASH_WR_BYTE=0x0040",
        "   FLASH_RD_BYTE=0x0040",
        vbTab + "PIC_TYPE=PIC18F8722",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0xAA5555AA",
        "   STR_BOOT_RST=0x55AAAA55", vbCrLf,
        vbTab + "[DFART]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFART",
        vbTab + "FILE_NAME=dfart",
        vbTab + "ID_MODULE=0x83",
        "   BUS_ID_REQ_CODE=0x6F",
        "   TYPE_CODE_MODULE=0x00",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876",
        vbTab + "FW_REV_TYPE=0x1080",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        vbTab + "[BRIDGE88]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=BRIDGE 88",
        vbTab + "FILE_NAME=dfbr88",
        vbTab + "ID_MODULE=0x95",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC16F876",
        vbTab + "FW_REV_TYPE=0x1080",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        "[DISPLAY]",
        vbTab + "[DFTOUCH]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFTOUCH",
        vbTab + "FILE_NAME=DFTOUCH",
        vbTab + "ID_MODULE=0x6F",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x04",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x83",
        "   FLASH_WR_BYTE=0x0040",
        "   FLASH_RD_BYTE=0x0040",
        vbTab + "PIC_TYPE=PIC18F8722",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x55AA3CC3",
        "   STR_BOOT_RST=0xAA55C33C", vbCrLf,
        vbTab + "[DFTOUCH2]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFTOUCH II",
        vbTab + "FILE_NAME=Dftouch2",
        vbTab + "ID_MODULE=0x6F",
        "   BUS_ID_REQ_CODE=0x6E",
        "   TYPE_CODE_MODULE=0x04",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x00",
        "   FLASH_WR_BYTE=0x0002",
        "   FLASH_RD_BYTE=0x0002",
        vbTab + "PIC_TYPE=PIC18F26K22",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x000000",
        "   STR_MODULE_VAL=",
        "   STR_BOOT_ACT=0x333355AA",
        "   STR_BOOT_RST=0xAA5555AA", vbCrLf,
        "[GSM]",
        vbTab + "[DFGSM3]",
        "   BUS_TYPE=0x00",
        vbTab + "NAME_MODULE=DFGSM III",
        vbTab + "FILE_NAME=DFGSM3",
        vbTab + "ID_MODULE=0xA5",
        "   BUS_ID_REQ_CODE=0x00",
        "   TYPE_CODE_MODULE=0x01",
        "   MOD_STATUS=0x00",
        "   BOOT_TYPE=0x82",
        "   FLASH_WR_BYTE=0x0080",
        "   FLASH_RD_BYTE=0x0100",
        vbTab + "PIC_TYPE=PIC24FJ256GB108",
        vbTab + "FW_REV_TYPE=0x1090",
        "   STR_MODULE_ADD=0x001FB2",
        "   STR_MODULE_VAL=DFGSM3",
        "   STR_BOOT_ACT=0x55AA3CC3",
        "   STR_BOOT_RST=0xAA55C33C"}

    'Domino Modules Structure (PIC list and Module list)
    Structure t_Domino_Structure
        ''' <summary>
        ''' As an array field of a Structure declared without bounds, this is Nothing until sized
        ''' with ReDim or assigned, so taking Length or indexing before then throws a
        ''' NullReferenceException.
        ''' </summary>
        Dim PIC_Structure() As t_PIC_Structure
        ''' <summary>
        ''' Also Nothing until sized. Arrays are reference types, so copying Domino_Structure copies
        ''' these two references and not the elements, and writes through a copy reach the shared
        ''' arrays.
        ''' </summary>
        Dim Module_Structure() As t_Module_Structure
    End Structure

    'Domino Modules Domino Variable
    Public Domino_Structure As t_Domino_Structure

    'Domino Modules ROM Structure
    Structure t_PIC_Structure
        ''' <summary>
        ''' Holds a chip name string of the kind the table's PIC_TYPE lines list, such as PIC16F876
        ''' or PIC18F26K22_2.
        ''' </summary>
        Dim PIC_Name As String
        ''' <summary>
        ''' Uses UInt16, the same type as the elements of t_Module_Structure.PIC_Code.
        ''' </summary>
        Dim PIC_Code As UInt16
        ''' <summary>
        ''' A second UInt16 code per chip, held separately from PIC_Code.
        ''' </summary>
        Dim PIC_FlashCode As UInt16
        ''' <summary>
        ''' Held as UInt32, like every start and size field below except the four Byte-sized ones.
        ''' </summary>
        Dim Flash_AddMask As UInt32
        ''' <summary>
        ''' Uses UInt32, so values up to 0xFFFFFFFF fit, the same width as Flash_Size and the other
        ''' start fields.
        ''' </summary>
        Dim Flash_UserStart As UInt32
        Dim Flash_Size As UInt32
        Dim Flash_BootStart As UInt32
        Dim Flash_BootSize As UInt32
        Dim Eeprom_Start As UInt32
        Dim Eeprom_Size As UInt32
        Dim ID_Start As UInt32
        ''' <summary>
        ''' A Byte, so this size is at most 255, while Flash_Size, Flash_BootSize and Eeprom_Size
        ''' are UInt32.
        ''' </summary>
        Dim ID_Size As Byte
        Dim Fuse_Start As UInt32
        ''' <summary>
        ''' Also a Byte, with the same 255 ceiling as ID_Size.
        ''' </summary>
        Dim Fuse_Size As Byte
        Dim ID_ModuleStart As UInt32
        ''' <summary>
        ''' Byte-sized like ID_Size, so it cannot exceed 255.
        ''' </summary>
        Dim ID_ModuleSize As Byte
        Dim CodeValidationBlock As UInt32
        Dim CodeValidationStart As UInt32
        ''' <summary>
        ''' A Byte, so at most 255, even though the start and block fields beside it are UInt32.
        ''' </summary>
        Dim CodeValidationSize As Byte
        ''' <summary>
        ''' Like the arrays of t_Domino_Structure, this is Nothing until sized. Its UInt32 elements
        ''' match the width of CodeValidationBlock and CodeValidationStart, and CodeValidationSize
        ''' is a separate Byte that this array's Length does not track.
        ''' </summary>
        Dim CodeValidation() As UInt32
    End Structure

End Module
