Imports Xunit
Imports System.Runtime.InteropServices

''' <summary>The start: the main form as My.Application creates it, with a command-line switch.</summary>
Public Class StartTests
    ' The form reads Environment.GetCommandLineArgs(); under Mono the runtime keeps them here.
    <DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(argc As Integer, argv As String()) As Integer
    End Function

    <Fact>
    Public Sub ElrotorSwitchShowsOnlyTheBralebexMenu()
        Dim OldArgs As String() = Environment.GetCommandLineArgs()
        mono_runtime_set_main_args(2, {"BootTools.exe", "/ELROTOR"})
        Dim f As BootTools.frm_BootTools = BootTools.My.MyProject.Forms.frm_BootTools
        Try
            f.Show()
            Assert.StartsWith("BootTools - Ver 1.2.0", f.Text)
            Assert.False(f.smnu_Domino.Available)
            Assert.False(f.smnu_Contatto.Available)
            Assert.True(f.smnu_Bralebex.Available)
            ' Built from the Bralebex table under the type labels of the language file.
            Dim ElrotorType = CType(f.smnu_Bralebex.DropDownItems(1), ToolStripMenuItem)
            Assert.Equal("Elrotor test devices", ElrotorType.Text)
            Assert.Equal("AllInOne", ElrotorType.DropDownItems(0).Text)
            Assert.Equal("DF4I", f.tss_ModuleSelected.Text)
        Finally
            f.Close()
            BootTools.mod_Public.ElrotorModuleMode = False
            mono_runtime_set_main_args(OldArgs.Length, OldArgs)
        End Try
    End Sub
End Class
