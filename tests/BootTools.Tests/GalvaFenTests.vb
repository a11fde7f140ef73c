Imports Xunit
Imports GalvaFen

''' <summary>GalvaFen driver jobs, through clsDriver as BootTools calls it.</summary>
Public Class GalvaFenTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own board, which Dispose
    ''' stops. BusAddress 5 matches the SlaveAddress that Connect sets, and "secret" is the password
    ''' the password test types.
    ''' </summary>
    Private ReadOnly Board As New StandIn(New StandInBoard.clsBoard With {.Family = "pic18", .ModuleID = 1, .BusAddress = 5, .IdentText = "TESTDEVICE",
                                          .SText = "MCP4", .CoMajor = 1, .CoMinor = 2, .FwMajor = 4, .FwMinor = 10, .Password = "secret"})
    Public Sub Dispose() Implements IDisposable.Dispose
        Board.Dispose()
    End Sub

    ''' <summary>
    ''' Searches nested containers too; indexing (0) throws if the name is absent.
    ''' </summary>
    Private Shared Function Ctl(f As Form, sName As String) As Control
        Return f.Controls.Find(sName, True)(0)
    End Function
    ' As BootTools sets the driver up at start, then the user ticks "Use IP Address"
    Private Shared Sub Connect(iPort As Integer)
        ' Slave address "5" matches the board's BusAddress; the logged request begins with 05.
        clsDriver.Initialize() : clsDriver.SlaveAddress = "5"
        clsDriver.RemoteIPInterface = "Other"
        clsDriver.RemoteIP = "127.0.0.1" : clsDriver.RemotePort = iPort
        ' RemoteIPEnabled is set last, once the address, port and interface are in place, since
        ' enabling it connects.
        clsDriver.RemoteIPEnabled = True
    End Sub
    ' Send, then Answer/Receive/Ack as the callers do; a status answer must say done (&HFF)
    Private Shared Function Exchange() As Boolean
        clsDriver.Send(IntPtr.Zero)
        ' No answer at all fails at once.
        If Not clsDriver.Answer Then Return False
        clsDriver.Receive()
        ' A 6-byte answer is a status reply and passes only when its fourth byte is &HFF (done).
        ' Longer answers carry data and pass on Ack alone.
        Return clsDriver.Ack AndAlso (clsDriver.RxLength <> 6 OrElse clsDriver.RxData(3) = &HFF)
    End Function

    <Fact>
    Public Sub ChangeLanguagePutsTheUKTextsOnTheDriverDialog()
        ' The texts are blanked first, so the assertions prove that ChangeLanguage wrote them.
        Ctl(clsDriver.frmDRV, "btnAuto").Text = "" : clsDriver.frmDRV.Text = ""
        clsDriver.ChangeLanguage(1)
        Assert.Equal("Automatic &Detection", Ctl(clsDriver.frmDRV, "btnAuto").Text)
        Assert.Equal("COMMUNICATION DRIVER", clsDriver.frmDRV.Text)
    End Sub

    <Fact>
    Public Sub ConnectOverTcpShowsTheIdentityAndDisableCloses()
        Dim sID As String = Nothing
        clsDriver.Initialize() : clsDriver.SlaveAddress = "5"
        clsDriver.RemoteIPInterface = "Webcon" : clsDriver.RemoteIPInterface = "Other"
        clsDriver.RemoteIP = "127.0.0.1" : clsDriver.RemotePort = Board.Port
        Answer(Sub() clsDriver.ShowDriver(),
               Function(f)
                   If f IsNot clsDriver.frmDRV Then Return False
                   ' Ticking chkIP is what connects. The identity labels are read only afterwards.
                   CType(Ctl(f, "chkIP"), CheckBox).Checked = True   'the user ticks "Use IP Address"
                   sID = Ctl(f, "lblID").Text & " " & Ctl(f, "lblInterface").Text
                   CType(Ctl(f, "btnClose"), Button).PerformClick()
                   Return True
               End Function)
        ' "TESTDEVICE" is IdentText. "4.A" is FwMajor 4 and FwMinor 10 shown in hex. "1.2" is
        ' CoMajor.CoMinor.
        Assert.Equal("TESTDEVICE FW. 4.A : 1.2", sID)
        Assert.True(clsDriver.PortOpen) : Assert.True(clsDriver.ComOnLine)
        Assert.Equal(1, clsDriver.IDDevice)
        clsDriver.frmDRV.ClosePort()
        ' ClosePort also clears RemoteIPEnabled.
        Assert.False(clsDriver.PortOpen) : Assert.False(clsDriver.RemoteIPEnabled)
    End Sub

    <Fact>
    Public Sub ConnectToAPortWithNoBoardShowsTheMessageAndStaysClosed()
        Dim sCaption As String = Nothing
        clsDriver.ChangeLanguage(1)
        Answer(Sub() Connect(FreePort()),
               Function(f)
                   ' Only message boxes are handled; the caption is kept before the box is closed.
                   If Not TypeName(f).Contains("MessageBox") Then Return False
                   sCaption = f.Text : f.Close()
                   Return True
               End Function)
        Assert.Equal("GalvaFen", sCaption)
        Assert.False(clsDriver.PortOpen) : Assert.False(clsDriver.RemoteIPEnabled)
    End Sub

    <Fact>
    Public Sub ABoardThatStopsAnsweringTimesOutAndDropsTheLink()
        Connect(Board.Port) : Assert.True(clsDriver.ComOnLine)
        Board.Dispose()
        clsDriver.ReadIRAM(8) : clsDriver.Send(IntPtr.Zero)
        Assert.False(clsDriver.Answer)
        Assert.False(clsDriver.ComOnLine) : Assert.False(clsDriver.PortOpen)
    End Sub

    <Fact>
    Public Sub SettingsDialogReadsTheBoardAndWritesItBack()
        Dim sIP As String = Nothing
        Connect(Board.Port)
        Answer(Sub() clsDriver.ShowSetting(),
               Function(f)
                   If f IsNot clsDriver.frmSET Then Return False
                   ' btnRead fills the fields from the board, which are captured before txtIP3 and
                   ' txtPort1 are changed and btnWrite sends them back.
                   CType(Ctl(f, "btnRead"), Button).PerformClick()
                   sIP = Ctl(f, "txtIP0").Text & "." & Ctl(f, "txtIP3").Text & ":" & Ctl(f, "txtPort1").Text
                   Ctl(f, "txtIP3").Text = "77" : Ctl(f, "txtPort1").Text = "8080"
                   CType(Ctl(f, "btnWrite"), Button).PerformClick()
                   CType(Ctl(f, "btnClose"), Button).PerformClick()
                   Return True
               End Function)
        Assert.Equal("10.2:1001", sIP)
        ' Twelve bytes are read from &H7FFF00. Index 3 holds the last IP octet that the dialog
        ' wrote as 77.
        clsDriver.sIRAMAddress = &H7FFF00 : clsDriver.ReadIRAM(12) : Assert.True(Exchange())
        Assert.Equal(77, clsDriver.gsIRAM(3))
        clsDriver.sIRAMAddress = &H7FFF10 : clsDriver.ReadIRAM(2) : Assert.True(Exchange())
        ' The port is stored high byte first: 8080 = 31 * 256 + 144.
        Assert.Equal(8080, clsDriver.gsIRAM(0) * 256 + clsDriver.gsIRAM(1))
    End Sub

    <Fact>
    Public Sub RequestPasswordAsksTheUserAndTheBoardAccepts()
        Connect(Board.Port)
        Dim bOK As Boolean
        Answer(Sub() bOK = clsDriver.RequestPassword(IntPtr.Zero),
               Function(f)
                   ' The typed password must match the board's Password for RequestPassword to
                   ' return True.
                   If f IsNot clsDriver.frmPWD Then Return False
                   Ctl(f, "txtPassword").Text = "secret"
                   CType(Ctl(f, "btnOK"), Button).PerformClick()
                   Return True
               End Function)
        Assert.True(bOK)
    End Sub

    <Fact>
    Public Sub MemoryAndIOCallsReachTheBoardAndTheAnswersLand()
        Dim i As Integer, Buf(511) As Byte
        Connect(Board.Port)
        ' boot mode, as BootTools asks for it
        clsDriver.SendGeneric(IntPtr.Zero, New Byte() {0, &H6A, 4, &H55, &HAA, &H3C, &HC3}, 7)
        Assert.True(clsDriver.Answer) : clsDriver.Receive() : Assert.True(clsDriver.Ack)
        Assert.Equal(6, clsDriver.GetMessage(Buf)) : Assert.Equal(&HFF, Buf(3))
        ' FLASH: program, read back, erase the block
        clsDriver.sFLASHAddress = &H100
        ' The buffer is filled with 1..8, cleared, then read back, so equality shows the bytes
        ' came from the board.
        For i = 0 To 7 : clsDriver.gsFLASH(i) = CByte(i + 1) : Next
        clsDriver.ProgramFlash(8) : Assert.True(Exchange())
        For i = 0 To 7 : clsDriver.gsFLASH(i) = 0 : Next
        clsDriver.ReadFlash(8) : Assert.True(Exchange())
        For i = 0 To 7 : Assert.Equal(i + 1, clsDriver.gsFLASH(i)) : Next
        clsDriver.EraseFlashBlock(0, &H100) : Assert.True(Exchange())
        ' After the block erase, the first byte at &H100 reads &HFF.
        clsDriver.ReadFlash(8) : Assert.True(Exchange()) : Assert.Equal(&HFF, clsDriver.gsFLASH(0))
        clsDriver.EraseFlash(0) : Assert.True(Exchange())
        ' XRAM
        clsDriver.sXRAMAddress = &H20
        For i = 0 To 3 : clsDriver.gsXRAM(i) = CByte(&H40 + i) : Next
        clsDriver.WriteXRAM(4) : Assert.True(Exchange())
        ' Clearing before the read proves the four values come back from the board.
        For i = 0 To 3 : clsDriver.gsXRAM(i) = 0 : Next
        clsDriver.ReadXRAM(4) : Assert.True(Exchange())
        For i = 0 To 3 : Assert.Equal(&H40 + i, clsDriver.gsXRAM(i)) : Next
        ' outs, ins, virtual points
        clsDriver.SetOuts(1, 0, &HA5, &HFF) : Assert.True(Exchange())
        ' The outputs read back land in gsXRAM(0), holding the &HA5 set just before.
        clsDriver.ReadOuts(1, 1) : Assert.True(Exchange()) : Assert.Equal(&HA5, clsDriver.gsXRAM(0))
        clsDriver.ReadIns(0, 2) : Assert.True(Exchange()) : Assert.Equal(21, clsDriver.RxLength)
        clsDriver.SetVirtual(&H800, 7) : Assert.True(Exchange())
        ' Webcon polling and reset
        clsDriver.WebconStop() : Assert.True(Exchange())
        clsDriver.WebconStart() : Assert.True(Exchange())
        clsDriver.WebconRestart() : Assert.True(Exchange())
        clsDriver.Reset() : Assert.True(Exchange())
    End Sub

    <Fact>
    Public Sub LoggerShowsTheFramesOnceLoggingIsOn()
        clsDriver.ShowLogger()
        ' Logging is ticked before Connect, so the frames sent while the link opens are captured.
        CType(Ctl(clsDriver.frmLOG, "chkLog"), CheckBox).Checked = True
        Connect(Board.Port)
        Dim sLog As String = Ctl(clsDriver.frmLOG, "txtLog").Text
        CType(Ctl(clsDriver.frmLOG, "chkLog"), CheckBox).Checked = False
        clsDriver.frmLOG.Close()
        Assert.Contains("TX: 05 70 02 49 44 01 04", sLog)
        ' 01 02 and 04 0A match the board's co-processor and main firmware versions, followed by
        ' the start of its identity text.
        Assert.Contains(" 70 44 01 02 04 0A 54 45 53 54", sLog)
        ' Close leaves the logger hidden.
        Assert.False(clsDriver.frmLOG.Visible)
    End Sub
End Class
