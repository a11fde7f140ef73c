' Manages the link to an interface device from a settings window, over a serial COM port or over
' the network (a raw TCP socket, or HTTPS web requests when Webcon is chosen). For every link the
' same exchange runs: QReadID builds an identity request, clsDriver.Tx sends it, and the reply is
' appended to the shared RxBuffer/RxLen, by spCOM_DataReceived for serial or by tmrIPRx_Tick
' polling the network. Either one sets DataReady once LenAnswer bytes have arrived. If tmrTimeout
' fires first it clears the flags instead. After clsDriver.Rx reports AckOK, the ID text and
' firmware version are read from FLASH and shown. FindComm tries every listed port at each baud
' rate, SetCmbPort tries the one the user picked, and the SearchingCom flag keeps the combo box
' handlers quiet while code is changing their selection.
Imports System.IO.Ports
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Net
Imports System.Net.Security

Public Class frmDriver
    ''' <summary>
    ''' Holds indexes into cmbBaud's list in the order FindComm tries them. InitForm fills it with
    ''' 6,3,2,5,4,1,0, which tries 115200, 19200, 9600, 57600, 38400, 4800 and 2400.
    ''' </summary>
    Private brOrder(6) As Integer   'this array defines baudrate sconding order

    ''' <summary>
    ''' Set to spCOM.BaseStream after each successful Open. Every close path closes this stream
    ''' before closing spCOM itself.
    ''' </summary>
    Private comPortStream As IO.Stream
    ''' <summary>
    ''' Created fresh on each raw TCP connect in chkIP_CheckedChanged, polled by tmrIPRx_Tick, and
    ''' closed and set to Nothing when chkIP is unchecked.
    ''' </summary>
    Public IPTcpClient As TcpClient
    ''' <summary>
    ''' Result of BeginConnect. chkIP_CheckedChanged waits on its handle for at most Timeout
    ''' milliseconds.
    ''' </summary>
    Public ar As IAsyncResult

    ''' <summary>
    ''' Used by tmrIPRx_Tick in Webcon mode to fetch each reply; set to Nothing when the IP link is
    ''' dropped.
    ''' </summary>
    Public oRequest As HttpWebRequest

    ''' <summary>
    ''' Closes the stream and then the port, ignoring any errors. The stream is closed even when the
    ''' port reports not open. It then resets the connection state so that no port or IP link is
    ''' selected.
    ''' </summary>
    Public Function ClosePort() As Boolean      'close serial port
        If spCOM.IsOpen = True Then
            Try                         'close stream
                If comPortStream Is Nothing = False Then
                    comPortStream.Close()
                End If
            Catch
            End Try

            Try
                spCOM.Close()           'close comm port
            Catch
            End Try

        Else
            Try                         'close stream
                If comPortStream Is Nothing = False Then
                    comPortStream.Close()
                End If
            Catch
            End Try

        End If
        ' Unchecking chkIP raises its CheckedChanged handler, which also closes any open IP link.
        chkIP.Checked = False
        PortNumber = 0
        lblInterface.Text = ""
        lblID.Text = ""
    End Function
    ''' <summary>
    ''' Fills the port and baud selectors, loads Timeout and Address into their boxes, and sets the
    ''' order FindComm uses for baud rates.
    ''' </summary>
    Public Sub InitForm()                    'initialize form objects and variables
        Dim port As String
        Dim i As Integer
        Dim PortsName As String

        'COM PORTS
        cmbPort.Items.Clear()
        cmbPort.Items.Add("---")
        i = 1
        ' Tries COM1 to COM255 in order, so the list comes out sorted by number. Port names that
        ' are not of the form COMn are never added. Index 0 "---" always means no port.
        Do
            port = "COM" & Format$(i)
            For Each PortsName In My.Computer.Ports.SerialPortNames
                If port = PortsName Then cmbPort.Items.Add(PortsName)
            Next PortsName
            i = i + 1
        Loop Until i > 255

        cmbPort.SelectedIndex = 0

        'BAUDRATES
        cmbBaud.Items.Clear()
        cmbBaud.Items.Add("2400")
        cmbBaud.Items.Add("4800")
        cmbBaud.Items.Add("9600")
        cmbBaud.Items.Add("19200")
        cmbBaud.Items.Add("38400")
        cmbBaud.Items.Add("57600")
        cmbBaud.Items.Add("115200")     'Max
        cmbBaud.SelectedIndex = 6       'Max value Default

        'TEXTBOXES
        txtAddress.Text = Format$(Address)
        txtTimeout.Text = Format$(Timeout)

        'BAUDRATE ORDER
        brOrder(0) = 6
        brOrder(1) = 3
        brOrder(2) = 2
        brOrder(3) = 5
        brOrder(4) = 4
        brOrder(5) = 1
        brOrder(6) = 0


        ' With SearchingCom False, later selection changes in the combo boxes reach SetCmbPort.
        SearchingCom = False

    End Sub

    ''' <summary>
    ''' Greys out every setting while a search or connect is running. Callers then re-enable the one
    ''' control they still need, such as btnAuto to stop a search or chkIP to disconnect.
    ''' </summary>
    Private Sub DisableControls()
        'COMINATION BOXES
        cmbBaud.Enabled = False
        cmbPort.Enabled = False

        'BUTTONS
        btnAuto.Enabled = False
        btnAdvanced.Enabled = False

        'TEXT BOXES
        txtTimeout.Enabled = False
        txtAddress.Enabled = False

        'CHECKBOX
        chkIP.Enabled = False

        txtIP0.Enabled = False
        txtIP1.Enabled = False
        txtIP2.Enabled = False
        txtIP3.Enabled = False
        txtIPPort.Enabled = False

        btnClose.Enabled = False

        chkServerName.Enabled = False
        txtServerName.Enabled = False

        'RADIO BUTTON
        rbtWebcon.Enabled = False
        rbtOther.Enabled = False

        txtIOServer.Enabled = False
        mtbPassword.Enabled = False

        grpSSH.Enabled = False
    End Sub

    ''' <summary>
    ''' Mirror of DisableControls. Callers that are connected over IP disable the address fields
    ''' again afterwards.
    ''' </summary>
    Private Sub EnableControls()
        'COMINATION BOXES
        cmbBaud.Enabled = True
        cmbPort.Enabled = True

        'BUTTONS
        btnAuto.Enabled = True
        btnAdvanced.Enabled = True

        'TEXT BOXES
        txtTimeout.Enabled = True
        txtAddress.Enabled = True

        'CHECKBOX
        chkIP.Enabled = True

        txtIP0.Enabled = True
        txtIP1.Enabled = True
        txtIP2.Enabled = True
        txtIP3.Enabled = True
        txtIPPort.Enabled = True

        btnClose.Enabled = True

        chkServerName.Enabled = True
        txtServerName.Enabled = True

        'RADIO BUTTON
        rbtWebcon.Enabled = True
        rbtOther.Enabled = True

        txtIOServer.Enabled = True
        mtbPassword.Enabled = True

        grpSSH.Enabled = True
    End Sub

    ''' <summary>
    ''' Auto-detection. For each baud rate in brOrder, each listed port is opened, sent an identity
    ''' request, and checked for an acknowledged reply. The search stops at the first device that
    ''' answers and matches ToolName, or when the user clears SearchingCom. Otherwise the port is
    ''' closed and the selectors are reset.
    ''' </summary>
    Public Sub FindComm()
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim strBaudR As String
        Dim LockingHandle As IntPtr
        Dim MyLabel As Label

        Cursor.Current = Cursors.WaitCursor

        ' Saves the previous lock owner, then takes the driver lock with this form's handle. The
        ' saved owner is put back at the end of the method.
        LockingHandle = modDriver.LockingHandle
        DrvLocked = True
        modDriver.LockingHandle = Me.Handle

        'close current port
        If spCOM.IsOpen = True Then
            Try
                If comPortStream Is Nothing = False Then
                    comPortStream.Close()
                End If
            Catch ex As Exception
                ' If the open stream cannot be closed, the form tears the link down, hides itself
                ' and abandons the search.
                ClosePort()
                Me.Hide()
                Exit Sub
            End Try
        End If

        Try
            spCOM.Close()           'close stream
        Catch
        End Try

        'disable all controls except Search button
        DisableControls()

        ' btnAuto stays enabled so a second click can set SearchingCom False, which the port loop
        ' checks after each attempt.
        btnAuto.Enabled = True

        OnLine = False          'Online Flags
        WebconOnLine = False

        chkIP.Checked = False           'switch off IP connection
        PortName = "---"                'init com port
        PortNumber = 0

        strBaudR = "115200"             'initial baud rate

        lblInterface.Text = LMsg(1)     'CONECTANDO...
        lblID.Text = "ID ..."

        'Change baudrate ROUND
        For i = LBound(brOrder) To UBound(brOrder)

            cmbBaud.SelectedIndex = brOrder(i)
            cmbBaud.Refresh()                   'show change

            'seek in all com ports
            For j = 1 To cmbPort.Items.Count - 1
                cmbPort.SelectedIndex = j     'change
                cmbPort.Refresh()       'show change

                'close current port
                If spCOM.IsOpen = True Then
                    Try
                        If comPortStream Is Nothing = False Then
                            comPortStream.Close()
                        End If
                    Catch
                    End Try
                    Try
                        spCOM.Close()           'close stream
                    Catch
                    End Try
                End If


                PortNumber = cmbPort.SelectedIndex      'set port number
                PortName = Format(cmbPort.SelectedItem)         'set port name
                strBaudR = Format(cmbBaud.SelectedItem)         'set baudrate

                ' Integer division, e.g. 2610000 \ 115200 = 22, 2610000 \ 19200 = 135, 2610000 \
                ' 2400 = 1087.
                BaudRateTimeout = 2610000 \ CInt(Val(strBaudR))      'time needed to transmit characters at 19200 bps

                'key characteristic of comm port
                Try
                    spCOM.PortName = PortName
                    spCOM.BaudRate = CInt(Val(strBaudR))
                    spCOM.Open()
                    comPortStream = spCOM.BaseStream         'stream to send and receive strings
                Catch             'port busy or not exists
                    ' A port that cannot be opened (busy or gone) is skipped without sending
                    ' anything.
                    GoTo SONext
                End Try

                ' With Timeout 1000 at 115200, this waits (1000 + 22) \ 2 = 511 ms and sets the
                ' reply timer to 512 ms. tmrTimeout_Tick later restores the full Timeout +
                ' BaudRateTimeout.
                WaitFor((Timeout + BaudRateTimeout) \ 2)

                tmrTimeout.Interval = (Timeout + BaudRateTimeout) \ 2 + 1
                Try
                    spCOM.WriteTimeout = tmrTimeout.Interval
                Catch
                End Try

                'Send request identity string
                QReadID()
                clsDriver.Tx()
                If DataReady = True Then
                    clsDriver.Rx()
                    If AckOK = True Then

                        lblInterface.Text = ""      'address is not important
                        lblID.Text = ""
                        ' The ID is bytes 4 to 67 of FLASH, taken up to the first byte outside
                        ' printable ASCII (32 to 126). Three printable bytes followed by a 0 give
                        ' a three-character ID, and the longest possible ID is 64 characters.
                        For k = 4 To 67
                            If FLASH(k) > 31 And FLASH(k) < 127 Then
                                MyLabel = lblID         'optimising issue
                                MyLabel.Text += ChrW(FLASH(k))
                            Else
                                Exit For        'because I want to optimize this calculus
                            End If
                        Next k


                        ' When a project ToolName is set, a device with another ID is passed over
                        ' and the search moves on. The mismatching ID stays in lblID, so the
                        ' warning after the loop can still show it.
                        If ToolName <> "" Then
                            If ToolName <> lblID.Text Then
                                OnLine = False
                                GoTo SONext         'search no more
                            End If
                        Else
                            ' With no ToolName yet, the device's identity is asked for instead of
                            ' being compared.
                            Identity = clsDriver.RequestID(Me.Handle)
                        End If

                        ' Bytes are shown in unpadded hex, e.g. FLASH(0..3) = 2, 0, 1, 10 gives
                        ' "FW. 1.A : 2.0".
                        lblInterface.Text = "FW. " & Hex(FLASH(2)) & "." & Hex(FLASH(3)) & " : " & Hex(FLASH(0)) & "." & Hex(FLASH(1))
                        OnLine = True
                    End If
                End If

                If OnLine = True Then
                    SearchingCom = False
                    btnAuto.Text = LMsg(2)          'DETECCION AUTOMATICA
                    ' Exit For leaves j below Items.Count, which the check after the inner loop
                    ' uses to leave the baud loop too.
                    Exit For
                End If
                ' SearchingCom is cleared by btnAuto_Click when the user stops the search. It is
                ' also set False here to end the search.
                If SearchingCom = False Then
                    OnLine = False
                    Exit For
                End If
SONext:     'End of the loop
            Next j

            'avoid crash when selected port is not found
            If j < cmbPort.Items.Count Then
                Exit For
            End If

        Next i

        ' No device matched. The selector goes back to "---", the user is warned if the last ID
        ' read differs from ToolName, and the port is closed.
        If OnLine = False Then
            PortNumber = 0
            cmbPort.SelectedIndex = PortNumber
            lblInterface.Text = ""
            SearchingCom = False
            btnAuto.Text = LMsg(2)          'DETECCION AUTOMATICA

            'informs user if current ID differs form project ID
            If ToolName <> "" Then              'if toolname is identified
                If lblID.Text <> "ID ..." And lblID.Text <> "" Then         'and ID messeage is on screen
                    If ToolName <> lblID.Text Then                          'ID is different
                        MessageBox.Show(Me, LMsg(10), "GalvaFen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
            ClosePort()
        End If

        EnableControls()

        Cursor.Current = Cursors.Default
        modDriver.LockingHandle = LockingHandle

        ' The lock flag is released only when no other handle held the lock before this search.
        If LockingHandle = Nothing Then DrvLocked = False
    End Sub

    ''' <summary>
    ''' Connects to the single port picked in cmbPort at the baud in cmbBaud. The open port is
    ''' closed first. The new port is then opened and queried once for its ID, and a mismatch with
    ''' ToolName is reported to the user.
    ''' </summary>
    Public Sub SetCmbPort()                       'sets port number if cmbPort changes
        Dim strBaudR As String
        Dim i As Integer
        Dim MyLabel As Label

        If spCOM.IsOpen = True Then
            'close current port
            If spCOM.IsOpen = True Then
                Try
                    If comPortStream Is Nothing = False Then
                        comPortStream.Close()
                    End If
                Catch
                    ClosePort()
                    Me.Hide()
                    Exit Sub
                End Try
            End If
            Try
                spCOM.Close()           'close stream
            Catch
            End Try
        End If


        ' Index 0 is "---", so PortNumber 0 means no serial port is in use.
        PortNumber = cmbPort.SelectedIndex      'set port number

        If PortNumber <> 0 Then             'if a valid port selected
            ' Picking a COM port drops any IP link, through chkIP's CheckedChanged handler.
            chkIP.Checked = False
            PortNumber = cmbPort.SelectedIndex      'set port number
            PortName = Format(cmbPort.SelectedItem)         'set port name
            strBaudR = Format(cmbBaud.SelectedItem)         'set baudrate

            BaudRateTimeout = 2610000 \ CInt(Val(strBaudR))      'time needed to transmit characters at 19200 bps

            'key characteristic of comm port
            Try
                spCOM.PortName = PortName
                spCOM.BaudRate = CInt(Val(strBaudR))
                spCOM.Open()
                comPortStream = spCOM.BaseStream         'stream to send and receive strings

                WaitFor((Timeout + BaudRateTimeout) \ 2)

                tmrTimeout.Interval = (Timeout + BaudRateTimeout) \ 2 + 1
                spCOM.WriteTimeout = tmrTimeout.Interval
            Catch
                ' Setting SelectedIndex to 0 raises SelectedIndexChanged, which calls this method
                ' again with index 0. That nested call only closes an open port.
                PortNumber = 0
                cmbPort.SelectedIndex = PortNumber
                GoTo SP_EndofCMBValidation          'port busy or not exists, not added in the list
            End Try

            lblInterface.Text = ""      'clear framware version
            lblID.Text = ""             'clear ID number
            OnLine = False              'init status flags
            WebconOnLine = False

            QReadID()
            clsDriver.Tx()
            If DataReady = True Then
                clsDriver.Rx()

                If AckOK = True Then


                    ' Same ID extraction as FindComm: printable bytes from FLASH(4) up to the
                    ' first non-printable byte, at most 64 characters.
                    For i = 4 To 67
                        If FLASH(i) > 31 And FLASH(i) < 127 Then
                            MyLabel = lblID         'optimising issue
                            MyLabel.Text += ChrW(FLASH(i))
                        Else
                            Exit For        'because I want to optimize this calculus
                        End If
                    Next i

                    ' Unlike FindComm, a mismatch here keeps the port open and only shows a
                    ' warning and clears OnLine.
                    If ToolName <> "" Then
                        If ToolName <> lblID.Text Then
                            MessageBox.Show(Me, LMsg(10), "GalvaFen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            OnLine = False
                        End If
                    Else
                        Identity = clsDriver.RequestID(Me.Handle)
                    End If

                    lblInterface.Text = "FW. " & Hex(FLASH(2)) & "." & Hex(FLASH(3)) & " : " & Hex(FLASH(0)) & "." & Hex(FLASH(1))
                End If
            End If
        End If
SP_EndofCMBValidation:

        If cmbPort.SelectedIndex = 0 Then
            If PortNumber <> 0 Then
                ClosePort()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets only the baud rate and its transmit-time allowance, with no reopen and no ID query. For
    ''' 9600 the allowance is 2610000 \ 9600 = 271. If the conversion or assignment throws, both
    ''' keep their old values.
    ''' </summary>
    Public Sub SetCmbBaud()                       'sets baudrate number if cmbBaud change
        'key characteristics of comm port
        Try                         'it fail if spCOM open
            spCOM.BaudRate = CInt(Val(cmbBaud.SelectedItem.ToString))
            BaudRateTimeout = 2610000 \ spCOM.BaudRate      'time needed to transmit characters at 19200 bps
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the port list when the set of COM ports changes, keeping the current selection if
    ''' that port still exists.
    ''' </summary>
    Public Sub UpdateCOM()                  'updates view if com ports changes
        Dim i As Integer
        Dim port As String
        Dim CurrentPort As String
        Dim PortsName As String

        ' SearchingCom stays True while the list is cleared and refilled, so the resulting
        ' SelectedIndexChanged events do not reopen ports.
        SearchingCom = True

        CurrentPort = cmbPort.Text      'keep current port to select after updating

        cmbPort.Items.Clear()
        cmbPort.Items.Add("---")
        cmbPort.SelectedIndex = 0

        i = 1
        Do
            port = "COM" + i.ToString
            For Each PortsName In My.Computer.Ports.SerialPortNames
                If port = PortsName Then
                    cmbPort.Items.Add(PortsName)
                    ' Compared by name rather than index, because ports before it may have
                    ' appeared or vanished and shifted the indexes.
                    If port = CurrentPort Then
                        cmbPort.SelectedIndex = cmbPort.Items.Count - 1
                    End If
                End If
            Next PortsName
            i = i + 1
        Loop Until i > 255

        ' The selected port has disappeared. The serial link is closed unless the connection is
        ' over IP.
        If cmbPort.SelectedIndex = 0 Then
            If chkIP.Checked = False Then ClosePort()
        End If

        SearchingCom = False

    End Sub                                         'updates view if com ports changes

    'security function to validate SSL3 certification
    Private Function ValidateServerCertificate(ByVal Sender As Object, ByVal Certificate As X509Certificate, ByVal Chain As X509Chain, ByVal PolicyErrors As SslPolicyErrors) As Boolean
        ' Return true if no errors
        If PolicyErrors = SslPolicyErrors.None Then
            ' Accepts a server certificate only when the platform reported no policy errors.
            ' chkIP_CheckedChanged installs this check process-wide through ServicePointManager
            ' for the Webcon link.
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Appends serial bytes to RxBuffer after the RxLen bytes already held. When a complete frame
    ''' is in, it sets DataReady, clears WaitForAnswer and stops tmrTimeout.
    ''' </summary>
    Private Sub spCOM_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles spCOM.DataReceived
        Dim Available As Integer
        Dim myPort As IO.Ports.SerialPort = CType(sender, IO.Ports.SerialPort)
        Dim i As Integer

        ' The count is taken once, so bytes arriving during the loop are left for the next event.
        Available = myPort.BytesToRead          'fix number of bytes to read (only function prevent data loss)

        For i = 0 To Available - 1             'read all bytes
            ' Stops one short of RxBuffer's upper bound. The surplus is thrown away, and Available
            ' is cut to the number of bytes actually stored.
            If RxLen + i >= UBound(RxBuffer) Then  'there's no enough buffer
                myPort.ReadExisting()           'discard the remaining characters
                Available = i                   'and update the buffer size
                Exit For
            End If

            If myPort.IsOpen Then
                Try
                    RxBuffer(RxLen + i) = CByte(myPort.ReadByte())      'add received byte following last answered character
                Catch ex As Exception             'discard the remaining characters
                    ' A read failure empties the receive buffer, and RxLen is not advanced for
                    ' this batch.
                    clsDriver.FlushRxBuffer()
                    Exit Sub
                End Try
            End If
        Next i

        RxLen = RxLen + Available       'update len pointer

        ' 32767 marks a reply whose length is not yet known. Byte 2 of the header carries the
        ' payload length, so a value of 10 gives LenAnswer = 15.
        If LenAnswer = 32767 Then       'request frame has no structure
            If RxLen < 3 Then Exit Sub  'wait for header
            LenAnswer = RxBuffer(2) + 5        'add header and terminator characters to length answer
        End If

        ' A partial frame stays in RxBuffer, and the next DataReceived event continues appending
        ' from RxLen.
        If RxLen < LenAnswer Then Exit Sub  'wait for all characters

        WaitForAnswer = False           'stop waiting and set flags
        DataReady = True
        OnLine = True

        tmrTimeout.Enabled = False
    End Sub

    ''' <summary>
    ''' When the port object is disposed, an open link is closed stream-first. Otherwise the
    ''' stream's finalizer is suppressed.
    ''' </summary>
    Private Sub spCOM_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles spCOM.Disposed
        If comPortStream Is Nothing = False Then        'maybe is not necessary but security first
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
                    System.GC.SuppressFinalize(comPortStream)
                Catch
                End Try
            End If

        End If

    End Sub

    ''' <summary>
    ''' Toggles the auto-search. A click while searching only clears SearchingCom, and the running
    ''' FindComm loop notices this after its current port.
    ''' </summary>
    Private Sub btnAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuto.Click
        Dim LockingHandle As IntPtr

        clsDriver.Locked = LockingHandle

        If SearchingCom = True Then             'if stop searching comm process
            SearchingCom = False
            btnAuto.Text = LMsg(2)              'display detction button text
            Exit Sub
        Else
            SearchingCom = True                 'else start searching
            btnAuto.Text = LMsg(3)              'display stop button text
        End If

        ' StopPolling is held True for the whole search and released afterwards.
        StopPolling = True
        FindComm()
        StopPolling = False

    End Sub

    Private Sub btnAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdvanced.Click
        clsDriver.ShowSetting()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The form is only hidden, so the open port, the IP link and the entered settings stay in
        ' place.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Polls the network link and feeds received bytes into RxBuffer with the same framing rules as
    ''' spCOM_DataReceived. In raw TCP mode it reads whatever the socket holds. In Webcon mode it
    ''' fetches one HTTP response per tick, and the response carries Base64 text that is decoded
    ''' into bytes.
    ''' </summary>
    Private Sub tmrIPRx_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrIPRx.Tick
        Try
            Try
                If rbtOther.Checked = True Then
                    ' A tick with no bytes waiting does nothing, and polling continues on the next
                    ' tick.
                    If IPTcpClient.Available > 0 Then
                        Dim Data = New Byte(IPTcpClient.Available - 1) {}
                        Dim Value As Object = Data
                        Dim i As Integer
                        Dim Received As Integer

                        IPTcpClient.GetStream().Read(CType(Value, Byte()), 0, Data.Length)          'read all available bytes

                        Received = Data.Length
                        For i = 0 To Data.Length - 1
                            ' Bytes that would reach RxBuffer's upper bound are dropped, and
                            ' Received is cut to the number stored.
                            If RxLen + i >= UBound(RxBuffer) Then  'there's no enough buffer
                                Received = i                    'discard the remaining characters
                                Exit For
                            End If
                            RxBuffer(RxLen + i) = Data(i)                'add received byte following last answered character
                        Next

                        RxLen = RxLen + Received
                        ' Same header rule as serial: once 3 bytes are in, the length is
                        ' RxBuffer(2) + 5.
                        If LenAnswer = 32767 Then
                            If RxLen < 3 Then Return  'wait for header
                            LenAnswer = RxBuffer(2) + 5        'add header and terminator characters to length answer
                        End If

                        If RxLen < LenAnswer Then Return  'wait for all characters

                        ' Flags are only set if Tx is still waiting. A frame completing after a
                        ' timeout is left in the buffer without raising DataReady.
                        If WaitForAnswer = True Then
                            WaitForAnswer = False           'stop waiting and set flags
                            DataReady = True
                            OnLine = True
                            tmrTimeout.Enabled = False
                            tmrIPRx.Stop()
                            tmrIPRx.Enabled = False
                        End If

                    End If
                Else
                    ' Each tick performs a fresh blocking request. Returning early inside the
                    ' Using blocks still disposes the stream and the response.
                    Dim response As System.Net.WebResponse = oRequest.GetResponse()     'dispose will be called to free resources
                    Using response
                        Dim dataStream As System.IO.Stream = response.GetResponseStream
                        Using dataStream
                            Dim Data(2047) As Byte
                            Dim Available As Integer
                            Dim i As Integer
                            Dim Total As Integer = 0

                            ' Fills up to 2048 bytes until Read returns 0. Once the buffer is
                            ' full, the remaining count is 0 and the loop ends.
                            Do
                                Available = dataStream.Read(Data, Total, Data.Length - Total)
                                Total = Total + Available
                            Loop While Available <> 0

                            ' Maps the URL-safe Base64 characters '-' and '_' to '+' and '/'. The
                            ' first zero byte marks the end of the text. If there is no zero, i
                            ' ends at 2047 and that many bytes are decoded.
                            For i = 0 To UBound(Data) - 1

                                If Data(i) = &H2D Then Data(i) = &H2B
                                If Data(i) = &H5F Then Data(i) = &H2F
                                If Data(i) = &H0 Then Exit For
                            Next

                            Dim SourceString As String = (System.Text.Encoding.UTF8.GetString(Data, 0, i))

                            ' Pads with '=' up to three times until the length is a multiple of 4,
                            ' e.g. 10 characters become 12. A length already divisible by 4 is
                            ' left alone.
                            If Len(SourceString) Mod 4 <> 0 Then
                                SourceString = SourceString & "="
                            End If

                            If Len(SourceString) Mod 4 <> 0 Then
                                SourceString = SourceString & "="
                            End If

                            If Len(SourceString) Mod 4 <> 0 Then
                                SourceString = SourceString & "="
                            End If


                            Dim Decoded() As Byte = System.Convert.FromBase64String(SourceString)
                            ' Decoded bytes are appended at RxLen. Unlike the TCP path, the length
                            ' is not checked against RxBuffer's size.
                            Array.Copy(Decoded, 0, RxBuffer, RxLen, Decoded.Length)

                            RxLen = RxLen + Decoded.Length
                            If LenAnswer = 32767 Then
                                If RxLen < 3 Then Return  'wait for header
                                LenAnswer = RxBuffer(2) + 5        'add header and terminator characters to length answer
                            End If

                            ' A partial frame waits for the next tick's request to supply the
                            ' rest.
                            If RxLen < LenAnswer Then Return  'wait for all characters

                            If WaitForAnswer = True Then
                                WaitForAnswer = False           'stop waiting and set flags
                                DataReady = True
                                WebconOnLine = True
                                tmrTimeout.Enabled = False
                                tmrIPRx.Stop()
                                tmrIPRx.Enabled = False
                            End If

                            dataStream.Close()
                        End Using
                        response.Close()
                    End Using
                End If

            Catch ex As System.Net.WebException
                ' On any web error, polling and the reply timer stop so no further requests are
                ' sent.
                tmrTimeout.Enabled = False
                tmrIPRx.Stop()
                tmrIPRx.Enabled = False
                ' Get hold of the HTTP response so that we can obtain the HTTP StatusCode
                Dim errWebResponse As HttpWebResponse = CType(ex.Response, HttpWebResponse)
                If errWebResponse IsNot Nothing AndAlso errWebResponse.StatusCode = HttpStatusCode.ServiceUnavailable Then
                    MessageBox.Show(Me, ex.Message, "GalvaFen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ElseIf ex.Status = WebExceptionStatus.ConnectionClosed Then
                    MessageBox.Show(Me, ex.Message, "GalvaFen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ElseIf ex.Status = WebExceptionStatus.Timeout Then
                    MessageBox.Show(Me, ex.Message, "GalvaFen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ElseIf ex.Status = WebExceptionStatus.SendFailure Then
                    MessageBox.Show(Me, ex.Message, "GalvaFen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    MessageBox.Show(Me, ex.Message, "GalvaFen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                lblInterface.Text = ""      'clear framware version
                lblID.Text = ""             'clear ID number
                ' Unchecking chkIP runs its handler's disconnect path, which resets the controls
                ' and clears oRequest.
                chkIP.Checked = False
            End Try

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fires when no complete reply arrived in time. It is one-shot: it turns itself off, marks
    ''' every link offline, and logs an empty receive.
    ''' </summary>
    Private Sub tmrTimeout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTimeout.Tick
        tmrTimeout.Enabled = False
        ' Restores the full wait, undoing the halved interval that FindComm and SetCmbPort use
        ' while probing.
        tmrTimeout.Interval = Timeout + BaudRateTimeout

        Try
            spCOM.WriteTimeout = tmrTimeout.Interval
        Catch
        End Try

        WaitForAnswer = False       'no more try
        DataReady = False
        OnLine = False
        WebconOnLine = False

        If Logging = True Then clsDriver.frmLOG.WriteLog("RX: ", -1)

        ' A timeout on an IP link drops that link through chkIP's handler.
        If chkIP.Checked Then chkIP.Checked = False
    End Sub

    Private Sub txtBoxes_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimeout.Enter, txtAddress.Enter, txtIP0.Enter, txtIP1.Enter, txtIP2.Enter, txtIP3.Enter, txtIPPort.Enter
        CType(sender, TextBox).SelectAll() 'points to the control that raised the event, and selects all of its text.
    End Sub
    Private Sub txtBoxes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTimeout.KeyPress, txtAddress.KeyPress, txtIP0.KeyPress, txtIP1.KeyPress, txtIP2.KeyPress, txtIP3.KeyPress, txtIPPort.KeyPress
        If InputDigit(Asc(e.KeyChar)) = False Then e.Handled = True         'digits only
    End Sub
    Private Sub txtBoxes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtTimeout.MouseDown, txtAddress.MouseDown, txtIP0.MouseDown, txtIP1.MouseDown, txtIP2.MouseDown, txtIP3.MouseDown, txtIPPort.MouseDown
        CType(sender, TextBox).SelectAll() 'Same as above, but uses MouseDown event.
    End Sub

    ''' <summary>
    ''' Clamps the reply timeout to 200 to 60000 ms, e.g. 50 becomes 200 and 70000 becomes 60000.
    ''' The timer interval and the serial write timeout are then recomputed from it.
    ''' </summary>
    Private Sub txtTimeout_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTimeout.LostFocus

        If Val(txtTimeout.Text) > 60000 Then
            Timeout = 60000
            txtTimeout.Text = Format$(Timeout)
        ElseIf Val(txtTimeout.Text) < 200 Then
            Timeout = 200
            txtTimeout.Text = Format$(Timeout)
        End If

        ' Read back from the box, so an in-range value typed by the user is used as typed.
        Timeout = CInt(Val(txtTimeout.Text))
        tmrTimeout.Interval = Timeout + BaudRateTimeout
        Try
            spCOM.WriteTimeout = tmrTimeout.Interval
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Clamps the device address to 0 to 255, so the CByte conversion below cannot overflow.
    ''' </summary>
    Private Sub txtAddress_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddress.LostFocus
        If Val(txtAddress.Text) > 255 Then
            Address = 255
            txtAddress.Text = Format$(Address)
        ElseIf Val(txtAddress.Text) <= 0 Then
            Address = 0
            txtAddress.Text = Format$(Address)
        End If

        Address = CByte(Val(txtAddress.Text))
    End Sub
    'IP address range control ******************************************************
    Private Sub txtIP_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIP0.LostFocus, txtIP1.LostFocus, txtIP2.LostFocus, txtIP3.LostFocus
        Dim IPTextBox As TextBox = CType(sender, TextBox)
        ' Only the upper limit is needed, because the KeyPress handler lets only digits into these
        ' boxes.
        Dim iValue As Integer = CInt(Val(IPTextBox.Text))

        If iValue > 255 Then
            iValue = 255
            IPTextBox.Text = Format$(iValue)
        End If

        ' All four boxes are joined on every change, so editing any one of them rebuilds the whole
        ' address.
        modDriver.IPAddress = txtIP0.Text & "." & txtIP1.Text & "." & txtIP2.Text & "." & txtIP3.Text
    End Sub
    'End IP address range control **************************************************
    'IP port range control *********************************************************
    Private Sub txtIPPort_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIPPort.LostFocus
        ' Stored before clamping. A value above 65535 is reduced both in IPPort and in the box.
        IPPort = CInt(Val(txtIPPort.Text))
        If IPPort > 65535 Then
            IPPort = 65535
            txtIPPort.Text = Format$(IPPort)
        End If
    End Sub
    'End IP port range control *****************************************************

    Private Sub cmbPort_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbPort.KeyDown
        e.SuppressKeyPress = True                           'IGNORED ALL KEYBOARD ENTRIES
    End Sub

    Private Sub cmbPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPort.SelectedIndexChanged
        ' Programmatic changes made by FindComm and UpdateCOM are ignored here, and only user
        ' choices reconnect.
        If SearchingCom = True Then Exit Sub     'when autoserching comm process operates
        SetCmbPort()
    End Sub

    Private Sub cmbBaud_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBaud.KeyDown
        e.SuppressKeyPress = True                           'IGNORED ALL KEYBOARD ENTRIES
    End Sub
    Private Sub cmbBaud_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBaud.SelectedIndexChanged
        If SearchingCom = True Then Exit Sub     'when autoserching comm process operates
        ' A baud change reuses SetCmbPort, so the current port is reopened at the new rate and
        ' queried again.
        SetCmbPort()
    End Sub


    ''' <summary>
    ''' Checking connects over the network and queries the device ID. Unchecking closes the link and
    ''' re-enables the settings. Setting chkIP.Checked from inside this handler runs it again, so
    ''' every failure path simply unchecks the box to clean up.
    ''' </summary>
    Private Sub chkIP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIP.CheckedChanged
        Dim i As Integer
        Dim MyLabel As Label

        Dim LockingHandle As IntPtr

        clsDriver.Locked = LockingHandle

        Try
            If chkIP.Checked = True Then
                ' Moving the COM selector to "---" goes through SetCmbPort, which closes any open
                ' serial port first.
                If cmbPort.SelectedIndex <> 0 Then cmbPort.SelectedIndex = 0
                ' -1 marks that neither "---" nor a COM port is in use.
                PortNumber = -1          'ignore comport
                'disable all controls except Detect Interface button
                DisableControls()
                chkIP.Enabled = True
                lblInterface.Text = LMsg(11)     'CONECTANDO...
                lblID.Text = "ID ..."
                Me.Refresh()

                Try
                    If rbtOther.Checked = True Then
                        IPTcpClient = New TcpClient()
                        If chkServerName.Checked Then
                            If InStr(txtServerName.Text, ":") <> 0 Then
                                ' "host:8080" gives HostName "host" and HostPort 8080. Text with
                                ' no colon connects to port 80.
                                HostName = LeftStr(txtServerName.Text, InStr(txtServerName.Text, ":") - 1)
                                HostPort = CInt(Val(RightStr(txtServerName.Text, Len(txtServerName.Text) - InStr(txtServerName.Text, ":"))))
                            Else
                                HostName = txtServerName.Text
                                HostPort = 80
                            End If
                            ar = IPTcpClient.BeginConnect(HostName, HostPort, Nothing, Nothing)
                        Else
                            ar = IPTcpClient.BeginConnect(modDriver.IPAddress, IPPort, Nothing, Nothing)
                        End If

                        ' Waits at most Timeout ms. The Connected check then turns a slow or
                        ' refused connect into the error caught below.
                        ar.AsyncWaitHandle.WaitOne(Timeout)
                        If IPTcpClient.Connected = False Then Throw New Exception(LMsg(13))          'XPORT DEVICE ERROR CAN'T CONNECT
                    Else
                        ' No connection is opened in Webcon mode. Only the certificate check is
                        ' installed, and requests go out later through oRequest.
                        ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate)
                    End If

                    'enable all controls except Detect Interface button
                    EnableControls()
                    ' While connected, the address, mode and Webcon fields stay locked so they
                    ' cannot drift from the live link.
                    txtIP0.Enabled = False
                    txtIP1.Enabled = False
                    txtIP2.Enabled = False
                    txtIP3.Enabled = False
                    txtIPPort.Enabled = False

                    txtServerName.Enabled = False
                    rbtWebcon.Enabled = False
                    rbtOther.Enabled = False
                    txtIOServer.Enabled = False
                    mtbPassword.Enabled = False
                    grpSSH.Enabled = False

                    ' Same identity exchange as the serial path, but the reply arrives through
                    ' tmrIPRx_Tick.
                    QReadID()
                    clsDriver.Tx()
                    If DataReady = True Then
                        clsDriver.Rx()

                        If AckOK = True Then

                            lblInterface.Text = ""      'address device / info is not important
                            lblID.Text = ""

                            For i = 4 To 67
                                If FLASH(i) > 31 And FLASH(i) < 127 Then
                                    MyLabel = lblID         'optimising issue
                                    MyLabel.Text += ChrW(FLASH(i))
                                Else
                                    Exit For        'because I want to optimize this calculus
                                End If
                            Next i

                            If ToolName <> "" Then
                                If ToolName <> lblID.Text Then
                                    MessageBox.Show(Me, LMsg(10), "GalvaFen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    OnLine = False
                                    SearchingCom = False
                                    WebconOnLine = False
                                End If
                            Else
                                Identity = clsDriver.RequestID(Me.Handle)
                            End If

                            lblInterface.Text = "FW. " & Hex(FLASH(2)) & "." & Hex(FLASH(3)) & " : " & Hex(FLASH(0)) & "." & Hex(FLASH(1))
                        End If
                    End If

                Catch ex As Exception
                    MessageBox.Show(Me, ex.Message, "GalvaFen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Unchecking runs the disconnect branch of this handler, which closes and
                    ' releases the socket.
                    chkIP.Checked = False
                    lblInterface.Text = ""
                    lblID.Text = ""
                End Try
            Else                        'USB
                ' The disconnect path depends on the mode chosen by the radio buttons: a raw TCP
                ' socket or Webcon requests.
                If rbtOther.Checked = True Then
                    PortNumber = 0
                    'closing IP connection
                    IPTcpClient.Close()
                    ' Releasing the client means a fresh TcpClient is built on the next connect.
                    IPTcpClient = Nothing
                    'enable all controls except Detect Interface button
                    EnableControls()
                    chkServerName.Checked = False
                    txtServerName.Enabled = True
                    txtIOServer.Enabled = False
                    mtbPassword.Enabled = False
                    grpSSH.Enabled = False
                Else
                    PortNumber = 0
                    'closing IP/SSL connection
                    'enable all controls except Detect Interface button
                    EnableControls()
                    ' Clearing oRequest ends Webcon polling, since tmrIPRx_Tick has no request
                    ' left to send.
                    oRequest = Nothing
                    chkServerName.Checked = False
                    txtServerName.Enabled = True
                End If

                lblInterface.Text = ""      'clear framware version
                lblID.Text = ""
            End If
        Catch ex As Exception              'XPort no answer
            MessageBox.Show(Me, ex.Message, "GalvaFen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Errors escaping the inner handler also end with the box unchecked, which rerun this
            ' handler to disconnect.
            chkIP.Checked = False
            lblInterface.Text = ""      'clear framware version
            lblID.Text = ""             'clear ID number
        End Try

    End Sub

    Private Sub chkServerName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkServerName.CheckedChanged
        ' When checking while connected, chkIP is first forced off, which closes the link and clears
        ' this box; ticking it again then reconnects using the server name. Otherwise chkIP follows
        ' the box: checking connects by name, unchecking disconnects.
        If chkServerName.Checked = True And chkIP.Checked = True Then
            chkIP.Checked = False
            chkServerName.Checked = True
        Else
            chkIP.Checked = chkServerName.Checked
        End If


    End Sub

    ''' <summary>
    ''' Webcon mode enables the server and password fields and the SSH group, and switches the port
    ''' to 443. Leaving the mode disables those fields but keeps the port number.
    ''' </summary>
    Private Sub rbtWebcon_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtWebcon.CheckedChanged
        If rbtWebcon.Checked = True Then
            lblIOServer.Enabled = True
            lblPassword.Enabled = True
            txtIOServer.Enabled = True
            mtbPassword.Enabled = True
            IPPort = 443
            txtIPPort.Text = "443"
            grpSSH.Enabled = True
        Else
            lblIOServer.Enabled = False
            lblPassword.Enabled = False
            txtIOServer.Enabled = False
            mtbPassword.Enabled = False
            grpSSH.Enabled = False
        End If
    End Sub
End Class
