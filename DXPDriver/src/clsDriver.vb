Public Class clsDriver
    Public Shared WithEvents frmDRV As New frmDriver : Public Shared frmLOG As New frmLogger
    Public Shared ReadOnly Property Version() As String
        Get
            Dim sVersion As System.Reflection.AssemblyName = (System.Reflection.Assembly.Load("DXPDriver")).GetName
            Return sVersion.Version.ToString
        End Get
    End Property
    Public Shared Sub ChangeLanguage(ByVal l As Byte)
        Language = l
        SetLanguage("DXPDriver", frmDRV, Nothing, Nothing, Nothing, Nothing, Nothing)
        SetLanguage("DXPDriver", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
    Public Shared Sub Initialize()
        frmDRV.InitForm()
    End Sub
    Public Shared Sub FlushRxBuffer()
        RxLen = 0
    End Sub
    ''' <summary>
    ''' Writes s and the frame held in RxBuffer to the logger.
    ''' </summary>
    Public Shared Sub WriteLog(ByVal s As String)
        frmLOG.WriteLog(s & HexDump(RxBuffer, RxLen))
    End Sub
    Public Shared Sub ShowDriver()
        frmDRV.UpdateCOM() : ShowDialogForm(frmDRV, "")
    End Sub
    Public Shared Sub ShowLogger()
        ShowForm(frmLOG, "DXPDriver")
    End Sub
    Public Shared Property ComTimeout() As Integer
        Get
            Return Timeout
        End Get
        Set(ByVal Value As Integer)
            Timeout = Value
            frmDRV.txtTimeout.Text = Format(Timeout)
            frmDRV.tmrTimeout.Interval = Timeout + BaudRateTimeout
        End Set
    End Property
    Public Shared Property RemoteIP() As String
        Get
            Return IPAddress
        End Get
        Set(ByVal value As String)
            Dim s() As String = Split(value, ".")
            IPAddress = value
            If UBound(s) = 3 Then
                frmDRV.txtIP0.Text = s(0) : frmDRV.txtIP1.Text = s(1)
                frmDRV.txtIP2.Text = s(2) : frmDRV.txtIP3.Text = s(3)
            End If
        End Set
    End Property
    Public Shared Property RemotePort() As Integer
        Get
            Return IPPort
        End Get
        Set(ByVal value As Integer)
            IPPort = value : frmDRV.txtIPPort.Text = Format(IPPort)
        End Set
    End Property
    Public Shared Property RemoteProtocol() As String
        Get
            Return "TCP"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Shared Property RemoteIPEnabled() As Boolean
        Get
            Return frmDRV.chkIP.Checked
        End Get
        Set(ByVal value As Boolean)
            frmDRV.chkIP.Checked = value
        End Set
    End Property
    Public Shared Property URIType() As String
        Get
            Return BaseURIType
        End Get
        Set(ByVal Value As String)
            BaseURIType = Value
        End Set
    End Property
    ''' <summary>
    ''' The interface identified by Whois or chosen. Setting a name selects its option, flags and
    ''' DXPData; "-" selects nothing, so the next name always applies.
    ''' </summary>
    Public Shared Property DFInterface() As String
        Get
            If IsDFRS Then Return "DFRS"
            If IsDFUSB Then Return "DFUSB"
            If IsDFAPP Then Return "DFAPP"
            If IsDFTS Then Return "DFTS"
            If IsDFCP Then Return "DFCP"
            If IsDFPRO Then Return "DFPRO"
            If IsDFWEB Then Return "DFWEB"
            If IsDFH Then Return "DFH"
            If IsWEBCON Then Return "WEBCON"
            Return ""
        End Get
        Set(ByVal value As String)
            For Each r As RadioButton In New RadioButton() {frmDRV.optDFRS, frmDRV.optDFUSB, frmDRV.optDFAPP, frmDRV.optDFTS, _
                                                           frmDRV.optDFCP, frmDRV.optDFPRO, frmDRV.optDFWEB, frmDRV.optDFH, frmDRV.optWEBCON}
                If r.Name = "opt" & value Then
                    r.Checked = True
                    frmDRV.optInterface_Click(r, Nothing)
                End If
            Next
        End Set
    End Property
    Public Shared ReadOnly Property WebconStatus() As Boolean
        Get
            Return WebconOnLine
        End Get
    End Property
    Public Shared ReadOnly Property PortOpen() As Boolean
        Get
            If PortNumber = 0 Then Return False Else Return True
        End Get
    End Property
    Public Shared ReadOnly Property ComSettings() As String
        Get
            Dim sConfig As String
            If frmDRV.chkIP.Checked = False And PortNumber <> 0 Then
                Try : sConfig = frmDRV.spCOM.PortName & ":" & Format(frmDRV.spCOM.BaudRate)
                Catch : sConfig = ""
                End Try
            Else : sConfig = ""
            End If
            Return sConfig
        End Get
    End Property
    ''' <summary>
    ''' Only the part after ":" counts: the baud rate changes without reopening the port.
    ''' </summary>
    Public Shared WriteOnly Property ComBaudRate() As String
        Set(ByVal Value As String)
            If Value = "" Then Exit Property
            Try
                frmDRV.spCOM.BaudRate = CInt(Val(RightStr(Value, Len(Value) - InStr(Value, ":"))))
                BaudRateTimeout = 2610000 \ frmDRV.spCOM.BaudRate
            Catch
            End Try
        End Set
    End Property

    ''''''''''''''''''''''
    ' Requests: each is queued and leaves on the next tmrDXP tick
    ''''''''''''''''''''''
    Public Shared Sub DXPWhois()
        QWhois() : WaitForAck()
    End Sub
    ''' <summary>
    ''' A DXP bus message [code][address][dataH][dataL], answered by the module.
    ''' </summary>
    Public Shared Sub Transmit(ByVal code As Byte, ByVal address As Byte, ByVal dataH As Byte, ByVal dataL As Byte)
        QMessage(Asc("B"), code, address, dataH, dataL)
    End Sub
    ''' <summary>
    ''' Boot activation of an interface (id 31 DFRS/DFAPP, 239 DFUSB), index 1 or 2 of the code.
    ''' </summary>
    Public Shared Sub DXPBoot(ByVal id As Byte, ByVal index As Byte, ByVal dataH As Byte, ByVal dataL As Byte)
        QMessage(Asc("E"), id, index, dataH, dataL)
    End Sub
    ''' <summary>
    ''' One flash word at the low 16 bits of address; the answer echoes address and word.
    ''' </summary>
    Public Shared Sub ProgramFlash(ByVal address As Integer, ByVal data As Integer)
        QMessage(Asc("D"), CByte((address >> 8) And &HFF), CByte(address And &HFF), CByte((data >> 8) And &HFF), CByte(data And &HFF))
    End Sub
    ''' <summary>
    ''' DXP+ memory read, write and boot messages: [a or mode][address, 4 bytes][len][data(len)].
    ''' </summary>
    Public Shared Sub DXPPRead(ByVal a As Byte, ByVal address As Long, ByVal len As Integer)
        QDXPP(Asc("X"), a, address, len, Nothing)
    End Sub
    Public Shared Sub DXPPWrite(ByVal a As Byte, ByVal address As Long, ByVal len As Integer, ByVal data() As Byte)
        QDXPP(Asc("Y"), a, address, len, data)
    End Sub
    Public Shared Sub DXPPBoot(ByVal mode As Byte, ByVal address As Long, ByVal len As Integer, ByVal data() As Byte)
        QDXPP(Asc("U"), mode, address, len, data)
    End Sub
    ''' <summary>
    ''' Tells the Webcon/HSYCO server to stop polling the bus: NORRORIX command &amp;H40, payload 1.
    ''' </summary>
    Public Shared Sub StopHSYCO()
        QMessage(0, &H40, 1, 1)
    End Sub

    ''''''''''''''''''''''
    ' Answers
    ''''''''''''''''''''''
    ''' <summary>
    ''' Waits until the queued request has been sent and answered, or has timed out.
    ''' </summary>
    Public Shared ReadOnly Property DataAvailable() As Boolean
        Get
            WaitForAck()
            Return DataReady
        End Get
    End Property
    ''' <summary>
    ''' Checks the answer's check bytes: Ack tells the result, AckErrorDescription why it failed.
    ''' </summary>
    Public Shared Sub Process()
        AckOK = False
        If Not DataReady Then
            AckError = "No answer"
        ElseIf frmDRV.optDFH.Checked Or frmDRV.optWEBCON.Checked Then
            AckOK = NORRORIXRxChecksum()
        Else
            AckOK = DXPRxChecksum() OrElse NORRORIXRxChecksum()
        End If
        If AckOK Then AckError = "" Else If DataReady Then AckError = "Checksum error: " & HexDump(RxBuffer, RxLen)
    End Sub
    Public Shared ReadOnly Property Ack() As Boolean
        Get
            Return AckOK
        End Get
    End Property
    Public Shared ReadOnly Property AckErrorDescription() As String
        Get
            Return AckError
        End Get
    End Property
    ''' <summary>
    ''' Byte n of the answer's payload: from DXPData on direct frames, two bytes later in the
    ''' NORRORIX-wrapped ones.
    ''' </summary>
    Public Shared ReadOnly Property RxData(ByVal n As Integer) As Byte
        Get
            If frmDRV.optDFH.Checked Or frmDRV.optWEBCON.Checked Then Return RxBuffer(DXPData + 2 + n)
            Return RxBuffer(DXPData + n)
        End Get
    End Property
End Class
