' Holds, for each supported PIC microcontroller, the configuration (fuse) addresses it has and the
' named fields in each, as plain string tables gathered into one list. Every table is an n-by-2
' string array: row 0 pairs a hex identifier code with the device name, and each later row pairs a
' configuration address, written as hex text with a 0x prefix, with a comma-separated list of
' field names. Pic_Fuse collects all the tables so callers can walk the devices by position, and
' it has to be built after the tables it holds.
Imports Microsoft.VisualBasic.FileIO

Module mod_PIC_Fuse
    ''' <summary>
    ''' One configuration word at 0x2007 (8199 decimal) carries all eight fields, so this table has
    ''' GetLength(0) = 2 and GetLength(1) = 2. Reaching the address as a number means parsing the
    ''' hex text, prefix included.
    ''' </summary>
    Public Fuse_PIC16F872(,) As String = {
        {"0x0100", "PIC16F872"},
        {"0x2007", "FOSC, WDTE, PWRTE, CP, BOREN, LVP, CPD, WRT"}
    }
    Public Fuse_PIC16F873(,) As String = {
        {"0x0101", "PIC16F873"},
        {"0x2007", "FOSC, WDTE, PWRTE, CP, BOREN, LVP, CPD, WRT"}
    }
    Public Fuse_PIC16F876(,) As String = {
        {"0x0102", "PIC16F876"},
        {"0x2007", "FOSC, WDTE, PWRTE, CP, BOREN, LVP, CPD, WRT"}
    }
    ''' <summary>
    ''' Two configuration words make GetLength(0) = 3. The second word, 0x2008, lists only BOR4V and
    ''' WRT.
    ''' </summary>
    Public Fuse_PIC16F882(,) As String = {
        {"0x0103", "PIC16F882"},
        {"0x2007", "FOSC, WDTE, PWRTE, MCLRE, CP, CPD, BOREN, IESO, FCMEN, LVP, DEBUG"},
        {"0x2008", "BOR4V, WRT"}
    }
    Public Fuse_PIC16F886(,) As String = {
        {"0x0104", "PIC16F886"},
        {"0x2007", "FOSC, WDTE, PWRTE, MCLRE, CP, CPD, BOREN, IESO, FCMEN, LVP, DEBUG"},
        {"0x2008", "BOR4V, WRT"}
    }

    ''' <summary>
    ''' Addresses 0x8007 to 0x800B are five consecutive words with one row each. Each field list is
    ''' a single string, so getting the separate names takes a split on the comma and a trim of the
    ''' space after it.
    ''' </summary>
    Public Fuse_PIC16F18875(,) As String = {
        {"0x0105", "PIC16F18875"},
        {"0x8007", "FEXTOSC, RSTOSC, CLKOUTEN, CSWEN, FCMEN"},
        {"0x8008", "MCLRE, PWRTE, LPBOREN, BOREN, BORV, ZCDDIS, PPS1WAY, STVREN, DEBUG"},
        {"0x8009", "WDTCPS, WDTE, WDTCWS, WDTCCS"},
        {"0x800A", "WRT, SCANE, LVP"},
        {"0x800B", "CP, CPD"}
    }
    Public Fuse_PIC16F18877(,) As String = {
        {"0x0106", "PIC16F18877"},
        {"0x8007", "FEXTOSC, RSTOSC, CLKOUTEN, CSWEN, FCMEN"},
        {"0x8008", "MCLRE, PWRTE, LPBOREN, BOREN, BORV, ZCDDIS, PPS1WAY, STVREN, DEBUG"},
        {"0x8009", "WDTCPS, WDTE, WDTCWS, WDTCCS"},
        {"0x800A", "WRT, SCANE, LVP"},
        {"0x800B", "CP, CPD"}
    }

    ''' <summary>
    ''' The configuration rows repeat the PIC16F18877 table exactly, and only row 0 differs, so the
    ''' address rows alone cannot tell the two apart.
    ''' </summary>
    Public Fuse_PIC16F18877_C(,) As String = {
        {"0x0107", "PIC16F18877_C"},
        {"0x8007", "FEXTOSC, RSTOSC, CLKOUTEN, CSWEN, FCMEN"},
        {"0x8008", "MCLRE, PWRTE, LPBOREN, BOREN, BORV, ZCDDIS, PPS1WAY, STVREN, DEBUG"},
        {"0x8009", "WDTCPS, WDTE, WDTCWS, WDTCCS"},
        {"0x800A", "WRT, SCANE, LVP"},
        {"0x800B", "CP, CPD"}
    }

    ''' <summary>
    ''' PIC18 configuration is listed per byte, and the bytes at 0x300000, 0x300004 and 0x300007
    ''' have no row. That leaves 11 rows from 0x300001 (3145729 decimal) to 0x30000D that are not a
    ''' contiguous range.
    ''' </summary>
    Public Fuse_PIC18F2420(,) As String = {
        {"0x0200", "PIC18F2420"},
        {"0x300001", "OSC, FCMEN, IESO"},
        {"0x300002", "PWRT, BOREN, BORV"},
        {"0x300003", "WDT, WDTPS"},
        {"0x300005", "CCP2MX, PBADEN, LPT1OSC, MCLRE"},
        {"0x300006", "STVREN, LVP, XINST"},
        {"0x300008", "CP0, CP1"},
        {"0x300009", "CPB, CPD"},
        {"0x30000A", "WRT0, WRT1"},
        {"0x30000B", "WRTC, WRTB, WRTD"},
        {"0x30000C", "EBTR0, EBTR1"},
        {"0x30000D", "EBTRB"}
    }
    ''' <summary>
    ''' The address set matches PIC18F2420, but the code-protect, write-protect and table-read rows
    ''' each name four block fields instead of two.
    ''' </summary>
    Public Fuse_PIC18F26K22(,) As String = {
        {"0x0201", "PIC18F26K22"},
        {"0x300001", "FOSC, PLLCFG, PRICLKEN, FCMEN, IESO"},
        {"0x300002", "PWRTEN, BOREN, BORV"},
        {"0x300003", "WDTEN, WDTPS"},
        {"0x300005", "CCP2MX, PBADEN, CCP3MX, HFOFST, T3CMX, P2BMX, MCLRE"},
        {"0x300006", "STVREN, LVP, XINST"},
        {"0x300008", "CP0, CP1, CP2, CP3"},
        {"0x300009", "CPB, CPD"},
        {"0x30000A", "WRT0, WRT1, WRT2, WRT3"},
        {"0x30000B", "WRTC, WRTB, WRTD"},
        {"0x30000C", "EBTR0, EBTR1, EBTR2, EBTR3"},
        {"0x30000D", "EBTRB"}
    }
    Public Fuse_PIC18F26K22_C(,) As String = {
    {"0x0202", "PIC18F26K22_C"},
    {"0x300001", "FOSC, PLLCFG, PRICLKEN, FCMEN, IESO"},
    {"0x300002", "PWRTEN, BOREN, BORV"},
    {"0x300003", "WDTEN, WDTPS"},
    {"0x300005", "CCP2MX, PBADEN, CCP3MX, HFOFST, T3CMX, P2BMX, MCLRE"},
    {"0x300006", "STVREN, LVP, XINST"},
    {"0x300008", "CP0, CP1, CP2, CP3"},
    {"0x300009", "CPB, CPD"},
    {"0x30000A", "WRT0, WRT1, WRT2, WRT3"},
    {"0x30000B", "WRTC, WRTB, WRTD"},
    {"0x30000C", "EBTR0, EBTR1, EBTR2, EBTR3"},
    {"0x30000D", "EBTRB"}
}

    ''' <summary>
    ''' This table sits in Pic_Fuse after PIC18F26K22_C, so its position in the list follows its
    ''' row-0 code, 0x0203, coming after 0x0202.
    ''' </summary>
    Public Fuse_PIC18F13K22(,) As String = {
        {"0x0203", "PIC18F13K22"},
        {"0x300001", "FOSC, PLL_EN, PCLKEN, FCMEN, IESO"},
        {"0x300002", "PWRTEN, BOREN, BORV"},
        {"0x300003", "WDTEN, WDTPS"},
        {"0x300005", "HFOFST, MCLRE"},
        {"0x300006", "STVREN, LVP, BBSIZ, XINST"},
        {"0x300008", "CP0, CP1"},
        {"0x300009", "CPB, CPD"},
        {"0x30000A", "WRT0, WRT1"},
        {"0x30000B", "WRTC, WRTB, WRTD"},
        {"0x30000C", "EBTR0, EBTR1"},
        {"0x30000D", "EBTRB"}
    }

    ''' <summary>
    ''' Apart from row 0, every row matches PIC18F26K22.
    ''' </summary>
    Public Fuse_PIC18F46K22(,) As String = {
    {"0x0204", "PIC18F46K22"},
    {"0x300001", "FOSC, PLLCFG, PRICLKEN, FCMEN, IESO"},
    {"0x300002", "PWRTEN, BOREN, BORV"},
    {"0x300003", "WDTEN, WDTPS"},
    {"0x300005", "CCP2MX, PBADEN, CCP3MX, HFOFST, T3CMX, P2BMX, MCLRE"},
    {"0x300006", "STVREN, LVP, XINST"},
    {"0x300008", "CP0, CP1, CP2, CP3"},
    {"0x300009", "CPB, CPD"},
    {"0x30000A", "WRT0, WRT1, WRT2, WRT3"},
    {"0x30000B", "WRTC, WRTB, WRTD"},
    {"0x30000C", "EBTR0, EBTR1, EBTR2, EBTR3"},
    {"0x30000D", "EBTRB"}
}
    Public Fuse_PIC18F46K22_C(,) As String = {
    {"0x0204", "PIC18F46K22_C"},
    {"0x300001", "FOSC, PLLCFG, PRICLKEN, FCMEN, IESO"},
    {"0x300002", "PWRTEN, BOREN, BORV"},
    {"0x300003", "WDTEN, WDTPS"},
    {"0x300005", "CCP2MX, PBADEN, CCP3MX, HFOFST, T3CMX, P2BMX, MCLRE"},
    {"0x300006", "STVREN, LVP, XINST"},
    {"0x300008", "CP0, CP1, CP2, CP3"},
    {"0x300009", "CPB, CPD"},
    {"0x30000A", "WRT0, WRT1, WRT2, WRT3"},
    {"0x30000B", "WRTC, WRTB, WRTD"},
    {"0x30000C", "EBTR0, EBTR1, EBTR2, EBTR3"},
    {"0x30000D", "EBTRB"}
}

    ''' <summary>
    ''' The block-protection rows name eight fields each (CP0 to CP7, and so on), the most of any
    ''' table here.
    ''' </summary>
    Public Fuse_PIC18F8722(,) As String = {
    {"0x0220", "PIC18F8722"},
    {"0x300001", "OSC, FCMEN, IESO"},
    {"0x300002", "PWRT, BOREN, BORV"},
    {"0x300003", "WDT, WDTPS"},
    {"0x300005", "CCP2MX, ECCPMX, LPT1OSC, MCLRE"},
    {"0x300006", "STVREN, LVP, BBSIZ, XINST"},
    {"0x300008", "CP0, CP1, CP2, CP3, CP4, CP5, CP6, CP7"},
    {"0x300009", "CPB, CPD"},
    {"0x30000A", "WRT0, WRT1, WRT2, WRT3, WRT4, WRT5, WRT6, WRT7"},
    {"0x30000B", "WRTC, WRTB, WRTD"},
    {"0x30000C", "EBTR0, EBTR1, EBTR2, EBTR3, EBTR4, EBTR5, EBTR6, EBTR7"},
    {"0x30000D", "EBTRB"}
}

    ''' <summary>
    ''' PIC24 addresses step by 2: three rows, 0x02ABFA to 0x02ABFE.
    ''' </summary>
    Public Fuse_PIC24FJ256GB108(,) As String = {
        {"0x0300", "PIC24FJ256GB108"},
        {"0x02ABFA", "WPFP, WPDIS, WPCFG, WPEND"},
        {"0x02ABFC", "POSCMOD, DISUVREG, IOL1WAY, OSCIOFNC, FCKSM, FNOSC, PLL_96MHZ, PLLDIV, IESO"},
        {"0x02ABFE", "WDTPS, FWPSA, WINDIS, FWDTEN, ICS, GWRP, GCP, JTAGEN"}
    }

    ''' <summary>
    ''' Seven rows from 0xF80004 to 0xF80010 step by 2 with no gaps.
    ''' </summary>
    Public Fuse_PIC24EP512GU810(,) As String = {
        {"0x0301", "PIC24EP512GU810"},
        {"0xF80004", "GWRP, GSS, GSSK"},
        {"0xF80006", "FNOSC, IESO"},
        {"0xF80008", "POSCMD, OSCIOFNC, IOL1WAY, FCKSM"},
        {"0xF8000A", "WDTPOST, WDTPRE, PLLKEN, WINDIS, FWDTEN"},
        {"0xF8000C", "FPWRT, BOREN, ALTI2C1, ALTI2C2"},
        {"0xF8000E", "ICS, RSTPRI, JTAGEN"},
        {"0xF80010", "AWRP, APL, APLK"}
    }
    ''' <summary>
    ''' The addresses jump from 0xF80004 to 0xF8000A, so the step between rows is not constant.
    ''' </summary>
    Public Fuse_dsPIC30F6014(,) As String = {
        {"0x0400", "DSPIC30F6014"},
        {"0xF80000", "FPR, FOS, FCKSMEN"},
        {"0xF80002", "FWPSB, FWPSA, WDT"},
        {"0xF80004", "FPWRT, BODENV, BOREN, MCLRE"},
        {"0xF8000A", "GWRP, GCP"},
        {"0xF8000C", "ICS"}
    }
    ''' <summary>
    ''' Addresses step by 4. The highest, 0x1FC02FFC, is 532688892 decimal, which still fits a
    ''' signed 32-bit Integer.
    ''' </summary>
    Public Fuse_PIC32MX460F512L(,) As String = {
        {"0x0500", "PIC32MX460F512L"},
        {"0x1FC02FF4", "FPLLIDIV, FPLLMUL, UPLLIDIV, UPLLEN, FPLLODIV"},
        {"0x1FC02FF8", "FNOSC, FSOSCEN, IESO, POSCMOD, OSCIOFNC, FPBDIV, FCKSM, WDTPS, FWDTEN"},
        {"0x1FC02FFC", "DEBUG, ICESEL, PWP, BWP, CP"}
    }

    ''' <summary>
    ''' Declared after every table because module field initializers run in source order, and any
    ''' table declared later would land here as Nothing. The 19 elements are the same array objects
    ''' as the fields, not copies, so a change made through either is seen through both. Each
    ''' element comes back typed as System.Array and needs a cast to String(,) before two-subscript
    ''' indexing. An element's position here is separate from the code in its row 0.
    ''' </summary>
    Public Pic_Fuse() As System.Array = New System.Array() {Fuse_PIC16F872, Fuse_PIC16F873, Fuse_PIC16F876,
                                                            Fuse_PIC16F882, Fuse_PIC16F886,
                                                            Fuse_PIC16F18875, Fuse_PIC16F18877, Fuse_PIC16F18877_C,
                                                            Fuse_PIC18F2420, Fuse_PIC18F26K22, Fuse_PIC18F26K22_C, Fuse_PIC18F13K22,
                                                            Fuse_PIC18F46K22, Fuse_PIC18F46K22_C, Fuse_PIC18F8722,
                                                            Fuse_PIC24FJ256GB108, Fuse_PIC24EP512GU810,
                                                            Fuse_dsPIC30F6014,
                                                            Fuse_PIC32MX460F512L}

End Module
