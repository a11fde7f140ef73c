Imports Xunit
Imports GalvaFen

''' <summary>GalvaFen driver jobs, through clsDriver as BootTools calls it.</summary>
Public Class GalvaFenTests
    Private Shared Function Ctl(f As Form, sName As String) As Control
        Return f.Controls.Find(sName, True)(0)
    End Function

    <Fact>
    Public Sub ChangeLanguagePutsTheUKTextsOnTheDriverDialog()
        Ctl(clsDriver.frmDRV, "btnAuto").Text = "" : clsDriver.frmDRV.Text = ""
        clsDriver.ChangeLanguage(1)
        Assert.Equal("Automatic &Detection", Ctl(clsDriver.frmDRV, "btnAuto").Text)
        Assert.Equal("COMMUNICATION DRIVER", clsDriver.frmDRV.Text)
    End Sub

    ' As BootTools sets the driver up at start, then the user ticks "Use IP Address"
    Private Shared Sub Connect(iPort As Integer)
        clsDriver.Initialize() : clsDriver.SlaveAddress = "5"
        clsDriver.RemoteIPInterface = "Other"
        clsDriver.RemoteIP = "127.0.0.1" : clsDriver.RemotePort = iPort
        clsDriver.RemoteIPEnabled = True
    End Sub

    <Fact>
    Public Sub ConnectOverTcpShowsTheIdentityAndDisableCloses()
        clsDriver.RemoteIPInterface = "Webcon"
        Connect(5611)
        Assert.True(clsDriver.PortOpen) : Assert.True(clsDriver.ComOnLine)
        Assert.Equal("TESTDEVICE", Ctl(clsDriver.frmDRV, "lblID").Text)
        Assert.Equal("FW. 4.A : 1.2", Ctl(clsDriver.frmDRV, "lblInterface").Text)
        Assert.Equal(1, clsDriver.IDDevice)
        clsDriver.frmDRV.ClosePort()
        Assert.False(clsDriver.PortOpen) : Assert.False(clsDriver.RemoteIPEnabled)
    End Sub
End Class
