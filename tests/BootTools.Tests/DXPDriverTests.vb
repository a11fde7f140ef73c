Imports Xunit
Imports DXPDriver

''' <summary>DXPDriver jobs over TCP on 127.0.0.1, through clsDriver as BootTools calls it.</summary>
Public Class DXPDriverTests
    ' The stand-in board: a DFRS interface, version 2.3.
    Private Shared Function DFRSBoard() As StandIn
        ' DXPVersion keeps the major number in the high nibble and the minor in the low one, so
        ' &H23 is version 2.3, which Connect should read back as "DFRS - Ver. 2.3".
        Return New StandIn(New StandInBoard.clsBoard With {.DXPKind = "DFRS", .DXPVersion = &H23})
    End Function
    ''' <summary>
    ''' Find with True also searches nested containers; indexing (0) throws if no control on the
    ''' driver dialog has that name.
    ''' </summary>
    Private Shared Function Ctl(sName As String) As Control
        Return clsDriver.frmDRV.Controls.Find(sName, True)(0)
    End Function

    ' The driver dialog as a user runs it: "Use IP Address" with 127.0.0.1 and the port, ID, Close.
    ' Returns what the dialog showed for the interface.
    Private Shared Function Connect(iPort As Integer) As String
        Dim sLabel As String = ""
        clsDriver.ChangeLanguage(1) : clsDriver.Initialize() : clsDriver.ComTimeout = 1000
        clsDriver.RemoteIP = "127.0.0.1" : clsDriver.RemotePort = iPort
        Answer(Sub() clsDriver.ShowDriver(),
               Function(f)
                   ' The handler sees each form that opens; it acts only on the driver dialog and
                   ' returns False for any other.
                   If f IsNot clsDriver.frmDRV Then Return False
                   CType(Ctl("chkIP"), CheckBox).Checked = True
                   CType(Ctl("btnID"), Button).PerformClick()
                   ' The label is read after btnID has asked the board to identify itself and
                   ' before Close, while the dialog still shows the result.
                   sLabel = Ctl("lblInterface").Text
                   CType(Ctl("btnClose"), Button).PerformClick()
                   Return True
               End Function)
        ' Stays "" if the handler never met the driver dialog.
        Return sLabel
    End Function

    ' A faulty board: it answers every 7-byte request with its first 6 bytes and a wrong check
    ' byte, or (bSilent) never answers. Connected as BootTools does, through RemoteIPEnabled.
    Private Shared Sub ConnectFaultyBoard(bSilent As Boolean)
        ' Port 0 lets the system choose a free port; the chosen one is read back from
        ' LocalEndpoint further down.
        Dim l As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        l.Start()
        Dim th As New System.Threading.Thread(Sub()
                                                  Dim b(6) As Byte
                                                  Using c = l.AcceptTcpClient(), s = c.GetStream()
                                                      ' The loop ends when the driver closes the
                                                      ' connection and Read returns 0.
                                                      Do While s.Read(b, 0, 7) > 0
                                                          ' Adding 1 to the seventh byte (wrapping past 255)
                                                          ' keeps the first six bytes of the request but
                                                          ' leaves a check byte that no longer matches, e.g.
                                                          ' 44 becomes 45.
                                                          b(6) = CByte((b(6) + 1) And &HFF)
                                                          If Not bSilent Then s.Write(b, 0, 7)
                                                      Loop
                                                  End Using
                                                  ' One connection is served, then the listener stops.
                                                  l.Stop()
                                              End Sub) With {.IsBackground = True}
        th.Start()
        ' The short timeout keeps the silent case quick.
        clsDriver.Initialize() : clsDriver.ComTimeout = 200
        clsDriver.RemoteIP = "127.0.0.1" : clsDriver.RemotePort = CType(l.LocalEndpoint, System.Net.IPEndPoint).Port
        ' Enabling the remote IP is what opens the link here; the silent test checks PortOpen
        ' straight after.
        clsDriver.RemoteIPEnabled = True
    End Sub

    <Fact>
    Public Sub ConnectOverTcpNamesTheInterfaceAndClosePortCloses()
        Using b = DFRSBoard()
            Assert.Equal("DFRS - Ver. 2.3", Connect(b.Port))
            Assert.Equal("DFRS", clsDriver.DFInterface)
            Assert.True(clsDriver.PortOpen)
            clsDriver.frmDRV.ClosePort()
            Assert.False(clsDriver.PortOpen)
        End Using
    End Sub

    <Fact>
    Public Sub BadCheckByteGivesNoAckAndADescription()
        ConnectFaultyBoard(False)
        ' The faulty board echoes the request with a wrong check byte, so a frame arrives but
        ' Process reports no Ack.
        clsDriver.Transmit(&H6F, 5, &H33, &H33)
        Assert.True(clsDriver.DataAvailable)
        clsDriver.Process()
        Assert.False(clsDriver.Ack)
        Assert.NotEqual("", clsDriver.AckErrorDescription)
        clsDriver.frmDRV.ClosePort()
    End Sub

    <Fact>
    Public Sub NoAnswerTimesOutAndNoDataIsAvailable()
        ConnectFaultyBoard(True)
        Assert.True(clsDriver.PortOpen)
        clsDriver.Transmit(&H6F, 5, &H33, &H33)
        ' The silent board never writes, so nothing has arrived once the 200 ms timeout passes.
        Assert.False(clsDriver.DataAvailable)
        clsDriver.frmDRV.ClosePort()
    End Sub

    <Fact>
    Public Sub LoggerShowsTheFramesOnceLoggingIsOn()
        Using b = DFRSBoard()
            Connect(b.Port)
            clsDriver.ShowLogger()
            ' Logging is ticked before the Whois so that its request and answer land in txtLog.
            CType(clsDriver.frmLOG.Controls.Find("chkLogging", True)(0), CheckBox).Checked = True
            clsDriver.DXPWhois()
            Dim sLog As String = clsDriver.frmLOG.Controls.Find("txtLog", True)(0).Text
            CType(clsDriver.frmLOG.Controls.Find("chkLogging", True)(0), CheckBox).Checked = False
            clsDriver.frmLOG.Hide()
            clsDriver.frmDRV.ClosePort()
            ' In the request, the last byte 40 equals the sum of the bytes before it. In the
            ' answer, 23 is the packed version 2.3 set on the board.
            Assert.Contains("TX: 00 40 00 00 00 00 40", sLog)
            Assert.Contains("RX: 00 80 00 00 1F 23", sLog)
        End Using
    End Sub
End Class
