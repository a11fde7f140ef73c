''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
' STAND-IN BOARD: this stands in for a board (a device) for the drivers' TCP mode on 127.0.0.1.
' It is not real firmware. It plays one board: a NORRORIX board (GalvaFen frames) or, with an
' interface kind, a DXP interface with one bus module behind it (DXPDriver frames). Every answer is
' computed from the request and the state held here (memory image, boot mode, RAM map, clock).
' Frames and check bytes: the top of DXPDriver/src/modProcess.vb and
' GalvaFen/src/modProcess.vb. Answer(frame) is bytes-in, bytes-out.
''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
Public Class clsBoard
    ''''' Configuration (command line) '''''
    Public Family As String = "pic24"           'dspic30, pic24 (24-bit words), pic18 (bytes), pic16 (14-bit words), pic32
    Public ModuleID As Byte = 19
    Public BusAddress As Byte = 0
    Public IdentText As String = ""             '64 characters of the 'p' answer
    Public SText As String = ""                 '8 characters of the 's' answer
    Public CoMajor As Byte = 1, CoMinor As Byte = 0 'co-processor firmware
    Public FwMajor As Byte = 1, FwMinor As Byte = 0 'main firmware
    Public Password As String = ""
    Public DXPKind As String = ""               '"" NORRORIX board; DFRS DFUSB DFAPP (direct) DFTS DFCP DFPRO DFWEB (DXP+); DFH WEBCON (wrapped, gateway)
    Public DXPVersion As Byte = &H10
    Public ActCode As UInteger = &H55AA3CC3UI   'boot activation code
    Public RstCode As UInteger = &HAA55C33CUI   'reset code
    Public Logging As Boolean

    ''''' State '''''
    Public Flash(&H1FFFFF) As Byte              'image in HEX-file layout (24-bit parts: 2 bytes per PC address)
    Public BootMode As Boolean
    Public IRAM As New Dictionary(Of Integer, Byte)
    Public XRAM As New Dictionary(Of Integer, Byte)
    Public EEPROM As New Dictionary(Of Integer, Byte)
    Public Outs As New Dictionary(Of Integer, ULong)
    Public Virtuals As New Dictionary(Of Integer, Byte)
    Public WebconState As Byte = 2
    Public ClockBase As Date = Date.Now             'clock at start (RAM 0..6), runs on
    Private ClockRun As Stopwatch = Stopwatch.StartNew()
    Private BootHalf As Boolean                 'first half of a two-message DXP activation seen
    Private ValCount, ValHi As Integer          'DXP: run of erased writes that opened the boot session
    Private ValDone As Boolean

    Public Sub New()
        EraseAll()
        'Settings map read and written by the driver's settings dialog
        PutMem(IRAM, &H7FF000, New Byte() {6, 10, 6, 10, 0, 0, 6, 10})
        PutMem(IRAM, &H7FFF00, New Byte() {10, 0, 0, 2, 255, 255, 255, 0, 10, 0, 0, 1})
        For i As Integer = 0 To 7 : PutMem(IRAM, &H7FFF10 + 2 * i, New Byte() {(1001 + i) >> 8, (1001 + i) And &HFF}) : Next
        PutMem(IRAM, &H7FFFFA, New Byte() {2, 0, 0, 0, 0, 1})
    End Sub
    Public Sub Setup()
        'Values derived from the configuration: erased image, PIC32 bridge RAM (version, IP), module MAC
        EraseAll()
        PutMem(IRAM, &H410, New Byte() {FwMinor, FwMajor})
        PutMem(IRAM, &H41A, GetMem(IRAM, &H7FFF00, 4))
        IRAM(&H7FFFFF) = ModuleID
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Framing: length of the first whole frame in b(0..n-1), 0 if not yet whole
    '''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function FrameLength(ByVal b() As Byte, ByVal n As Integer) As Integer
        If DXPKind = "" Then
            If n < 3 Then Return 0
            If b(2) = 0 Then
                If n >= 261 AndAlso NChk(b, 261) Then Return 261
                If n >= 5 AndAlso NChk(b, 5) Then Return 5
                Return 0
            End If
            If n >= b(2) + 5 Then Return b(2) + 5
            Return 0
        End If
        If Not IsPlus() Then Return If(n >= 7, 7, 0)
        ' DXP+ interface: length-prefixed frames, or direct 7-byte frames while the driver uses
        ' direct framing on it (DXPDriver's DXP+ frames carry 4 data bytes or more).
        If n < 3 Then Return 0
        Dim l As Integer = If(b(2) = 0, 256, b(2)) + 4
        If IsDXPP(b(1)) Then Return If(n >= l, l, 0)
        If n >= 7 AndAlso DChk(b, 7) AndAlso (n = 7 OrElse Not (n >= l AndAlso DChk(b, l))) Then Return 7
        If n >= l AndAlso DChk(b, l) Then Return l
        Return 0
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''
    ' One request frame in, its one answer out (Nothing: no answer)
    '''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function Answer(ByVal f() As Byte) As Byte()
        SyncLock Me
            If DXPKind = "" Then Return AnswerNORRORIX(f)
            If DXPKind = "DFH" Or DXPKind = "WEBCON" Then   'through the gateway: NORRORIX frames
                If f.Length >= 7 AndAlso f(2) + 5 = f.Length AndAlso f(3) = f(1) AndAlso NChk(f, f.Length) Then Return AnswerWrapped(f)
                Return AnswerNORRORIX(f)
            End If
            Return AnswerDXP(f)
        End SyncLock
    End Function

    ''''''''''''''''''''''''''''''''' NORRORIX '''''''''''''''''''''''''''''''''
    Private Function AnswerNORRORIX(ByVal f() As Byte) As Byte()
        Dim c As Byte = f(1), d() As Byte, a, n As Integer
        If f.Length < 5 OrElse Not NChk(f, f.Length) Then Return NReply(f, New Byte(NFailLen(f) - 6) {})
        d = New Byte(f.Length - 6) {} : Array.Copy(f, 3, d, 0, d.Length)
        If d.Length >= 3 Then a = (CInt(d(0)) << 16) Or (CInt(d(1)) << 8) Or d(2)
        If d.Length >= 4 Then n = If(d(3) = 0, 256, d(3))
        Select Case Chr(c)
            Case "p"
                Dim r(67) As Byte
                r(0) = CoMajor : r(1) = CoMinor : r(2) = FwMajor : r(3) = FwMinor
                For i As Integer = 0 To Math.Min(IdentText.Length, 64) - 1 : r(4 + i) = CByte(AscW(IdentText(i)) And &HFF) : Next
                Return NReply(f, r)
            Case "s"
                Return NReply(f, Text.Encoding.ASCII.GetBytes(Left(SText & Space(8), 8)))
            Case "["
                Dim sPwd As String = Text.Encoding.ASCII.GetString(d).TrimEnd(Chr(0))
                Return Status(f, Password = "" OrElse sPwd = Password)
            Case "j", "O"
                If d.Length = 4 AndAlso Code(d, 0) = ActCode Then BootMode = True : Return Status(f, True)
                Return Status(f, False)
            Case "i", "N"
                If d.Length = 4 AndAlso Code(d, 0) = RstCode Then BootMode = False : Return Status(f, True)
                Return Status(f, False)
            Case "h"    'Contatto bus controller boot: adr, code
                Dim bOk As Boolean = d.Length = 5 AndAlso (d(0) And &H7F) = BusAddress AndAlso Code(d, 1) = ActCode
                If bOk Then BootMode = True
                Return NReply(f, New Byte() {d(0), If(bOk, &HFF, 0)})
            Case "g"    'Contatto reset: adr, code; refused in application mode
                Dim bOk As Boolean = d.Length = 5 AndAlso (d(0) And &H7F) = BusAddress AndAlso BootMode AndAlso Code(d, 1) = RstCode
                If bOk Then BootMode = False
                Return NReply(f, New Byte() {d(0), If(bOk, &HFF, 0)})
            Case "`"    'Contatto bus frame: 5F/5D 01 adr = ID, 8F 05 adr code = boot
                Dim r(4) As Byte
                If d.Length >= 3 AndAlso (d(2) And &H7F) = BusAddress Then
                    If (d(0) = &H5F Or d(0) = &H5D) Then
                        r = New Byte() {d(0) + &H80, 3, d(2), (FwMinor << 4) Or (FwMajor And 15), ModuleID}
                    ElseIf d(0) = &H8F AndAlso d.Length = 7 AndAlso Code(d, 3) = ActCode Then
                        BootMode = True : r = New Byte() {&HDF, 5, d(2), 0, 0}
                    End If
                End If
                Return NReply(f, r)
            Case "e"    'Contatto write: adr, P hi, P lo, 8 bytes
                Dim bOk As Boolean = d.Length = 11 AndAlso (d(0) And &H7F) = BusAddress AndAlso BootMode
                If bOk Then bOk = WriteMem((CInt(d(1)) << 8) Or d(2), d, 3, 8)
                Return NReply(f, New Byte() {If(d.Length > 0, d(0), 0), If(bOk, &HFF, 0)})
            Case "f"    'Contatto read: adr, P hi, P lo
                Dim r(8) As Byte
                If d.Length = 3 AndAlso (d(0) And &H7F) = BusAddress Then
                    r(0) = d(0) : Array.Copy(ReadMem((CInt(d(1)) << 8) Or d(2), 8), 0, r, 1, 8)
                End If
                Return NReply(f, r)
            Case "l", "L", "n"  'program flash: A2 A1 A0 n data, boot mode only
                If Not BootMode OrElse d.Length < 4 OrElse d.Length <> n + 4 Then Return Status(f, False)
                If c = Asc("L") AndAlso (a And &HFFF) = 0 AndAlso a + 4096 <= Flash.Length Then EraseRange(a, 4096)
                Return Status(f, WriteMem(a, d, 4, n))
            Case "m", "M", "o"  'read flash: A2 A1 A0 n
                If d.Length <> 4 Then Return NReply(f, New Byte(NFailLen(f) - 6) {})
                Return NReply(f, ReadMem(a, n))
            Case "k"    'erase all, boot mode only
                If BootMode Then EraseAll()
                Return Status(f, BootMode)
            Case "_"    'erase the block holding the address (last 3 bytes), boot mode only
                If Not BootMode OrElse d.Length < 3 Then Return Status(f, False)
                Dim blk As Integer = If(Family = "pic32", 4096, If(Family = "pic18", 64, If(Family = "pic16", 64, 2048)))
                a = (CInt(d(d.Length - 3)) << 16) Or (CInt(d(d.Length - 2)) << 8) Or d(d.Length - 1)
                a = (If(Family = "pic16" Or Family = "dspic30" Or Family = "pic24", a * 2, a)) And Not (blk - 1)
                If a + blk > Flash.Length Then Return Status(f, False)
                EraseRange(a, blk) : Return Status(f, True)
            Case "|", "~"       'write RAM / XRAM: A2 A1 A0 n data
                If d.Length < 4 OrElse d.Length <> n + 4 Then Return Status(f, False)
                Dim bData(n - 1) As Byte : Array.Copy(d, 4, bData, 0, n)
                If c = Asc("|") Then WriteRAM(a, bData) Else PutMem(XRAM, a, bData)
                Return Status(f, True)
            Case "}", ChrW(127)
                If d.Length <> 4 Then Return NReply(f, New Byte(NFailLen(f) - 6) {})
                If c = Asc("}") Then Return NReply(f, ReadRAM(a, n))
                Return NReply(f, GetMem(XRAM, a, n))
            Case "z", "{"       'read ins / outs: module, count; 8 bytes per module
                If d.Length < 2 Then Return NReply(f, New Byte(NFailLen(f) - 6) {})
                Dim r(d(1) * 8 - 1) As Byte
                If c = Asc("{") Then
                    For i As Integer = 0 To d(1) - 1
                        If Outs.ContainsKey(d(0) + i) Then Array.Copy(BitConverter.GetBytes(Outs(d(0) + i)), 0, r, 8 * i, 8)
                    Next
                End If
                Return NReply(f, r)
            Case "y"    'write outs: module, channel, value, mask (value and mask of equal width, big-endian)
                If d.Length < 4 OrElse (d.Length - 2) Mod 2 <> 0 Then Return Status(f, False)
                Dim w As Integer = (d.Length - 2) \ 2, v, m As ULong, o As ULong = 0
                For i As Integer = 0 To w - 1 : v = (v << 8) Or d(2 + i) : m = (m << 8) Or d(2 + w + i) : Next
                If Outs.ContainsKey(d(0)) Then o = Outs(d(0))
                Outs(d(0)) = (o And Not (m << d(1))) Or ((v And m) << d(1))
                Return Status(f, True)
            Case "x"    'write virtual point: address bytes, value
                If d.Length < 2 Then Return Status(f, False)
                a = 0 : For i As Integer = 0 To d.Length - 2 : a = (a << 8) Or d(i) : Next
                Virtuals(a) = d(d.Length - 1) : Return Status(f, True)
            Case "@"    'Webcon: 1 stop, 2 start, other restart
                If d.Length < 1 Then Return Status(f, False)
                WebconState = If(d(0) = 1, CByte(1), CByte(2)) : Return Status(f, True)
            Case "J"    'PIC32 bridge: inner command, inner length, inner data
                If d.Length >= 6 AndAlso d(0) = &H7D Then
                    Dim l As Integer = Math.Min(If(d(5) = 0, 256, CInt(d(5))), 253)
                    Dim r(l + 1) As Byte : r(0) = &H7D : r(1) = CByte(l)
                    Array.Copy(ReadRAM((CInt(d(2)) << 16) Or (CInt(d(3)) << 8) Or d(4), l), 0, r, 2, l)
                    Return NReply(f, r)
                ElseIf d.Length >= 6 AndAlso d(0) = &H7C AndAlso d.Length = d(5) + 6 Then
                    Dim bData(d(5) - 1) As Byte : Array.Copy(d, 6, bData, 0, d(5))
                    WriteRAM((CInt(d(2)) << 16) Or (CInt(d(3)) << 8) Or d(4), bData)
                    Return NReply(f, New Byte() {&H7C, 1, &HFF})
                End If
                Return Status(f, False)
        End Select
        Return NReply(f, New Byte(NFailLen(f) - 6) {})
    End Function
    ' Answer length the driver waits for, used for failed answers (status 0, data 0)
    Private Function NFailLen(ByVal f() As Byte) As Integer
        Select Case Chr(f(1))
            Case "p" : Return 73
            Case "s" : Return 13
            Case "M", "m", "o", "}", ChrW(127) : Return If(f.Length > 6, If(f(6) = 0, 256, f(6)), 1) + 5
            Case "z", "{" : Return If(f.Length > 4, Math.Max(f(4) * 8, 1), 1) + 5
            Case "`" : Return 10
            Case "e", "g", "h" : Return 7
            Case "f" : Return 14
        End Select
        Return 6
    End Function
    Private Function Status(ByVal f() As Byte, ByVal bOk As Boolean) As Byte()
        Return NReply(f, New Byte() {If(bOk, &HFF, 0)})
    End Function
    Private Function NReply(ByVal f() As Byte, ByVal d() As Byte) As Byte()
        Dim r(d.Length + 4) As Byte, s As Integer = 0
        r(0) = f(0) : r(1) = f(1) : r(2) = CByte(d.Length And &HFF)
        Array.Copy(d, 0, r, 3, d.Length)
        For i As Integer = 0 To d.Length + 2 : s += r(i) : Next
        r(d.Length + 3) = CByte((s >> 8) And &HFF) : r(d.Length + 4) = CByte(s And &HFF)
        Return r
    End Function
    ' NORRORIX check: 16-bit sum of all bytes before the last two, high byte first
    Public Shared Function NChk(ByVal b() As Byte, ByVal l As Integer) As Boolean
        Dim s As Integer = 0
        For i As Integer = 0 To l - 3 : s += b(i) : Next
        Return b(l - 2) = ((s >> 8) And &HFF) AndAlso b(l - 1) = (s And &HFF)
    End Function

    ''''''''''''''''''''''''''''''''' DXP '''''''''''''''''''''''''''''''''
    ' NORRORIX-wrapped DXP request (DFH, WEBCON): [0][code][len][code][payload][check high][check low].
    ' The DXP frame inside is answered as on a direct link (DXP+ for X/Y/U/_), its answer wrapped
    ' the same way: [0][code][len][answer code][payload][check high][check low].
    Private Function AnswerWrapped(ByVal f() As Byte) As Byte()
        Dim c As Byte = f(3), n As Integer = f.Length - 6, d() As Byte, r() As Byte, s As Integer = 0
        If IsDXPP(c) Then
            d = New Byte(n + 3) {} : d(2) = CByte(n And &HFF) : Array.Copy(f, 4, d, 3, n)
        Else
            d = New Byte(6) {} : Array.Copy(f, 4, d, 2, Math.Min(4, n))
        End If
        d(1) = c
        For i As Integer = 0 To d.Length - 2 : s += d(i) : Next
        d(d.Length - 1) = CByte(s And &HFF)
        r = AnswerDXP(d)
        Dim w(r.Length - If(IsDXPP(c), 4, 3)) As Byte
        w(0) = r(1) : Array.Copy(r, If(IsDXPP(c), 3, 2), w, 1, w.Length - 1)
        Return NReply(f, w)
    End Function
    Private Function AnswerDXP(ByVal f() As Byte) As Byte()
        Dim bPlus As Boolean = IsDXPP(f(1)) OrElse (IsPlus() AndAlso f.Length <> 7)
        If Not DChk(f, f.Length) Then Return DReply(f, bPlus, New Byte() {0, 0, 0, &HFF})
        ''''' REQUEST LAYOUT (align here with DXPDriver's senders) '''''
        ' direct: [SlaveAddress][code][4 payload][check]; DXP+: [SlaveAddress][code][len][data][check]
        ' (DXPDriver modProcess): "@" 0 0 0 0; "B" type adr H L; "E" id index H L; "D" adrH adrL H L;
        ' "X" a A3 A2 A1 A0 n; "Y" a A3 A2 A1 A0 n data; "U" mode A3 A2 A1 A0 n data
        Dim d() As Byte
        If bPlus Then
            d = New Byte(f.Length - 5) {} : Array.Copy(f, 3, d, 0, d.Length)
        Else
            d = New Byte(3) {} : Array.Copy(f, 2, d, 0, 4)
        End If
        Select Case Chr(f(1))
            Case "@"    'Whois: [0][0][ID][VER], answer code &H80
                Return DReply(New Byte() {f(0), &H80}, bPlus, New Byte() {0, 0, InterfaceID(), DXPVersion})
            Case "B"    'bus message [type][address][data H][data L]
                If d.Length < 4 Then Return DReply(f, bPlus, New Byte() {0, 0, 0, &HFF})
                Return DReply(f, bPlus, BusMessage(d))
            Case "E"    'interface boot [id][message 1/2][H][L]
                If d.Length < 4 Then Return DReply(f, bPlus, New Byte() {0, 0, 0, &HFF})
                If BootStep(d(1) = 2, d(2), d(3)) Then Return DReply(f, bPlus, New Byte() {d(0), d(1), d(2), d(3)})
                Return DReply(f, bPlus, New Byte() {0, d(1), 0, &HFF})
            Case "D"    'flash word write [address H][address L][data H][data L], echoed
                If d.Length < 4 OrElse Not BootMode Then Return DReply(f, bPlus, New Byte() {0, 0, 0, &HFF})
                Dim a As Integer = (CInt(d(0)) << 8) Or d(1)
                If Not WriteMem(a, d, 2, 2) Then Return DReply(f, bPlus, New Byte() {0, 0, 0, &HFF})
                TrackValidation(a, ((CInt(d(2)) << 8) Or d(3)) = If(Family = "pic16", &H3FFF, &HFFFF))
                Return DReply(f, bPlus, New Byte() {d(0), d(1), d(2), d(3)})
            Case "X", "Y"   'DXP+ read / write: [a][A3][A2][A1][A0][n] (+ n data); answer: the n bytes
                If d.Length < 6 OrElse (f(1) = Asc("Y") AndAlso d.Length < 6 + d(5)) Then Return DReply(f, True, New Byte() {0, 0, 0, &HFF})
                Dim a As Integer = CInt(Code(d, 1) And &HFFFFFFUI)
                If f(1) = Asc("Y") Then
                    Dim bData(d(5) - 1) As Byte : Array.Copy(d, 6, bData, 0, d(5)) : PutMem(EEPROM, a, bData)
                End If
                Return DReply(f, True, GetMem(EEPROM, a, d(5), &HFF))
            Case "U"    'DXP+ boot: [mode][A3][A2][A1][A0][n][data]; answer: [status][A2][A1][A0][data]
                If d.Length < 6 Then Return DReply(f, True, New Byte() {0, 0, 0, &HFF})
                Dim a As UInteger = Code(d, 1), n As Integer = d.Length - 6
                Dim r(3 + n) As Byte
                r(0) = 1 : r(1) = d(2) : r(2) = d(3) : r(3) = d(4) : Array.Copy(d, 6, r, 4, n)
                If d(0) = 0 AndAlso a = ActCode Then
                    BootMode = True
                ElseIf d(0) = &H55 AndAlso a = RstCode Then
                    BootMode = False
                ElseIf Not (d(0) = &H55 AndAlso BootMode AndAlso WriteMem(CInt(a), d, 6, n)) Then
                    r = New Byte(3 + n) {} : r(3) = &HFF    'refused: status 0, same length
                End If
                Return DReply(f, True, r)
        End Select
        Return DReply(f, bPlus, New Byte() {0, 0, 0, &HFF})
    End Function
    Private Function BusMessage(ByVal m() As Byte) As Byte()
        If m(1) <> BusAddress Then Return New Byte() {0, 0, 0, &HF0}   'no module at that address
        Select Case m(0)
            Case &H6E, &H6F     'ID request: ack, address, ID, firmware (major, minor nibbles)
                Return New Byte() {If(m(0) = &H6E, &HB0, &HB1), m(1), ModuleID, (FwMajor << 4) Or (FwMinor And 15)}
            Case &H70, &H71, &H76   'boot message: activation code high half, then low half
                If BootStep(BootHalf AndAlso ((CUInt(m(2)) << 8) Or m(3)) <> (ActCode >> 16), m(2), m(3)) Then
                    Return New Byte() {If(m(0) = &H70, &HB0, &HB1), m(1), m(2), m(3)}
                End If
                Return New Byte() {0, m(1), 0, &HFF}
        End Select
        Return New Byte() {0, 0, 0, &HF0}
    End Function
    ' Two-message activation: (code bits 31..16) then (bits 15..0)
    Private Function BootStep(ByVal bSecond As Boolean, ByVal h As Byte, ByVal l As Byte) As Boolean
        Dim w As UInteger = (CUInt(h) << 8) Or l
        If Not bSecond AndAlso w = (ActCode >> 16) Then BootHalf = True : Return True
        If bSecond AndAlso BootHalf AndAlso w = (ActCode And &HFFFFUI) Then
            BootHalf = False : BootMode = True : ValCount = 0 : ValDone = False : Return True
        End If
        BootHalf = False : Return False
    End Function
    ' The boot session opens with erased words on the validation block; writing its last word
    ' again after the program writes ends the update: the module restarts in application mode.
    Private Sub TrackValidation(ByVal a As Integer, ByVal bErased As Boolean)
        Dim iStep As Integer = If(Family = "pic16", 1, 2)
        If Not ValDone Then
            If bErased AndAlso ValCount < 32 AndAlso (ValCount = 0 OrElse a = ValHi + iStep) Then
                ValCount += 1 : ValHi = a : Return
            End If
            ValDone = True
        End If
        If a = ValHi AndAlso Not bErased Then BootMode = False
    End Sub
    Private Function DReply(ByVal f() As Byte, ByVal bPlus As Boolean, ByVal d() As Byte) As Byte()
        Dim r() As Byte, s As Integer = 0
        If bPlus Then
            r = New Byte(d.Length + 3) {} : r(2) = CByte(d.Length And &HFF) : Array.Copy(d, 0, r, 3, d.Length)
        Else
            r = New Byte(6) {} : Array.Copy(d, 0, r, 2, Math.Min(4, d.Length))
        End If
        r(0) = f(0) : r(1) = f(1)
        For i As Integer = 0 To r.Length - 2 : s += r(i) : Next
        r(r.Length - 1) = CByte(s And &HFF)
        Return r
    End Function
    ' DXP check: 8-bit sum of all bytes before the last
    Public Shared Function DChk(ByVal b() As Byte, ByVal l As Integer) As Boolean
        Dim s As Integer = 0
        For i As Integer = 0 To l - 2 : s += b(i) : Next
        Return b(l - 1) = (s And &HFF)
    End Function
    Private Function IsPlus() As Boolean
        Return DXPKind = "DFTS" Or DXPKind = "DFCP" Or DXPKind = "DFPRO" Or DXPKind = "DFWEB"
    End Function
    Private Shared Function IsDXPP(ByVal c As Byte) As Boolean
        Return c = Asc("X") Or c = Asc("Y") Or c = Asc("U")
    End Function
    Private Function InterfaceID() As Byte
        Select Case DXPKind
            Case "DFRS" : Return &H1F
            Case "DFUSB" : Return &HEF
            Case "DFAPP" : Return &HF0
            Case "DFTS" : Return &H2F
            Case "DFCP" : Return &H7F
            Case "DFPRO" : Return &H8F
            Case "DFWEB" : Return &HDF
            Case "DFH" : Return &HE0
            Case "WEBCON" : Return &H7F
        End Select
        Return 0
    End Function

    ''''''''''''''''''''''''''''''''' Memory '''''''''''''''''''''''''''''''''
    ' Flash in HEX-file layout. 24-bit parts: address = PC, 4 bytes a word on the wire
    ' [phantom, upper, high, low], phantom not kept, read as 0. PIC16: address = word, 2 bytes a
    ' word on the wire [high (6 bits), low]. PIC18 / PIC32: byte address, bytes in order.
    Private Function WriteMem(ByVal a As Integer, ByVal d() As Byte, ByVal iOff As Integer, ByVal n As Integer) As Boolean
        Select Case Family
            Case "dspic30", "pic24"
                If n Mod 4 <> 0 OrElse 2 * a + 2 * n > Flash.Length Then Return False
                For k As Integer = 0 To n \ 4 - 1
                    Flash(2 * a + 4 * k) = d(iOff + 4 * k + 3) : Flash(2 * a + 4 * k + 1) = d(iOff + 4 * k + 2)
                    Flash(2 * a + 4 * k + 2) = d(iOff + 4 * k + 1)
                Next
            Case "pic16"
                If n Mod 2 <> 0 OrElse 2 * a + n > Flash.Length Then Return False
                For k As Integer = 0 To n \ 2 - 1
                    Flash(2 * a + 2 * k) = d(iOff + 2 * k + 1) : Flash(2 * a + 2 * k + 1) = d(iOff + 2 * k) And &H3F
                Next
            Case Else
                If a < 0 OrElse a + n > Flash.Length Then Return False
                Array.Copy(d, iOff, Flash, a, n)
        End Select
        Return True
    End Function
    Private Function ReadMem(ByVal a As Integer, ByVal n As Integer) As Byte()
        Dim r(n - 1) As Byte
        For k As Integer = 0 To n - 1
            Select Case Family
                Case "dspic30", "pic24" 'groups [0, upper, high, low]
                    Dim i As Integer = 2 * a + 4 * (k \ 4) + 3 - (k Mod 4)
                    If k Mod 4 <> 0 AndAlso i < Flash.Length Then r(k) = Flash(i)
                Case "pic16"            'words [high, low]
                    Dim i As Integer = 2 * a + 2 * (k \ 2) + 1 - (k Mod 2)
                    r(k) = If(i < Flash.Length, Flash(i), 0)
                Case Else
                    r(k) = If(a + k < Flash.Length, Flash(a + k), CByte(&HFF))
            End Select
        Next
        Return r
    End Function
    Private Sub EraseRange(ByVal i As Integer, ByVal n As Integer)
        For k As Integer = i To i + n - 1
            Flash(k) = If(Family = "pic16" AndAlso (k And 1) = 1, CByte(&H3F), CByte(&HFF))
        Next
    End Sub
    Private Sub EraseAll()
        EraseRange(0, Flash.Length)
    End Sub
    ' RAM: bytes 0..6 are the clock (hh mm ss dow dd MM yy, binary, dow 0 = Sunday)
    Private Sub WriteRAM(ByVal a As Integer, ByVal d() As Byte)
        PutMem(IRAM, a, d)
        If a = 0 AndAlso d.Length >= 7 Then
            Try
                ClockBase = New Date(2000 + d(6), d(5), d(4), d(0), d(1), d(2)) : ClockRun.Restart()
            Catch : End Try
        End If
    End Sub
    Private Function ReadRAM(ByVal a As Integer, ByVal n As Integer) As Byte()
        If a <= 6 Then
            Dim t As Date = ClockBase.AddMilliseconds(ClockRun.ElapsedMilliseconds)
            PutMem(IRAM, 0, New Byte() {t.Hour, t.Minute, t.Second, t.DayOfWeek, t.Day, t.Month, t.Year - 2000})
        End If
        Return GetMem(IRAM, a, n)
    End Function
    Private Shared Sub PutMem(ByVal m As Dictionary(Of Integer, Byte), ByVal a As Integer, ByVal d() As Byte)
        For i As Integer = 0 To d.Length - 1 : m(a + i) = d(i) : Next
    End Sub
    Private Shared Function GetMem(ByVal m As Dictionary(Of Integer, Byte), ByVal a As Integer, ByVal n As Integer, Optional ByVal bBlank As Byte = 0) As Byte()
        Dim r(n - 1) As Byte
        For i As Integer = 0 To n - 1 : r(i) = If(m.ContainsKey(a + i), m(a + i), bBlank) : Next
        Return r
    End Function
    Private Shared Function Code(ByVal d() As Byte, ByVal i As Integer) As UInteger
        Return (CUInt(d(i)) << 24) Or (CUInt(d(i + 1)) << 16) Or (CUInt(d(i + 2)) << 8) Or d(i + 3)
    End Function
End Class
