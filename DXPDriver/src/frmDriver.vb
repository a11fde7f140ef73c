' A dialog that opens and probes a link to a device interface over a serial port, a TCP socket or
' HTTP requests, then identifies which interface answered. Choosing a port and baud by hand
' (SetCmbPort) or scanning them all (FindComm) opens spCOM and runs a probe by calling QWhois and
' WaitForAck. Incoming bytes pile up in the shared RxBuffer through spCOM_DataReceived or
' tmrIPRx_Tick, and MsgComplete decides when a full reply is present and clears WaitForAnswer.
' tmrDXP_Tick then checks the reply's checksum, decodes identity replies through WriteID, and
' sends one queued command per tick. tmrTimeout ends any wait that gets no reply, and flags such
' as OnLine, SearchingCom, DXPData and the IsDF interface flags tie these steps together.
Imports System.Security.Cryptography.X509Certificates
Imports System.Net
Imports System.Net.Security

Public Class frmDriver
    'SelfCom è vero se non viene chiamata la procedura esterna per la ricerca,ma viene fatta manualmente
    Private SelfComm As Boolean
    ''' <summary>
    ''' Indexes into cmbBaud's items, in the order FindComm tries baud rates. With the values set in
    ''' InitForm this gives 19200, 115200, 9600, 57600, 38400, 4800 and 2400.
    ''' </summary>
    Private brOrder(6) As Integer
    ''' <summary>
    ''' BaseStream of spCOM, captured right after each Open; every close path closes it before
    ''' closing the port itself.
    ''' </summary>
    Private comPortStream As System.IO.Stream
    Public IPTcpClient As System.Net.Sockets.TcpClient
    Public oRequest As System.Net.HttpWebRequest
    ''' <summary>
    ''' Pumps the message loop until WaitForAnswer is cleared, so queued DataReceived calls and
    ''' timer ticks can run on the UI thread. tmrTimeout_Tick clears the flag, so restarting that
    ''' timer whenever it is found stopped keeps the loop from waiting forever.
    ''' </summary>
    Public Sub WaitRx()
        While WaitForAnswer
            Try
                Application.DoEvents()
                If WaitForAnswer Then
                    If Not tmrTimeout.Enabled Then
                        tmrTimeout.Stop()
                        tmrTimeout.Enabled = True
                    End If
                End If
            Catch
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Close errors are ignored on both the stream and the port. The form state is reset whether or
    ''' not the port was open.
    ''' </summary>
    Public Function ClosePort() As Boolean
        If spCOM.IsOpen Then
            Try
                If Not comPortStream Is Nothing Then comPortStream.Close()
            Catch
            End Try
            Try
                spCOM.Close()
            Catch
            End Try
        Else
            Try
                If Not comPortStream Is Nothing Then comPortStream.Close()
            Catch
            End Try
        End If
        ' Clearing chkIP raises chkIP_CheckedChanged only if it was checked, and that handler
        ' closes the TCP client; PortNumber 0 then marks that no link is selected.
        chkIP.Checked = False
        PortNumber = 0
        lblInterface.Text = ""
    End Function
    ''' <summary>
    ''' Port names are added by counting COM1 to COM255, so the list is in numeric order whatever
    ''' order SerialPortNames returns. Names outside that pattern are left out. Index 0, "---",
    ''' always means no port.
    ''' </summary>
    Public Sub InitForm()
        Dim sz1 As String

        cmbPort.Items.Clear()
        cmbPort.Items.Add("---")
        For i As Integer = 1 To 255
            sz1 = "COM" & Format(i)
            For Each S In My.Computer.Ports.SerialPortNames
                If sz1 = S Then cmbPort.Items.Add(S)
            Next
        Next i
        cmbPort.SelectedIndex = 0
        cmbBaud.Items.Clear()
        cmbBaud.Items.Add("2400")
        cmbBaud.Items.Add("4800")
        cmbBaud.Items.Add("9600")
        cmbBaud.Items.Add("19200")
        cmbBaud.Items.Add("38400")
        cmbBaud.Items.Add("57600")
        cmbBaud.Items.Add("115200")
        ' Index 6 is 115200, the default baud rate.
        cmbBaud.SelectedIndex = 6
        txtAddress.Text = Format(SlaveAddress)
        txtTimeout.Text = Format(Timeout)
        brOrder(0) = 3
        brOrder(1) = 6
        brOrder(2) = 2
        brOrder(3) = 5
        brOrder(4) = 4
        brOrder(5) = 1
        brOrder(6) = 0
        SearchingCom = False
        Logging = False
    End Sub
    Private Sub DisableControls()
        Dim ctl As Control
        grpPort.Enabled = False
        grpIP.Enabled = False
        btnClose.Enabled = False
        ' Every child of grpInterface is toggled, unlike the other groups, which are switched as a
        ' whole.
        For Each ctl In grpInterface.Controls
            ctl.Enabled = False
        Next
    End Sub
    Private Sub EnableControls()
        Dim ctl As Control
        grpPort.Enabled = True
        grpIP.Enabled = True
        btnClose.Enabled = True
        For Each ctl In grpInterface.Controls
            ctl.Enabled = True
        Next
    End Sub
    ''' <summary>
    ''' Tries every baud rate in brOrder order against every listed port, opening and probing each
    ''' pair. It stops at the first pair that brings an interface online, or when SearchingCom is
    ''' cleared. If nothing answers, the port is closed and the selection reset.
    ''' </summary>
    Public Sub FindComm()
        Dim sz1 As String
        Dim ix As Integer
        Dim j As Integer
        Dim ex As System.Exception
        ' If the open stream cannot be closed, the dialog gives up: it resets the link and hides
        ' itself.
        If spCOM.IsOpen Then
            Try
                If Not comPortStream Is Nothing Then comPortStream.Close()
            Catch ex
                ClosePort()
                Me.Hide()
                Exit Sub
            End Try
        End If
        Try
            spCOM.Close()
        Catch
        End Try
        Call DisableControls()
        ' btnAuto stays enabled during the scan so a second click can cancel it.
        btnAuto.Enabled = True
        SelfComm = True
        OnLine = False
        WebconOnLine = False
        chkIP.Checked = False
        optDFRS.Checked = False
        optDFUSB.Checked = False
        optDFAPP.Checked = False
        optDFWEB.Checked = False
        optDFTS.Checked = False
        optDFCP.Checked = False
        optDFPRO.Checked = False
        optDFH.Checked = False
        optWEBCON.Checked = False
        IsDFRS = False
        IsDFUSB = False
        IsDFAPP = False
        IsDFTS = False
        IsDFCP = False
        IsDFPRO = False
        IsDFWEB = False
        IsDFH = False
        IsWEBCON = False
        PortName = "---"
        PortNumber = 0
        sz1 = "115200"
        lblInterface.Text = LMsg(1)

        For ix = LBound(brOrder) To UBound(brOrder)
            cmbBaud.SelectedIndex = brOrder(ix)
            cmbBaud.Refresh()

            ' Starts at 1 to skip the "---" entry. Changing the selection here does not reopen the
            ' port through cmbPort_SelectedIndexChanged, because SearchingCom is set.
            For j = 1 To cmbPort.Items.Count - 1
                cmbPort.SelectedIndex = j
                cmbPort.Refresh()
                If spCOM.IsOpen Then
                    Try
                        If Not comPortStream Is Nothing Then comPortStream.Close()
                    Catch
                    End Try
                    Try
                        spCOM.Close()
                    Catch
                    End Try
                End If
                PortNumber = cmbPort.SelectedIndex
                PortName = cmbPort.SelectedItem.ToString
                sz1 = cmbBaud.SelectedItem.ToString
                ' Integer division gives a per-baud allowance that grows as the rate drops:
                ' 2610000 \ 115200 = 22, 2610000 \ 2400 = 1087.
                BaudRateTimeout = 2610000 \ CInt(Val(sz1))
                Try
                    spCOM.PortName = PortName
                    spCOM.BaudRate = CInt(Val(sz1))
                    spCOM.Open()
                    comPortStream = spCOM.BaseStream
                Catch
                    ' A port that fails to open is skipped and the next one is tried.
                    GoTo j1
                End Try
                ' The probe uses half of Timeout plus the baud allowance, to keep the scan short.
                ' For example, with Timeout 1000 at 115200 the half-sum is (1000 + 22) \ 2 = 511,
                ' and the timer interval and write timeout become 512.
                WaitFor((Timeout + BaudRateTimeout) \ 2)
                tmrTimeout.Interval = ((Timeout + BaudRateTimeout) \ 2) + 1
                Try
                    spCOM.WriteTimeout = tmrTimeout.Interval
                Catch
                End Try

                QWhois()
                WaitForAck()
                ' MsgComplete does not set OnLine while SearchingCom is true, so a reply of the
                ' right length alone does not end the scan.
                If OnLine Then
                    SearchingCom = False
                    btnAuto.Text = LMsg(2)
                    ' Checks the radio button of the first flag set, in fixed priority order.
                    ' Setting Checked in code does not raise Click, so optInterface_Click does not
                    ' reset the flags.
                    If IsDFRS Then optDFRS.Checked = True _
                    Else _
                        If IsDFUSB Then optDFUSB.Checked = True _
                    Else _
                        If IsDFAPP Then optDFAPP.Checked = True _
                    Else _
                        If IsDFTS Then optDFTS.Checked = True _
                    Else _
                        If IsDFCP Then optDFCP.Checked = True _
                    Else _
                        If IsDFPRO Then optDFPRO.Checked = True _
                    Else _
                        If IsDFWEB Then optDFWEB.Checked = True _
                    Else _
                        If IsDFH Then optDFH.Checked = True _
                    Else _
                        If IsWEBCON Then optWEBCON.Checked = True
                    GoTo e1
                End If
                ' A second btnAuto click clears SearchingCom during the wait, which ends the scan
                ' after the current port.
                If Not SearchingCom Then
                    OnLine = False
                    GoTo e1
                End If
j1:
            Next j
e1:
            ' When the inner loop runs to the end, j equals Items.Count and the next baud is
            ' tried. Both jumps to e1 leave j below Count, which also ends the outer loop.
            If j < cmbPort.Items.Count Then Exit For
        Next ix
        If Not OnLine Then
            ClosePort()
            PortNumber = 0
            cmbPort.SelectedIndex = PortNumber
            lblInterface.Text = ""
            SearchingCom = False
            btnAuto.Text = LMsg(2)
        End If
        Call EnableControls()
    End Sub
    ''' <summary>
    ''' Reopens spCOM on the selected port and baud, probes it, and checks the button of the
    ''' interface that answered. After a successful probe, the full timeout replaces the halved
    ''' probe value.
    ''' </summary>
    Public Sub SetCmbPort()
        Dim sz1 As String
        If spCOM.IsOpen Then
            If spCOM.IsOpen Then
                Try
                    If Not comPortStream Is Nothing Then comPortStream.Close()
                Catch ex As Exception
                    ClosePort()
                    Me.Hide()
                    Exit Sub
                End Try
            End If
            Try
                spCOM.Close()
            Catch
            End Try
        End If
        ' Index 0 ("---") gives PortNumber 0, which skips opening and sending altogether.
        PortNumber = cmbPort.SelectedIndex
        If PortNumber <> 0 Then
            chkIP.Checked = False
            PortNumber = cmbPort.SelectedIndex
            PortName = cmbPort.SelectedItem.ToString
            sz1 = cmbBaud.SelectedItem.ToString
            BaudRateTimeout = 2610000 \ CInt(Val(sz1))
            Try
                spCOM.PortName = PortName
                spCOM.BaudRate = CInt(Val(sz1))
                spCOM.Open()
                comPortStream = spCOM.BaseStream
                WaitFor((Timeout + BaudRateTimeout) \ 2)
                tmrTimeout.Interval = ((Timeout + BaudRateTimeout) \ 2) + 1
                spCOM.WriteTimeout = tmrTimeout.Interval
            Catch
                ' Resetting the selection to "---" raises cmbPort_SelectedIndexChanged again
                ' unless SearchingCom is set. That nested call sees index 0 and opens nothing.
                PortNumber = 0
                cmbPort.SelectedIndex = PortNumber
                GoTo e1
            End Try
            lblInterface.Text = ""
            OnLine = False
            WebconOnLine = False
            QWhois()
            WaitForAck()
            ' WebconOnLine counts too, because a DFH reply sets only that flag in WriteID.
            If OnLine Or WebconOnLine Then
                If IsDFRS Then optDFRS.Checked = True _
                Else _
                    If IsDFUSB Then optDFUSB.Checked = True _
                Else _
                    If IsDFAPP Then optDFAPP.Checked = True _
                Else _
                    If IsDFTS Then optDFTS.Checked = True _
                Else _
                    If IsDFCP Then optDFCP.Checked = True _
                Else _
                    If IsDFPRO Then optDFPRO.Checked = True _
                Else _
                    If IsDFWEB Then optDFWEB.Checked = True _
                Else _
                    If IsDFH Then optDFH.Checked = True _
                Else _
                    If IsWEBCON Then optWEBCON.Checked = True
                ' Normal traffic uses the whole sum, for example 1000 + 22 = 1022 ms at 115200.
                tmrTimeout.Interval = Timeout + BaudRateTimeout
                Try
                    spCOM.WriteTimeout = tmrTimeout.Interval
                Catch
                End Try
            End If
        End If
e1:
        If cmbPort.SelectedIndex = 0 Then
            If PortNumber <> 0 Then ClosePort()
        End If
    End Sub
    Public Sub SetCmbBaud()
        Try
            ' An exception, for example when no baud is selected, is swallowed and the port is
            ' left as it was. SetCmbPort recomputes BaudRateTimeout from the combo anyway.
            spCOM.BaudRate = CInt(Val(cmbBaud.SelectedItem.ToString))
            BaudRateTimeout = 2610000 \ spCOM.BaudRate
            Call SetCmbPort()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the port list and keeps the earlier choice selected if that name still exists.
    ''' SearchingCom is held true throughout, so the Clear and SelectedIndex changes do not reopen
    ''' the port through SetCmbPort.
    ''' </summary>
    Public Sub UpdateCOM()
        Dim strSel As String, str1 As String
        SearchingCom = True
        strSel = cmbPort.Text
        cmbPort.Items.Clear()
        cmbPort.Items.Add("---")
        cmbPort.SelectedIndex = 0
        For i = 1 To 255
            str1 = "COM" & i.ToString
            For Each S In My.Computer.Ports.SerialPortNames
                If str1 = S Then
                    cmbPort.Items.Add(S)
                    If str1 = strSel Then cmbPort.SelectedIndex = cmbPort.Items.Count - 1
                End If
            Next
        Next i
        ' The previous port is gone; the link is closed unless the link runs over IP.
        If cmbPort.SelectedIndex = 0 Then
            If Not chkIP.Checked Then ClosePort()
        End If

        SearchingCom = False
    End Sub
    ''' <summary>
    ''' Decodes an identity reply. The type byte is read at DXPData + 2, or at DXPData + 4 for DFH
    ''' and WEBCON, and the version byte sits right after it. The version is shown as high nibble
    ''' "." low nibble, so a byte of &amp;H1A gives "1.A". DXPData is then reset to 2 or 3 for the
    ''' matched interface, which changes where MsgComplete and later decodes look. All offsets here
    ''' are taken from the value DXPData had before the reply.
    ''' </summary>
    Private Sub WriteID()
        IsDFRS = False
        IsDFUSB = False
        IsDFAPP = False
        IsDFTS = False
        IsDFCP = False
        IsDFPRO = False
        IsDFWEB = False
        IsDFH = False
        IsWEBCON = False
        OnLine = False
        WebconOnLine = False
        ' In DFH or WEBCON mode only the +4 offset is checked. When neither value matches there,
        ' every flag stays cleared and the link is offline.
        If Not (optDFH.Checked Or optWEBCON.Checked) Then
            If RxBuffer(DXPData + 2) = &H1F Then
                OnLine = True
                lblInterface.Text = "DFRS - Ver. " & Hex(((RxBuffer(DXPData + 3)) \ 16) And &HF) & "." & Hex((RxBuffer(DXPData + 3)) And &HF)
                IsDFRS = True
                DXPData = 2
            ElseIf RxBuffer(DXPData + 2) = &HEF Then
                OnLine = True
                lblInterface.Text = "DFUSB - Ver. " & Hex(((RxBuffer(DXPData + 3)) \ 16) And &HF) & "." & Hex((RxBuffer(DXPData + 3)) And &HF)
                IsDFUSB = True
                DXPData = 2
            ElseIf RxBuffer(DXPData + 2) = &HF0 Then
                OnLine = True
                lblInterface.Text = "DFAPP - Ver. " & Hex(((RxBuffer(DXPData + 3)) \ 16) And &HF) & "." & Hex((RxBuffer(DXPData + 3)) And &HF)
                IsDFAPP = True
                DXPData = 2
            ElseIf RxBuffer(DXPData + 2) = &H2F Then
                OnLine = True
                lblInterface.Text = "DFTS - Ver. " & Hex(((RxBuffer(DXPData + 3)) \ 16) And &HF) & "." & Hex((RxBuffer(DXPData + 3)) And &HF)
                IsDFTS = True
                DXPData = 3
            ElseIf RxBuffer(DXPData + 2) = &H7F Then
                OnLine = True
                lblInterface.Text = "DFCP - Ver. " & Hex(((RxBuffer(DXPData + 3)) \ 16) And &HF) & "." & Hex((RxBuffer(DXPData + 3)) And &HF)
                IsDFCP = True
                DXPData = 3
            ElseIf RxBuffer(DXPData + 2) = &H8F Then
                OnLine = True
                lblInterface.Text = "DFPRO - Ver. " & Hex(((RxBuffer(DXPData + 3)) \ 16) And &HF) & "." & Hex((RxBuffer(DXPData + 3)) And &HF)
                IsDFPRO = True
                DXPData = 3
            ElseIf RxBuffer(DXPData + 2) = &HDF Then
                OnLine = True
                lblInterface.Text = "DFWEB - Ver. " & Hex(((RxBuffer(DXPData + 3)) \ 16) And &HF) & "." & Hex((RxBuffer(DXPData + 3)) And &HF)
                IsDFWEB = True
                DXPData = 3
            ElseIf RxBuffer(DXPData + 4) = &HE0 Then
                OnLine = False
                WebconOnLine = True
                lblInterface.Text = "DFH - Ver. " & Hex(((RxBuffer(DXPData + 5)) \ 16) And &HF) & "." & Hex((RxBuffer(DXPData + 5)) And &HF)
                IsDFH = True
                DXPData = 2
            Else
                OnLine = False
                WebconOnLine = False
            End If
        Else
            If RxBuffer(DXPData + 4) = &HE0 Then
                OnLine = False
                WebconOnLine = True
                lblInterface.Text = "DFH - Ver. " & Hex(((RxBuffer(DXPData + 5)) \ 16) And &HF) & "." & Hex((RxBuffer(DXPData + 5)) And &HF)
                IsDFH = True
                DXPData = 2
            ElseIf RxBuffer(DXPData + 4) = &H7F Then
                ' Sets both online flags and IsWEBCON, while the label reads DFCP.
                OnLine = True
                WebconOnLine = True
                lblInterface.Text = "DFCP - Ver. " & Hex(((RxBuffer(DXPData + 5)) \ 16) And &HF) & "." & Hex((RxBuffer(DXPData + 5)) And &HF)
                IsWEBCON = True
                DXPData = 2
            End If
        End If
    End Sub
    ''' <summary>
    ''' Accepts a server certificate only when SslPolicyErrors is None. chkIP_CheckedChanged
    ''' installs it through ServicePointManager, which applies it to every HTTPS request made in the
    ''' process.
    ''' </summary>
    Private Function ValidateServerCertificate(ByVal Sender As Object, _
    ByVal certificate As X509Certificate, _
    ByVal Chain As X509Chain, _
    ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean

        'Validate whether or not the certificate was ok
        If (sslPolicyErrors = SslPolicyErrors.None) Then
            Return True
        End If

        Return False

    End Function
    ''' <summary>
    ''' DataReceived fires on a worker thread, so the handler posts itself to the UI thread and
    ''' returns. The read and buffer update always happen on the UI thread, alongside the timer
    ''' handlers that share RxBuffer.
    ''' </summary>
    Private Sub spCOM_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles spCOM.DataReceived

        If Me.InvokeRequired Then
            Try
                Me.BeginInvoke(New System.IO.Ports.SerialDataReceivedEventHandler(AddressOf spCOM_DataReceived), sender, e)
            Catch
            End Try
            Exit Sub
        End If
        Dim ln As Integer
        Dim sp1 As System.IO.Ports.SerialPort

        sp1 = CType(sender, System.IO.Ports.SerialPort)
        If sp1.IsOpen Then
            Try
                ' By the time the posted call runs, BytesToRead may include bytes that arrived
                ' after the event, so one call can take several chunks.
                ln = sp1.BytesToRead
                ' If the new bytes would reach the last index of RxBuffer, the whole chunk is
                ' discarded rather than partly copied, and ln becomes 0.
                If RxLen + ln >= UBound(RxBuffer) Then
                    ln = 0
                    sp1.DiscardInBuffer()
                Else
                    sp1.Read(RxBuffer, RxLen, ln)
                End If
            Catch ex As System.Exception
                ' On a read failure the partial reply is flushed and MsgComplete is not called.
                clsDriver.FlushRxBuffer()
                Exit Sub
            End Try

        End If
        RxLen += ln
        ' Runs even when the port was closed and nothing was read, so the existing buffer is
        ' rechecked.
        Call MsgComplete()
    End Sub
    Private Sub spCOM_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles spCOM.Disposed
        If Not comPortStream Is Nothing Then
            If CType(sender, System.IO.Ports.SerialPort).IsOpen Then
                Try
                    comPortStream.Close()
                Catch ex As Exception
                End Try
                Try
                    spCOM.Close()
                Catch
                End Try
            Else
                Try
                    GC.SuppressFinalize(comPortStream)
                Catch
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Decides from RxLen and header bytes whether RxBuffer holds a whole reply. Framed replies
    ''' carry a length byte at index 2, where 0 stands for 256, plus four framing bytes. A length
    ''' byte of 5 needs 9 bytes, and 0 needs 260. When the reply is complete and a wait is pending,
    ''' it ends the wait and raises AnswerReady for tmrDXP_Tick.
    ''' </summary>
    Private Function MsgComplete() As Boolean
        Dim i As Integer
        Dim bRet As Boolean = False

        If (optDFH.Checked Or optWEBCON.Checked) Then
            If RxBuffer(1) = &H41 Then
                ' Bootloader command answer, Type A
                If RxLen >= 10 Then bRet = True
            ElseIf RxLen >= 3 Then
                ' If no eco and Data Bytes condition on copyed bytes
                i = RxBuffer(2)
                If i = 0 Then i = 256
                If RxLen >= i + 4 Then bRet = True
            End If
        ElseIf (optDFTS.Checked Or optDFCP.Checked Or optDFPRO.Checked Or optDFWEB.Checked) And DXPData = 3 Then
            If RxLen >= 3 Then
                ' Speaker v2 Data Bytes condition (max 256 Data Bytes + max 1 Cs Byte)
                i = RxBuffer(2)
                If i = 0 Then i = 256
                If RxLen >= i + 4 Then bRet = True
            End If
        Else
            ' Speaker v1/v2 no Data Bytes condition
            If RxLen >= 7 Then bRet = True
        End If

        ' A complete reply with no pending wait still returns True but changes no state.
        If bRet Then
            If WaitForAnswer Then
                WaitForAnswer = False
                AnswerReady = True
                DataReady = True

                ' OnLine is left alone during a scan so that only WriteID's identification marks a
                ' port found.
                If Not SearchingCom Then
                    If Not (optDFH.Checked Or optWEBCON.Checked) Then
                        OnLine = True
                    Else
                        WebconOnLine = True
                    End If
                End If
                tmrTimeout.Stop()
                tmrTimeout.Enabled = False
                bRet = True
            End If
        Else
            bRet = False
        End If

        Return bRet

    End Function

    ''' <summary>
    ''' The button toggles. A click that arrives while FindComm is still running, through the event
    ''' pumping in the wait, clears SearchingCom and stops the scan.
    ''' </summary>
    Private Sub btnAuto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAuto.Click
        If SearchingCom Then
            SearchingCom = False
            btnAuto.Text = LMsg(2)
        Else
            SearchingCom = True
            btnAuto.Text = LMsg(3)
            Call FindComm()
        End If

    End Sub
    ''' <summary>
    ''' Copies the radio buttons into the interface flags, probes, then checks the button of the
    ''' first flag still set. When every flag is clear, a second probe is made with IsDFH set.
    ''' </summary>
    Private Sub btnID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnID.Click
        lblInterface.Text = ""
        IsDFRS = optDFRS.Checked
        IsDFUSB = optDFUSB.Checked
        IsDFAPP = optDFAPP.Checked
        IsDFTS = optDFTS.Checked
        IsDFCP = optDFCP.Checked
        IsDFPRO = optDFPRO.Checked
        IsDFWEB = optDFWEB.Checked
        IsDFH = optDFH.Checked
        IsWEBCON = optWEBCON.Checked
        QWhois()
        WaitForAck()
        If IsDFRS Then
            optDFRS.Checked = True
            Exit Sub
        End If
        If IsDFUSB Then
            optDFUSB.Checked = True
            Exit Sub
        End If
        If IsDFAPP Then
            optDFAPP.Checked = True
            Exit Sub
        End If
        If IsDFTS Then
            optDFTS.Checked = True
            Exit Sub
        End If
        If IsDFCP Then
            optDFCP.Checked = True
            Exit Sub
        End If
        If IsDFPRO Then
            optDFPRO.Checked = True
            Exit Sub
        End If
        If IsDFWEB Then
            optDFWEB.Checked = True
            Exit Sub
        End If
        If IsDFH Then
            optDFH.Checked = True
            Exit Sub
        End If
        If IsWEBCON Then
            optWEBCON.Checked = True
            Exit Sub
        End If
        IsDFH = True
        QWhois()
        WaitForAck()
    End Sub
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The form is only hidden, so the open port and all settings stay in place for the next
        ' show.
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Does nothing while a reply is awaited. First it consumes a completed reply: it verifies the
    ''' checksum and passes code &amp;H80 replies to WriteID. Then, if a link exists, it sends the
    ''' next command from the 16-slot DXPQueue ring, one per tick.
    ''' </summary>
    Public Sub tmrDXP_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrDXP.Tick
        Dim i As Byte
        Dim j As Byte

        If WaitForAnswer Then Exit Sub
        If AnswerReady Then
            AnswerReady = False
            If Logging Then clsDriver.WriteLog("RX: ")
            If Not (optDFH.Checked Or optWEBCON.Checked) Then
                i = RxBuffer(1)
                ' The reply is tried first with the DXP checksum, taking the code from index 1. If
                ' that fails, the NORRORIX checksum is tried with the code at index 3. A frame failing
                ' both is dropped, but the queue is still served.
                If Not DXPRxChecksum() Then
                    i = RxBuffer(3)
                    If Not NORRORIXRxChecksum() Then GoTo e1
                End If
            Else
                i = RxBuffer(3)
                If Not NORRORIXRxChecksum() Then GoTo e1
            End If
            j = i
            If j = &H80 Then Call WriteID()
        End If
e1:
        ' PortNumber is -1 in TCP mode, so that link counts here as well as a serial port. DFH and
        ' WEBCON send without a port number.
        If (PortNumber <> 0) Or IsDFH Or IsWEBCON Then
            ' Equal pointers mean the queue is empty. A code not listed below is still dequeued,
            ' but nothing is sent for it.
            If WrPointer <> RdPointer Then
                Select Case DXPQueue(RdPointer).Code

                    Case 64 ' "@TxWhois"
                        TxLen = TxWhois()

                    Case 66, 82 ' "B, R"
                        TxLen = TxWACK()

                    Case 65, 81 ' "A, Q"
                        TxLen = TxWoACK()

                    Case 69 'E
                        TxLen = TxBoot()

                    Case 68, 84 'TxDisplay
                        TxLen = TxWRFlash()

                    Case 67 'TxSpy for debug
                        TxLen = TxSpy()

                    Case 88, 89 ' X
                        TxLen = TxDXPP()

                    Case 85, 95 'U
                        TxLen = TxDXPP()

                    Case 0, 56, 62, 63 'NORRORIX
                        TxLen = TxNORRORIX()

                End Select
                RdPointer += 1
                ' Advance pointer in ring buffer
                If RdPointer > 15 Then RdPointer = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Polls the network link. In TCP mode it appends whatever bytes have arrived. In DFH/WEBCON
    ''' mode it reads an HTTP response holding base64 text and decodes it into RxBuffer. The timer
    ''' stops once MsgComplete reports a whole reply.
    ''' </summary>
    Private Sub tmrIPRx_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrIPRx.Tick
        Try
            If Not (optDFH.Checked Or optWEBCON.Checked) Then
                If IPTcpClient.Available > 0 Then
                    Dim Buff((IPTcpClient.Available - 1)) As Byte
                    Dim oBuff As Object
                    oBuff = Buff
                    IPTcpClient.GetStream.Read(oBuff, 0, Buff.Length)
                    Buff = oBuff
                    Dim n As Integer = Buff.Length
                    ' Unlike the serial path, an overflowing chunk is truncated: only
                    ' UBound(RxBuffer) - RxLen bytes are kept and the rest are dropped.
                    If RxLen + n >= UBound(RxBuffer) Then
                        Array.Copy(Buff, 0, RxBuffer, RxLen, UBound(RxBuffer) - RxLen)
                        n = UBound(RxBuffer) - RxLen
                    Else
                        Array.Copy(Buff, 0, RxBuffer, RxLen, n)
                    End If
                    RxLen += n
                    If MsgComplete() Then
                        tmrIPRx.Enabled = False
                        tmrIPRx.Stop()
                    End If
                End If
            Else
                oRequest.Timeout = Timeout
                Using dunk As System.Net.WebResponse = oRequest.GetResponse()
                    Using ds As IO.Stream = dunk.GetResponseStream()

                        Dim n As Integer
                        Dim total As Integer = 0
                        Dim buff((2048 - 1)) As Byte

                        Do
                            ' Reads until the stream ends or the 2048-byte buffer is full; at that
                            ' point the requested count is 0 and Read returns 0.
                            n = ds.Read(buff, total, buff.Length - total)
                            total += n
                        Loop Until n = 0
                        ' Maps the URL-safe base64 characters '-' and '_' back to '+' and '/'.
                        ' Exit For leaves n at the first zero byte, which is taken as the text
                        ' length.
                        For n = 0 To UBound(buff) - 1
                            If buff(n) = 45 Then
                                buff(n) = 43
                            End If
                            If buff(n) = 95 Then
                                buff(n) = 47
                            End If
                            If buff(n) = &H0 Then Exit For
                        Next
                        Dim Response As String = System.Text.Encoding.UTF8.GetString(buff, 0, n)
                        ' Pads with '=' up to a multiple of four, as FromBase64String requires, so
                        ' 10 characters become 12. Three checks cover every possible remainder.
                        If Len(Response) Mod 4 <> 0 Then Response = Response & "="
                        If Len(Response) Mod 4 <> 0 Then Response = Response & "="
                        If Len(Response) Mod 4 <> 0 Then Response = Response & "="

                        buff = Convert.FromBase64String(Response)
                        ' Decoded bytes are written from index 0 of RxBuffer.
                        Array.Copy(buff, RxBuffer, buff.Length)
                        RxLen += buff.Length
                        If MsgComplete() Then
                            WebconOnLine = True
                            tmrTimeout.Enabled = False
                            tmrIPRx.Stop()
                            tmrIPRx.Enabled = False
                        End If

                        ds.Close()
                    End Using
                    dunk.Close()
                End Using
            End If
        Catch ex As System.Net.WebException
            tmrTimeout.Enabled = False
            tmrIPRx.Stop()
            tmrIPRx.Enabled = False
            If TypeOf (ex.Response) Is System.Net.HttpWebResponse AndAlso _
CType(ex.Response, System.Net.HttpWebResponse).StatusCode = System.Net.HttpStatusCode.ServiceUnavailable Then
                MsgBox(ex.Message)
            Else
                If ex.Status = System.Net.WebExceptionStatus.Timeout Then
                Else
                    If ex.Status = System.Net.WebExceptionStatus.ConnectionClosed Then
                        MsgBox(ex.Message)
                    Else
                        MsgBox(ex.Message)
                    End If
                End If
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Ends a wait that got no reply. Both links are marked offline, and clearing WaitForAnswer
    ''' lets WaitRx return. The partial reply is flushed so the next answer starts from an empty
    ''' buffer.
    ''' </summary>
    Public Sub tmrTimeout_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTimeout.Tick
        If WaitForAnswer Then
            If Logging Then clsDriver.WriteLog("RX: ")
        End If
        OnLine = False
        WebconOnLine = False
        WaitForAnswer = False
        tmrTimeout.Stop()
        tmrTimeout.Enabled = False
        Call clsDriver.FlushRxBuffer()
        Try
            spCOM.WriteTimeout = tmrTimeout.Interval
        Catch
        End Try
    End Sub
    Private Sub txtBoxes_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress.Enter, txtTimeout.Enter, txtIP0.Enter, txtIP1.Enter, _
                                                txtIP2.Enter, txtIP3.Enter, txtIPPort.Enter
        ' Selecting the whole text on focus or click lets typing replace the value.
        Dim t As TextBox = CType(sender, TextBox)
        t.SelectAll()
    End Sub
    Private Sub txtBoxes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddress.KeyPress, txtTimeout.KeyPress, txtIP0.KeyPress, txtIP1.KeyPress, _
                                                txtIP2.KeyPress, txtIP3.KeyPress, txtIPPort.KeyPress
        ' Keys that InputDigit rejects are swallowed.
        If Not InputDigit(Asc(e.KeyChar)) Then e.Handled = True
    End Sub
    Private Sub txtBoxes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtAddress.MouseDown, txtTimeout.MouseDown, txtIP0.MouseDown, txtIP1.MouseDown, _
                                                txtIP2.MouseDown, txtIP3.MouseDown, txtIPPort.MouseDown
        Dim t As TextBox = CType(sender, TextBox)
        t.SelectAll()
    End Sub
    Private Sub txtTimeout_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimeout.LostFocus
        ' Clamped to 200 through 60000 ms. Empty or non-numeric text gives 0 through Val and
        ' becomes 200. The timer then adds the baud allowance.
        Timeout = CInt(Val(txtTimeout.Text))
        If Timeout < 200 Then
            Timeout = 200
            txtTimeout.Text = Format(Timeout)
        End If
        If Timeout > 60000 Then
            Timeout = 60000
            txtTimeout.Text = Format(Timeout)
        End If
        tmrTimeout.Interval = Timeout + BaudRateTimeout
        Try
            spCOM.WriteTimeout = tmrTimeout.Interval
        Catch
        End Try
    End Sub
    Private Sub txtAddress_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress.LostFocus
        ' Values over 255 are clamped and written back; empty text gives address 0.
        If Val(txtAddress.Text) > 255 Then
            SlaveAddress = 255
            txtAddress.Text = Format(SlaveAddress)
        Else
            SlaveAddress = CByte(Val(txtAddress.Text))
        End If
    End Sub
    Private Sub txtIP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP0.LostFocus, txtIP1.LostFocus, _
                                                                txtIP2.LostFocus, txtIP3.LostFocus
        Dim i As Integer
        Dim t As TextBox = CType(sender, TextBox)
        i = CInt(Val(t.Text))
        If i > 255 Then
            i = 255
            t.Text = Format(i)
        End If
        ' The address is rebuilt from the text of all four boxes after the edited one is clamped.
        IPAddress = txtIP0.Text & "." & txtIP1.Text & "." & txtIP2.Text & "." & txtIP3.Text
    End Sub
    Private Sub txtIPPort_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIPPort.LostFocus
        ' Clamped to 65535; only digits can be typed, so the value is never negative.
        IPPort = CInt(Val(txtIPPort.Text))
        If IPPort > 65535 Then
            IPPort = 65535
            txtIPPort.Text = Format(IPPort)
        End If
    End Sub
    Private Sub cmbPort_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPort.SelectedIndexChanged
        ' Ignored during a scan or a list rebuild, so FindComm and UpdateCOM can move the
        ' selection without reopening the port.
        If SearchingCom Then Exit Sub
        Call SetCmbPort()
    End Sub
    Private Sub cmbBaud_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBaud.SelectedIndexChanged
        If SearchingCom Then Exit Sub
        ' SetCmbPort reads the baud from cmbBaud itself, so a baud change reopens the current port
        ' at the new rate.
        Call SetCmbPort()
    End Sub
    Friend Sub optInterface_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                   Handles optDFRS.Click, optDFTS.Click, optDFUSB.Click, optDFWEB.Click, optDFH.Click, optWEBCON.Click, _
                                            optDFAPP.Click, optDFCP.Click, optDFPRO.Click
        ' Sets exactly one interface flag from the clicked button. DXPData is set to 3 for DFTS,
        ' DFCP, DFPRO and DFWEB and to 2 for the rest, matching the values WriteID assigns and
        ' MsgComplete tests.
        Dim r As RadioButton
        IsDFRS = False
        IsDFUSB = False
        IsDFAPP = False
        IsDFTS = False
        IsDFCP = False
        IsDFPRO = False
        IsDFWEB = False
        IsDFH = False
        IsWEBCON = False
        lblInterface.Text = ""
        r = CType(sender, RadioButton)
        Select Case r.Name
            Case optDFRS.Name
                IsDFRS = True
                DXPData = 2
            Case optDFUSB.Name
                IsDFUSB = True
                DXPData = 2
            Case optDFAPP.Name
                IsDFAPP = True
                DXPData = 2
            Case optDFTS.Name
                IsDFTS = True
                DXPData = 3
            Case optDFCP.Name
                IsDFCP = True
                DXPData = 3
            Case optDFPRO.Name
                IsDFPRO = True
                DXPData = 3
            Case optDFWEB.Name
                IsDFWEB = True
                DXPData = 3
            Case optDFH.Name
                IsDFH = True
                DXPData = 2
            Case optWEBCON.Name
                IsWEBCON = True
                DXPData = 2
        End Select
    End Sub
    Private Sub chkIP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIP.CheckedChanged
        Try
            If chkIP.Checked Then
                ' Deselecting the serial port runs SetCmbPort with index 0. PortNumber -1 then
                ' marks that the IP link is active.
                If cmbPort.SelectedIndex <> 0 Then cmbPort.SelectedIndex = 0
                PortNumber = -1
                Try
                    ' Serial-style interfaces use a raw TCP connection. DFH and WEBCON only record
                    ' the interface name and install the certificate check.
                    If Not (optDFH.Checked Or optWEBCON.Checked) Then
                        Call DisableControls()
                        lblInterface.Text = LMsg(11)
                        Me.Refresh()
                        IPTcpClient = New Sockets.TcpClient()
                        IPTcpClient.ExclusiveAddressUse = False

                        If chkServerName.Checked Then
                            'Connect to the IP Address/Host Name and Port using TCP/IP
                            If InStr(txtServerName.Text, ":") <> 0 Then
                                Dim server As String
                                Dim port As Integer
                                server = LeftStr(txtServerName.Text, _
                                    InStr(txtServerName.Text, ":") - 1)
                                port = CInt(Val(RightStr(txtServerName.Text, _
                                    Len(txtServerName.Text) - InStr(txtServerName.Text, ":"))))
                                IPTcpClient.Connect(server, port)
                            Else
                                IPTcpClient.Connect(txtServerName.Text, 80)
                            End If
                        Else
                            IPTcpClient.Connect(IPAddress, IPPort)
                        End If
                    Else
                        If optDFH.Checked Then
                            clsDriver.DFInterface = "DFH"
                        Else
                            clsDriver.DFInterface = "WEBCON"
                        End If
                        ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateServerCertificate
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, vbCritical, "DXPDriver")
                    chkIP.Checked = False
                End Try
                Call EnableControls()
                lblInterface.Text = ""
                ' A probe is made only when no serial-style interface is chosen, that is for DFH,
                ' WEBCON, or no selection at all.
                If Not (optDFRS.Checked Or optDFUSB.Checked Or optDFAPP.Checked Or optDFWEB.Checked Or optDFTS.Checked Or optDFCP.Checked Or optDFPRO.Checked) Then
                    QWhois()
                    WaitForAck()
                End If
                ' Falls back to DFRS when no flag survived the probe.
                If IsDFRS Then optDFRS.Checked = True _
                Else _
                    If IsDFUSB Then optDFUSB.Checked = True _
                Else _
                    If IsDFAPP Then optDFAPP.Checked = True _
                Else _
                    If IsDFTS Then optDFTS.Checked = True _
                Else _
                    If IsDFCP Then optDFCP.Checked = True _
                Else _
                    If IsDFPRO Then optDFPRO.Checked = True _
                Else _
                    If IsDFWEB Then optDFWEB.Checked = True _
                Else _
                    If IsDFH Then optDFH.Checked = True _
                Else _
                    If IsWEBCON Then optWEBCON.Checked = True _
                Else optDFRS.Checked = True
            Else
                ' PortNumber 0 stops tmrDXP_Tick from sending, unless IsDFH or IsWEBCON is set.
                PortNumber = 0
                If Not (optDFH.Checked Or optWEBCON.Checked) Then
                    IPTcpClient.Close()
                    IPTcpClient = Nothing
                Else
                    If Not IPTcpClient Is Nothing Then IPTcpClient.Close()
                    IPTcpClient = Nothing
                    oRequest = Nothing
                End If
                Call EnableControls()
                txtServerName.Enabled = True
                chkServerName.Checked = False
                txtServerName.Enabled = True
            End If
        Catch ex As Exception
            chkIP.Checked = False
        End Try
    End Sub
    Private Sub chkServerName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkServerName.CheckedChanged
        ' Checking the server-name box while connected first unchecks chkIP, closing the link.
        ' chkIP_CheckedChanged clears this box on the way, so the re-check here raises this
        ' handler again and turns chkIP back on, reconnecting by server name.
        If chkServerName.Checked And chkIP.Checked Then
            chkIP.Checked = False
            chkServerName.Checked = True
        Else
            chkIP.Checked = chkServerName.Checked
        End If
    End Sub
End Class
