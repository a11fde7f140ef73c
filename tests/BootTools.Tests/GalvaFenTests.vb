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
End Class
