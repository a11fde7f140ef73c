Imports Xunit

''' <summary>The start: the main form as My.Application creates it, with a command-line switch.</summary>
Public Class StartTests
    <Fact>
    Public Sub ElrotorSwitchShowsOnlyTheBralebexMenu()
        Dim f As BootTools.frm_BootTools = StartMain("/ELROTOR")
        Assert.StartsWith("BootTools - Ver 1.2.0", f.Text)
        Assert.False(f.smnu_Domino.Available)
        Assert.False(f.smnu_Contatto.Available)
        Assert.True(f.smnu_Bralebex.Available)
        ' Built from the Bralebex table under the type labels of the language file.
        Dim ElrotorType = CType(f.smnu_Bralebex.DropDownItems(1), ToolStripMenuItem)
        Assert.Equal("Elrotor test devices", ElrotorType.Text)
        Assert.Equal("AllInOne", ElrotorType.DropDownItems(0).Text)
        Assert.Equal("DF4I", f.tss_ModuleSelected.Text)
    End Sub
End Class
