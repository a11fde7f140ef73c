Module modCommon

    ' ********************************************************************************
    ' Costanti      
    ' ********************************************************************************
     Public Const PROD_NAME As String = "BDTools"
    ''' <summary>
    ''' 64 and 256 bytes, the two eeprom sizes named in the ID_NULL note.
    ''' </summary>
    Public Const EESIZE72 As Integer = 64
    Public Const EESIZE76 As Integer = 256

    Public Const IS_INP As Integer = 0
    Public Const IS_OUT As Integer = 1
    Public Const IS_VIRT As Integer = 2
    Public Const IS_DFCK As Integer = 3
    Public Const IS_DFCC As Integer = 4

    ' Tipi di equazione riconosciuti
    Public Const EQU_EXTENDED As Byte = &H80
    ''' <summary>
    ''' The equation types follow EQU_EXTENDED in sequence, &amp;H81 to &amp;H87, and all have the
    ''' high bit set.
    ''' </summary>
    Public Const EQU_LOGIC As Byte = &H81
    Public Const EQU_TOGGLE As Byte = &H82
    Public Const EQU_DIMMER As Byte = &H83
    Public Const EQU_SHUTTER As Byte = &H84
    Public Const EQU_TIMER As Byte = &H85
    Public Const EQU_CLOCK As Byte = &H86
    Public Const EQU_THRESHOLD As Byte = &H87
  
    Public TextSelect As Boolean

    ' Partizione in zone della non volatile dei moduli
    ' Le costanti sono definite in base al file UCFG952.inc
    Public Const ID_NONE As Byte = &H0 ' identificatore non specificato
    ''' <summary>
    ''' Shares 0 with ID_NONE, so "no identifier" and this test version cannot be told apart by
    ''' value.
    ''' </summary>
    Public Const ID_NULL As Byte = &H0 ' versione collaudo (senza eeprom da 64 o 256 byte)
    ' (Byte 0-8; selector 128; scope 3)
    Public Const ID_COMMAND As Byte = &H1 ' identificatore modulo sequencer
    ' (Byte 9-13; selector 128; scope 3)
    Public Const ID_TEST As Byte = &H1 ' versione test (eeprom da 64 byte)
    ' (Byte 14-255; selector 128; scope 3)
    Public Const ID_DFDIN16 As Byte = &H10
    ''' <summary>
    ''' Same value as ID_DFDIN16 and as the category ID_DIGINP. In the same way ID_DFOX16 equals
    ''' ID_DFDOUT16 and ID_DIGOUT.
    ''' </summary>
    Public Const ID_DFIX16 As Byte = &H10 ' (Byte 0-59; selector 128; scope 3)
    Public Const ID_DFDOUT16 As Byte = &H20
    Public Const ID_DFOX16 As Byte = &H20 ' (Byte 60-119; selector 128; scope 3)
    Public Const ID_DFAIN16 As Byte = &H30 ' (Byte 120-179; selector 128; scope 3)
    Public Const ID_DFAOUT16 As Byte = &H40 ' (Byte 180-239; selector 128; scope 3)
    Public Const ID_TEXT As Byte = &H50 ' Text (con 64 caratteri) (Byte 0-63; selector 128; scope 4)
    Public Const ID_MAP As Byte = &H60 ' Map (Byte 64-???; selector 128; scope 2)
    Public Const ID_DFCPV As Byte = &H70 ' DFCP variabili (Byte 0-?; selector 127; scope 3)
    Public Const ID_DFCPR As Byte = &H80 ' DFCP ricette (Byte 0-?; selector 127; scope 1)
    Public Const ID_SCENE As Byte = &H90 ' Scene (Byte 0-?; selector XXX; scope 4)
    Public Const ID_NOP As Byte = &HA0 ' Nop (Byte 0-?; selector XXX; scope 4)
    Public Const ID_WORD As Byte = &HB0 ' Word (Byte 0-?; selector XXX; scope 4)
    Public Const ID_EVENT As Byte = &HC0 ' Event (Byte 0-?; selector XXX; scope 4)
    Public Const ID_CLEVHB As Byte = &HD0 ' Condizione livello (Byte 0-?; selector 005; scope 3)
    Public Const ID_DFH As Byte = &HE0 ' Valori di default features (Byte 0-?; code >= 224; scope 2)
    Public Const ID_DFAPP As Byte = &HF0 ' Applicazioni moduli (Byte 0-?; code >= 240; scope 2)

    ''' <summary>
    ''' The module IDs below are grouped by their low nibble (x1, x2, x3, x4, x5, x8, x9, xA, xF).
    ''' </summary>
    Public Const ID_DF4I As Byte = &H41
    Public Const ID_DF16I As Byte = &H61
    Public Const ID_DFCK3 As Byte = &H71
    Public Const ID_ARCS As Byte = &H81
    Public Const ID_DF8I As Byte = &H91
    Public Const ID_DFWRX As Byte = &HA1
    Public Const ID_DF2R As Byte = &H22
    Public Const ID_DF4R As Byte = &H42
    Public Const ID_DF4RP As Byte = &H52
    Public Const ID_DF4RPI As Byte = &H82
    Public Const ID_DFDM As Byte = &H13
    Public Const ID_DFDT As Byte = &H23
    Public Const ID_DFDI As Byte = &H33
    Public Const ID_DFDI2 As Byte = &H43
    Public Const ID_DFDI2B As Byte = &H53
    Public Const ID_DFART As Byte = &H83
    Public Const ID_DFDMX As Byte = &H93
    Public Const ID_DFDALI As Byte = &HA3
    Public Const ID_DF4DVn As Byte = &HD3
    Public Const ID_DF4DV As Byte = &HE3
    Public Const ID_DFDV As Byte = &HF3
    Public Const ID_DFTP As Byte = &H24
    Public Const ID_DFTR As Byte = &H34
    Public Const ID_DFTPI As Byte = &H44
    Public Const ID_DFIR As Byte = &H15
    Public Const ID_DF4IV As Byte = &H45
    Public Const ID_DFGSM As Byte = &H55
    Public Const ID_DF4IL As Byte = &H75
    Public Const ID_DF8IL As Byte = &H85
    Public Const ID_DFBR88 As Byte = &H95
    Public Const ID_DFGSM3 As Byte = &HA5
    Public Const ID_DF8IT As Byte = &HB5
    Public Const ID_DF8ITT As Byte = &HC5
    Public Const ID_DF8ITA As Byte = &HD5
    Public Const ID_DFTA As Byte = &H18
    Public Const ID_DFTE As Byte = &H28
    Public Const ID_DFAI As Byte = &H88
    Public Const ID_DFRHT As Byte = &HE8
    Public Const ID_DFLUX As Byte = &HF8

    Public Const ID_DFLSD As Byte = &H19 ' per lampada relè
    Public Const ID_DFLSA As Byte = &H29 ' per lampada analogica

    Public Const ID_DFCAP6 As Byte = &H39
    Public Const ID_DFCC2O As Byte = &H49
    Public Const ID_DFTZD As Byte = &H59
    Public Const ID_DFTZA As Byte = &H69
    Public Const ID_DFANAI As Byte = &H79
    Public Const ID_DFANAO As Byte = &H89
    Public Const ID_DFCTA As Byte = &H99
    Public Const ID_DFCC2I As Byte = &HB9
    Public Const ID_DFIGLASS As Byte = &HD9

    Public Const ID_DF8RIT As Byte = &H0A
    Public Const ID_DF8RITS As Byte = &H1A
    Public Const ID_DF8RITT As Byte = &H2A
    Public Const ID_DF8RITA As Byte = &H3A
    Public Const ID_DF4RI As Byte = &H4A
    Public Const ID_DF4RIS As Byte = &H5A ' per DL1

    Public Const ID_DFCK As Byte = &H0F
    Public Const ID_DFRS As Byte = &H1F
    Public Const ID_DFTS As Byte = &H2F
    Public Const ID_DFCL As Byte = &H3F
    Public Const ID_DFSC As Byte = &H4F
    Public Const ID_DFCC As Byte = &H5F
    Public Const ID_DFTOUCH As Byte = &H6F
    Public Const ID_DFCP As Byte = &H7F
    Public Const ID_DFPRO As Byte = &H8F

    Public Const ID_DFCTD As Byte = &H9F
    Public Const ID_DFMETEO As Byte = &HBF

    Public Const ID_DFSPY As Byte = &HCF
    Public Const ID_DFWEB As Byte = &HDF

    Public Const ID_DFUSB As Byte = &HEF

    ''' <summary>
    ''' &amp;HF is the low nibble shared by the IDs from ID_DFCK to ID_DFUSB.
    ''' </summary>
    Public Const ID_MODTYPE As Byte = &HF
    Public Const ID_FF As Byte = &HFF

    ' Categorie di moduli
    Public Const ID_DIGINP As Byte = &H10
    ''' <summary>
    ''' The categories reuse &amp;H10-&amp;H40, the same values as the four 16-channel IDs.
    ''' </summary>
    Public Const ID_DIGOUT As Byte = &H20
    Public Const ID_ANAINP As Byte = &H30
    Public Const ID_ANAOUT As Byte = &H40


    ' Tabella delle frame usate nella comunicazione tra il programma e i moduli
    ' RC.COMMAND.VPWMTBE_GENERIC     &H00    VPWM - Generic
    Public Const VPWMTBE_GENERIC As Byte = &H0
    ' RC.COMMAND.VPWMTBE_CONFIGURE   &H01    VPWM - Configure
    Public Const VPWMTBE_CONFIGURE As Byte = &H1
    ' RC.COMMAND.VPWMTBE_SETOUT      &H10    VPWM - SetOut
    Public Const VPWMTBE_SETOUT As Byte = &H10
    ' RC.COMMAND.VPWMTBE_SETOUTLOW   &H12    VPWM - SetOutLow
    Public Const VPWMTBE_SETOUTLOW As Byte = &H12
    ' RC.COMMAND.VPWMTBE_SETOUTHIGH  &H13    VPWM - SetOutHigh
    Public Const VPWMTBE_SETOUTHIGH As Byte = &H13
    ' RC.COMMAND.VPWMTBE_TX3         &H20    VPWM - Tx3
    Public Const VPWMTBE_TX3 As Byte = &H20
    ' RC.COMMAND.VPWMTBE_SELFPOLLING &H23    VPWM - SelfPolling
    Public Const VPWMTBE_SELFPOLLING As Byte = &H23
    ' RC.COMMAND.VPWMTBE_SYSTEMDATE  &H2E    VPWM - SystemDate
    Public Const VPWMTBE_SYSTEMDATE As Byte = &H2E
    ' RC.COMMAND.VPWMTBE_SYSTEMTIME  &H2F    VPWM - SystemTime
    Public Const VPWMTBE_SYSTEMTIME As Byte = &H2F
    ' RC.COMMAND.VPWMTBE_DRQIN       &H30    VPWM - DrqInSend
    Public Const VPWMTBE_DRQIN As Byte = &H30
    ' RC.COMMAND.VPWMTBE_DRQOUT      &H31    VPWM - DrqOutSend
    Public Const VPWMTBE_DRQOUT As Byte = &H31
    ' RC.COMMAND.VPWMTBE_DRQDFCC     &H33    VPWM - DrqDfccSend (userlevel>=15)
    Public Const VPWMTBE_DRQDFCC As Byte = &H33
    ' RC.COMMAND.VPWMTBE_DFCKXRD     &H42    VPWM - DfckXRd
    Public Const VPWMTBE_DFCKXRD As Byte = &H42
    ' RC.COMMAND.VPWMTBE_DFCKXWR     &H45    VPWM - DfckXWr
    Public Const VPWMTBE_DFCKXWR As Byte = &H45
    ' RC.COMMAND.VPWMTBE_DFINXRD     &H46    VPWM - DfInXRd
    Public Const VPWMTBE_DFINXRD As Byte = &H46
    ' RC.COMMAND.VPWMTBE_DFINXWR     &H47    VPWM - DfInXWr
    Public Const VPWMTBE_DFINXWR As Byte = &H47
    ' RC.COMMAND.VPWMTBE_DFOUTXRD    &H48    VPWM - DfOutXRd
    Public Const VPWMTBE_DFOUTXRD As Byte = &H48
    ' RC.COMMAND.VPWMTBE_DFOUTXWR    &H49    VPWM - DfOutXWr
    Public Const VPWMTBE_DFOUTXWR As Byte = &H49
    ' RC.COMMAND.VPWMTBE_DFCLXRD     &H4C    VPWM - DfClXRd
    Public Const VPWMTBE_DFCLXRD As Byte = &H4C
    ' RC.COMMAND.VPWMTBE_DFCLXWR     &H4D    VPWM - DfClXWr
    Public Const VPWMTBE_DFCLXWR As Byte = &H4D
    ' RC.COMMAND.VPWMTBE_DFINRDRAM   &H50    VPWM - DfInRdRam
    Public Const VPWMTBE_DFINRDRAM As Byte = &H50
    ' RC.COMMAND.VPWMTBE_DFOUTRDRAM  &H51    VPWM - DfOutRdRam
    Public Const VPWMTBE_DFOUTRDRAM As Byte = &H51
    ' RC.COMMAND.VPWMTBE_DFCKRDRAM   &H52    VPWM - DfCkRdRam
    Public Const VPWMTBE_DFCKRDRAM As Byte = &H52
    ' RC.COMMAND.VPWMTBE_DFCCRDRAM   &H53    VPWM - DfCcRdRam
    Public Const VPWMTBE_DFCCRDRAM As Byte = &H53

    ' RC.COMMAND.VPWMTBE_DFCCWRRAM   &H54    VPWM - DfCcWrRam
    Public Const VPWMTBE_DFCCWRRAM As Byte = &H54
    ' RC.COMMAND.VPWMTBE_DFCKWRRAM   &H55    VPWM - DfCkWrRam
    Public Const VPWMTBE_DFCKWRRAM As Byte = &H55
    ' RC.COMMAND.VPWMTBE_DFINWRRAML  &H56    VPWM - DfInWrRamL [100]
    Public Const VPWMTBE_DFINWRRAML As Byte = &H56
    ' RC.COMMAND.VPWMTBE_DFOUTWRRAML &H57    VPWM - DfOutWrRamL
    Public Const VPWMTBE_DFOUTWRRAML As Byte = &H57
    ' RC.COMMAND.VPWMTBE_DFINWRRAMH  &H58    VPWM - DfInWrRamH
    Public Const VPWMTBE_DFINWRRAMH As Byte = &H58
    ' RC.COMMAND.VPWMTBE_DFOUTWRRAMH &H59    VPWM - DfOutWrRamH
    Public Const VPWMTBE_DFOUTWRRAMH As Byte = &H59

    ' RC.COMMAND.VPWMTBE_DFINRDRAM18   &H5A    VPWM - DfInRdRam18
    Public Const VPWMTBE_DFINRDRAM18 As Byte = &H5A
    ' RC.COMMAND.VPWMTBE_DFINWRRAM18   &H5B    VPWM - DfInWrRam18
    Public Const VPWMTBE_DFINWRRAM18 As Byte = &H5B

    ' RC.COMMAND.VPWMTBE_DFCLRDRAM   &H5C    VPWM - DfClRdRam
    Public Const VPWMTBE_DFCLRDRAM As Byte = &H5C
    ' RC.COMMAND.VPWMTBE_DFCLWRRAM   &H5D    VPWM - DfClWrRam
    Public Const VPWMTBE_DFCLWRRAM As Byte = &H5D

    ' RC.COMMAND.VPWMTBE_DFOUTRDRAM18   &H5E    VPWM - DfOutRdRam18
    Public Const VPWMTBE_DFOUTRDRAM18 As Byte = &H5E
    ' RC.COMMAND.VPWMTBE_DFOUTWRRAM18   &H5F    VPWM - DfOutWrRam18
    Public Const VPWMTBE_DFOUTWRRAM18 As Byte = &H5F

    ' RC.COMMAND.VPWMTBE_DFINRD      &H60    VPWM - DfInRd
    Public Const VPWMTBE_DFINRD As Byte = &H60
    ' RC.COMMAND.VPWMTBE_DFOUTRD     &H61    VPWM - DfOutRd
    Public Const VPWMTBE_DFOUTRD As Byte = &H61
    ' RC.COMMAND.VPWMTBE_DFCKRD      &H62    VPWM - DfCkRd
    Public Const VPWMTBE_DFCKRD As Byte = &H62
    ' RC.COMMAND.VPWMTBE_DFCCRD      &H63    VPWM - DfCcRd
    Public Const VPWMTBE_DFCCRD As Byte = &H63
    ' RC.COMMAND.VPWMTBE_DFCCWR      &H64    VPWM - DfCcWr
    Public Const VPWMTBE_DFCCWR As Byte = &H64
    ' RC.COMMAND.VPWMTBE_DFCKWR      &H65    VPWM - DfCkWr
    Public Const VPWMTBE_DFCKWR As Byte = &H65
    ' RC.COMMAND.VPWMTBE_DFINWR      &H66    VPWM - DfInWr
    Public Const VPWMTBE_DFINWR As Byte = &H66
    ' RC.COMMAND.VPWMTBE_DFOUTWR     &H67    VPWM - DfOutWr
    Public Const VPWMTBE_DFOUTWR As Byte = &H67
    ' RC.COMMAND.VPWMTBE_DATERD      &H68    VPWM - DateRd
    Public Const VPWMTBE_DATERD As Byte = &H68
    ' RC.COMMAND.VPWMTBE_DATEWR      &H69    VPWM - DateWr
    Public Const VPWMTBE_DATEWR As Byte = &H69
    ' RC.COMMAND.VPWMTBE_TIMERD      &H6A    VPWM - TimeRd
    Public Const VPWMTBE_TIMERD As Byte = &H6A
    ' RC.COMMAND.VPWMTBE_TIMEWR      &H6B    VPWM - TimeWr
    Public Const VPWMTBE_TIMEWR As Byte = &H6B
    ' RC.COMMAND.VPWMTBE_DFCLRD      &H6C    VPWM - DfClRd
    Public Const VPWMTBE_DFCLRD As Byte = &H6C
    ' RC.COMMAND.VPWMTBE_DFCLWR      &H6D    VPWM - DfClWr
    Public Const VPWMTBE_DFCLWR As Byte = &H6D
    ' RC.COMMAND.VPWMTBE_DFINID      &H6E    VPWM - DfInIDRq
    Public Const VPWMTBE_DFINID As Byte = &H6E
    ' RC.COMMAND.VPWMTBE_DFOUTID     &H6F    VPWM - DfOutIDRq
    Public Const VPWMTBE_DFOUTID As Byte = &H6F
    ' RC.COMMAND.VPWMTBE_DFINBOOT    &H70    VPWM - DfInBoot
    Public Const VPWMTBE_DFINBOOT As Byte = &H70
    ' RC.COMMAND.VPWMTBE_DFOUTBOOT   &H71    VPWM - DfOutBoot
    Public Const VPWMTBE_DFOUTBOOT As Byte = &H71
    ' RC.COMMAND.VPWMTBE_DFCKBOOT    &H72    VPWM - DfCkBoot
    Public Const VPWMTBE_DFCKBOOT As Byte = &H72
    ' RC.COMMAND.VPWMTBE_DFSCBOOT    &H73    VPWM - DfScBoot
    Public Const VPWMTBE_DFSCBOOT As Byte = &H73
    ' RC.COMMAND.VPWMTBE_DFCCBOOT    &H73    VPWM - DfCcBoot
    Public Const VPWMTBE_DFCCBOOT As Byte = &H73
    ' RC.COMMAND.VPWMTBE_DFCLBOOT    &H74    VPWM - DfClBoot
    Public Const VPWMTBE_DFCLBOOT As Byte = &H74
    ' RC.COMMAND.VPWMTBE_DFINACK     &HB0    VPWM - DfInAck
    Public Const VPWMTBE_DFINACK As Byte = &HB0
    ' RC.COMMAND.VPWMTBE_DFOUTACK    &HB1    VPWM - DfOutAck
    Public Const VPWMTBE_DFOUTACK As Byte = &HB1
    ' RC.COMMAND.VPWMTBE_DFCCACK     &HB3    VPWM - DfCcAck
    Public Const VPWMTBE_DFCCACK As Byte = &HB3
    ' RC.COMMAND.VPWMTBE_DATEACK     &HE8    VPWM - DateAck
    Public Const VPWMTBE_DATEACK As Byte = &HE8
    ' RC.COMMAND.VPWMTBE_TIMEACK     &HEA    VPWM - TimeAck
    Public Const VPWMTBE_TIMEACK As Byte = &HEA
    ' RC.COMMAND.VPWMTBE_PROGRAM     &HF0    VPWM - Program
    Public Const VPWMTBE_PROGRAM As Byte = &HF0
    ' RC.COMMAND.VPWMTBE_PROGRAMDFCC &HF3    VPWM - ProgramDfcc (userlevel>=15, Synthesis v49f)
    Public Const VPWMTBE_PROGRAMDFCC As Byte = &HF3
    ' RC.COMMAND.VPWMTBE_RESETIN     &HFE    VPWM - ResetIn
    Public Const VPWMTBE_RESETIN As Byte = &HFE
    ' RC.COMMAND.VPWMTBE_RESETOUT    &HFF    VPWM - ResetOut
    Public Const VPWMTBE_RESETOUT As Byte = &HFF
    ' RC.COMMAND.VPWMTBE_03          &H03    VPWM - data[0] (senzaGestTO)
    Public Const VPWMTBE_03 As Byte = &H3
    ' RC.COMMAND.VPWMTBE_30          &H30    VPWM - data[0] (senzaGestTO)
    Public Const VPWMTBE_30 As Byte = &H30
    ' RC.COMMAND.VPWMTBE_33          &H33    VPWM - data[0] (senzaGestTO)
    Public Const VPWMTBE_33 As Byte = &H33
    ' RC.COMMAND.VPWMTBE_50          &H50    VPWM - data[0] (senzaGestTO)
    Public Const VPWMTBE_50 As Byte = &H50
    ' RC.COMMAND.VPWMTBE_53          &H53    VPWM - data[0] (senzaGestTO)
    Public Const VPWMTBE_53 As Byte = &H53
    ' RC.COMMAND.VPWMTBE_55          &H55    VPWM - data[0] (senzaGestTO)
    Public Const VPWMTBE_55 As Byte = &H55
    ' RC.COMMAND.VPWMTBE_AA          &HAA    VPWM - data[0] (senzaGestTO)
    Public Const VPWMTBE_AA As Byte = &HAA
    ' RC.COMMAND.VPWMTBE_F0          &HF0    VPWM - data[0] (senzaGestTO)
    Public Const VPWMTBE_F0 As Byte = &HF0
    ' RC.COMMAND.VPWMTBE_FF          &HFF    VPWM - data[0] (senzaGestTO)
    Public Const VPWMTBE_FF As Byte = &HFF

    ' Indici delle informazioni passate a modGroupTBE
    Public Const VPWMTBE_TYPE As Integer = 0
    ''' <summary>
    ''' Indexes 0 to 3 in order: type, address, high data byte, low data byte.
    ''' </summary>
    Public Const VPWMTBE_ADDRESS As Integer = 1
    Public Const VPWMTBE_DATAH As Integer = 2
    Public Const VPWMTBE_DATAL As Integer = 3

    ' Dati dipendenti dalla risposta del frame DfInAck
    Public Const ADDADD As Integer = 0 ' indirizzo a cui si riferisce il valore dell'eeprom
    ''' <summary>
    ''' Offset 14 holds the module ID in several layouts: ADDID, DFCKADDID, DFCCADDID, DFCTADDID and
    ''' DFTZADDID all use it.
    ''' </summary>
    Public Const ADDID As Integer = 14 ' ID del modulo (ID_XXX)
    Public Const ADDOK As Integer = 15 ' flag di conferma (NOK: 0x00, OK: 0x01)
    Public Const DFCKADDADD As Integer = 0 ' indirizzo a cui si riferisce il valore dell'eeprom
    Public Const DFCK1ADDVER As Integer = 3 ' versione dei moduli nella partizione (&H01: ver 1.x, &H20: ver 2.0+ con più uscite)
    Public Const DFCK1ADDO1 As Integer = 8 ' OutStatus delle prime (1) 3 uscite
    Public Const DFCK1ADDO4 As Integer = 14 ' OutStatus delle seconde (4) 3 uscite
    ''' <summary>
    ''' The expected value equals ID_DFCK.
    ''' </summary>
    Public Const DFCKADDID As Integer = 14 ' ID del modulo (sempre &H0F)

    ' Costanti DFCK (vers>=2 multiout e eq100)
    Public Const EQUOK As Byte = &HA5
    ''' <summary>
    ''' Two bytes per output, so output n (from 1) starts at 16 + 2 * (n - 1). Output 3 is at 20.
    ''' </summary>
    Public Const DFCKADDOUT1 As Integer = 16 'Stato delle uscite della Dfck versione 2+ (2 byte per uscita)
    Public Const DFCKADDS11 As Integer = 0 'primo indirizzo S nella partizione delle equazioni
    Public Const DFCKADDEQU1 As Integer = 320 'primo offset per le equazioni delle uscite (conversione da A a locazione equ in partizione S)

    ' Dati dipendenti dalle informazioni Synthesis
    Public Const DFCK3ADDID As Integer = &H1 ' Caratteri identificativi del modulo, letti a indirizzo 0x00001 fino a 0x00007
    Public Const DFCK3ADDENABLE As Integer = &HE0 ' Byte di abilitazione
    Public Const DFCK3ADDSTATE As Integer = &HEE ' Stato del modulo
    Public Const DFCK3ADDMODE As Integer = &HEF ' Modo autolock del modulo
    Public Const DFCK3ADDDESCRIPTION As Integer = &HF0 ' Descrizione
    Public Const DFCLADDADD As Integer = 0 ' indirizzo a cui si riferisce il valore dell'eeprom
    Public Const DFCL2_VER As Integer = 64
    Public Const DFCL4ADDVER As Integer = 13 ' versione dei moduli nella partizione (&H01: ver 1.x, &H20: ver 2.0+ con più uscite)
    Public Const DFCL4ADDADD As Integer = 28 ' primo indirizzo libero nella partizione

    ' Dati dipendenti dalla risposta del frame DfCcAck
    Public Const DFCCADDAVERAGE As Integer = 0 ' numero di misurazioni con cui viene calcolata la media (default: 8)
    Public Const DFCCADDTPROCESS As Integer = 1 ' indice dell'indirizzo da cui inizia la partizione che contiene i dati processati.
    Public Const DFCCADDTSETTLING As Integer = 2 ' tempo di attesa dell'assestamento (default: 2 s)
    ''' <summary>
    ''' Each threshold takes two bytes, hence the step of 2 from 3 to 9. DFCCADDINP at 11 follows
    ''' the last one.
    ''' </summary>
    Public Const DFCCADDTHRESHOLD1 As Integer = 3 ' primo valore di threshold (default:255)
    Public Const DFCCADDTHRESHOLD2 As Integer = 5 ' secondo valore di threshold (default:255)
    Public Const DFCCADDTHRESHOLD3 As Integer = 7 ' terzo valore di threshold   (default:255)
    Public Const DFCCADDTHRESHOLD4 As Integer = 9 ' quarto valore di threshold (default:255)
    Public Const DFCCADDINP As Integer = 11 ' ingresso che abilita la partizione D delle equazioni (0xFF di default)
    Public Const DFCCADDVER As Integer = 13 ' versione del modulo (5 per le versioni 1.09 e recenti)
    ''' <summary>
    ''' The expected value 0x5F equals ID_DFCC.
    ''' </summary>
    Public Const DFCCADDID As Integer = 14 ' identificativo del modulo (0x5F: DFCC)
    Public Const DFCCADDOK As Integer = 15 ' indice dell'RC filling (per le versioni recenti)
    Public Const DFCCADDOUT1 As Integer = 16 ' valori di OutState
    Public Const DFCCADDTMINON1 As Integer = 18 ' tempo minimo di stato ON (timer 1)
    Public Const DFCCADDTMINOFF1 As Integer = 19 ' tempo minimo di stato OFF (timer 1)
    Public Const DFCCADDTMAXOFF1 As Integer = 20 ' tempo di assenza massimo (timer 3)
    Public Const DFCCADDPRIO1 As Integer = 21 ' priorita' con cui abilitare l'uscita
    Public Const DFCCADDIN1 As Integer = 22 ' disabilitazioni per l'uscita 1 (maschera IN1-IN14)
    Public Const DFCCADDDESCRIPTION1 As Integer = 24 ' descrizione delle uscite
    Public Const DFCCADDADD As Integer = &HFF

    ' Costanti e default DFCC
    Public Const DFCCAVERAGE_DEFAULT As Integer = 8
    ''' <summary>
    ''' Defaults for the fields noted in the DfCcAck layout above: 8 readings, threshold 255,
    ''' settling 2 s.
    ''' </summary>
    Public Const DFCCTHRESHOLD_DEFAULT As Integer = 255
    Public Const DFCCTSETTLING_DEFAULT As Integer = 2
    Public Const DFCCTPROCESS_DEFAULT As Integer = 3

    ' Costanti DFCC2
    Public Const DFCC2ADDADD As Integer = 0 ' indirizzo a cui si riferisce il valore dell'eeprom
    Public Const DFCC2ADDCFG As Integer = 1 ' configurazione del comando (default 0x0B)
    Public Const DFCC2ADDTOFF As Integer = 2 ' espresso in 1:00 (default 0x1E = 30s)
    Public Const DFCC2ADDTOFFMIN As Integer = 3 ' timer tTOFFmin (default 0x03)
    Public Const DFCC2ADDBUZZER As Integer = 9
    Public Const DFCC2ADDOK As Integer = 15 ' flag di conferma (NOK: 0x00, OK: 0x01)
    ''' <summary>
    ''' Two bytes per threshold, so they sit at 16 and 18.
    ''' </summary>
    Public Const DFCC2ADDTHRESHOLD1 As Integer = 16 ' primo valore di threshold (default 255)
    Public Const DFCC2ADDTHRESHOLD2 As Integer = 18 ' secondo valore di threshold (default 255)
    Public Const DFCC2ADDDESCRIPTION1 As Integer = 128
    Public Const DFIRADDNUM As Integer = 1 ' Codice radio dirottamento
    Public Const DFIRADDCODE As Integer = 2 ' Comando radio dirottamento
    Public Const DFDI2ADDDELAYIGBT As Integer = 2 ' Ritardo della variazione di dimming (1 byte)
    Public Const DFDMADDONTOUCH As Integer = 3 ' OnTouch (1 byte)
    Public Const DFDMADDSETTINGS As Integer = 4 ' Settings byte (1 byte)
    Public Const DFDI2ADDDELAYTRIAC As Integer = 6 ' Ritardo della variazione di dimming (1 byte, IDVersion>=&H10)
    Public Const DFDMADDMIN As Integer = 7 ' Dimming minimo (1 byte)
    Public Const DFDMADDRAMP As Integer = 11 ' Dimming ramp (1 byte)
    Public Const DFDMADDMAX As Integer = 13 ' Dimming massimo (1 byte)
    Public Const DFDMDEFMIN As Integer = 5 ' Dimming minimo (default)
    Public Const DFDMDEFMAX As Integer = 100 ' Dimming massimo (default)
    Public Const DFDMDEFRAMP As Integer = 2 ' Dimming ramp (default=1.5s)
    Public Const DFDMDEFOUTPUT As Integer = &HE4 ' 100% su tutti e 4 i canali

    ' Costanti DF4DV
    Public Const DF4DVADDSETTINGS As Integer = 13 ' Settings byte (4 byte@1 bit di SHIFT+4 bit di ENABLE) (ritardi non usati nel DF4DV)
    ''' <summary>
    ''' Each per-channel parameter takes four consecutive bytes, with channel n at base + n - 1.
    ''' Ramp C3 is 20 + 2 = 22.
    ''' </summary>
    Public Const DF4DVADDONTOUCH1 As Integer = 16 ' OnTouch C1 (1 byte)
    Public Const DF4DVADDONTOUCH2 As Integer = 17 ' OnTouch C2 (1 byte)
    Public Const DF4DVADDONTOUCH3 As Integer = 18 ' OnTouch C3 (1 byte)
    Public Const DF4DVADDONTOUCH4 As Integer = 19 ' OnTouch C4 (1 byte)
    Public Const DF4DVADDRAMP1 As Integer = 20 ' Dimming ramp C1 (1 byte)
    Public Const DF4DVADDRAMP2 As Integer = 21 ' Dimming ramp C2 (1 byte)
    Public Const DF4DVADDRAMP3 As Integer = 22 ' Dimming ramp C3 (1 byte)
    Public Const DF4DVADDRAMP4 As Integer = 23 ' Dimming ramp C4 (1 byte)
    Public Const DF4DVADDMIN1 As Integer = 24 ' Dimming minimo C1 (1 byte)
    Public Const DF4DVADDMIN2 As Integer = 25 ' Dimming minimo C2 (1 byte)
    Public Const DF4DVADDMIN3 As Integer = 26 ' Dimming minimo C3 (1 byte)
    Public Const DF4DVADDMIN4 As Integer = 27 ' Dimming minimo C4 (1 byte)
    Public Const DF4DVADDMAX1 As Integer = 28 ' Dimming massimo C1 (1 byte)
    Public Const DF4DVADDMAX2 As Integer = 29 ' Dimming massimo C2 (1 byte)
    Public Const DF4DVADDMAX3 As Integer = 30 ' Dimming massimo C3 (1 byte)
    Public Const DF4DVADDMAX4 As Integer = 31 ' Dimming massimo C4 (1 byte)

    ' DFTA
    Public Const DFTAADDOFFSET As Integer = 7 ' 2 byte di offset

    ' DFCT
    Public Const DFCTADDADD As Integer = 0 ' indirizzo a cui si riferisce il valore dell'eeprom
    Public Const DFCTADDSETTING As Integer = 1 ' configurazione del comando (default 0x0B)
    Public Const DFCTADDCALM10 As Integer = 2 ' calComp @ -10°
    Public Const DFCTADDCORRECTION As Integer = 7 ' correzione in 0,1 signed (2BYTE)
    Public Const DFCTADDTSAMPLING As Integer = 10 ' espresso in 1:00 (default 0x1E = 30s)
    Public Const DFCTADDID As Integer = 14 ' ID di DFCT, DFCL e DFCC
    Public Const DFCTADDSP1SUMMER As Integer = 16 ' setpoint di d0 (in unita' da 0.1°, 2 byte)
    Public Const DFCTADDSP2SUMMER As Integer = 18 ' spHotFact (in unita' da 0.1°, 2 byte)
    Public Const DFCTADDSP3SUMMER As Integer = 20 ' tCalm10 (1 byte)
    Public Const DFCTADDSPMSUMMER As Integer = 22 ' spDutyFact (in unita' da 0.1°, 2 byte)
    Public Const DFCTADDHYSTLSUMMER As Integer = 24 ' dMin (1 byte)
    Public Const DFCTADDHYSTHSUMMER As Integer = 25 ' dMax (1 byte)
    Public Const DFCTADDD0SUMMER As Integer = 26 ' d0 (1 byte)
    Public Const DFCTADDD1SUMMER As Integer = 27 ' d1 (1 byte)
    Public Const DFCTADDD2SUMMER As Integer = 28 ' d2 (1 byte)
    Public Const DFCTADDD3SUMMER As Integer = 29 ' d3 (1 byte)
    Public Const DFCTADDSPDUTYSUMMER As Integer = 30 ' spHotFact (1 byte)
    Public Const DFCTADDTREGSUMMER As Integer = 31 ' tCompOff (1 byte)

    ''' <summary>
    ''' Winter fields repeat the summer layout 16 bytes higher: DFCTADDSP1SUMMER 16 becomes 32, and
    ''' DFCTADDTREGSUMMER 31 becomes 47.
    ''' </summary>
    Public Const DFCTADDSP1WINTER As Integer = 32 ' setpoint di d0 (in unita' da 0.1°, 2 byte)
    Public Const DFCTADDSP2WINTER As Integer = 34 ' spHotFact (in unita' da 0.1°, 2 byte)
    Public Const DFCTADDSP3WINTER As Integer = 36 ' tCalm10 (1 byte)
    Public Const DFCTADDSPMWINTER As Integer = 38 ' spDutyFact (in unita' da 0.1°, 2 byte)
    Public Const DFCTADDHYSTLWINTER As Integer = 40 ' dMin (1 byte)
    Public Const DFCTADDHYSTHWINTER As Integer = 41 ' dMax (1 byte)
    Public Const DFCTADDD0WINTER As Integer = 42 ' d0 (1 byte)
    Public Const DFCTADDD1WINTER As Integer = 43 ' d1 (1 byte)
    Public Const DFCTADDD2WINTER As Integer = 44 ' d2 (1 byte)
    Public Const DFCTADDD3WINTER As Integer = 45 ' d3 (1 byte)
    Public Const DFCTADDSPDUTYWINTER As Integer = 46 ' spHotFact (1 byte)
    Public Const DFCTADDTREGWINTER As Integer = 47 ' tCompOff (1 byte)

    Public Const DFCTADDSP0WINTER As Integer = 48 ' setpoint invernale 0 (2 BYTE)
    Public Const DFCTADDIAUTO As Integer = 56 ' Funzione Auto (2 BYTE) ( Synthesis v3d servizio PORTA )
    Public Const DFCTADDIEXTPROBE As Integer = 86 ' Info sonda esterna (4 byte@1 bit di Enable: 2 bit di Calibration: 1 bit di TypeSetup:) (Synthesis v3j servizio communication)
    ''' <summary>
    ''' 88 through &amp;HAB (171) inclusive is 84 bytes, as noted.
    ''' </summary>
    Public Const DFCTADDPROGW As Integer = 88 ' 84 byte (testata 8 byte + progr.setting Sep, Oct, Nov, Dec, Jan, Feb, Mar, Apr, May; 14 giorni; timer/giorno 1+7; 2 byte/timer)
    Public Const DFCTADDPROGWEND As Integer = &HAB
    ''' <summary>
    ''' &amp;HAC (172) through &amp;HFF (255) inclusive is also 84 bytes, ending on the last byte of
    ''' a 256-byte space.
    ''' </summary>
    Public Const DFCTADDPROGS As Integer = &HAC ' 84 byte (testata 8 byte + progr. May, Jun, Jul, Aug; 14 giorni; timer/giorno 1+7; 2 byte/timer)
    Public Const DFCTADDPROGSEND As Integer = &HFF
    ''' <summary>
    ''' The two logs start 128 bytes apart, at 272 and 400.
    ''' </summary>
    Public Const DFCTYESTARDAYLOG As Integer = 272
    Public Const DFCTTODAYLOG As Integer = 400
    ' Costanti DFAI
    Public Const DFAISCALE As Integer = 1 ' Scala
    Public Const DFWRXADDTXNUM As Integer = 1 ' Numero radio trasmettitore
    Public Const DFWRXADDSTM110 As Integer = 2 ' Settings Byte firmware v1.0
    ''' <summary>
    ''' 16 through 31 inclusive gives 16 transmitter positions.
    ''' </summary>
    Public Const DFWRXADDFIRST As Integer = 16 ' primo trasmettitore
    Public Const DFWRXADDLAST As Integer = 31 ' ultimo trasmettitore
    ''' <summary>
    ''' 210 through 219 inclusive is 10 bytes.
    ''' </summary>
    Public Const DFWRXADDLASTINI As Integer = 210
    Public Const DFWRXADDLASTEND As Integer = 219

    ' Costanti DFMETEO
    Public Const DFMETEOADDCFG As Integer = 1
    Public Const DFMETEOADDTEMPT As Integer = 2
    Public Const DFMETEOADDLUXT As Integer = 3
    Public Const DFMETEOADDWINDT As Integer = 4
    Public Const DFMETEOADDDUMMY As Integer = 5
    ''' <summary>
    ''' Each reading is stored high byte first at consecutive offsets: temperature 6/7, light 8/9,
    ''' wind 10/11.
    ''' </summary>
    Public Const DFMETEOADDTEMPH As Integer = 6
    Public Const DFMETEOADDTEMPL As Integer = 7
    Public Const DFMETEOADDLUXH As Integer = 8
    Public Const DFMETEOADDLUXL As Integer = 9
    Public Const DFMETEOADDWINDH As Integer = 10
    Public Const DFMETEOADDWINDL As Integer = 11

    'DFDMX
    Public Const DFDMXADDEQU As Integer = 16
    ''' <summary>
    ''' The mask spans 128 to 135, just before the fade data at 136.
    ''' </summary>
    Public Const DFDMXADDMASK As Integer = 128
    Public Const DFDMXADDFADE As Integer = 136
    Public Const DFDMXADDBUFFER As Integer = 256

    'DFDALI
    Public Const DFDALIADDEQU As Integer = 16
    Public Const DFDALIADDREG As Integer = 192

    Public Const DFRHTADDCFG As Integer = 1
    ''' <summary>
    ''' Each threshold is stored high byte then low byte: threshold 1 at 2/3, threshold 2 at 4/5.
    ''' </summary>
    Public Const DFRHTADDTHRES1H As Integer = 2
    Public Const DFRHTADDTHRES1L As Integer = 3
    Public Const DFRHTADDTHRES2H As Integer = 4
    Public Const DFRHTADDTHRES2L As Integer = 5
    Public Const DFRHTADDDUMMY As Integer = 6
    Public Const DFRHTADDCORR As Integer = 7
    Public Const DFRHTADDHYST1 As Integer = 8
    Public Const DFRHTADDHYST2 As Integer = 9
   
    ' Costanti DFTP e DFTR
    Public Const DFTPADDTOPENM1 As Integer = 3
    Public Const DFTPADDTCLOSEM1 As Integer = 4
    Public Const DFTPADDTOPENM2 As Integer = 7
    Public Const DFTPADDTCLOSEM2 As Integer = 8
    Public Const DFTPADDTIMEOUTM1 As Integer = 11
    Public Const DFTPADDTIMEOUTM2 As Integer = 12
    Public Const DFTPADDCONFIG As Integer = 13

    ' Costanti DFART
    ' Base address parametri di configurazione di un RC
    Public Const DFARTADDBAUDRATE As Integer = 1
    Public Const DFARTADDCFG As Integer = 3
    Public Const DFARTADDZONES As Integer = 4

    ' Costanti DFSPI
    Public Const DFSPIADDISPACE As Integer = 2
    Public Const DFSPIADDOSPACE As Integer = 3
    Public Const DFSPIADDMASTER As Integer = 4
    Public Const DFSPIADDZONES As Integer = 10
    Public Const DFSPIADDREMOTE As Integer = 12
    Public Const DFSPIADDENABLEREAD As Integer = 16
    Public Const DFSPIADDPROGRAMS As Integer = 18
    ''' <summary>
    ''' 32 through DFSPIADDENDEQU 159 inclusive is 128 bytes.
    ''' </summary>
    Public Const DFSPIADDEQU As Integer = 32 ' Inizio equazioni
    Public Const DFSPIADDENDEQU As Integer = 159

    ' Costanti DFIGLASS
    Public Const DFIGLASSADDSETTINGS As Integer = 1 ' Settings byte
    Public Const DFIGLASSADDOUT As Integer = 3 'Byte di stato delle uscite
    Public Const DFIGLASSADDKEYSNUMBER As Integer = 282 'l'address del numero di tasti senza logica definito



    ' Costanti DFANA
    Public Const DFANAADDNUM As Integer = 1 ' Numero di variabili analogiche
    Public Const DFANAADDCFG As Integer = 2
    ''' <summary>
    ''' At 7 bytes per variable, variable k (from 0) starts at 16 + 7 * k. For k = 2 that is 30.
    ''' </summary>
    Public Const DFANAADDPARAM As Integer = 16 ' Parametri per variable analogica (7 Byte per parametro)

    ' Offset dei dati di DFTZ
    Public Const DFTZADDADD As Integer = 0 ' indirizzo a cui si riferisce il valore dell'eeprom
    Public Const DFTZADDSETTING As Integer = 1 ' configurazione del comando (default 0x0B)
    Public Const DFTZADDCALM10 As Integer = 2 ' calComp @ -10°
    Public Const DFTZADDCORRECTION As Integer = 7 ' correzione in 0,1 signed (2BYTE)
    Public Const DFTZADDTSAMPLING As Integer = 10 ' espresso in 1:00 (default 0x1E = 30s)
    Public Const DFTZADDID As Integer = 14 ' ID di DFCT, DFCL e DFCC
    Public Const DFTZADDCOMSUMMER As Integer = 16 ' setpoint al comfort summer
    Public Const DFTZADDECOSUMMER As Integer = 18 ' setpoint all'economic summer

    Public Const DFTZADDHYSTLSUMMER As Integer = 24 ' dMin summer

    Public Const DFTZADDHYSTHSUMMER As Integer = 25 ' dMax summer

    ''' <summary>
    ''' As for DFCT, winter setpoints and hysteresis sit 16 bytes above summer: 16 becomes 32, and
    ''' 24 becomes 40.
    ''' </summary>
    Public Const DFTZADDCOMWINTER As Integer = 32 ' setpoint al comfort winter
    Public Const DFTZADDECOWINTER As Integer = 34 ' setpoint all'economic winter

    Public Const DFTZADDHYSTLWINTER As Integer = 40 ' dMin winter

    Public Const DFTZADDHYSTHWINTER As Integer = 41 ' dMax winter

    Public Const DFTZADDLIMITSUMMER As Integer = 44 ' depThreshold summer 2bytes
    Public Const DFTZADDLIMITWINTER As Integer = 46 ' depThreshold winter 2bytes
    Public Const DFTZADDSP0WINTER As Integer = 48 ' setpoint invernale 0 (2 BYTE)
    Public Const DFTZADDIEXTPROBE As Integer = 55 ' Info sonda esterna (2 byte@2 bit di Calibration: 6 bit di TypeSetup:)
    Public Const DFTZADDIOFF As Integer = 56 ' passo per offset
    Public Const DFTZADDPROGW As Integer = 66
    ''' <summary>
    ''' Evaluates to 67, the byte right after DFTZADDPROGW.
    ''' </summary>
    Public Const DFTZADDRFU As Integer = DFTZADDPROGW + 1

    ' Offset dei dati di DF8RIT
    Public Const DF8RITADDCONFIG As Integer = 1 ' tipo di funzionamento

    ''' <summary>
    ''' The timeouts are 2 bytes apart: 6, 8, 10 and 12.
    ''' </summary>
    Public Const DF8RITADDTIMEOUTM1 As Integer = 6 ' timeOut (1 byte)
    Public Const DF8RITADDTIMEOUTM2 As Integer = 8 ' timeOut (1 byte)
    Public Const DF8RITADDTIMEOUTM3 As Integer = 10 ' timeOut (1 byte)
    ''' <summary>
    ''' Derived so it stays 2 past the third timeout, which gives 12.
    ''' </summary>
    Public Const DF8RITADDTIMEOUTM4 As Integer = DF8RITADDTIMEOUTM3 + 2 ' timeOut (1 byte) uguale dei precedenti

    ''' <summary>
    ''' The tOpen/tClose pairs fill 760 to 767: M1 at 760/761, M2 at 762/763, M3 at 764/765 and M4
    ''' at 766/767. They end just before DF8RITTOFFSET at 768.
    ''' </summary>
    Public Const DF8RITADDTOPENM1 As Integer = 760 ' tOpen (1 byte)
    Public Const DF8RITADDTCLOSEM1 As Integer = DF8RITADDTOPENM1 + 1 ' tClose (1 byte)

    Public Const DF8RITADDTOPENM2 As Integer = DF8RITADDTOPENM1 + 2 ' tOpen (1 byte)
    Public Const DF8RITADDTCLOSEM2 As Integer = DF8RITADDTOPENM2 + 1 ' tClose (1 byte)

    Public Const DF8RITADDTOPENM3 As Integer = DF8RITADDTOPENM2 + 2 ' tOpen (1 byte)
    Public Const DF8RITADDTCLOSEM3 As Integer = DF8RITADDTOPENM3 + 1 ' tClose (1 byte)

    Public Const DF8RITADDTOPENM4 As Integer = DF8RITADDTOPENM3 + 2 ' tOpen (1 byte)
    Public Const DF8RITADDTCLOSEM4 As Integer = DF8RITADDTOPENM4 + 1 ' tClose (1 byte)

    Public Const DF8RITTOFFSET As Integer = 768 ' Offset (2 byte)
    Public Const DF8RITTSETTNGS As Integer = 769
    Public Const DF8RITTCALIBRATION As Integer = 774
    Public Const DF8RITTSAMPLINGTIME As Integer = 778
    Public Const DF8RITYESTARDAYLOG As Integer = 1024
    ''' <summary>
    ''' 1024 + 96 = 1120, so today's log starts 96 bytes after yesterday's.
    ''' </summary>
    Public Const DF8RITTODAYLOG As Integer = 1024 + 96
    Public Const DFLSADDCFG As Integer = 1
    ''' <summary>
    ''' High byte first, then low byte, at 2 and 3.
    ''' </summary>
    Public Const DFLSADDTRDH As Integer = 2
    Public Const DFLSADDTRDL As Integer = 3

    ' ********************************************************************************
    ' Funzioni condivise
    ' ********************************************************************************
    ' Funzioni di inserimento condizionato
    '
    Public Enum IPConnectionStatus
        CONNECTION_CLOSED = 0
        CONNECTION_OPEN = 1
        WAITING = 2
        CONNECTION_SUSPENDED = 3
        RESOLVING_HOST = 4
        HOST_RESOLVED = 5
        CONNECTING = 6
        CONNECTED = 7
        CLOSED_BY_REMOTE = 8
        HOST_UNREACHABLE = 9
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so no member has the value 0.
    ''' </summary>
    Public Enum DFCKPoint As Byte
        DFCK_HH = 1
        DFCK_MM = 2
        DFCK_SS = 3
        DFCK_DW = 4
        DFCK_DD = 5
        DFCK_MN = 6
        DFCK_YY = 7
    End Enum

    ''' <summary>
    ''' Numbering starts at 0 with DFCC_LOADS.
    ''' </summary>
    Public Enum DFCCPoint As Byte
        DFCC_LOADS = 0
        DFCC_P = 1
        DFCC_Q = 2
        DFCC_A = 3
        DFCC_COSFI = 4
        DFCC_MP = 5
        DFCC_MQ = 6
    End Enum

    ''' <summary>
    ''' Clearing the sign bit keeps the value in 0..Integer.MaxValue. Environment.TickCount turns
    ''' negative after about 24.9 days of uptime, and at that point this value restarts from 0.
    ''' </summary>
    Public Function TickCount() As Integer
        Return Environment.TickCount And Integer.MaxValue

    End Function


    ''' <summary>
    ''' Busy-waits for msec milliseconds while pumping the message loop. The UI keeps repainting
    ''' during the wait, and other event handlers can run, including ones that call back into this
    ''' code. A msec of 0 or less returns at once, since the first difference is 0.
    ''' </summary>
    Public Sub WaitFor(ByVal msec As Integer)

        Dim a As Integer
        a = TickCount()
        Do While ((TickCount() - a) And Integer.MaxValue) < msec
            Try
                ' Exceptions thrown by handlers that DoEvents runs are swallowed, so the wait
                ' still runs to its end.
                System.Windows.Forms.Application.DoEvents()
            Catch
            End Try
        Loop

    End Sub

    ' *************
    ' funzione che permette di evidenziare il testo di una textbox
    ' *************
    Public Sub HighLight(ByRef tb As TextBox)

        ' Scrolla il contenuto del Text della Textbox
        tb.SelectionStart = 0

        ' Evidenzia il contenuto del Text della Textbox
        tb.SelectionLength = Len(tb.Text)

    End Sub

    ' *************
    ' funzioni che permettono di inserire solo digit in una form
    ' *************
    Public Function InputDigit(ByVal key As Integer) As Boolean
        ' key is a character code: 48-57 are '0'-'9' and 8 is Backspace. And binds tighter than
        ' Or, so this reads as the digit range Or Backspace.
        If key >= 48 And key <= 57 Or key = 8 Then Return True Else Return False
    End Function

    Public Function InputHexDigit(ByVal key As Integer) As Boolean
        ' Adds 65-70 for 'A'-'F' and 97-102 for 'a'-'f' to the digit and Backspace codes.
        If key >= 48 And key <= 57 Or key >= 65 And key <= 70 Or key >= 97 And key <= 102 Or key = 8 Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Builds an address such as "I12.3". Position 0 takes only the prefix letter I, O or V in
    ''' either case, or Backspace. Later positions take digits, Backspace and a single '.'. The
    ''' result depends only on the key, the text before the keystroke and the caret position.
    ''' </summary>
    Public Function InputIVOFieldPoint(ByVal key As Integer, ByVal s As String, ByVal SelectionStart As Integer) As Boolean
        If SelectionStart = 0 Then
            If Chr(key) = "V" Then Return True
            If Chr(key) = "O" Then Return True
            If Chr(key) = "I" Then Return True
            If Chr(key) = "v" Then Return True
            If Chr(key) = "o" Then Return True
            If Chr(key) = "i" Then Return True
            If key = 8 Then Return True
            Return False
        Else
            If Chr(key) = "." Then
                If SelectionStart <> 0 Then
                    ' The dot test looks at the whole current text s. A second '.' is refused
                    ' wherever the caret is, even when the existing dot lies inside the selection
                    ' being typed over.
                    If InStr(s, ".") = 0 Then
                        Return True
                    End If
                End If
            End If
            If key >= 48 And key <= 57 Or key = 8 Then Return True Else Return False
        End If
    End Function
    Public Function InputIVFieldPoint(ByVal key As Integer, ByVal s As String, ByVal SelectionStart As Integer) As Boolean
        If SelectionStart = 0 Then
            If Chr(key) = "V" Then Return True
            If Chr(key) = "I" Then Return True
            If Chr(key) = "v" Then Return True
            If Chr(key) = "i" Then Return True
            If key = 8 Then Return True
            Return False
        Else
            If Chr(key) = "." Then
                If SelectionStart <> 0 Then
                    If InStr(s, ".") = 0 Then
                        Return True
                    End If
                End If
            End If
            If key >= 48 And key <= 57 Or key = 8 Then Return True Else Return False
        End If
    End Function
    ''' <summary>
    ''' Allows an optional '!' before the prefix letter, as in "!V3.1". When s starts with '!',
    ''' position 1 takes only I, V or Backspace. Without the '!', position 1 follows the digit
    ''' rules.
    ''' </summary>
    Public Function InputNotIVFieldPoint(ByVal key As Integer, ByVal s As String, ByVal SelectionStart As Integer) As Boolean
        If SelectionStart = 0 Then
            If Chr(key) = "V" Then Return True
            If Chr(key) = "I" Then Return True
            If Chr(key) = "v" Then Return True
            If Chr(key) = "i" Then Return True
            If Chr(key) = "!" Then Return True
            If key = 8 Then Return True
            Return False
        Else
            ' Left returns an empty string when s is empty, so this test is false then.
            If Left(s, 1) = "!" Then
                If SelectionStart = 1 Then
                    If Chr(key) = "V" Then Return True
                    If Chr(key) = "I" Then Return True
                    If Chr(key) = "v" Then Return True
                    If Chr(key) = "i" Then Return True
                    If key = 8 Then Return True
                    Return False
                End If
            End If
            If Chr(key) = "." Then
                If SelectionStart <> 0 Then
                    If InStr(s, ".") = 0 Then
                        Return True
                    End If
                End If
            End If
            If key >= 48 And key <= 57 Or key = 8 Then Return True Else Return False
        End If
    End Function
    ''' <summary>
    ''' Same rules as InputIVOFieldPoint, with only O or V as the prefix letter.
    ''' </summary>
    Public Function InputOVFieldPoint(ByVal key As Integer, ByVal s As String, ByVal SelectionStart As Integer) As Boolean
        If SelectionStart = 0 Then
            If Chr(key) = "V" Then Return True
            If Chr(key) = "O" Then Return True
            If Chr(key) = "v" Then Return True
            If Chr(key) = "o" Then Return True
            If key = 8 Then Return True
            Return False
        Else
            If Chr(key) = "." Then
                If SelectionStart <> 0 Then
                    If InStr(s, ".") = 0 Then
                        Return True
                    End If
                End If
            End If
            If key >= 48 And key <= 57 Or key = 8 Then Return True Else Return False
        End If
    End Function
    ''' <summary>
    ''' Position 0 takes a digit or '!', so both "12.3" and "!12.3" can be typed. After it come
    ''' digits and a single '.'.
    ''' </summary>
    Public Function InputAddressPoint(ByVal key As Integer, ByVal s As String, ByVal SelectionStart As Integer) As Boolean
        If SelectionStart = 0 Then
            If key >= 48 And key <= 57 Then Return True
            If Chr(key) = "!" Then Return True
            If key = 8 Then Return True
            Return False
        Else
            If Chr(key) = "." Then
                If SelectionStart <> 0 Then
                    If InStr(s, ".") = 0 Then
                        Return True
                    End If
                End If
            End If
            If key >= 48 And key <= 57 Or key = 8 Then Return True Else Return False
        End If
    End Function
    ''' <summary>
    ''' Accepts both separators and any number of them. CPoint is what turns the text into a number.
    ''' </summary>
    Public Function InputDecimal(ByVal key As Integer) As Boolean
        If Chr(key) = "." Then Return True
        If Chr(key) = "," Then Return True
        If key >= 48 And key <= 57 Or key = 8 Then Return True Else Return False
    End Function
    ''' <summary>
    ''' Val always reads '.' as the decimal point whatever the regional settings. So the first probe
    ''' never fires, and the second one rewrites every comma to a dot: "3,5" becomes "3.5" and
    ''' returns 3.5. Val stops at the first character it cannot use, so "3.5.1" gives 3.5, and empty
    ''' or non-numeric text gives 0.
    ''' </summary>
    Public Function CPoint(ByVal s As String) As Double
        ' Assicura che il punto sia riconosciuto come il separatore decimale
        If Val("0.2") = 0 Then
            s = s.Replace(".", ",")
        End If
        If Val("0,2") = 0 Then
            s = s.Replace(",", ".")
        End If
        Return Val(s)
    End Function

    ''' <summary>
    ''' Format follows the current culture, so under a comma culture 1.5 is first written "1,5". The
    ''' replacement makes the result always use '.', which is the form CPoint reads back to 1.5.
    ''' </summary>
    Public Function FormatPoint(ByVal d As Single) As String
        Dim t As String

        ' Format nel formato predefinito
        t = Format(d)

        ' Se con , assicura che sia riconosciuto come il punto decimale
        If InStr(t, ",") Then t = t.Replace(",", ".")
        Return t

    End Function

    ''' <summary>
    ''' An empty LanguageFile skips translation. The texts are applied before Show, so the form
    ''' appears already translated. The form stays open after this returns.
    ''' </summary>
    Public Sub ShowForm(ByRef frm As Form, Optional ByVal LanguageFile As String = "")
        If LanguageFile <> "" Then
            SetLanguage(LanguageFile, frm, Nothing, Nothing, Nothing, Nothing, Nothing)
            SetLanguage(LanguageFile, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If
        frm.Show()
        frm.BringToFront()
    End Sub

    ''' <summary>
    ''' Same translation step, then blocks until the dialog closes and returns its DialogResult.
    ''' </summary>
    Public Function ShowDialogForm(ByRef frm As Form, Optional ByVal LanguageFile As String = "") As DialogResult
        If LanguageFile <> "" Then
            SetLanguage(LanguageFile, frm, Nothing, Nothing, Nothing, Nothing, Nothing)
            SetLanguage(LanguageFile, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        End If
        Return frm.ShowDialog()
    End Function

    ' applica l'equazione di visualizzazione
    Public Function VType(ByVal id As Byte) As Boolean
        ' Only DF4IV, DF8IL and DFBR88 give True. Every other id, unknown ones included, gives
        ' False.
        If id = ID_DF4IV Then Return True
        If id = ID_DF8IL Then Return True
        If id = ID_DFBR88 Then Return True
        Return False
    End Function

    ' *************
    ' firma: Public function ReplaceTabs(s$) as string
    '
    ' Se il file di testo contiene tabulazioni, queste vengono sostituite
    ' con tutti spazi, allineando il segno = della linea corrente e di quella
    ' precedente.
    '
    ' *************
    Public Function ReplaceTabs(ByVal t As String) As String

        ' e is found once, before any replacement, so every tab in the line turns into the same e
        ' + 1 spaces. For "a=" & vbTab & "b", e = 2 and the tab becomes three spaces. With no '='
        ' in the line, e = 0 and each tab becomes one space.
        Dim e As Integer ' per cercare il segno = della linea corrente
        Dim p As Integer ' per cercare i tab

        ' Cerca il segno = della linea corrente (o 0 se non c'e')
        e = InStr(t, "=")

        ' Sostituisce ogni tab con spazi
        Do
            p = InStr(t, vbTab)
            ' InStr is 1-based, so p - 1 is at least 0 here. Each pass removes one tab and adds
            ' none, so the loop ends once InStr returns 0.
            If p Then t = LeftStr(t, p - 1) + Space(e + 1) + RightStr(t, Len(t) - p)
        Loop While p
        ReplaceTabs = t

    End Function

    ''' <summary>
    ''' Builds "NAME - i vH.L" by splitting the version byte into nibbles. IDVersion &amp;H21 with i
    ''' = 5 gives "DF4I - 5 v2.1". A low nibble above 9 prints as two digits: &amp;H1A gives
    ''' "v1.10". Codes not listed fall to Case Else, including ones GetModuleNameFromID knows, such
    ''' as ID_DFCP, ID_DF8RITS or ID_DFRHT.
    ''' </summary>
    Public Function GetModuleInfoFromID(ByVal i As Integer, ByVal IDCode As Byte, ByVal IDVersion As Byte) As String

        ' Gestione errore
        On Error Resume Next

        Select Case IDCode
            Case ID_DF4I
                GetModuleInfoFromID = "DF4I - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DF8I
                GetModuleInfoFromID = "DF8I - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DF16I
                GetModuleInfoFromID = "DF16I - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_ARCS
                GetModuleInfoFromID = "ARCS-D - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFTA
                GetModuleInfoFromID = "DFTA - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFTE
                GetModuleInfoFromID = "DFTE - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFAI
                GetModuleInfoFromID = "DFAI - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFLUX
                GetModuleInfoFromID = "DFLUX - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFIR
                GetModuleInfoFromID = "DFIR - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFWRX
                GetModuleInfoFromID = "DFWRX - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DF2R
                GetModuleInfoFromID = "DF2R - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DF4R
                GetModuleInfoFromID = "DF4R - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DF4RP
                GetModuleInfoFromID = "DF4RP - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DF4RPI
                GetModuleInfoFromID = "DF4RP/I - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DF4IL
                GetModuleInfoFromID = "DF4IL - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DF4IV
                GetModuleInfoFromID = "DF4I/V - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DF8IL
                GetModuleInfoFromID = "DF8IL - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFBR88
                GetModuleInfoFromID = "DFBR88 - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFIGLASS
                GetModuleInfoFromID = "DFIGLASS - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFCAP6
                GetModuleInfoFromID = "DFCAP6 - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DF8IT
                GetModuleInfoFromID = "DF8IT - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DF8RIT
                GetModuleInfoFromID = "DF8RIT - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DF4RI
                GetModuleInfoFromID = "DF4RI - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFDM
                GetModuleInfoFromID = "DFDM - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFDT
                GetModuleInfoFromID = "DFDT - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFDI
                GetModuleInfoFromID = "DFDI - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFDI2
                GetModuleInfoFromID = "DFDI2 - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFDI2B
                GetModuleInfoFromID = "DFDI2B - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFART
                GetModuleInfoFromID = "DFART - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFTP
                GetModuleInfoFromID = "DFTP - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFTPI
                GetModuleInfoFromID = "DFTP/I - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFTR
                GetModuleInfoFromID = "DFTR - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFDV
                GetModuleInfoFromID = "DFDV - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DF4DV
                GetModuleInfoFromID = "DF4DV - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFDMX
                GetModuleInfoFromID = "DFDMX - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFDALI
                GetModuleInfoFromID = "DFDALI - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFCK
                ' Version 0 is shown without index or version, as the fixed text "DFCK - 1.x/2.x".
                If IDVersion = 0 Then
                    GetModuleInfoFromID = "DFCK - 1.x/2.x"
                Else
                    GetModuleInfoFromID = "DFCK - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
                End If
            Case ID_DFCK3
                GetModuleInfoFromID = "DFCK III - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFCC2I
                GetModuleInfoFromID = "DFCC II /I - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFCC2O
                GetModuleInfoFromID = "DFCC II /O - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFSC
                GetModuleInfoFromID = "DFSC - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFCL
                GetModuleInfoFromID = "DFCL - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFCC
                ' This branch leaves out the index i and the "v": version &H15 gives "DFCC - 1.5".
                GetModuleInfoFromID = "DFCC - " & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFGSM
                GetModuleInfoFromID = "DFGSM - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFGSM3
                GetModuleInfoFromID = "DFGSM3 - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            ' Both DFCT codes share one label, so the text does not show which of the two it was.
            ' The DFTZ and DFLS pairs below work the same way.
            Case ID_DFCTD, ID_DFCTA
                GetModuleInfoFromID = "DFCT - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFTZD, ID_DFTZA
                GetModuleInfoFromID = "DFTZ - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFLSD, ID_DFLSA
                GetModuleInfoFromID = "DFLS - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFANAI
                GetModuleInfoFromID = "DFANA /I - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFANAO
                GetModuleInfoFromID = "DFANA /O - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFIX16
                GetModuleInfoFromID = "DFIX16 - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFOX16
                GetModuleInfoFromID = "DFOX16 - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFAIN16
                GetModuleInfoFromID = "DFAIN16 - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case ID_DFAOUT16
                GetModuleInfoFromID = "DFAOUT16 - " & Format(i) & " v" & Format(IDVersion \ 16) & "." & Format(IDVersion Mod 16)
            Case Else
                ' An unknown code shows code and version as two hex digits each, run together.
                ' Code &H0B, version &H10 and i = 3 give "DF?? - 3 v0B10". RightStr keeps the last
                ' two characters of the zero-padded Hex text.
                GetModuleInfoFromID = "DF?? - " & Format(i) & " v" & RightStr("00" & Hex(IDCode), 2) & RightStr("00" & Hex(IDVersion), 2)
        End Select

    End Function

    ''' <summary>
    ''' Returns the family name, so several codes share one name and ID_DFCAP6 reports as
    ''' "DFIGLASS". Codes not listed, ID_NONE included, give "DF??". An error inside a branch leaves
    ''' the result as assigned so far, Nothing if no assignment ran.
    ''' </summary>
    Public Function GetModuleNameFromID(ByVal IDCode As Byte) As String

        ' Gestione errore
        On Error Resume Next


        Select Case IDCode

            Case ID_DF4I
                GetModuleNameFromID = "DF4I"
            Case ID_DF8I
                GetModuleNameFromID = "DF8I"
            Case ID_DF16I
                GetModuleNameFromID = "DF16I"
            Case ID_ARCS
                GetModuleNameFromID = "ARCS-D"
            Case ID_DFTA
                GetModuleNameFromID = "DFTA"
            Case ID_DFTE
                GetModuleNameFromID = "DFTE"
            Case ID_DFAI
                GetModuleNameFromID = "DFAI"
            Case ID_DFLUX
                GetModuleNameFromID = "DFLUX"
            Case ID_DFLSA, ID_DFLSD
                GetModuleNameFromID = "DFLS"
            Case ID_DFIR
                GetModuleNameFromID = "DFIR"
            Case ID_DFWRX
                GetModuleNameFromID = "DFWRX"
            Case ID_DF2R
                GetModuleNameFromID = "DF2R"
            Case ID_DF4R
                GetModuleNameFromID = "DF4R"
            Case ID_DF4RP
                GetModuleNameFromID = "DF4RP"
            Case ID_DF4RPI
                GetModuleNameFromID = "DF4RP/I"
            Case ID_DF4IL
                GetModuleNameFromID = "DF4IL"
            Case ID_DF4IV
                GetModuleNameFromID = "DF4I/V"
            Case ID_DF8IL
                GetModuleNameFromID = "DF8IL"
            Case ID_DFBR88
                GetModuleNameFromID = "DFBR88"
            Case ID_DFIGLASS, ID_DFCAP6
                GetModuleNameFromID = "DFIGLASS"
            Case ID_DF8RIT, ID_DF8RITS, ID_DF8RITT, ID_DF8RITA
                GetModuleNameFromID = "DF8RIT"
            Case ID_DF8IT, ID_DF8ITT, ID_DF8ITA
                GetModuleNameFromID = "DF8IT"
            Case ID_DF4RI, ID_DF4RIS
                GetModuleNameFromID = "DF4RI"
            Case ID_DFDM
                GetModuleNameFromID = "DFDM"
            Case ID_DFDT
                GetModuleNameFromID = "DFDT"
            Case ID_DFDI
                GetModuleNameFromID = "DFDI"
            Case ID_DFDI2
                GetModuleNameFromID = "DFDI2"
            Case ID_DFDI2B
                GetModuleNameFromID = "DFDI2B"
            Case ID_DFART
                GetModuleNameFromID = "DFART"
            Case ID_DFTP
                GetModuleNameFromID = "DFTP"
            Case ID_DFTPI
                GetModuleNameFromID = "DFTP/I"
            Case ID_DFTR
                GetModuleNameFromID = "DFTR"
            Case ID_DFDV
                GetModuleNameFromID = "DFDV"
            Case ID_DF4DV
                GetModuleNameFromID = "DF4DV"
            Case ID_DFDMX
                GetModuleNameFromID = "DFDMX"
            Case ID_DFDALI
                GetModuleNameFromID = "DFDALI"
            Case ID_DFCK
                GetModuleNameFromID = "DFCK"
            Case ID_DFCK3
                GetModuleNameFromID = "DFCK3"


            Case ID_DFCC2I, ID_DFCC2O
                GetModuleNameFromID = "DFCC2"
            Case ID_DFSC
                GetModuleNameFromID = "DFSC"
            Case ID_DFCL
                GetModuleNameFromID = "DFCL"
            Case ID_DFCP
                GetModuleNameFromID = "DFCP"

            Case ID_DFCC
                GetModuleNameFromID = "DFCC"
            Case ID_DFGSM
                GetModuleNameFromID = "DFGSM"
            Case ID_DFGSM3
                GetModuleNameFromID = "DFGSM3"
            Case ID_DFCTD, ID_DFCTA
                GetModuleNameFromID = "DFCT"
            Case ID_DFTZA, ID_DFTZD
                GetModuleNameFromID = "DFTZ"
            Case ID_DFRHT
                GetModuleNameFromID = "DFRHT"
            Case ID_DFMETEO
                GetModuleNameFromID = "DFMETEO"
            Case ID_DFANAO, ID_DFANAI
                GetModuleNameFromID = "DFANA"
            ' ID_DFAPP (&HF0) and ID_DFH (&HE0) come from the partition list above and are named
            ' here like module codes.
            Case ID_DFAPP
                GetModuleNameFromID = "DFAPP"
            Case ID_DFH
                GetModuleNameFromID = "DFH"
            ' ID_TEST is 1, the same value as ID_COMMAND, so both report "COLLAUDO".
            Case ID_TEST
                GetModuleNameFromID = "COLLAUDO"
            ' ID_DFIX16 is &H10, equal to ID_DFDIN16 and the category ID_DIGINP, so no code can
            ' tell these apart by value. The same holds for the other three 16-channel IDs and
            ' their categories.
            Case ID_DFIX16
                GetModuleNameFromID = "DFIX16"
            Case ID_DFOX16
                GetModuleNameFromID = "DFOX16"
            Case ID_DFAIN16
                GetModuleNameFromID = "DFAIN16"
            Case ID_DFAOUT16
                GetModuleNameFromID = "DFAOUT16"
            Case Else
                GetModuleNameFromID = "DF??"
        End Select

    End Function

    ''' <summary>
    ''' Matching is by substring with InStr, so the first hit wins and the order of the checks is
    ''' the rule. Every name that contains a shorter one must be tested before it. DF4I/V and DF4IL
    ''' come before DF4I, and DF8IT and DF8IL before DF8I. DFAIN16 comes before DFAI, and DF4RP/I,
    ''' DF4RP and DF4RI before DF4R. DFTP/I comes before DFTP, DFDMX before DFDM, and DFDI2B and
    ''' DFDI2 before DFDI. DFGSM3 comes before DFGSM, DFCK3 before DFCK, and DFCC2 before DFCC. A
    ''' new name must go above any entry it contains.
    ''' </summary>
    Public Function GetModuleIDFromName(ByVal s As String) As Byte
        If InStr(s, "DF4I/V") Then Return ID_DF4IV
        If InStr(s, "DF4IL") Then Return ID_DF4IL
        If InStr(s, "DF4I") Then Return ID_DF4I
        If InStr(s, "DF16I") Then Return ID_DF16I
        If InStr(s, "ARCS-D") Then Return ID_ARCS
        If InStr(s, "DFIR") Then Return ID_DFIR
        If InStr(s, "DFWRX") Then Return ID_DFWRX
        If InStr(s, "DF8IT") Then Return ID_DF8IT
        If InStr(s, "DF8IL") Then Return ID_DF8IL
        If InStr(s, "DF8I") Then Return ID_DF8I
        If InStr(s, "DFBR88") Then Return ID_DFBR88
        If InStr(s, "DFTA") Then Return ID_DFTA
        If InStr(s, "DFTE") Then Return ID_DFTE
        If InStr(s, "DFAIN16") Then Return ID_DFAIN16
        If InStr(s, "DFAI") Then Return ID_DFAI
        If InStr(s, "DFLUX") Then Return ID_DFLUX
        ' A family name maps to one fixed member. "DFLS" always gives ID_DFLSD and never ID_DFLSA,
        ' so the name GetModuleNameFromID returns for ID_DFLSA comes back here as ID_DFLSD. "DFCT"
        ' gives ID_DFCTD and "DFTZ" gives ID_DFTZD in the same way.
        If InStr(s, "DFLS") Then Return ID_DFLSD
        If InStr(s, "DF2R") Then Return ID_DF2R
        ' Both spellings give ID_DF4RPI. Each must be tested before "DF4RP", which both contain.
        If InStr(s, "DF4RPR/I") Then Return ID_DF4RPI
        If InStr(s, "DF4RP/I") Then Return ID_DF4RPI
        If InStr(s, "DF4RP") Then Return ID_DF4RP
        If InStr(s, "DF4RI") Then Return ID_DF4RI
        If InStr(s, "DF4R") Then Return ID_DF4R
        If InStr(s, "DFTP/I") Then Return ID_DFTPI
        If InStr(s, "DFTP") Then Return ID_DFTP
        If InStr(s, "DFTR") Then Return ID_DFTR
        ' ID_DFCAP6 is reported by GetModuleNameFromID as "DFIGLASS", so that name comes back here
        ' as ID_DFIGLASS.
        If InStr(s, "DFIGLASS") Then Return ID_DFIGLASS
        If InStr(s, "DFCAP6") Then Return ID_DFCAP6
        If InStr(s, "DF8RIT") Then Return ID_DF8RIT
        If InStr(s, "DFDMX") Then Return ID_DFDMX
        If InStr(s, "DFDALI") Then Return ID_DFDALI
        If InStr(s, "DFDM") Then Return ID_DFDM
        If InStr(s, "DFDT") Then Return ID_DFDT
        If InStr(s, "DFDI2B") Then Return ID_DFDI2B
        If InStr(s, "DFDI2") Then Return ID_DFDI2
        If InStr(s, "DFDI") Then Return ID_DFDI
        If InStr(s, "DFDV") Then Return ID_DFDV
        If InStr(s, "DF4DV") Then Return ID_DF4DV
        If InStr(s, "DFGSM3") Then Return ID_DFGSM3
        If InStr(s, "DFGSM") Then Return ID_DFGSM
        If InStr(s, "DFCK3") Then Return ID_DFCK3
        If InStr(s, "DFCC2+O") Then Return ID_DFCC2O
        If InStr(s, "DFCC2") Then Return ID_DFCC2I
        If InStr(s, "DFCK") Then Return ID_DFCK
        If InStr(s, "DFCC") Then Return ID_DFCC
        If InStr(s, "DFART") Then Return ID_DFART
        If InStr(s, "DFCL") Then Return ID_DFCL
        If InStr(s, "DFCP") Then Return ID_DFCP
        If InStr(s, "DFCT") Then Return ID_DFCTD
        If InStr(s, "DFTZ") Then Return ID_DFTZD
        If InStr(s, "DFRHT") Then Return ID_DFRHT
        If InStr(s, "DFMETEO") Then Return ID_DFMETEO
        If InStr(s, "DFANA/I") Then Return ID_DFANAI
        If InStr(s, "DFANA/O") Then Return ID_DFANAO
        If InStr(s, "DFIX16") Then Return ID_DFIX16
        If InStr(s, "DFOX16") Then Return ID_DFOX16
        If InStr(s, "DFAOUT16") Then Return ID_DFAOUT16
        ' Any text with no known name, including an empty string, returns ID_NONE. ID_NONE is 0,
        ' the same as ID_NULL.
        Return ID_NONE
    End Function

    ' *************
    ' firma: Public function RightStr$(s$,l%)
    '
    ' Estrae gli ultimi l caratteri da s
    ' Se la stringa ha meno di l caratteri, restituisce l'intera stringa
    ' *************
    Public Function RightStr(ByVal s As String, ByVal l As Integer) As String
        ' Right throws ArgumentException on a negative length, so negatives are clamped to 0 and
        ' give an empty string. A length greater than Len(s) returns all of s.
        If l < 0 Then l = 0
        RightStr = Microsoft.VisualBasic.Right(s, l)
    End Function

    ' *************
    ' firma: Public function LeftStr$(s$,l%)
    '
    ' Estrae gli primi l caratteri da s
    ' Se la stringa ha meno di l caratteri, restituisce l'intera stringa
    ' *************
    Public Function LeftStr(ByVal s As String, ByVal l As Integer) As String
        ' Same clamp as RightStr, because Left also throws on a negative length.
        If l < 0 Then l = 0
        LeftStr = Microsoft.VisualBasic.Left(s, l)
    End Function

End Module
