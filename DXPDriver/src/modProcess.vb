''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
' Coda delle richieste DXP, costruzione e invio delle trame, controllo delle risposte.
'
' Frames (NORRORIX check bytes as in GalvaFen/src/modProcess.vb):
'  - Direct (DFRS, DFUSB, DFAPP): [SlaveAddress][code][d0][d1][d2][d3][check], 7 bytes both ways;
'    the answer's payload starts at DXPData = 2.
'  - DXP+ (DFTS, DFCP, DFPRO, DFWEB option with DXPData = 3, and always for X/Y/U/_):
'    [SlaveAddress][code][len (0 = 256)][data][check], len + 4 bytes; the answer's payload at 3.
'  - Check: 8-bit sum (mod 256) of every byte before it.
'  - NORRORIX-wrapped (DFH, WEBCON): [0][code][len][code][payload][check high][check low], the
'    check is the 16-bit sum of bytes 0 .. len+2.
'  - The code is the queue code and the answer echoes it, except Whois, answered with &H80.
'
' Requests (payload after the code):
'  "@" Whois         0 0 0 0                 answer: 0 0 ID VER, direct and DXP+ alike (WriteID reads
'                                             the ID at DXPData + 2), code &H80
'  "B" Transmit      code address dataH dataL answer: the module's message, e.g. type address ID VER
'  "E" DXPBoot       id index dataH dataL     answer: RxData(0) <> 0 accepted, else 0 0 0 error
'  "D" ProgramFlash  addrH addrL dataH dataL  answer: the same four bytes (echo), else 0 0 0 error
'  "C" Spy           0 0 0 0
'  "X" DXPPRead      a a3 a2 a1 a0 n          answer data: the n bytes read (BootTools reads the
'                                             calibration word's high byte at RxData(1))
'  "Y" DXPPWrite     a a3 a2 a1 a0 n data(n)  answer data: status <> 0 accepted
'  "U" DXPPBoot      mode a3 a2 a1 a0 n data(n)
'                                             answer data: status a2 a1 a0 data(n) echo, status <> 0
'                                             accepted (mode 0 + activation code enters boot, &H55 +
'                                             address writes a block, &H55 + reset code leaves)
'  0 NORRORIX        native frame [0][command][len][payload][check high][check low]
''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
Module modProcess

    ''''''''''''''''''''''
    ' Queue
    ''''''''''''''''''''''
    Public Sub QMessage(ByVal code As Byte, ByVal ParamArray d() As Byte)
        DXPQueue(WrPointer).Code = code
        DXPQueue(WrPointer).Len = d.Length
        DXPQueue(WrPointer).Data = d
        WrPointer += 1
        If WrPointer > 15 Then WrPointer = 0
    End Sub
    Public Sub QDXPP(ByVal code As Byte, ByVal a As Byte, ByVal address As Long, ByVal len As Integer, ByVal data() As Byte)
        Dim d(len + 5) As Byte
        d(0) = a : d(1) = CByte((address >> 24) And &HFF) : d(2) = CByte((address >> 16) And &HFF)
        d(3) = CByte((address >> 8) And &HFF) : d(4) = CByte(address And &HFF) : d(5) = CByte(len And &HFF)
        If data IsNot Nothing Then Array.Copy(data, 0, d, 6, len)
        QMessage(code, d)
    End Sub
    Public Sub QWhois()
        QMessage(Asc("@"), 0, 0, 0, 0)
    End Sub
    ''' <summary>
    ''' Pumps messages until the queue is empty, the answer is in or timed out, and tmrDXP_Tick has
    ''' handled it (WriteID for a Whois). With no port open nothing can leave: the queue is dropped.
    ''' </summary>
    Public Sub WaitForAck()
        Do While WrPointer <> RdPointer OrElse WaitForAnswer OrElse AnswerReady
            If PortNumber = 0 And Not (IsDFH Or IsWEBCON) Then
                RdPointer = WrPointer : WaitForAnswer = False : AnswerReady = False
                Exit Do
            End If
            If WaitForAnswer And Not clsDriver.frmDRV.tmrTimeout.Enabled Then clsDriver.frmDRV.tmrTimeout.Enabled = True
            Try
                Application.DoEvents()
            Catch
            End Try
            System.Threading.Thread.Sleep(1)
        Loop
    End Sub

    ''''''''''''''''''''''
    ' Senders (called by frmDriver.tmrDXP_Tick for DXPQueue(RdPointer))
    ''''''''''''''''''''''
    Public Function TxWhois() As Integer
        Return TxDXP(False)
    End Function
    Public Function TxWACK() As Integer
        Return TxDXP(False)
    End Function
    Public Function TxWoACK() As Integer
        Return TxDXP(False)
    End Function
    Public Function TxBoot() As Integer
        Return TxDXP(False)
    End Function
    Public Function TxWRFlash() As Integer
        Return TxDXP(False)
    End Function
    Public Function TxSpy() As Integer
        Return TxDXP(False)
    End Function
    Public Function TxDXPP() As Integer
        Return TxDXP(True)
    End Function
    ''' <summary>
    ''' Native NORRORIX request: the queued data is [command][len][payload].
    ''' </summary>
    Public Function TxNORRORIX() As Integer
        Dim d() As Byte = DXPQueue(RdPointer).Data
        Dim n As Integer = DXPQueue(RdPointer).Len
        TxBuffer(0) = 0
        For i As Integer = 0 To n - 1 : TxBuffer(i + 1) = d(i) : Next
        TxChecksum16(n)
        Return TxSend(n + 3)
    End Function
    ''' <summary>
    ''' Builds the frame of DXPQueue(RdPointer) in TxBuffer, per the interface selected, and sends it.
    ''' </summary>
    Private Function TxDXP(ByVal Plus As Boolean) As Integer
        Dim q As DXPMessage = DXPQueue(RdPointer)
        Dim i As Integer
        With clsDriver.frmDRV
            If .optDFH.Checked Or .optWEBCON.Checked Then
                TxBuffer(0) = 0
                TxBuffer(1) = q.Code
                TxBuffer(2) = CByte((q.Len + 1) And &HFF)
                TxBuffer(3) = q.Code
                For i = 0 To q.Len - 1 : TxBuffer(4 + i) = q.Data(i) : Next
                TxChecksum16(q.Len + 3)
                Return TxSend(q.Len + 6)
            End If
            TxBuffer(0) = SlaveAddress
            TxBuffer(1) = q.Code
            If Plus Or ((.optDFTS.Checked Or .optDFCP.Checked Or .optDFPRO.Checked Or .optDFWEB.Checked) And DXPData = 3) Then
                TxBuffer(2) = CByte(q.Len And &HFF)
                For i = 0 To q.Len - 1 : TxBuffer(3 + i) = q.Data(i) : Next
                TxChecksum(q.Len + 2)
                Return TxSend(q.Len + 4)
            End If
            For i = 0 To 3
                If i < q.Len Then TxBuffer(2 + i) = q.Data(i) Else TxBuffer(2 + i) = 0
            Next
            TxChecksum(5)
            Return TxSend(7)
        End With
    End Function
    ''' <summary>
    ''' Writes TxBuffer(0 .. l-1) to the TCP stream, the HTTPS request or the serial port, and arms
    ''' the answer wait: WaitForAnswer, tmrTimeout, and tmrIPRx on IP links.
    ''' </summary>
    Private Function TxSend(ByVal l As Integer) As Integer
        Dim TxBytes(l - 1) As Byte
        Array.Copy(TxBuffer, TxBytes, l)
        RxLen = 0
        DataReady = False
        AnswerReady = False
        AckOK = False
        WaitForAnswer = True
        If Logging Then clsDriver.frmLOG.WriteLog("TX: " & HexDump(TxBytes, l))
        With clsDriver.frmDRV
            .tmrTimeout.Stop()
            .tmrTimeout.Enabled = True
            Try
                If .chkIP.Checked Then
                    If .optDFH.Checked Or .optWEBCON.Checked Then
                        TxHTTPS(TxBytes)
                    Else
                        .IPTcpClient.GetStream().Write(TxBytes, 0, l)
                    End If
                    .tmrIPRx.Start()
                    .tmrIPRx.Enabled = True
                ElseIf .spCOM.IsOpen Then
                    .spCOM.DiscardInBuffer()
                    .spCOM.Write(TxBytes, 0, l)
                Else
                    WaitForAnswer = False
                    .tmrTimeout.Enabled = False
                End If
            Catch
                ' The request is lost: the timeout ends the wait.
            End Try
        End With
        Return l
    End Function
    ''' <summary>
    ''' DFH/WEBCON: a GET to https://host:port + URIType + "?" + password + "&amp;" + IO server +
    ''' "&amp;" + the frame in base64; tmrIPRx reads the answer.
    ''' </summary>
    Private Sub TxHTTPS(ByVal TxBytes() As Byte)
        Dim sHost As String
        With clsDriver.frmDRV
            If .chkServerName.Checked Then
                sHost = .txtServerName.Text
                If InStr(sHost, ":") = 0 Then sHost = sHost & ":443"
            Else
                sHost = IPAddress & ":" & IPPort
            End If
            .oRequest = CType(System.Net.WebRequest.Create("https://" & sHost & BaseURIType & "?" & .mtbPassword.Text & "&" & _
                        .txtIOServer.Text & "&" & Convert.ToBase64String(TxBytes)), System.Net.HttpWebRequest)
            .oRequest.Timeout = Timeout
        End With
    End Sub

    ''''''''''''''''''''''
    ' Checksums
    ''''''''''''''''''''''
    ''' <summary>
    ''' Writes after byte n the 8-bit sum of TxBuffer(0 .. n).
    ''' </summary>
    Public Sub TxChecksum(ByVal n As Integer)
        Dim s As Integer = 0
        For i As Integer = 0 To n : s = (s + TxBuffer(i)) And &HFF : Next
        TxBuffer(n + 1) = CByte(s)
    End Sub
    ''' <summary>
    ''' Writes after byte n the 16-bit sum of TxBuffer(0 .. n), high byte first.
    ''' </summary>
    Public Sub TxChecksum16(ByVal n As Integer)
        Dim s As Integer = 0
        For i As Integer = 0 To n : s = (s + TxBuffer(i)) And &HFFFF : Next
        TxBuffer(n + 1) = CByte(s >> 8)
        TxBuffer(n + 2) = CByte(s And &HFF)
    End Sub
    ''' <summary>
    ''' The last byte of RxBuffer(0 .. RxLen-1) is the 8-bit sum of the bytes before it.
    ''' </summary>
    Public Function DXPRxChecksum() As Boolean
        Dim s As Integer = 0
        If RxLen < 2 Then Return False
        For i As Integer = 0 To RxLen - 2 : s = (s + RxBuffer(i)) And &HFF : Next
        Return s = RxBuffer(RxLen - 1)
    End Function
    ''' <summary>
    ''' The last two bytes of RxBuffer(0 .. RxLen-1) are the 16-bit sum of the bytes before them.
    ''' </summary>
    Public Function NORRORIXRxChecksum() As Boolean
        Dim s As Integer = 0
        If RxLen < 3 Then Return False
        For i As Integer = 0 To RxLen - 3 : s = (s + RxBuffer(i)) And &HFFFF : Next
        Return s = RxBuffer(RxLen - 2) * 256 + RxBuffer(RxLen - 1)
    End Function

    Public Function HexDump(ByVal b() As Byte, ByVal l As Integer) As String
        Dim s As New System.Text.StringBuilder
        For i As Integer = 0 To l - 1 : s.Append(Hex(b(i)).PadLeft(2, "0"c)).Append(" ") : Next
        Return s.ToString
    End Function

End Module
