Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports BootTools
Imports StandInBoard
Imports Xunit

''' <summary>
''' Firmware update of a Domino DXP bus module and of a DFPRO, as a user runs it: module, File > Open,
''' Communication > Program, the DXPDriver dialog over TCP to the stand-in (its class, in-process, on a
''' free 127.0.0.1 port), then ID and Program in the update window.
''' </summary>
Public Class UpdateDominoDxpTests

    Private Const Flags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private Shared FileToOpen As String
    Private Shared Port As Integer

    Private Shared Function Main() As frm_BootTools
        Dim f = BootTools.My.MyProject.Forms.frm_BootTools
        If Not f.Visible Then f.Show()
        Return f
    End Function

    ''' <summary>The stand-in on a free 127.0.0.1 port, until the listener stops.</summary>
    Private Shared Function StartBoard(ByVal b As clsBoard) As TcpListener
        b.Setup()
        Dim l = modStandIn.Listen(b, 0)
        Port = CType(l.LocalEndpoint, IPEndPoint).Port
        Return l
    End Function

    ''' <summary>Answers the open dialog with FileToOpen, and the driver dialog as a user does:
    ''' "Use IP Address" on 127.0.0.1 and the stand-in's port, ID, Close.</summary>
    Private Shared Sub Answer_Tick(sender As Object, e As EventArgs)
        Dim d = DXPDriver.clsDriver.frmDRV
        For Each f As Form In Application.OpenForms
            If f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" Then
                Dim dlg = Main().dlg_OpenFile
                CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(dlg), Control).Text = FileToOpen
                CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(dlg), Button).PerformClick()
                Exit For
            ElseIf f Is d AndAlso d.Visible Then
                CType(sender, Timer).Stop()
                DXPDriver.clsDriver.RemoteIP = "127.0.0.1" : DXPDriver.clsDriver.RemotePort = Port
                CType(d.Controls.Find("chkIP", True)(0), CheckBox).Checked = True
                CType(d.Controls.Find("btnID", True)(0), Button).PerformClick()
                CType(d.Controls.Find("btnClose", True)(0), Button).PerformClick()
                CType(sender, Timer).Start()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Module > Domino > Name, File > Open with the file of data\, Communication > Program.
    ''' Returns the update window.</summary>
    Private Shared Function OpenAndConnect(ByVal sModule As String, ByVal sFile As String, <CallerFilePath> Optional ByVal Src As String = "") As frm_UpdateDomino_DXP
        FileToOpen = Path.Combine(Path.GetDirectoryName(Src), "data", sFile)
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, AddressOf Answer_Tick
            t.Start()
            For Each TypeItem As ToolStripMenuItem In Main().smnu_Domino.DropDownItems
                For Each ModItem As ToolStripItem In TypeItem.DropDownItems
                    If ModItem.Text = sModule Then ModItem.PerformClick()
                Next
            Next
            Main().smnu_Open.PerformClick()
            Assert.True(File_Open)
            Main().smnu_ProgramComm.PerformClick()
        End Using
        Return BootTools.My.MyProject.Forms.frm_UpdateDomino_DXP
    End Function

    ''' <summary>ID, Program, then the log's newest line.</summary>
    Private Shared Function IdAndProgram(ByVal f As frm_UpdateDomino_DXP, ByVal sIdStatus As String) As String
        f.btnId.PerformClick()
        Assert.Equal(sIdStatus, f.lblStatus.Text)
        f.btnProgram.PerformClick()
        Assert.Equal(sIdStatus, f.lblStatus.Text)          ' the restarted module answered ID
        Dim sLog As String = File.ReadAllLines(FullPathLogFile)(0)
        f.Close()
        DXPDriver.clsDriver.frmDRV.ClosePort()
        DXPDriver.clsDriver.DFInterface = "DFRS"            ' a DFPRO's Whois leaves DXPData at 3 (stale for the next interface)
        Main().Close()                                      ' writes BootTools.ini
        File.Delete(Path.Combine(Application.StartupPath, "BootTools.ini"))
        Return sLog
    End Function

    <Fact>
    Public Sub BusModuleIsWrittenWordByWordAndAnswersAgain()
        Dim b As New clsBoard With {.DXPKind = "DFRS", .DXPVersion = &H23, .Family = "pic16", .ModuleID = &H41,
                                    .BusAddress = 1, .FwMajor = 3, .FwMinor = 5, .ActCode = &H333355AAUI}
        Dim l = StartBoard(b)
        Try
            Dim f = OpenAndConnect("DF4I", "df4i35.hex")
            Dim sLog = IdAndProgram(f, "DF4I - Fw Ver. 3.5")
            ' PIC16 words 4..7 and the ID/validation word &H6FF, as in the file
            For Each w As Integer In {4, 5, 6, 7, &H6FF}
                Assert.Equal(FlashMemory(2 * w), b.Flash(2 * w))
                Assert.Equal(FlashMemory(2 * w + 1), b.Flash(2 * w + 1))
            Next
            Assert.Equal(CByte(&HAB), b.Flash(12))
            Assert.False(b.BootMode)
            Assert.Contains("DF4I (Prev. FW Ver. 3.5) ---> (New FW Ver. 3.5)", sLog)
            Assert.Contains(String_Warnings(43) & " *****", sLog)
        Finally
            l.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub DFPROIsWrittenIn64ByteBlocksAndAnswersAgain()
        Dim b As New clsBoard With {.DXPKind = "DFPRO", .DXPVersion = &H10, .Family = "pic18", .ModuleID = &H8F,
                                    .ActCode = &HAA5555AAUI, .RstCode = &H55AAAA55UI}
        b.EEPROM(&HF00006) = 0 : b.EEPROM(&HF00007) = &H50     ' not calibrated (version 1.0 checks it)
        Dim l = StartBoard(b)
        Try
            Dim f = OpenAndConnect("DFPRO", "dfpro15.hex")
            Dim sLog = IdAndProgram(f, "DFPRO - Fw Ver. 1.0")
            For a As Integer = &H600 To &H63F : Assert.Equal(FlashMemory(a), b.Flash(a)) : Next
            For a As Integer = &H1FFC0 To &H1FFFF : Assert.Equal(FlashMemory(a), b.Flash(a)) : Next
            Assert.Equal(CByte(&HA1), b.Flash(&H600))
            Assert.False(b.BootMode)
            Assert.Equal(New Byte() {&H45, &H73}, {b.EEPROM(&HF00006), b.EEPROM(&HF00007)})
            Assert.Contains("DFPRO (Prev. FW Ver. 1.0) ---> (New FW Ver. 1.0)", sLog)
            Assert.Contains(String_Warnings(43) & " *****", sLog)
        Finally
            l.Stop()
        End Try
    End Sub

End Class
