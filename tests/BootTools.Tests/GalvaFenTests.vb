Imports Xunit
Imports GalvaFen

''' <summary>The stand-in board (stubs/StandInBoard) on a free 127.0.0.1 port, for the GalvaFen tests.</summary>
Public Class GalvaFenBoard
    Implements IDisposable
    Public ReadOnly Port As Integer
    Private ReadOnly oProc As Process
    Public Sub New()
        Port = FreePort()
        Dim si As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StandInBoard.exe") & """ --port " & Port &
            " --family pic18 --id 1 --addr 5 --ident TESTDEVICE --s MCP4 --ver 1.2 --fw 4.10 --password secret") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        oProc = Process.Start(si)
        oProc.StandardOutput.ReadLine()     'listening
    End Sub
    Public Shared Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start() : FreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
    End Function
    Public Sub Dispose() Implements IDisposable.Dispose
        oProc.Kill() : oProc.WaitForExit()
    End Sub
End Class

''' <summary>GalvaFen driver jobs, through clsDriver as BootTools calls it.</summary>
Public Class GalvaFenTests
    Implements IClassFixture(Of GalvaFenBoard), IDisposable
    Private ReadOnly Board As GalvaFenBoard

    Public Sub New(b As GalvaFenBoard)
        Board = b
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        clsDriver.frmDRV.ClosePort()
    End Sub

    Private Shared Function Ctl(f As Form, sName As String) As Control
        Return f.Controls.Find(sName, True)(0)
    End Function
    ' Runs a once the next dialog is up (a user's clicks)
    Private Shared Sub OnDialog(a As Action)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               t.Stop() : a()
                           End Sub
        t.Start()
    End Sub
    ' As BootTools sets the driver up at start, then the user ticks "Use IP Address"
    Private Shared Sub Connect(iPort As Integer)
        clsDriver.Initialize() : clsDriver.SlaveAddress = "5"
        clsDriver.RemoteIPInterface = "Other"
        clsDriver.RemoteIP = "127.0.0.1" : clsDriver.RemotePort = iPort
        clsDriver.RemoteIPEnabled = True
    End Sub
    ' Send, then Answer/Receive/Ack as the callers do; a status answer must say done (&HFF)
    Private Shared Function Exchange() As Boolean
        clsDriver.Send(IntPtr.Zero)
        If Not clsDriver.Answer Then Return False
        clsDriver.Receive()
        Return clsDriver.Ack AndAlso (clsDriver.RxLength <> 6 OrElse clsDriver.RxData(3) = &HFF)
    End Function

    <Fact>
    Public Sub ChangeLanguagePutsTheUKTextsOnTheDriverDialog()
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
        OnDialog(Sub()
                     CType(Ctl(clsDriver.frmDRV, "chkIP"), CheckBox).Checked = True   'the user ticks "Use IP Address"
                     sID = Ctl(clsDriver.frmDRV, "lblID").Text & " " & Ctl(clsDriver.frmDRV, "lblInterface").Text
                     CType(Ctl(clsDriver.frmDRV, "btnClose"), Button).PerformClick()
                 End Sub)
        clsDriver.ShowDriver()
        Assert.Equal("TESTDEVICE FW. 4.A : 1.2", sID)
        Assert.True(clsDriver.PortOpen) : Assert.True(clsDriver.ComOnLine)
        Assert.Equal(1, clsDriver.IDDevice)
        clsDriver.frmDRV.ClosePort()
        Assert.False(clsDriver.PortOpen) : Assert.False(clsDriver.RemoteIPEnabled)
    End Sub

    <Fact>
    Public Sub ConnectToAPortWithNoBoardShowsTheMessageAndStaysClosed()
        Dim sCaption As String = Nothing
        clsDriver.ChangeLanguage(1)
        OnDialog(Sub()
                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                         If TypeName(f).Contains("MessageBox") Then sCaption = f.Text : f.Close()
                     Next
                 End Sub)
        Connect(GalvaFenBoard.FreePort())
        Assert.Equal("GalvaFen", sCaption)
        Assert.False(clsDriver.PortOpen) : Assert.False(clsDriver.RemoteIPEnabled)
    End Sub

    <Fact>
    Public Sub ABoardThatStopsAnsweringTimesOutAndDropsTheLink()
        Dim b As New GalvaFenBoard
        Connect(b.Port) : Assert.True(clsDriver.ComOnLine)
        b.Dispose()
        clsDriver.ReadIRAM(8) : clsDriver.Send(IntPtr.Zero)
        Assert.False(clsDriver.Answer)
        Assert.False(clsDriver.ComOnLine) : Assert.False(clsDriver.PortOpen)
    End Sub

    <Fact>
    Public Sub SettingsDialogReadsTheBoardAndWritesItBack()
        Dim sIP As String = Nothing
        Connect(Board.Port)
        OnDialog(Sub()
                     Dim f As Form = clsDriver.frmSET
                     CType(Ctl(f, "btnRead"), Button).PerformClick()
                     sIP = Ctl(f, "txtIP0").Text & "." & Ctl(f, "txtIP3").Text & ":" & Ctl(f, "txtPort1").Text
                     Ctl(f, "txtIP3").Text = "77" : Ctl(f, "txtPort1").Text = "8080"
                     CType(Ctl(f, "btnWrite"), Button).PerformClick()
                     CType(Ctl(f, "btnClose"), Button).PerformClick()
                 End Sub)
        clsDriver.ShowSetting()
        Assert.Equal("10.2:1001", sIP)
        clsDriver.sIRAMAddress = &H7FFF00 : clsDriver.ReadIRAM(12) : Assert.True(Exchange())
        Assert.Equal(77, clsDriver.gsIRAM(3))
        clsDriver.sIRAMAddress = &H7FFF10 : clsDriver.ReadIRAM(2) : Assert.True(Exchange())
        Assert.Equal(8080, clsDriver.gsIRAM(0) * 256 + clsDriver.gsIRAM(1))
    End Sub

    <Fact>
    Public Sub RequestPasswordAsksTheUserAndTheBoardAccepts()
        Connect(Board.Port)
        OnDialog(Sub()
                     Ctl(clsDriver.frmPWD, "txtPassword").Text = "secret"
                     CType(Ctl(clsDriver.frmPWD, "btnOK"), Button).PerformClick()
                 End Sub)
        Assert.True(clsDriver.RequestPassword(IntPtr.Zero))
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
        For i = 0 To 7 : clsDriver.gsFLASH(i) = CByte(i + 1) : Next
        clsDriver.ProgramFlash(8) : Assert.True(Exchange())
        For i = 0 To 7 : clsDriver.gsFLASH(i) = 0 : Next
        clsDriver.ReadFlash(8) : Assert.True(Exchange())
        For i = 0 To 7 : Assert.Equal(i + 1, clsDriver.gsFLASH(i)) : Next
        clsDriver.EraseFlashBlock(0, &H100) : Assert.True(Exchange())
        clsDriver.ReadFlash(8) : Assert.True(Exchange()) : Assert.Equal(&HFF, clsDriver.gsFLASH(0))
        clsDriver.EraseFlash(0) : Assert.True(Exchange())
        ' XRAM
        clsDriver.sXRAMAddress = &H20
        For i = 0 To 3 : clsDriver.gsXRAM(i) = CByte(&H40 + i) : Next
        clsDriver.WriteXRAM(4) : Assert.True(Exchange())
        For i = 0 To 3 : clsDriver.gsXRAM(i) = 0 : Next
        clsDriver.ReadXRAM(4) : Assert.True(Exchange())
        For i = 0 To 3 : Assert.Equal(&H40 + i, clsDriver.gsXRAM(i)) : Next
        ' outs, ins, virtual points
        clsDriver.SetOuts(1, 0, &HA5, &HFF) : Assert.True(Exchange())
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
        CType(Ctl(clsDriver.frmLOG, "chkLog"), CheckBox).Checked = True
        Connect(Board.Port)
        Dim sLog As String = Ctl(clsDriver.frmLOG, "txtLog").Text
        CType(Ctl(clsDriver.frmLOG, "chkLog"), CheckBox).Checked = False
        clsDriver.frmLOG.Close()
        Assert.Contains("TX: 05 70 02 49 44 01 04", sLog)
        Assert.Contains(" 70 44 01 02 04 0A 54 45 53 54", sLog)
        Assert.False(clsDriver.frmLOG.Visible)
    End Sub
End Class
