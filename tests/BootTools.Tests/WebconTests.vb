Imports Xunit
Imports StandInBoard

''' <summary>
''' The drivers' Webcon link (HTTPS) through the stand-in gateway (stubs/StandInBoard, modWebcon) on
''' localhost, its certificate made and trusted by stubs/StandInBoard/webcon-cert.sh: the driver
''' dialog as a user sets it, "Use Server Name" with localhost and the gateway's port.
''' </summary>
Public Class WebconTests
    Private Shared Function Ctl(f As Form, sName As String) As Control
        Return f.Controls.Find(sName, True)(0)
    End Function
    ' Ticks cb; a message box that the connection raises (e.g. a refused certificate) is closed and
    ' fails the test instead of blocking the run
    Private Shared Sub Tick(cb As CheckBox)
        Answer(Sub() cb.Checked = True)
        Assert.Empty(Messages)
    End Sub
    ' The board behind the stand-in gateway, on a free 127.0.0.1 port
    Private Shared Function Gateway(b As clsBoard, ByRef iPort As Integer) As Net.Sockets.TcpListener
        iPort = FreePort()
        b.Setup()
        Return modWebcon.ListenWebcon(b, iPort)
    End Function

    <Fact>
    Public Sub GalvaFenReadsTheBoardIDOverWebcon()
        Dim iPort As Integer, d As Form = GalvaFen.clsDriver.frmDRV
        Dim l = Gateway(New clsBoard With {.Family = "dspic30", .ModuleID = 1, .IdentText = "DFCP", .SText = "DFCP"}, iPort)
        Try
            GalvaFen.clsDriver.Initialize() : GalvaFen.clsDriver.ComTimeout = 3000
            GalvaFen.clsDriver.RemoteIPEnabled = False      ' the interface is chosen off line
            CType(Ctl(d, "rbtWebcon"), RadioButton).Checked = True
            Ctl(d, "txtServerName").Text = "localhost:" & iPort
            Tick(CType(Ctl(d, "chkServerName"), CheckBox))
            Assert.Equal("DFCP", Ctl(d, "lblID").Text)
            Assert.True(GalvaFen.clsDriver.WebconStatus)
        Finally
            CType(Ctl(d, "chkServerName"), CheckBox).Checked = False
            CType(Ctl(d, "rbtOther"), RadioButton).Checked = True
            l.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub DXPDriverReadsTheWhoisOverDFH()
        Dim iPort As Integer, d As Form = DXPDriver.clsDriver.frmDRV
        Dim l = Gateway(New clsBoard With {.DXPKind = "DFH", .DXPVersion = &H12, .Family = "pic16", .ModuleID = &H41, .BusAddress = 5}, iPort)
        Try
            DXPDriver.clsDriver.Initialize() : DXPDriver.clsDriver.ComTimeout = 3000
            DXPDriver.clsDriver.RemoteIPEnabled = False
            CType(Ctl(d, "optDFH"), RadioButton).PerformClick()
            Ctl(d, "txtServerName").Text = "localhost:" & iPort
            Tick(CType(Ctl(d, "chkServerName"), CheckBox))
            Assert.Equal("DFH - Ver. 1.2", Ctl(d, "lblInterface").Text)
            Assert.True(DXPDriver.clsDriver.WebconStatus)
        Finally
            CType(Ctl(d, "chkServerName"), CheckBox).Checked = False
            DXPDriver.clsDriver.DFInterface = "DFRS"
            l.Stop()
        End Try
    End Sub
End Class
