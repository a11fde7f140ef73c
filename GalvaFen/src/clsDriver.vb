Imports GalvaFen.modCommon
Imports GalvaFen.modPublic
Imports GalvaFen.modDriver
Imports GalvaFen.modProcess

''' <summary>
''' Static front end of the driver: forms, link settings and the memory images are reached through
''' shared members, and each request is a three-step exchange. Send waits for any exchange still
''' running, then Tx transmits TxBuffer. The caller pumps until Answer turns true, calls Receive to
''' check and decode the reply, then reads Ack and the data.
''' </summary>
Public Class clsDriver
    ''' <summary>
    ''' One shared instance of each form serves the whole process. frmDRV owns the serial port, TCP
    ''' client, HTTPS request and timers that every exchange uses, so its controls double as the
    ''' link configuration.
    ''' </summary>
    Public Shared WithEvents frmDRV As New frmDriver : Public Shared frmLOG As New frmLogger
    Public Shared frmSET As New frmSetting : Public Shared frmPWD As frmPassword = New frmPassword
    ''''''''''''''''''''''
    ' Goes Online to NORRORIX ES
    ''''''''''''''''''''''
    Public Shared Sub Tx()
        ' Tx sends nothing unless a link exists: an IP link on the rbtOther route needs a
        ' connected TcpClient, and a serial link needs an open port. It then picks the expected
        ' answer length from the command byte TxBuffer(1), transmits, and blocks until
        ' WaitForAnswer is cleared.
        Dim l As Integer
        If frmDRV.chkIP.Checked = True Then
            If frmDRV.rbtOther.Checked = True Then
                If frmDRV.IPTcpClient.Connected = False Then Exit Sub
            End If
            ' On IP links tmrIPRx is started before sending so the answer can be collected.
            frmDRV.tmrIPRx.Start() : frmDRV.tmrIPRx.Enabled = True
        Else
            If frmDRV.spCOM.IsOpen = False Then Exit Sub
        End If
        Select Case TxBuffer(1)
            ' 'k' gets a 30 s answer window. It goes to tmrTimeout and the serial write timeout,
            ' and on the Webcon route to the current HTTPS request. Rx puts the interval back to
            ' Timeout + BaudRateTimeout when the 'k' or '_' answer arrives.
            Case Asc("k") ' Initialized Outs
                If frmDRV.chkIP.Checked = True Then
                    If frmDRV.rbtOther.Checked = True Then
                    Else : frmDRV.oRequest.Timeout = 30000
                    End If
                End If
                frmDRV.tmrTimeout.Interval = 30000
                frmDRV.spCOM.WriteTimeout = frmDRV.tmrTimeout.Interval
                Transmit(6)
            ' '_' works like 'k' but with a 15 s window.
            Case Asc("_")
                If frmDRV.chkIP.Checked = True Then
                    If frmDRV.rbtOther.Checked = True Then
                    Else : frmDRV.oRequest.Timeout = 15000
                    End If
                End If
                frmDRV.tmrTimeout.Interval = 15000
                frmDRV.spCOM.WriteTimeout = frmDRV.tmrTimeout.Interval
                Transmit(6)
            Case Asc("L"), Asc("N"), Asc("O"), Asc("["), Asc("i"),
                 Asc("j"), Asc("l"), Asc("n"), Asc("t"), Asc("x"), _
                 Asc("y"), Asc("|"), Asc("~")
                Transmit(6)
            ' For these codes, byte 6 carries the data count, and 0 stands for 256. The expected
            ' answer is that count plus 5: a count of 16 gives Transmit(21), and 0 gives 261.
            Case Asc("M"), Asc("m"), Asc("o"), Asc("u"), Asc("}"), 127
                l = TxBuffer(6)
                If l = 0 Then l = 256
                Transmit(l + 5)
            Case Asc("p")
                Transmit(73)
            Case Asc("s")
                Transmit(13)
            Case Asc("z"), Asc("{")
                ' Here the count in byte 4 is in units of 8 bytes, so a value of 2 gives 2 * 8 + 5
                ' = 21 as the expected length.
                l = TxBuffer(4) : l = l * 8 : Transmit(l + 5)
            Case Asc("f")
                ' This group passes 32767 as the expected length instead of one derived from the
                ' frame.
                Transmit(32767)
            Case Asc("b"), Asc("e"), Asc("g"), Asc("h")
                Transmit(32767)
            Case Asc("a")
                Transmit(32767)
            Case Asc("J"), Asc("\"), Asc("`"), Asc("c"), Asc("d")
                Transmit(32767)
            Case Asc("]"), Asc("^")
                Transmit(32767)
            Case Asc("@")
                Transmit(6)
        End Select
        ' Busy wait with message pumping. The loop ends only when WaitForAnswer is cleared, and
        ' each pass re-arms tmrTimeout if it has stopped, so a timeout stays pending for as long
        ' as the wait lasts.
        Do While WaitForAnswer = True
            If frmDRV.tmrTimeout.Enabled = False Then
                frmDRV.tmrTimeout.Stop() : frmDRV.tmrTimeout.Enabled = True
                frmDRV.tmrTimeout.Start()
            End If
            Application.DoEvents()
        Loop
    End Sub
    ''' <summary>
    ''' Copies the frame out of TxBuffer, arms the answer state and writes the frame to the selected
    ''' link. The argument l is only the expected answer length, stored in LenAnswer; the number of
    ''' bytes sent comes from the length byte TxBuffer(2).
    ''' </summary>
    Public Shared Sub Transmit(ByVal l As Integer)
        ' Extracts TxBuffer to TxBytes
        Dim x, y As Integer, sURL, sWCN As String
        ' The last index sent is TxBuffer(2) + 4, so TxBytes holds TxBuffer(2) + 5 bytes. A length
        ' byte of 4, for example, sends bytes 0 to 8, nine in all.
        y = TxBuffer(2) : y = y + 5 - 1
        ReDim TxBytes(y)
        For x = 0 To y : TxBytes(x) = TxBuffer(x) : Next
        LenAnswer = l
        ' The flags are reset before anything goes out, so Answer and Ack from an earlier exchange
        ' cannot be read as this exchange's result.
        WaitForAnswer = True
        DataReady = False : RxLen = 0
        AckOK = False : frmDRV.tmrTimeout.Enabled = True
        ' Remote Calls
        If frmDRV.chkIP.Checked = True Then
            ' On the rbtOther route, raw bytes go over the TCP stream. Write errors are swallowed,
            ' and the timeout then ends the wait. With no connection, the wait is cancelled at
            ' once and OnLine drops.
            If frmDRV.rbtOther.Checked = True Then
                If IPStatus = True Then
                    Try : frmDRV.IPTcpClient.GetStream().Write(TxBytes, 0, TxBytes.Length)
                    Catch : End Try
                    If Logging = True Then frmLOG.WriteLog("TX: ", y)
                Else : WaitForAnswer = False
                    OnLine = False
                End If
                WebconOnLine = False
            Else
                ' On the Webcon route, the frame travels base64-encoded as the last query field of
                ' an HTTPS GET. Only the request object is created here; tmrIPRx collects the
                ' answer.
                TxBuffer64 = System.Convert.ToBase64String(TxBytes, 0, TxBytes.Length)
                If frmDRV.chkServerName.Checked = True Then
                    ' A server name with a colon is split into host and port, so "host:8443" gives
                    ' HostName "host" and HostPort 8443. Val turns a non-numeric port into 0, and
                    ' a name without a colon defaults to port 443.
                    If InStr(frmDRV.txtServerName.Text, ":") <> 0 Then
                        HostName = LeftStr(frmDRV.txtServerName.Text, InStr(frmDRV.txtServerName.Text, ":") - 1)
                        HostPort = CInt(Val(RightStr(frmDRV.txtServerName.Text, Len(frmDRV.txtServerName.Text) - InStr(frmDRV.txtServerName.Text, ":"))))
                    Else : HostName = frmDRV.txtServerName.Text : HostPort = 443
                    End If
                    sURL = "https://" & HostName & ":" & HostPort & BaseURIType & "?" & frmDRV.mtbPassword.Text & "&" & frmDRV.txtIOServer.Text & "&" & TxBuffer64
                    frmDRV.oRequest = System.Net.HttpWebRequest.Create(sURL)
                Else
                    sWCN = "https://" & IPAddress & ":" & IPPort & BaseURIType & "?" & frmDRV.mtbPassword.Text & "&" & frmDRV.txtIOServer.Text & "&" & TxBuffer64
                    frmDRV.oRequest = System.Net.HttpWebRequest.Create(sWCN)
                End If
                ' Codes 107 ('k') and 95 ('_') are skipped here, so only the other commands get
                ' the configured Timeout on the newly created request.
                If TxBuffer(1) <> 107 And TxBuffer(1) <> 95 Then : frmDRV.oRequest.Timeout = Timeout : End If
                ' These checkboxes choose the process-wide SecurityProtocol: SSL3 alone, TLS
                ' alone, or both. With neither box checked, the current setting is left as it is.
                If frmDRV.chkSSL3.Checked = True And frmDRV.chkTLS.Checked = False Then Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Ssl3
                If frmDRV.chkSSL3.Checked = False And frmDRV.chkTLS.Checked = True Then Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls
                If frmDRV.chkSSL3.Checked = True And frmDRV.chkTLS.Checked = True Then Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Ssl3 Or Net.SecurityProtocolType.Tls
                If Logging = True Then frmLOG.WriteLog("TX: ", y)
            End If
            ' Local Calls
        Else
            If frmDRV.spCOM.IsOpen = True Then
                ' Stale input is discarded before writing, so bytes already in the port cannot be
                ' taken as the start of this answer.
                Try : frmDRV.spCOM.DiscardInBuffer() : frmDRV.spCOM.Write(TxBytes, 0, y + 1)
                Catch : End Try
                If Logging = True Then frmLOG.WriteLog("TX: ", y)
            Else
                If Logging = True Then frmLOG.WriteLog("TX: COM CLOSED", y)
                ' With the port closed, the exchange ends immediately and OnLine is cleared, which
                ' keeps Send and Tx from waiting on an answer that cannot come.
                WaitForAnswer = False : OnLine = False
            End If
            WebconOnLine = False
        End If
    End Sub
    ''' <summary>
    ''' Decodes the frame received in RxBuffer. DataReady is consumed first, so each answer is
    ''' processed once. A bad checksum only clears both online flags and leaves AckOK false. A good
    ''' one sets AckOK for every recognised echo code and copies the data of read answers into the
    ''' FLASH, IRAM or XRAM images.
    ''' </summary>
    Public Shared Sub Rx()
        DataReady = False
        If Logging = True Then frmLOG.WriteLog("RX: ", RxLen - 1)
        ' Checks for Correct Checksum
        If Not RxChecksum() Then
            OnLine = False
            WebconOnLine = False
        Else
            Select Case RxBuffer(1)
                ' The answer to a long 'k' or '_' request puts the normal window back: Timeout
                ' plus the time derived from the baud rate in ComBaudRate. At 9600 baud that adds
                ' 2610000 \ 9600 = 271 ms.
                Case Asc("_"), Asc("k") ' Password Protection Activated
                    If frmDRV.chkIP.Checked = True Then
                        If frmDRV.rbtOther.Checked = True Then
                        Else : frmDRV.oRequest.Timeout = Timeout
                        End If
                    End If
                    frmDRV.tmrTimeout.Interval = Timeout + BaudRateTimeout
                    frmDRV.spCOM.WriteTimeout = frmDRV.tmrTimeout.Interval
                    AckOK = True
                    Exit Select
                ' These codes carry no data to store. Acceptance alone is recorded, and callers
                ' read the payload through GetMessage or RxData.
                Case Asc("@"), Asc("J"), Asc("L"), Asc("M"), Asc("N"), Asc("O"), Asc("["), _
                     Asc("\"), Asc("]"), Asc("^"), Asc("`"), Asc("a"), Asc("b"), _
                     Asc("c"), Asc("d"), Asc("e"), Asc("f"), Asc("g"), Asc("h"), _
                     Asc("i"), Asc("j"), Asc("l"), Asc("m"), Asc("n"), Asc("s"), _
                     Asc("t"), Asc("x"), Asc("y"), Asc("|"), Asc("~")
                    AckOK = True
                    Exit Select
                Case Asc("o"), Asc("u") 'Read FLASH Answer
                    GetFLASHData() : AckOK = True
                    Exit Select
                ' The 'p' answer also marks the link as online: OnLine on the rbtOther route, and
                ' WebconOnLine otherwise.
                Case Asc("p") 'Password does not need to be requested
                    GetFLASHData() : AckOK = True
                    If frmDRV.rbtOther.Checked = True Then : OnLine = True
                    Else : WebconOnLine = True
                    End If
                    Exit Select
                Case Asc("}") 'Read IRAM Answer
                    GetIRAMData() : AckOK = True
                    Exit Select
                ' Any echo code not listed in this Select leaves AckOK false, so callers see the
                ' exchange as rejected.
                Case Asc("z"), Asc("{"), 127
                    ' Read/Write XRAM answer
                    GetXRAMData() : AckOK = True
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Decides whether the device needs a password and asks the user for it. It reads the identity
    ''' first, and a password applies when FLASH byte 2 is at least 4 or IDDevice is nonzero. An
    ''' all-zero 32-byte password is then tried: an acknowledged answer whose byte 3 is 255 means no
    ''' prompt is needed. Returns True when access is granted or no exchange took place, and False
    ''' when the user cancels the dialog.
    ''' </summary>
    Public Shared Function RequestPassword(ByVal lHandle As IntPtr) As Boolean
        Dim Buffer(255), Password(31), RxMsg(511) As Byte
        Dim bLen As Integer, bRV As Boolean, bPass As Boolean
        Dim j, i As Integer
        QReadID() : Send(lHandle)
        If Answer() = True Then
            Receive()
            If Ack() Then
                GetFLASHBlock(Buffer)
                ' GetFLASHBlock copies the 256-byte FLASH image, which the identity answer has
                ' just filled through Rx.
                If Buffer(2) >= 4 Or IDDevice() <> 0 Then bPass = True Else bPass = False
            End If
        End If
        If bPass = True Then
            For j = LBound(Password) To UBound(Password)
                Password(j) = 0
            Next j
            QSendPWD(Password) : Send(lHandle)
            If Answer() = True Then
                Receive()
                If Ack() Then
                    bLen = GetMessage(RxMsg)
                    ' Byte 3 equal to 255 is the acceptance mark, so bRV stays False and no dialog
                    ' is shown. A missing answer sets bRV True and does lead to the prompt.
                    If RxMsg(3) = 255 Then bRV = False Else bRV = True
                Else : bRV = False
                End If
            Else : bRV = True
            End If
        End If
        ' bRV is still False when bPass was False, so devices without password support return True
        ' without a prompt.
        If bRV = True Then
            ' Each OK from the dialog retries with the typed text. A rejection shows LMsg(12) and
            ' loops, and only Cancel leaves the loop with False.
            Do While ShowDialogForm(frmPWD, "GalvaFen") = System.Windows.Forms.DialogResult.OK
                ' The buffer is cleared on every try, so a shorter password is sent zero-padded
                ' and carries no bytes left over from the previous attempt.
                For j = LBound(Password) To UBound(Password)
                    Password(j) = 0
                Next j
                For i = LBound(Password) To Len(frmPassword.sPassword) - 1
                    Password(i) = Asc(Mid(frmPassword.sPassword, i + 1, 1))
                Next i
                QSendPWD(Password) : Send(lHandle)
                If Answer() = True Then
                    Receive()
                    If Ack() Then
                        bLen = GetMessage(RxMsg)
                        If RxMsg(3) = 255 Then
                            Return True
                        Else : MessageBox.Show(frmDRV, LMsg(12), frmDRV.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    Else : MessageBox.Show(frmDRV, LMsg(12), frmDRV.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else : Return True
                End If
            Loop
            Return False
        Else : Return True
        End If
    End Function
    ''' <summary>
    ''' Classifies the device from the text in its identity answer. Bytes 3 to 6 reading "MCP4"
    ''' return 1, and bytes 3 to 7 reading "DFCP4" return 2. Anything else, no answer or no
    ''' acknowledgement returns 0.
    ''' </summary>
    Public Shared Function RequestID(ByVal lHandle As IntPtr) As Integer
        QReadIDDevice() : Send(lHandle)
        If Answer() = True Then
            Receive()
            If Ack() Then
                ' GetMessage copies RxBuffer onto itself here, so its only effect is to return
                ' RxLen.
                RxLen = GetMessage(RxBuffer)
                If RxBuffer(3) = Asc("M") Then
                    If RxBuffer(4) = Asc("C") Then
                        If RxBuffer(5) = Asc("P") Then
                            If RxBuffer(6) = Asc("4") Then
                                Return 1
                            End If
                        End If
                    End If
                ElseIf RxBuffer(3) = Asc("D") Then
                    If RxBuffer(4) = Asc("F") Then
                        If RxBuffer(5) = Asc("C") Then
                            If RxBuffer(6) = Asc("P") Then
                                If RxBuffer(7) = Asc("4") Then
                                    Return 2
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return 0
    End Function
    Public Shared ReadOnly Property Version() As String
        Get
            ' The version is read from the loaded assembly named "GalvaFen" and not from the
            ' calling assembly.
            Dim sVersion As System.Reflection.AssemblyName = (System.Reflection.Assembly.Load("GalvaFen")).GetName
            Return sVersion.Version.ToString
        End Get
    End Property
    Public Shared WriteOnly Property EndOfLineTest() As Boolean
        Set(ByVal value As Boolean)
            EndOfLineTesting = value
        End Set
    End Property
    Public Shared Property Port() As String
        Set(ByVal Value As String)
            PortName = Value
        End Set
        Get
            Return PortName
        End Get
    End Property
    Public Shared ReadOnly Property PortOpen() As Boolean
        Get
            ' Port number 0 counts as no open port; the queue pump in modProcess uses the same
            ' test to drop requests.
            If PortNumber = 0 Then Return False Else Return True
        End Get
    End Property
    Public Shared ReadOnly Property Suspended() As Boolean
        Get
            Return StopPolling
        End Get
    End Property
    Public Shared Property Busy() As Boolean
        Get
            ' Busy is WaitForAnswer itself. Setting it False ends the waiting loops in Tx, Send,
            ' SendGeneric and SendCommand on their next pass.
            Return WaitForAnswer
        End Get
        Set(ByVal value As Boolean)
            WaitForAnswer = value
        End Set
    End Property
    Public Shared ReadOnly Property Answer() As Boolean
        Get
            ' When call logging is on, each poll of Answer is written to the log, so a pumping
            ' loop can produce many lines.
            If Logging = True Then : If frmLOG.chkCalls.Checked Then frmLOG.WriteLog("Answer", 0)
            End If
            Return DataReady
        End Get
    End Property
    Public Shared ReadOnly Property Ack() As Boolean
        Get
            If Logging = True Then : If frmLOG.chkCalls.Checked Then frmLOG.WriteLog("Ack", 0)
            End If
            Return AckOK
        End Get
    End Property
    ''' <summary>
    ''' RxData, RxMessage and RxLength expose the live receive buffer. Their contents change as soon
    ''' as the next exchange starts, because Transmit resets RxLen.
    ''' </summary>
    Public Shared ReadOnly Property RxData(ByVal n As Integer) As Byte
        Get
            Return RxBuffer(n)
        End Get
    End Property
    Public Shared ReadOnly Property RxMessage() As Byte()
        Get
            Return RxBuffer
        End Get
    End Property
    Public Shared ReadOnly Property RxLength() As Integer
        Get
            Return RxLen
        End Get
    End Property
    Public Shared ReadOnly Property IPStatus() As Boolean
        Get
            Return frmDRV.IPTcpClient.Connected
        End Get
    End Property
    Public Shared ReadOnly Property WebconStatus() As Boolean
        Get
            Return WebconOnLine
        End Get
    End Property
    Public Shared Property Locked() As IntPtr
        Get
            Return LockingHandle
        End Get
        Set(ByVal value As IntPtr)
            LockingHandle = value
        End Set
    End Property
    Public Shared Property RemoteIPInterface() As String
        Get
            ' Any text that does not begin with "Webcon" selects the rbtOther route.
            If frmDRV.rbtWebcon.Checked Then Return "Webcon" Else Return "Other"
        End Get
        Set(ByVal value As String)
            Select Case LeftStr(value, 6)
                Case "Webcon"
                    frmDRV.rbtWebcon.Checked = True
                Case Else
                    frmDRV.rbtWebcon.Checked = False
                    frmDRV.rbtOther.Checked = True
            End Select
        End Set
    End Property
    Public Shared Property RemoteIPEnabled() As Boolean
        Get
            Return frmDRV.chkIP.Checked
        End Get
        Set(value As Boolean)
            If value = True Then : frmDRV.chkIP.CheckState = CheckState.Checked
            Else : frmDRV.chkIP.CheckState = CheckState.Unchecked
            End If
        End Set
    End Property
    Public Shared Property RemoteDNSEnabled() As Boolean
        Get
            Return frmDRV.chkServerName.Checked
        End Get
        Set(value As Boolean)
            If value = True Then : frmDRV.chkServerName.CheckState = CheckState.Checked
            Else : frmDRV.chkServerName.CheckState = CheckState.Unchecked
            End If
        End Set
    End Property
    Public Shared Property RemoteIP() As String
        Get
            Return IPAddress
        End Get
        Set(ByVal value As String)
            ' Splits a dotted address into the four text boxes: the text before the first dot,
            ' between the first and second dots, between the second and third, and after the
            ' third. InStr returns 0 when a dot is missing, so the remaining boxes keep their
            ' earlier text while IPAddress still takes the whole value.
            Dim iPos2, iPos1 As Integer
            IPAddress = value
            iPos1 = InStr(IPAddress, ".")
            If iPos1 > 1 Then
                frmDRV.txtIP0.Text = Mid(IPAddress, 1, iPos1 - 1)
                iPos2 = InStr(iPos1 + 1, IPAddress, ".")
                If iPos2 > 1 Then
                    frmDRV.txtIP1.Text = Mid(IPAddress, iPos1 + 1, iPos2 - iPos1 - 1)
                    iPos1 = iPos2
                    iPos2 = InStr(iPos1 + 1, IPAddress, ".")
                    If iPos2 > 1 Then
                        frmDRV.txtIP2.Text = Mid(IPAddress, iPos1 + 1, iPos2 - iPos1 - 1)
                        iPos1 = iPos2
                        iPos2 = Len(IPAddress) + 1
                        If iPos2 > 1 Then : frmDRV.txtIP3.Text = Mid(IPAddress, iPos1 + 1, iPos2 - iPos1 - 1)
                        End If
                    End If
                End If
            End If
        End Set
    End Property
    Public Shared Property RemoteHost() As String
        Get
            Return frmDRV.txtServerName.Text
        End Get
        Set(ByVal value As String)
            frmDRV.txtServerName.Text = value
        End Set
    End Property
    Public Shared Property RemotePort() As Integer
        Get
            Return IPPort
        End Get
        Set(ByVal value As Integer)
            ' An empty format string writes the port as plain digits.
            IPPort = value : frmDRV.txtIPPort.Text = Format(IPPort, "")
        End Set
    End Property
    Public Shared Property RemoteProtocol() As String
        Get
            ' The protocol is fixed: the getter always returns "TCP" and the setter ignores its
            ' argument.
            Return "TCP"
        End Get
        Set(ByVal value As String)
            IPProtocol = "TCP"
        End Set
    End Property
    Public Shared Property RemoteIOServer() As String
        Get
            Return frmDRV.txtIOServer.Text
        End Get
        Set(ByVal value As String)
            frmDRV.txtIOServer.Text = value
        End Set
    End Property
    Public Shared Property SlaveAddress() As String
        Get
            Return CStr(Address)
        End Get
        Set(ByVal Value As String)
            frmDRV.txtAddress.Text = Value
            ' Val takes the leading number of the text, and CByte then requires 0 to 255. A larger
            ' value makes CByte throw, which leaves the text box already changed.
            Address = CByte(Val(Value))
        End Set
    End Property
    Public Shared Property ComSettings() As String
        Get
            Dim sConfig As String
            ' Produces "port:baud", for example "COM3:9600". On an IP link, with no port number,
            ' or if reading the port fails, it returns an empty string.
            If frmDRV.chkIP.Checked = False And PortNumber <> 0 Then
                Try : sConfig = frmDRV.spCOM.PortName & ":" & Format(frmDRV.spCOM.BaudRate, "")
                Catch : sConfig = ""
                End Try
            Else : sConfig = ""
            End If
            Return sConfig
        End Get
        Set(ByVal Value As String)
            Dim i, j As Integer
            If frmDRV.chkIP.Checked = True Then Exit Property 'no COM setting on an IP link (Get gives "")
            If Value <> "" Then
                For i = 0 To frmDRV.cmbBaud.Items.Count - 1
                    ' The baud rate is the text after the colon and the port name the text before
                    ' it. Each is matched against the combo items, and only an exact match calls
                    ' SetCmbBaud or SetCmbPort.
                    If frmDRV.cmbBaud.Items(i).ToString = Right(Value, Len(Value) - InStr(Value, ":")) Then
                        frmDRV.cmbBaud.SelectedIndex = i : frmDRV.SetCmbBaud() : Exit For
                    End If
                Next i
                For j = 0 To frmDRV.cmbPort.Items.Count - 1
                    If frmDRV.cmbPort.Items(j).ToString = Left(Value, InStr(Value, ":") - 1) Then
                        frmDRV.cmbPort.SelectedIndex = j : frmDRV.SetCmbPort() : Exit For
                    End If
                Next j
            Else : frmDRV.cmbPort.SelectedIndex = 0 : frmDRV.SetCmbPort()
            End If
        End Set
    End Property
    Public Shared WriteOnly Property ComBaudRate() As String
        Set(ByVal Value As String)
            Dim i As Integer
            If Value <> "" Then
                For i = 0 To frmDRV.cmbBaud.Items.Count - 1
                    ' Without a colon, InStr returns 0 and the whole value is compared as the
                    ' rate, so "9600" and "COM1:9600" both match 9600.
                    If frmDRV.cmbBaud.Items(i).ToString = RightStr(Value, Len(Value) - InStr(Value, ":")) Then
                        Try : frmDRV.spCOM.BaudRate = CInt(Val(frmDRV.cmbBaud.Items(i).ToString))
                            ' This extra answer time in milliseconds shrinks as the rate rises:
                            ' 2610000 \ 115200 gives 22 ms. Any failure to set the rate is
                            ' swallowed, and the loop stops at the first match either way.
                            BaudRateTimeout = 2610000 \ frmDRV.spCOM.BaudRate
                        Catch : End Try : Exit Property
                    End If
                Next i
            End If
        End Set
    End Property
    Public Shared Property ComTimeout() As Integer
        Get
            Return Timeout
        End Get
        Set(ByVal Value As Integer)
            ' The setter updates the stored value, the text box and the timer together. Rx later
            ' uses Timeout plus BaudRateTimeout after long 'k' and '_' requests.
            Timeout = Value
            frmDRV.txtTimeout.Text = Format(Timeout, "")
            frmDRV.tmrTimeout.Interval = Timeout
        End Set
    End Property
    Public Shared ReadOnly Property ComOnLine() As Boolean
        Get
            Return OnLine
        End Get
    End Property
    Public Shared Property URIType() As String
        Get
            Return BaseURIType
        End Get
        Set(ByVal Value As String)
            BaseURIType = Value
        End Set
    End Property
    Public Shared WriteOnly Property sFLASHAddress() As Integer
        Set(ByVal value As Integer)
            FLASHAddress = value
        End Set
    End Property
    Public Shared Property gsFLASH(ByVal iPos As Integer) As Byte
        Get
            ' These indexers reach straight into the FLASH, IRAM and XRAM images that Rx fills,
            ' with no check on the bounds of iPos.
            Return FLASH(iPos)
        End Get
        Set(ByVal Value As Byte)
            FLASH(iPos) = Value
        End Set
    End Property
    Public Shared WriteOnly Property sIRAMAddress() As Integer
        Set(ByVal value As Integer)
            IRAMAddress = value
        End Set
    End Property
    Public Shared Property gsIRAM(ByVal iPos As Integer) As Byte
        Get
            Return IRAM(iPos)
        End Get
        Set(ByVal Value As Byte)
            IRAM(iPos) = Value
        End Set
    End Property
    Public Shared WriteOnly Property sXRAMAddress() As Integer
        Set(ByVal value As Integer)
            XRAMAddress = value
        End Set
    End Property
    Public Shared Property gsXRAM(ByVal iPos As Integer) As Byte
        Get
            Return XRAM(iPos)
        End Get
        Set(ByVal Value As Byte)
            XRAM(iPos) = Value
        End Set
    End Property
    Public Shared Property IDDevice() As Integer
        Get
            Return Identity
        End Get
        Set(ByVal value As Integer)
            Identity = value
        End Set
    End Property
    Public Shared Sub ChangeLanguage(ByVal l As Byte)
        Language = l
        ' SetLanguage runs once with frmDRV and once with no form.
        SetLanguage("GalvaFen", frmDRV, Nothing, Nothing, Nothing, Nothing, Nothing)
        SetLanguage("GalvaFen", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
    Public Shared Sub FlushRxBuffer()
        RxLen = 0
    End Sub
    Public Shared Sub ShowDriver(Optional ByVal id As String = Nothing)
        ' A missing id resets ToolName to an empty string instead of keeping the previous one.
        If Not id Is Nothing Then : ToolName = id
        Else : ToolName = ""
        End If
        ' UpdateCOM refreshes the port list before the dialog opens, so the user picks from the
        ' ports present at that moment.
        frmDRV.UpdateCOM() : ShowDialogForm(frmDRV, "")
    End Sub
    Public Shared Sub ShowLogger()
        ShowForm(frmLOG, "GalvaFen")
    End Sub
    Public Shared Sub CloseDriver()
        frmDRV.ClosePort()
    End Sub
    Public Shared Sub ShowSetting()
        ShowDialogForm(frmSET, "GalvaFen")
    End Sub
    Public Shared Sub Initialize()
        frmDRV.InitForm()
    End Sub
    ''''''''''''''
    'Read CRC Message
    ''''''''''''''
    Public Shared Sub Receive()
        ' Receive only decodes what is already in RxBuffer. Callers test Answer first, because Rx
        ' consumes DataReady.
        If Logging = True Then : If frmLOG.chkCalls.Checked Then frmLOG.WriteLog("Receive", 0)
        End If
        Rx()
    End Sub
    Public Shared Sub Send(ByVal lHandle As IntPtr)
        If Logging = True Then : If frmLOG.chkCalls.Checked Then frmLOG.WriteLog("Send", 0)
        End If
        ' Send waits for any exchange still in progress, then Tx transmits TxBuffer as it stands.
        ' The frame must already be in TxBuffer when Send is called.
        Do While WaitForAnswer = True
            If frmDRV.tmrTimeout.Enabled = False Then
                frmDRV.tmrTimeout.Stop() : frmDRV.tmrTimeout.Enabled = True
                frmDRV.tmrTimeout.Start()
            End If
            Application.DoEvents()
        Loop
        Tx()
    End Sub
    ''''''''''''''
    ' General Send
    ''''''''''''''
    Public Shared Sub SendGeneric(ByVal lHandle As IntPtr, ByVal pBuf() As Byte, ByVal iLen As Integer)
        Dim i As Integer
        If Logging = True Then : If frmLOG.chkCalls.Checked Then frmLOG.WriteLog("Send Generic", 0)
        End If
        ' The first byte of pBuf is ignored and replaced by the slave address. Bytes 1 to iLen-1
        ' are copied, and TxChecksum puts the 8-bit sum of bytes 0 to iLen-1 at index iLen, so
        ' iLen + 1 bytes make up the frame.
        TxBuffer(0) = Address
        For i = 1 To iLen - 1 : TxBuffer(i) = pBuf(i) : Next
        TxChecksum(iLen - 1)
        Do While WaitForAnswer = True
            If frmDRV.tmrTimeout.Enabled = False Then
                frmDRV.tmrTimeout.Stop() : frmDRV.tmrTimeout.Enabled = True
                frmDRV.tmrTimeout.Start()
            End If
            Application.DoEvents()
        Loop
        Tx()
    End Sub
    ''''''''''''''
    ' General Send
    ''''''''''''''
    Public Shared Sub SendCommand(ByVal pBuf() As Byte, ByVal iLen As Integer)
        Dim i As Integer
        If Logging = True Then : If frmLOG.chkCalls.Checked Then frmLOG.WriteLog("Send Command", 0)
        End If
        ' Builds the frame the same way as SendGeneric, with the slave address in byte 0 and the
        ' checksum at index iLen, then waits for the link and calls Tx.
        TxBuffer(0) = Address
        For i = 1 To iLen - 1 : TxBuffer(i) = pBuf(i) : Next
        TxChecksum(iLen - 1)
        Do While WaitForAnswer = True
            If frmDRV.tmrTimeout.Enabled = False Then
                frmDRV.tmrTimeout.Stop() : frmDRV.tmrTimeout.Enabled = True
                frmDRV.tmrTimeout.Start()
            End If
            Application.DoEvents()
        Loop
        Tx()
    End Sub
    '''''''''''''
    'Get Message
    '''''''''''''
    Public Shared Function GetMessage(ByVal pBuf() As Byte) As Integer
        Dim i As Integer
        If Logging = True Then : If frmLOG.chkCalls.Checked Then frmLOG.WriteLog("GetMessage", 0)
        End If
        ' pBuf must hold at least RxLen bytes. The returned count is the received length and
        ' includes the checksum byte.
        For i = 0 To RxLen - 1 : pBuf(i) = RxBuffer(i) : Next
        Return RxLen
    End Function
    '''''''''''''
    'Get Byte Message
    '''''''''''''
    Public Shared Function GetByteMessage(ByVal Pointer As Integer) As Byte
        If Logging = True Then : If frmLOG.chkCalls.Checked Then frmLOG.WriteLog("GetByteMessage", 0)
        End If
        ' Reads one byte of the raw answer by index, without bounds or length checks.
        Return RxBuffer(Pointer)
    End Function
    Public Shared Sub SetLock(ByVal lHandle As IntPtr)
        If Logging = True Then : If frmLOG.chkCalls.Checked Then
                frmLOG.WriteLog("SetLock (" & CInt(lHandle) & ")", 0)
            End If
        End If
        ' Records which handle holds the driver. SetUnlock clears the lock without comparing
        ' handles.
        LockingHandle = lHandle : DrvLocked = True
    End Sub
    Public Shared Sub SetUnlock(ByVal lHandle As IntPtr)
        If Logging = True Then : If frmLOG.chkCalls.Checked Then
                frmLOG.WriteLog("SetUnlock (" & CInt(lHandle) & ")", 0)
            End If
        End If
        LockingHandle = Nothing : DrvLocked = False
    End Sub
    Public Shared Sub Reset()
        QReset()
    End Sub
    '''''''''''''''
    'Write Commands
    '''''''''''''''
    Public Shared Sub SetOuts(ByVal bAddress As Byte, ByVal bChannel As Byte, ByVal lValue As Integer, ByVal lMask As Integer)
        QWriteOuts(bAddress, bChannel, lValue, lMask)
    End Sub
    '''''''''''''''
    'Write Commands
    '''''''''''''''
    Public Shared Sub SetVirtual(ByVal a As Integer, ByVal v As Byte)
        QWriteVirtual(a, v)
    End Sub
    Public Shared Sub AutoConnection(Optional ByVal id As String = Nothing)
        If Not id Is Nothing Then : ShowForm(frmDRV, "")
        End If
        ' An uninitialised IntPtr is zero, so Locked is cleared before searching.
        Dim lHandle As IntPtr : Locked = lHandle : SearchingCom = True
        ' Polling is suspended while FindComm probes the ports and resumed afterwards, and the
        ' driver form is then hidden.
        frmDRV.btnAuto.Text = LMsg(3) : StopPolling = True
        frmDRV.FindComm() : StopPolling = False : frmDRV.Hide()
    End Sub
    Public Shared Sub UpdatePorts(ByVal Search As Boolean, Optional ByVal id As String = Nothing)
        If Not id Is Nothing Then : ToolName = id
        End If
        frmDRV.UpdateCOM()
        ' Passing "ID" makes AutoConnection show the driver form during the search.
        If Search = True Then AutoConnection("ID")
    End Sub
    Public Shared Sub SetFLASHBlock(ByVal pBuf() As Byte)
        Dim i As Integer
        ' Each block copy moves exactly 256 bytes, so the caller's buffer must hold at least 256.
        For i = 0 To 255 : FLASH(i) = pBuf(i) : Next
    End Sub
    Public Shared Sub GetFLASHBlock(ByVal pBuf() As Byte)
        Dim i As Integer
        For i = 0 To 255 : pBuf(i) = FLASH(i) : Next
    End Sub
    Public Shared Sub SetIRAMBlock(ByVal pBuf() As Byte)
        Dim i As Integer
        For i = 0 To 255 : IRAM(i) = pBuf(i) : Next
    End Sub
    Public Shared Sub GetIRAMBlock(ByVal pBuf() As Byte)
        Dim i As Integer
        For i = 0 To 255 : pBuf(i) = IRAM(i) : Next
    End Sub
    Public Shared Sub SetXRAMBlock(ByVal pBuf() As Byte)
        Dim i As Integer
        For i = 0 To 255 : XRAM(i) = pBuf(i) : Next
    End Sub
    Public Shared Sub GetXRAMBlock(ByVal pBuf() As Byte)
        Dim i As Integer
        For i = 0 To 255 : pBuf(i) = XRAM(i) : Next
    End Sub
    '''''''''''''''
    'Write Commands
    '''''''''''''''
    Public Shared Sub EraseFlash(ByVal iMode As Integer)
        ' The remaining commands forward their arguments to the matching Q routines, which prepare
        ' the request. Send then transmits it and Receive decodes the answer.
        QEraseFLASH(iMode)
    End Sub
    '''''''''''''''''
    'Erase FLASH Block
    '''''''''''''''''
    Public Shared Sub EraseFlashBlock(ByVal iMode As Integer, ByVal lAdd As Integer)
        QEraseFLASHBlock(iMode, lAdd)
    End Sub
    ''''''''''''
    'Write FLASH 
    ''''''''''''
    Public Shared Sub ProgramFlash(ByVal iLen As Integer)
        QProgramFLASH(iLen)
    End Sub
    ''''''''''''
    'Read FLASH Data
    ''''''''''''
    Public Shared Sub ReadFlash(ByVal iLen As Integer)
        QReadFLASH(iLen)
    End Sub
    ''''''''''''
    'Read IRAM Data
    ''''''''''''
    Public Shared Sub ReadIRAM(ByVal iLen As Integer)
        QReadIRAM(iLen)
    End Sub
    '''''''''''''
    'Write IRAM Data
    '''''''''''''
    Public Shared Sub WriteIRAM(ByVal iLen As Integer, Optional ByVal iOff As Integer = 0)
        QWriteIRAM(iLen, iOff)
    End Sub
    ''''''''''''
    'Read XRAM Data
    ''''''''''''
    Public Shared Sub ReadXRAM(ByVal iLen As Integer)
        QReadXRAM(iLen)
    End Sub
    '''''''''''''
    'Write XRAM Data
    '''''''''''''
    Public Shared Sub WriteXRAM(ByVal iLen As Integer, Optional ByVal iOff As Integer = 0)
        QWriteXRAM(iLen, iOff)
    End Sub
    ''''''''''''
    'Read Outs Data
    ''''''''''''
    Public Shared Sub ReadOuts(ByVal bAddress As Byte, ByVal iLen As Integer)
        QReadOuts(bAddress, iLen)
    End Sub
    ''''''''''''
    'Read Ins Data
    ''''''''''''
    Public Shared Sub ReadIns(ByVal bAddress As Byte, ByVal iLen As Integer)
        QReadIns(bAddress, iLen)
    End Sub
    Public Shared Sub WebconStart()
        QWebconStart()
    End Sub
    Public Shared Sub WebconStop()
        QWebconStop()
    End Sub
    Public Shared Sub WebconRestart()
        QWebconRestart()
    End Sub
End Class
