Imports BootTools
Imports StandInBoard
Imports Xunit

''' <summary>
''' The Communication menu (Enable, Disable, Logger) and the USB auto-check field of the status strip,
''' used from the main window as a user does, against the stand-in board (helpers in UserRun.vb).
''' </summary>
Public Class CommMenuTests
    Private Shared Function DXPBoard() As clsBoard
        Return New clsBoard With {.DXPKind = "DFCP", .DXPVersion = &H10, .Family = "pic16", .ModuleID = &H41, .BusAddress = 5}
    End Function
    Private Shared Function DFCP4Board() As clsBoard
        Return New clsBoard With {.Family = "pic24", .ModuleID = &H7F, .IdentText = "DFCP4MAIN", .SText = "DFCP4", .FwMajor = 4, .FwMinor = 1}
    End Function

    <Fact>
    Public Sub EnableConnectsTheModuleDriverAndWarnsOfABoardOfTheWrongKind()
        Using d As New StandIn(DXPBoard()), n As New StandIn(DFCP4Board())
            Dim m = StartMain()
            ' Domino DXP module (DF4I at start): the DXP dialog, the DFCP interface is driven as DFRS
            UserRun.Port = d.Port
            Answer(Sub() m.smnu_EnableComm.PerformClick())
            Assert.True(DXPDriver.clsDriver.PortOpen)
            Assert.Equal("DFCP", TempDFInterface)
            Assert.Equal("DFRS", DXPDriver.clsDriver.DFInterface)
            ' Domino NORRORIX module: the GalvaFen dialog, a DFCP4 board is the right kind
            UserRun.Port = n.Port
            PickModule(m.smnu_Domino, "DFCP4 MAIN CONTROLLER")
            Assert.False(DXPDriver.clsDriver.PortOpen)
            Answer(Sub() m.smnu_EnableComm.PerformClick())
            Assert.True(GalvaFen.clsDriver.PortOpen)
            Assert.Empty(Messages)
            ' Contatto module: the same DFCP4 board is of the wrong kind
            PickModule(m.smnu_Contatto, "MCP4 MAIN CONTROLLER")
            Answer(Sub() m.smnu_EnableComm.PerformClick())
            Assert.True(GalvaFen.clsDriver.PortOpen)
            Assert.Equal({String_Warnings(50)}, Messages)
            m.Close()
            Assert.False(GalvaFen.clsDriver.PortOpen)       'exit closes
        End Using
    End Sub

    <Fact>
    Public Sub DisableClosesTheOpenDriverPort()
        Using n As New StandIn(DFCP4Board())
            Dim m = StartMain()
            PickModule(m.smnu_Domino, "DFCP4 MAIN CONTROLLER")
            Answer(Sub() m.smnu_EnableComm.PerformClick())
            Assert.True(GalvaFen.clsDriver.PortOpen)
            m.smnu_DisableComm.PerformClick()
            Assert.False(GalvaFen.clsDriver.PortOpen)
        End Using
    End Sub

    <Fact>
    Public Sub LoggerShowsTheFramesOfTheOpenDriver()
        Using d As New StandIn(DXPBoard())
            Dim m = StartMain("/TEST")
            Answer(Sub() m.smnu_EnableComm.PerformClick())
            m.smnu_LoggerComm.PerformClick()
            Dim lg = DXPDriver.clsDriver.frmLOG
            Assert.True(lg.Visible)
            Dim chk = CType(lg.Controls.Find("chkLogging", True)(0), CheckBox)
            chk.Checked = True
            Answer(Sub() m.smnu_EnableComm.PerformClick())  'Enable again: Whois on the open port
            chk.Checked = False
            Dim sLog As String = lg.Controls.Find("txtLog", True)(0).Text
            Assert.Contains("TX: 00 40 04 00 00 00 00 44 ", sLog)
            Assert.Contains("RX: 00 80 04 00 00 7F 10 13", sLog)
            lg.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub UsbAutoCheckTogglesAndIsKeptOverARestart()
        Dim m = StartMain()
        m.tss_UsbAutoChk.PerformClick()
        Assert.Equal(String_LMsg(1), m.tss_UsbAutoChk.Text)
        m.Close()                                       'writes BootTools.ini
        UsbAutoChk = False
        m = StartMain()
        Assert.Equal(String_LMsg(1), m.tss_UsbAutoChk.Text)
        m.tss_UsbAutoChk.PerformClick()
        Assert.Equal(String_LMsg(2), m.tss_UsbAutoChk.Text)
    End Sub
End Class
