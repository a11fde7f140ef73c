''' <summary>
''' Catalogue of the Contatto bus modules: byte type codes, display names, group and section lists,
''' and the default catalogue text. Everything here is a shared constant or a shared field; nothing
''' runs.
''' </summary>
Module mod_Contatto
    ''' <summary>
    ''' Groups the two arrays. Array fields of a Structure start as Nothing, so they must be
    ''' assigned or ReDim'd before any element is read.
    ''' </summary>
    Structure t_Contatto_Structure
        ''' <summary>
        ''' Its length is not tied to Module_Structure's by anything in this module, so code that
        ''' walks both arrays has to check each bound on its own. While the field is still Nothing,
        ''' reading its Length or any element raises a NullReferenceException.
        ''' </summary>
        Dim PIC_Structure() As t_PIC_Structure
        ''' <summary>
        ''' Giving this field a new array, for example with ReDim
        ''' Contatto_Structure.Module_Structure(3), changes only the structure written through. A
        ''' local copy of Contatto_Structure taken before that still holds the old reference, which
        ''' may be Nothing, and does not see the new array.
        ''' </summary>
        Dim Module_Structure() As t_Module_Structure
    End Structure
    
    ''' <summary>
    ''' The single shared instance. Copying it into a local variable copies the structure, but both
    ''' copies still point to the same two arrays, so element changes made through either one are
    ''' seen by the other.
    ''' </summary>
    Public Contatto_Structure As t_Contatto_Structure

#Region "Contatto Bootloader Constant"
    ''' <summary>
    ''' Codes are Byte, so 0 to 255, and &amp;HFE = 254 fits because Byte is unsigned. The catalogue
    ''' repeats some of them as text in ID_MODULE, for example ID_MODWRX &amp;H11 = 17 and
    ''' "ID_MODULE=0x11", so a change to one must be made to the other.
    ''' </summary>
    Public Const ID_PHXT As Byte = &H1
    ''' <summary>
    ''' ID_PHXT above, &amp;H1, is the ID_MODULE=0x01 shared by four sections: MCPXT_BUS,
    ''' MCPXT_MAIN, MCP4_BUS and MCP4_MAIN. They differ in FILE_NAME, PIC_TYPE and flash sizes. The
    ''' two _MAIN sections have FLASH_WR_BYTE 0x0080 = 128 and FLASH_RD_BYTE 0x0100 = 256, while the
    ''' _BUS sections have 0x0008 = 8 for both. The value &amp;H2 here is not the ID_MODULE of any
    ''' section. It appears only as TYPE_CODE_MODULE=0x02, a different key, in the MCPXT, MCP4 and
    ''' FXPRO2 sections.
    ''' </summary>
    Public Const ID_MOD32IA As Byte = &H2
    ''' <summary>
    ''' &amp;H3 and &amp;H4 differ only in the last letter of their display names, MODINP2/A and
    ''' MODINP2/C. No section uses 0x03 or 0x04 as ID_MODULE, although WEBS carries
    ''' TYPE_CODE_MODULE=0x03, which is a different key.
    ''' </summary>
    Public Const ID_MODINP2A As Byte = &H3
    Public Const ID_MODINP2C As Byte = &H4
    ''' <summary>
    ''' ID_MOANI (&amp;H5) and ID_MOANI4 (&amp;H6) are shown as MOAN/I and MOAN/I4. The slash in the
    ''' display name has no counterpart in the identifier.
    ''' </summary>
    Public Const ID_MOANI As Byte = &H5
    Public Const ID_MOANI4 As Byte = &H6
    Public Const ID_MI420 As Byte = &H7
    Public Const ID_MI420x4 As Byte = &H8
    Public Const ID_MOD4AM12 As Byte = &H9
    ''' <summary>
    ''' &amp;HA is decimal 10. From here the hex digits A to F stand for 10 to 15, so ID_MOD4IA
    ''' &amp;HF is 15 and ID_MODCS &amp;H10 is 16.
    ''' </summary>
    Public Const ID_MOD2PT As Byte = &HA
    ''' <summary>
    ''' ID_CLIMA is &amp;HB = 11, unrelated in value to ID_CLIMA2 &amp;HF4 = 244. The TEMPERATURE
    ''' group's only CLIMA-named section carries 0xF4, and no section carries 0x0B, so a search of
    ''' the catalogue for this code finds nothing.
    ''' </summary>
    Public Const ID_CLIMA As Byte = &HB
    ''' <summary>
    ''' &amp;HC to &amp;HF (12 to 15) are not the ID_MODULE of any catalogue section; a search by
    ''' code for ID_MODCNT, ID_MODNTC, ID_MODAIT or ID_MOD4IA finds no entry.
    ''' </summary>
    Public Const ID_MODCNT As Byte = &HC
    Public Const ID_MODNTC As Byte = &HD
    Public Const ID_MODAIT As Byte = &HE
    Public Const ID_MOD4IA As Byte = &HF
    ''' <summary>
    ''' ID_MODCS is &amp;H10 = 16 and is shown as ARCS-C. The HOSPITAL section MODCSH carries 0x32,
    ''' which is ID_MODCSH, not this constant. The two names differ by one letter, so they are easy
    ''' to confuse.
    ''' </summary>
    Public Const ID_MODCS As Byte = &H10
    ''' <summary>
    ''' Both MODWRX and MODWRX2 carry 0x11 and FILE_NAME=MODWRX, so a lookup by code or by file name
    ''' returns two sections. Only PIC_TYPE (PIC18F2420 against PIC18F26K22_C) and FW_REV_TYPE
    ''' (0x1020 against 0x2090) tell them apart. The catalogue writes codes as 0x followed by two
    ''' upper-case hex digits, so this value formats as "0x" &amp; CByte(17).ToString("X2") =
    ''' "0x11".
    ''' </summary>
    Public Const ID_MODWRX As Byte = &H11
    ''' <summary>
    ''' &amp;H12 = 18 is shown as MOD4I/S. It is not the ID_MODULE of any catalogue section.
    ''' </summary>
    Public Const ID_MOD4IS As Byte = &H12
    ''' <summary>
    ''' &amp;H13 = 19 is shared by MODGSM3_BUS and MODGSM3_MAIN. The MAIN section differs in
    ''' BUS_ID_REQ_CODE (0x00 against 0x5F), in flash sizes (128 and 256 against 8 and 8) and in
    ''' BOOT_TYPE 0x82, the only BOOT_TYPE other than 0x80. It is also the only section with a
    ''' non-zero STR_MODULE_ADD (0x001FB2 = 8114) and a non-empty STR_MODULE_VAL. Every other
    ''' section leaves STR_MODULE_VAL empty, so a reader of that key has to accept an empty value.
    ''' </summary>
    Public Const ID_MODGSM3 As Byte = &H13
    ''' <summary>
    ''' &amp;H14 is the ID_MODULE of the catalogue section MOD32IN.
    ''' </summary>
    Public Const ID_MOD32IA2 As Byte = &H14
    ''' <summary>
    ''' &amp;H15 = 21 is the MOD4IT section, one of three sections with MOD_STATUS=0x01; the others
    ''' are MODIGLASS3 and MODAM2. All other sections have 0x00.
    ''' </summary>
    Public Const ID_MOD4IT As Byte = &H15
    ''' <summary>
    ''' &amp;H16 = 22 ends an unbroken run of codes from &amp;H1 to &amp;H16 (1 to 22); the next
    ''' constant jumps to &amp;H21 = 33. The MOD32IL section for this code has PIC_TYPE
    ''' PIC18F46K22_C.
    ''' </summary>
    Public Const ID_MOD32IL As Byte = &H16
    ''' <summary>
    ''' ID_MODLUX and ID_MODSUN below have the same value, &amp;H21, so a lookup by code cannot tell
    ''' them apart. The catalogue covers both with the single section MODLUX_MODSUN.
    ''' </summary>
    Public Const ID_MODLUX As Byte = &H21
    ''' <summary>
    ''' VB's Select Case runs only the first Case that matches. So Case ID_MODLUX and a later Case
    ''' ID_MODSUN both compile, but the second is never reached. A Dictionary keyed by these codes
    ''' would throw an ArgumentException when the second key is added.
    ''' </summary>
    Public Const ID_MODSUN As Byte = &H21
    ''' <summary>
    ''' &amp;H22 = 34 is the MODMETEO section, whose FILE_NAME is Modmeteo. No constant has the next
    ''' value, &amp;H23, yet the SENSORS section MODRHT carries ID_MODULE=0x23. A lookup from that
    ''' section's code to a constant or display name here therefore finds nothing.
    ''' </summary>
    Public Const ID_MODMETEO As Byte = &H22
    ''' <summary>
    ''' ID_MOD8R to ID_MO420 run consecutively from &amp;H28 to &amp;H2C (40 to 44). None of these
    ''' five values is the ID_MODULE of a catalogue section.
    ''' </summary>
    Public Const ID_MOD8R As Byte = &H28
    Public Const ID_MODPNP As Byte = &H29
    Public Const ID_MODREL As Byte = &H2A
    Public Const ID_MOANU As Byte = &H2B
    ''' <summary>
    ''' ID_MO420 (&amp;H2C = 44) and ID_MI420 (&amp;H7 = 7) differ by one letter in name but are far
    ''' apart in value, so a mistyped name still compiles and gives the wrong code.
    ''' </summary>
    Public Const ID_MO420 As Byte = &H2C
    ''' <summary>
    ''' &amp;H31 = 49 is the MODLC section, whose FILE_NAME is the lower-case modlc.
    ''' </summary>
    Public Const ID_MODLC As Byte = &H31
    ''' <summary>
    ''' &amp;H32 = 50 is the MODCSH section: the last entry of CONTATTO_MODULE_STR (index 34), the
    ''' only member of HOSPITAL, and the last block of Contatto_Module, which ends at its
    ''' STR_BOOT_RST line with no vbCrLf after it. No display-name constant here is named MODCSH.
    ''' </summary>
    Public Const ID_MODCSH As Byte = &H32
    ''' <summary>
    ''' &amp;H40 = 64 stands alone between the &amp;H3x codes and the &amp;H5x run that follows. It
    ''' is not the ID_MODULE of any section.
    ''' </summary>
    Public Const ID_MOD4OUT As Byte = &H40
    ''' <summary>
    ''' ID_MOD44S to ID_MOD4DV2 run consecutively from &amp;H50 to &amp;H5B (80 to 91), twelve
    ''' codes. None of them is the ID_MODULE of a catalogue section.
    ''' </summary>
    Public Const ID_MOD44S As Byte = &H50
    Public Const ID_MOD44R As Byte = &H51
    Public Const ID_MOD22R As Byte = &H52
    Public Const ID_MOD44 As Byte = &H53
    Public Const ID_MOD2DM As Byte = &H54
    Public Const ID_MOD2DV As Byte = &H55
    ''' <summary>
    ''' ID_MODGSM is &amp;H56 = 86, unrelated in value to ID_MODGSM3 (&amp;H13). Both sections of
    ''' the GSM group carry 0x13, so this code matches neither of them.
    ''' </summary>
    Public Const ID_MODGSM As Byte = &H56
    Public Const ID_DISPBUS As Byte = &H57
    Public Const ID_MODIR As Byte = &H58
    Public Const ID_MOD8IL As Byte = &H59
    Public Const ID_MOD4DV As Byte = &H5A
    Public Const ID_MOD4DV2 As Byte = &H5B
    ''' <summary>
    ''' &amp;H61 = 97 is the MODDMX section in LIGHTING_GATEWAY. Its FILE_NAME, mod-dmx, adds a
    ''' hyphen and uses lower case, so the display name cannot be used in its place.
    ''' </summary>
    Public Const ID_MODDMX As Byte = &H61
    ''' <summary>
    ''' &amp;H62 = 98 is MODDI, alone in DIMMERS. Its FILE_NAME is ModDI, and with VB's default
    ''' Option Compare Binary, "ModDI" = "MODDI" is False. Name comparisons against catalogue values
    ''' therefore need a case-insensitive compare.
    ''' </summary>
    Public Const ID_MODDI As Byte = &H62
    ''' <summary>
    ''' &amp;H83 is used by both MODDALI8 sections. The same holds for ID_MODDALI8 below, and the
    ''' two sections differ in chip, flash file, BUS_ID_REQ_CODE and boot strings.
    ''' </summary>
    Public Const ID_MODDALI As Byte = &H81
    ''' <summary>
    ''' &amp;H82 = 130 is the MOD4TP section. Like every code from &amp;H80 up, it needs the
    ''' unsigned Byte; the same bit pattern read as an SByte would be -126. ID_MODDALI just above,
    ''' &amp;H81 = 129, is the MODDALI section, whose FILE_NAME is Mod-dali.
    ''' </summary>
    Public Const ID_MOD4TP As Byte = &H82
    Public Const ID_MODDALI8 As Byte = &H83
    ''' <summary>
    ''' &amp;H91 = 145 is the MODIGLASS section. The next section, MODIGLASS3, carries 0x92, which
    ''' no constant has. Its name also starts with MODIGLASS, so a prefix search for this display
    ''' name matches both sections.
    ''' </summary>
    Public Const ID_MODIGLASS As Byte = &H91
    ''' <summary>
    ''' ID_SC00AC to ID_SC2800 run consecutively from &amp;HC8 to &amp;HD1 (200 to 209). Each has a
    ''' display constant whose text equals its own name, and none is the ID_MODULE of a catalogue
    ''' section.
    ''' </summary>
    Public Const ID_SC00AC As Byte = &HC8
    Public Const ID_SC0008 As Byte = &HC9
    Public Const ID_SC0104 As Byte = &HCA
    Public Const ID_SC0204 As Byte = &HCB
    Public Const ID_SC1204 As Byte = &HCC
    Public Const ID_SC1404 As Byte = &HCD
    Public Const ID_SC2404 As Byte = &HCE
    Public Const ID_SC3404 As Byte = &HCF
    Public Const ID_SC1800 As Byte = &HD0
    Public Const ID_SC2800 As Byte = &HD1
    ''' <summary>
    ''' &amp;HEF = 239 is the FXPRO2 section. It has BUS_ID_REQ_CODE=0x00 and is the only section
    ''' with 0x0040 = 64 for both FLASH_WR_BYTE and FLASH_RD_BYTE.
    ''' </summary>
    Public Const ID_FXPRO2 As Byte = &HEF
    ''' <summary>
    ''' ID_TEST to ID_MODX64 run consecutively from &amp;HF0 to &amp;HFE (240 to 254), fifteen
    ''' codes. No constant uses &amp;HFF = 255, the largest Byte.
    ''' </summary>
    Public Const ID_TEST As Byte = &HF0
    ''' <summary>
    ''' &amp;HF1 = 241 is the MODHT section in HOTEL. Its PIC_TYPE and FW_REV_TYPE each hold two
    ''' comma-separated values, "PIC16F876, PIC16F886" and "0x1080, 0x8099". Parsing either whole
    ''' value as a single chip name or a single hex number fails, so the value has to be split at
    ''' the comma and trimmed first. 0x8099 appears in no other section.
    ''' </summary>
    Public Const ID_MODHT As Byte = &HF1
    Public Const ID_MODTPD As Byte = &HF2
    ''' <summary>
    ''' &amp;HF3 = 243 is the MODCL section. Unlike CLIMA2 and MODHT, it lists the single chip
    ''' PIC16F876.
    ''' </summary>
    Public Const ID_MODCL As Byte = &HF3
    ''' <summary>
    ''' Matches the CLIMA2 section, whose NAME_MODULE is "CLIMA II" rather than this constant's
    ''' display name.
    ''' </summary>
    Public Const ID_CLIMA2 As Byte = &HF4
    ''' <summary>
    ''' &amp;HF5 = 245 is MODCA in ACCESS_CONTROL. It is one of four sections with a two-chip
    ''' PIC_TYPE; the others are CLIMA2, MODLUX_MODSUN and MODHT. Each of the four also has two
    ''' FW_REV_TYPE values.
    ''' </summary>
    Public Const ID_MODCA As Byte = &HF5
    ''' <summary>
    ''' &amp;HF6 = 246 is the MODANA section, whose FILE_NAME is Modar and does not equal the
    ''' display name even with case ignored. The next section, MODANAM, carries 0x84, which no
    ''' constant has.
    ''' </summary>
    Public Const ID_MODANA As Byte = &HF6
    ''' <summary>
    ''' &amp;HF7 = 247 is the MODKB section, whose FILE_NAME is the mixed-case ModKB.
    ''' </summary>
    Public Const ID_MODKB As Byte = &HF7
    ''' <summary>
    ''' &amp;HF8 = 248 is MODPQ5, the second HOTEL section after MODHT.
    ''' </summary>
    Public Const ID_MODPQ5 As Byte = &HF8
    ''' <summary>
    ''' &amp;HF9 = 249 has the display constant DFMOD, but no catalogue section.
    ''' </summary>
    Public Const ID_DFMOD As Byte = &HF9
    ''' <summary>
    ''' ID_MODV to ID_MODX64 (&amp;HFA to &amp;HFE, 250 to 254) have no display-name constant, since
    ''' that list ends at DFMOD. Code that maps a type code to a display name needs a fallback for
    ''' them.
    ''' </summary>
    Public Const ID_MODV As Byte = &HFA
    Public Const ID_MOD8 As Byte = &HFB
    Public Const ID_MOD16 As Byte = &HFC
    Public Const ID_MODX16 As Byte = &HFD
    Public Const ID_MODX64 As Byte = &HFE

    ''' <summary>
    ''' Display names, kept apart from the catalogue's NAME_MODULE and FILE_NAME values. Several
    ''' contain '/' or '-', and '/' cannot appear in a Windows file name, so these cannot be used as
    ''' file names as they stand.
    ''' </summary>
    Public Const PHXT As String = "PHXT/PHCP"
    ''' <summary>
    ''' No code constant is named ID_MOD8IA or ID_MOD32I, so display names and codes here do not
    ''' pair one to one. Mapping between them must be written out case by case, not derived from the
    ''' constant names.
    ''' </summary>
    Public Const MOD8IA As String = "MOD8I/A"
    ''' <summary>
    ''' "MOD32I" is a prefix of MOD32I/A, MOD32I/A2 and MOD32IL, so StartsWith("MOD32I") matches
    ''' four display names. An exact match is needed to pick this one.
    ''' </summary>
    Public Const MOD32I As String = "MOD32I"
    Public Const MOD32IA As String = "MOD32I/A"
    ''' <summary>
    ''' Passed to Path.Combine on Windows, where '/' is the alternate directory separator,
    ''' "MODINP2/A" would yield a folder MODINP2 holding a file A rather than one file name.
    ''' </summary>
    Public Const MODINP2A As String = "MODINP2/A"
    Public Const MODINP2C As String = "MODINP2/C"
    ''' <summary>
    ''' The identifier drops the slash: MOANI holds "MOAN/I", not "MOANI", so the constant's name
    ''' cannot be used as its text.
    ''' </summary>
    Public Const MOANI As String = "MOAN/I"
    Public Const MOANI4 As String = "MOAN/I4"
    Public Const MI420 As String = "MI420"
    ''' <summary>
    ''' VB identifiers ignore case, so MI420x4 and MI420X4 name the same constant. The string it
    ''' holds is upper case, and with the default binary compare, "MI420x4" = MI420x4 is False.
    ''' </summary>
    Public Const MI420x4 As String = "MI420X4"
    Public Const MOD4AM12 As String = "MOD4AM12"
    Public Const MOD2PT As String = "MOD2PT"
    ''' <summary>
    ''' "CLIMA" is a prefix of the CLIMA2 constant's text and of the CLIMA2 section name. The
    ''' catalogue's NAME_MODULE for that section is "CLIMA II", which neither string matches
    ''' exactly.
    ''' </summary>
    Public Const CLIMA As String = "CLIMA"
    Public Const MODCNT As String = "MODCNT"
    Public Const MODNTC As String = "MODNTC"
    Public Const MODAIT As String = "MODAIT"
    ''' <summary>
    ''' MOD4I/A and MOD4I/S differ only in their last letter; their codes are &amp;HF and &amp;H12.
    ''' </summary>
    Public Const MOD4IA As String = "MOD4I/A"
    ''' <summary>
    ''' The shown name does not follow the constant's name.
    ''' </summary>
    Public Const MODCS As String = "ARCS-C"
    ''' <summary>
    ''' "MODWRX" equals CONTATTO_MODULE_STR(0), the NAME_MODULE of the MODWRX section and the
    ''' FILE_NAME of both MODWRX sections. It is also a prefix of MODWRX2.
    ''' </summary>
    Public Const MODWRX As String = "MODWRX"
    Public Const MOD4IS As String = "MOD4I/S"
    ''' <summary>
    ''' "MODGSM3" equals no section name (MODGSM3_BUS, MODGSM3_MAIN) and no NAME_MODULE, which are
    ''' written "MODGSM III ...". It equals only the FILE_NAME and the STR_MODULE_VAL of
    ''' MODGSM3_MAIN.
    ''' </summary>
    Public Const MODGSM3 As String = "MODGSM3"
    ''' <summary>
    ''' The catalogue has no section named MOD32I/A2 or MOD32IA2, so a match by name between this
    ''' text and the catalogue finds nothing; only the code &amp;H14 links them.
    ''' </summary>
    Public Const MOD32IA2 As String = "MOD32I/A2"
    ''' <summary>
    ''' For MOD32IL, the display name, section name, NAME_MODULE and FILE_NAME are the same string.
    ''' </summary>
    Public Const MOD32IL As String = "MOD32IL"
    ''' <summary>
    ''' MOD4IT likewise has the same text as display name, section name, NAME_MODULE and FILE_NAME.
    ''' </summary>
    Public Const MOD4IT As String = "MOD4IT"
    ''' <summary>
    ''' "MODLUX" equals neither the section name MODLUX_MODSUN nor its NAME_MODULE "MODLUX/MODSUN".
    ''' It equals that section's FILE_NAME, modlux, only when case is ignored.
    ''' </summary>
    Public Const MODLUX As String = "MODLUX"
    ''' <summary>
    ''' Two display names for the same type code &amp;H21.
    ''' </summary>
    Public Const MODSUN As String = "MODSUN"
    ''' <summary>
    ''' MODMETEO equals its section name and NAME_MODULE; the FILE_NAME, Modmeteo, matches only when
    ''' case is ignored.
    ''' </summary>
    Public Const MODMETEO As String = "MODMETEO"
    Public Const MOD8R As String = "MOD8R"
    Public Const MODPNP As String = "MODPNP"
    Public Const MODREL As String = "MODREL"
    ''' <summary>
    ''' Shown as MOAN/U for code &amp;H2B; the slash again has no counterpart in the identifier.
    ''' </summary>
    Public Const MOANU As String = "MOAN/U"
    ''' <summary>
    ''' "MO420" and the MI420 constant's text differ in one letter; their codes are &amp;H2C and
    ''' &amp;H7.
    ''' </summary>
    Public Const MO420 As String = "MO420"
    Public Const MODLC As String = "MODLC"
    Public Const MOD4OUT As String = "MOD4OUT"
    ''' <summary>
    ''' The hyphen in "MOD4-4S" is allowed in Windows file names, unlike the slash, but the
    ''' identifier drops it. MOD44S and MOD44 hold "MOD4-4S" and "MOD4-4".
    ''' </summary>
    Public Const MOD44S As String = "MOD4-4S"
    Public Const MOD44R As String = "MOD4-4R"
    Public Const MOD22R As String = "MOD2-2R"
    ''' <summary>
    ''' "MOD4-4" is a prefix of "MOD4-4S" and "MOD4-4R", so only an exact comparison picks out this
    ''' name.
    ''' </summary>
    Public Const MOD44 As String = "MOD4-4"
    Public Const MOD2DM As String = "MOD2DM"
    Public Const MOD2DV As String = "MOD2DV"
    Public Const MODGSM As String = "MODGSM"
    ''' <summary>
    ''' The identifier DISPBUS holds the hyphenated text "DISP-BUS" for code &amp;H57.
    ''' </summary>
    Public Const DISPBUS As String = "DISP-BUS"
    Public Const MODIR As String = "MODIR"
    Public Const MOD8IL As String = "MOD8IL"
    Public Const MOD4DV As String = "MOD4DV"
    ''' <summary>
    ''' "MOD4DV" is a prefix of "MOD4DV2"; their codes are &amp;H5A and &amp;H5B.
    ''' </summary>
    Public Const MOD4DV2 As String = "MOD4DV2"
    ''' <summary>
    ''' The MODDMX section's NAME_MODULE equals this text; its FILE_NAME, mod-dmx, does not, even
    ''' with case ignored.
    ''' </summary>
    Public Const MODDMX As String = "MODDMX"
    Public Const MODDI As String = "MODDI"
    ''' <summary>
    ''' StartsWith("MODDALI") matches this name, MODDALI8 and both section names MODDALI8_BUS and
    ''' MODDALI8_MAIN. Only an exact match singles out the MODDALI section, whose FILE_NAME is
    ''' Mod-dali.
    ''' </summary>
    Public Const MODDALI As String = "MODDALI"
    ''' <summary>
    ''' "MODDALI8" equals neither section name exactly. It is the common prefix of MODDALI8_BUS and
    ''' MODDALI8_MAIN, whose NAME_MODULE values add " BUS CONTROLLER" and " DALI CONTROLLER".
    ''' </summary>
    Public Const MODDALI8 As String = "MODDALI8"
    ''' <summary>
    ''' "MODIGLASS" is also the start of the section name and NAME_MODULE "MODIGLASS3", which
    ''' carries code 0x92.
    ''' </summary>
    Public Const MODIGLASS As String = "MODIGLASS"
    ''' <summary>
    ''' Each SC display name equals its constant's name, so here the identifier and the text can be
    ''' used interchangeably.
    ''' </summary>
    Public Const SC00AC As String = "SC00AC"
    Public Const SC0008 As String = "SC0008"
    Public Const SC0104 As String = "SC0104"
    Public Const SC0204 As String = "SC0204"
    Public Const SC1204 As String = "SC1204"
    Public Const SC1404 As String = "SC1404"
    Public Const SC2404 As String = "SC2404"
    Public Const SC3404 As String = "SC3404"
    Public Const SC1800 As String = "SC1800"
    Public Const SC2800 As String = "SC2800"
    ''' <summary>
    ''' "FXPRO2" equals the section name and NAME_MODULE; the FILE_NAME is FXPro2, equal only when
    ''' case is ignored.
    ''' </summary>
    Public Const FXPRO2 As String = "FXPRO2"
    ''' <summary>
    ''' Paired with ID_TEST &amp;HF0 = 240, the lowest of the &amp;HFx run. No catalogue section
    ''' carries it.
    ''' </summary>
    Public Const TEST As String = "TEST"
    Public Const MODHT As String = "MODHT"
    Public Const MODTPD As String = "MODTPD"
    ''' <summary>
    ''' The MODCL section's FILE_NAME is modcl, equal to this text only when case is ignored.
    ''' </summary>
    Public Const MODCL As String = "MODCL"
    ''' <summary>
    ''' The CLIMA2 section's FILE_NAME, clima2, is lower case, so it also differs from this text
    ''' under a binary compare.
    ''' </summary>
    Public Const CLIMA2 As String = "CLIMA2"
    ''' <summary>
    ''' The MODCA section's FILE_NAME is modca, equal only when case is ignored.
    ''' </summary>
    Public Const MODCA As String = "MODCA"
    ''' <summary>
    ''' The MODANA section's FILE_NAME is Modar, which this text cannot stand for even with case
    ''' ignored.
    ''' </summary>
    Public Const MODANA As String = "MODANA"
    ''' <summary>
    ''' The MODKB section's FILE_NAME, ModKB, is mixed case.
    ''' </summary>
    Public Const MODKB As String = "MODKB"
    ''' <summary>
    ''' The MODPQ5 section's FILE_NAME, Modpq5, matches this text only when case is ignored.
    ''' </summary>
    Public Const MODPQ5 As String = "MODPQ5"
    ''' <summary>
    ''' The last display constant. ID_MODV and the codes after it have no display name.
    ''' </summary>
    Public Const DFMOD As String = "DFMOD"

    ''' <summary>
    ''' Equals BUS_TYPE=0x01, which every section in Contatto_Module carries.
    ''' </summary>
    Public Const CONTATTO_BUS As Byte = 1
    ''' <summary>
    ''' CONTATTO_TYPE_TAG (3) and CONTATTO_TAG (4) are Byte constants like CONTATTO_BUS. As Const
    ''' values they are compiled into each expression that uses them, so a change takes effect only
    ''' after every project that refers to them is rebuilt.
    ''' </summary>
    Public Const CONTATTO_TYPE_TAG As Byte = 3
    Public Const CONTATTO_TAG As Byte = 4

    ''' <summary>
    ''' The 12 group names, in the order their bracketed headers appear in Contatto_Module (indexes
    ''' 0 to 11). They are listed without brackets. After trimming, a group header and a module
    ''' header look alike, so only membership in this list or in CONTATTO_MODULE_STR tells them
    ''' apart.
    ''' </summary>
    Public CONTATTO_TYPE_MODULE_STR() As String = {"INPUT_MODULES", "OUTPUT_MODULES", "DIMMERS", "TEMPERATURE", "SENSORS", "ENERGY_MANAGEMENT", "LIGHTING_GATEWAY", _
                                                   "INTERFACES_CONTROLLERS", "ACCESS_CONTROL", "GSM", "HOTEL", "HOSPITAL"}

    ''' <summary>
    ''' The 35 section names, in the same order as the sections appear in Contatto_Module. For
    ''' example, index 8 is MOD4TP, the only entry under OUTPUT_MODULES. A new module needs an entry
    ''' here and a section there at the same position.
    ''' </summary>
    Public CONTATTO_MODULE_STR() As String = {"MODWRX", "MODWRX2", "MODIGLASS", "MODIGLASS3", "MOD32IN", "MOD4IT", "MOD32IL", "MODAM2", "MOD4TP", "MODDI", "CLIMA2", "MODCL", "MODMETEO", "MODLUX_MODSUN", _
                                              "MODLC", "MODRHT", "MODANA", "MODANAM", "MODDMX", "MODDALI", "MODDALI8_BUS", "MODDALI8_MAIN", "MCPXT_BUS", _
                                              "MCPXT_MAIN", "MCP4_BUS", "MCP4_MAIN", "FXPRO2", "WEBS", "MODCA", "MODKB", "MODGSM3_BUS", "MODGSM3_MAIN", "MODHT", "MODPQ5", "MODCSH"}

    ''' <summary>
    ''' The 16 keys, in the order every catalogue section lists them. Each section has all 16, so
    ''' index k here is the k-th key line of any section; for example, index 10 is PIC_TYPE and
    ''' index 15 is STR_BOOT_RST. Adding a key means adding it to every section in the same place.
    ''' </summary>
    Public CONTATTO_DATA_STR() As String = {"BUS_TYPE", "NAME_MODULE", "FILE_NAME", "ID_MODULE", "BUS_ID_REQ_CODE", "TYPE_CODE_MODULE", "MOD_STATUS", _
                                            "BOOT_TYPE", "FLASH_WR_BYTE", "FLASH_RD_BYTE", "PIC_TYPE", "FW_REV_TYPE", "STR_MODULE_ADD", "STR_MODULE_VAL", _
                                            "STR_BOOT_ACT", "STR_BOOT_RST"}

    ''' <summary>
    ''' The default catalogue, one array element per line in an INI-like layout: a bracketed group
    ''' header, then each module as a bracketed section header followed by its 16 KEY=value lines,
    ''' then a vbCrLf element as a separator. No separator follows the last entry.
    ''' </summary>
    Public Contatto_Module() As String = {"[INPUT_MODULES]", _
                                          vbTab & "[MODWRX]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODWRX", _
                                           vbTab & "FILE_NAME=MODWRX", _
                                           vbTab & "ID_MODULE=0x11", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F2420", _
                                           vbTab & "FW_REV_TYPE=0x1020", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODWRX2]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODWRX2", _
                                           vbTab & "FILE_NAME=MODWRX", _
                                           vbTab & "ID_MODULE=0x11", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F26K22_C", _
                                           vbTab & "FW_REV_TYPE=0x2090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODIGLASS]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODIGLASS", _
                                           vbTab & "FILE_NAME=MODIGLASS", _
                                           vbTab & "ID_MODULE=0x91", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F26K22_C", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODIGLASS3]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODIGLASS3", _
                                           vbTab & "FILE_NAME=MODIGLASS3", _
                                           vbTab & "ID_MODULE=0x92", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x01", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC16F18877_C", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MOD32IN]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MOD32IN", _
                                           vbTab & "FILE_NAME=MOD32IN", _
                                           vbTab & "ID_MODULE=0x14", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F2420", _
                                           vbTab & "FW_REV_TYPE=0x3090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MOD4IT]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MOD4IT", _
                                           vbTab & "FILE_NAME=MOD4IT", _
                                           vbTab & "ID_MODULE=0x15", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x01", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F26K22_C", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MOD32IL]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MOD32IL", _
                                           vbTab & "FILE_NAME=MOD32IL", _
                                           vbTab & "ID_MODULE=0x16", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F46K22_C", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODAM2]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODAM2", _
                                           vbTab & "FILE_NAME=MODAM2", _
                                           vbTab & "ID_MODULE=0x85", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x01", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F26K22_C", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          "[OUTPUT_MODULES]", _
                                          vbTab & "[MOD4TP]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MOD4TP", _
                                           vbTab & "FILE_NAME=MOD4TP", _
                                           vbTab & "ID_MODULE=0x82", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x00", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F46K22_C", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          "[DIMMERS]", _
                                          vbTab & "[MODDI]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODDI", _
                                           vbTab & "FILE_NAME=ModDI", _
                                           vbTab & "ID_MODULE=0x62", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x00", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F2420", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          "[TEMPERATURE]", _
                                          vbTab & "[CLIMA2]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=CLIMA II", _
                                           vbTab & "FILE_NAME=clima2", _
                                           vbTab & "ID_MODULE=0xF4", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC16F876, PIC16F886", _
                                           vbTab & "FW_REV_TYPE=0x1080, 0x8090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODCL]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODCL", _
                                           vbTab & "FILE_NAME=modcl", _
                                           vbTab & "ID_MODULE=0xF3", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC16F876", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          "[SENSORS]", _
                                          vbTab & "[MODMETEO]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODMETEO", _
                                           vbTab & "FILE_NAME=Modmeteo", _
                                           vbTab & "ID_MODULE=0x22", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F2420", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODLUX_MODSUN]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODLUX/MODSUN", _
                                           vbTab & "FILE_NAME=modlux", _
                                           vbTab & "ID_MODULE=0x21", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC16F872, PIC16F882", _
                                           vbTab & "FW_REV_TYPE=0x1080, 0x8090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODLC]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODLC", _
                                           vbTab & "FILE_NAME=modlc", _
                                           vbTab & "ID_MODULE=0x31", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F2420", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODRHT]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODRHT", _
                                           vbTab & "FILE_NAME=Modrht", _
                                           vbTab & "ID_MODULE=0x23", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F26K22_C", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          "[ENERGY_MANAGEMENT]", _
                                          vbTab & "[MODANA]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODANA", _
                                           vbTab & "FILE_NAME=Modar", _
                                           vbTab & "ID_MODULE=0xF6", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F2420", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODANAM]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODANAM", _
                                           vbTab & "FILE_NAME=MODANAM", _
                                           vbTab & "ID_MODULE=0x84", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F26K22_C", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          "[LIGHTING_GATEWAY]", _
                                          vbTab & "[MODDMX]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODDMX", _
                                           vbTab & "FILE_NAME=mod-dmx", _
                                           vbTab & "ID_MODULE=0x61", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x00", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F2420", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODDALI]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODDALI", _
                                           vbTab & "FILE_NAME=Mod-dali", _
                                           vbTab & "ID_MODULE=0x81", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x00", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F2420", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODDALI8_BUS]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODDALI8 BUS CONTROLLER", _
                                           vbTab & "FILE_NAME=Phdali8", _
                                           vbTab & "ID_MODULE=0x83", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x00", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F26K22_C", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODDALI8_MAIN]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODDALI8 DALI CONTROLLER", _
                                           vbTab & "FILE_NAME=Mod-dali8", _
                                           vbTab & "ID_MODULE=0x83", _
                                           "   BUS_ID_REQ_CODE=0x5D", _
                                           "   TYPE_CODE_MODULE=0x00", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F46K22_C", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x3CAAC355", _
                                           "   STR_BOOT_RST=0xAA3C55C3", vbCrLf, _
                                          "[INTERFACES_CONTROLLERS]", _
                                          vbTab & "[MCPXT_BUS]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MCPXT BUS CONTROLLER", _
                                           vbTab & "FILE_NAME=phxt", _
                                           vbTab & "ID_MODULE=0x01", _
                                           "   BUS_ID_REQ_CODE=0x00", _
                                           "   TYPE_CODE_MODULE=0x02", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC16F876", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MCPXT_MAIN]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MCPXT MAIN CONTROLLER", _
                                           vbTab & "FILE_NAME=McpXT", _
                                           vbTab & "ID_MODULE=0x01", _
                                           "   BUS_ID_REQ_CODE=0x00", _
                                           "   TYPE_CODE_MODULE=0x02", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0080", _
                                           "   FLASH_RD_BYTE=0x0100", _
                                           vbTab & "PIC_TYPE=DSPIC30F6014", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MCP4_BUS]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MCP4 BUS CONTROLLER", _
                                           vbTab & "FILE_NAME=PhM4", _
                                           vbTab & "ID_MODULE=0x01", _
                                           "   BUS_ID_REQ_CODE=0x00", _
                                           "   TYPE_CODE_MODULE=0x02", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F26K22", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MCP4_MAIN]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MCP4 MAIN CONTROLLER", _
                                           vbTab & "FILE_NAME=Mcp4", _
                                           vbTab & "ID_MODULE=0x01", _
                                           "   BUS_ID_REQ_CODE=0x00", _
                                           "   TYPE_CODE_MODULE=0x02", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0080", _
                                           "   FLASH_RD_BYTE=0x0100", _
                                           vbTab & "PIC_TYPE=PIC24EP512GU810", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[FXPRO2]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=FXPRO2", _
                                           vbTab & "FILE_NAME=FXPro2", _
                                           vbTab & "ID_MODULE=0xEF", _
                                           "   BUS_ID_REQ_CODE=0x00", _
                                           "   TYPE_CODE_MODULE=0x02", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0040", _
                                           "   FLASH_RD_BYTE=0x0040", _
                                           vbTab & "PIC_TYPE=PIC18F8722", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                           vbTab & "[WEBS]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=WEBS", _
                                           vbTab & "FILE_NAME=webs", _
                                           vbTab & "ID_MODULE=0x00", _
                                           "   BUS_ID_REQ_CODE=0x00", _
                                           "   TYPE_CODE_MODULE=0x03", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0080", _
                                           "   FLASH_RD_BYTE=0x0100", _
                                           vbTab & "PIC_TYPE=PIC32MX460F512L", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          "[ACCESS_CONTROL]", _
                                          vbTab & "[MODCA]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODCA", _
                                           vbTab & "FILE_NAME=modca", _
                                           vbTab & "ID_MODULE=0xF5", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC16F876, PIC16F886", _
                                           vbTab & "FW_REV_TYPE=0x1080, 0x8090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODKB]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODKB", _
                                           vbTab & "FILE_NAME=ModKB", _
                                           vbTab & "ID_MODULE=0xF7", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F2420", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          "[GSM]", _
                                          vbTab & "[MODGSM3_BUS]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODGSM III BUS CONTROLLER", _
                                           vbTab & "FILE_NAME=PhGsm", _
                                           vbTab & "ID_MODULE=0x13", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F2420", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          vbTab & "[MODGSM3_MAIN]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODGSM III MAIN CONTROLLER", _
                                           vbTab & "FILE_NAME=MODGSM3", _
                                           vbTab & "ID_MODULE=0x13", _
                                           "   BUS_ID_REQ_CODE=0x00", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x82", _
                                           "   FLASH_WR_BYTE=0x0080", _
                                           "   FLASH_RD_BYTE=0x0100", _
                                           vbTab & "PIC_TYPE=PIC24FJ256GB108", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x001FB2", _
                                           "   STR_MODULE_VAL=MODGSM3", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          "[HOTEL]", _
                                          vbTab & "[MODHT]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODHT", _
                                           vbTab & "FILE_NAME=modht", _
                                           vbTab & "ID_MODULE=0xF1", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC16F876, PIC16F886", _
                                           vbTab & "FW_REV_TYPE=0x1080, 0x8099", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                           vbTab & "[MODPQ5]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODPQ5", _
                                           vbTab & "FILE_NAME=Modpq5", _
                                           vbTab & "ID_MODULE=0xF8", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F2420", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C", vbCrLf, _
                                          "[HOSPITAL]", _
                                          vbTab & "[MODCSH]", _
                                           "   BUS_TYPE=0x01", _
                                           vbTab & "NAME_MODULE=MODCSH", _
                                           vbTab & "FILE_NAME=ModCSH", _
                                           vbTab & "ID_MODULE=0x32", _
                                           "   BUS_ID_REQ_CODE=0x5F", _
                                           "   TYPE_CODE_MODULE=0x01", _
                                           "   MOD_STATUS=0x00", _
                                           "   BOOT_TYPE=0x80", _
                                           "   FLASH_WR_BYTE=0x0008", _
                                           "   FLASH_RD_BYTE=0x0008", _
                                           vbTab & "PIC_TYPE=PIC18F2420", _
                                           vbTab & "FW_REV_TYPE=0x1090", _
                                           "   STR_MODULE_ADD=0x000000", _
                                           "   STR_MODULE_VAL=", _
                                           "   STR_BOOT_ACT=0x55AA3CC3", _
                                           "   STR_BOOT_RST=0xAA55C33C"}

#End Region

End Module
