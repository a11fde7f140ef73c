Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports BootTools
Imports Xunit

''' <summary>
''' Communication > Program for the controller boards: the dsPIC, PIC24F and PIC32 windows, run as
''' a user does (module, File > Open, Program, driver dialog over TCP to the stand-in board), then
''' the window's buttons. The image is read back from the board with clsDriver.
''' </summary>
Public Class UpdateControllerTests
    Implements IDisposable

    Private Const Flags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private Shared ReadOnly Messages As New List(Of String)
    Private Shared FileToOpen As String

    ' The stand-in board (stubs/StandInBoard) on a free 127.0.0.1 port
    Private Class Board
        Implements IDisposable
        Public Port As Integer
        Private p As Process
        Public Sub New(ByVal sArgs As String)
            Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            Do Until Directory.Exists(Path.Combine(d.FullName, "stubs")) : d = d.Parent : Loop
            l.Start() : Port = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
            Dim sExe As String = Path.Combine(d.FullName, "stubs", "StandInBoard", "bin", "Debug", "net48", "StandInBoard.exe")
            sArgs = " --port " & Port & " " & sArgs
            If Type.GetType("Mono.Runtime") IsNot Nothing Then sArgs = """" & sExe & """" & sArgs : sExe = "mono"
            p = Process.Start(New ProcessStartInfo(sExe, sArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            p.StandardOutput.ReadLine()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            p.Kill() : p.WaitForExit()
        End Sub
    End Class

    ' Each test ends with the main window closed, so the next test class starts its own
    Public Sub Dispose() Implements IDisposable.Dispose
        BootTools.My.MyProject.Forms.frm_BootTools.Close()
        File.Delete(Path.Combine(Application.StartupPath, "BootTools.ini"))
    End Sub

    Private Shared Function Data(ByVal Name As String, <CallerFilePath> Optional ByVal Src As String = "") As String
        Return Path.Combine(Path.GetDirectoryName(Src), "data", Name)
    End Function

    Private Shared Function Main() As frm_BootTools
        Dim f = BootTools.My.MyProject.Forms.frm_BootTools
        If Not f.Visible Then f.Show()
        Return f
    End Function

    ''' <summary>Runs Act while a timer answers the dialogs it opens: message boxes are closed
    ''' (their text kept), the open dialog gets FileToOpen, the driver dialog connects to Port.</summary>
    Private Shared Sub Answer(ByVal Act As Action, Optional ByVal Port As Integer = 0)
        Messages.Clear()
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType().Name = "MessageBoxForm" Then
                                           Messages.Add(CStr(f.GetType().GetField("msgbox_text", Flags).GetValue(f)))
                                           f.Close() : Exit For
                                       ElseIf f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" Then
                                           Dim dlg = Main().dlg_OpenFile
                                           CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(dlg), Control).Text = FileToOpen
                                           CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(dlg), Button).PerformClick()
                                           Exit For
                                       ElseIf f Is GalvaFen.clsDriver.frmDRV AndAlso f.Visible Then
                                           t.Stop()
                                           Dim drv = GalvaFen.clsDriver.frmDRV
                                           CType(drv.Controls.Find("chkIP", True)(0), CheckBox).Checked = True   ' "Use IP Address"
                                           CType(drv.Controls.Find("btnClose", True)(0), Button).PerformClick()
                                           t.Start() : Exit For
                                       End If
                                   Next
                               End Sub
            t.Start()
            GalvaFen.clsDriver.RemoteIPInterface = "Other"
            GalvaFen.clsDriver.RemoteIP = "127.0.0.1" : GalvaFen.clsDriver.RemotePort = Port
            Act()
        End Using
    End Sub

    ''' <summary>Module > bus > type > Name, File > Open Hex, Communication > Program to the board.</summary>
    Private Shared Sub StartProgram(ByVal Bus As ToolStripMenuItem, ByVal Name As String, ByVal Hex As String, ByVal Port As Integer)
        Main()
        If GalvaFen.clsDriver.PortOpen Then GalvaFen.clsDriver.frmDRV.ClosePort()
        For Each TypeItem As ToolStripMenuItem In Bus.DropDownItems
            For Each ModItem As ToolStripItem In TypeItem.DropDownItems
                If ModItem.Text = Name Then Answer(Sub() ModItem.PerformClick())
            Next
        Next
        FileToOpen = Data(Hex)
        Answer(Sub() Main().smnu_Open.PerformClick())
        Assert.True(File_Open)
        Answer(Sub() Main().smnu_ProgramComm.PerformClick(), Port)
        Assert.True(GalvaFen.clsDriver.PortOpen)
    End Sub

    ''' <summary>Reads n bytes of the board's flash at address a with request code c ('m', 'M').</summary>
    Private Shared Function ReadBack(ByVal c As Char, ByVal a As Integer, ByVal n As Integer) As Byte()
        Dim tx() As Byte = {0, AscW(c), 4, CByte(a >> 16), CByte((a >> 8) And 255), CByte(a And 255), CByte(n And 255)}
        Dim rx(1023) As Byte
        GalvaFen.clsDriver.SendGeneric(IntPtr.Zero, tx, 7)
        Assert.True(GalvaFen.clsDriver.Answer)
        GalvaFen.clsDriver.Receive()
        Assert.Equal(n + 5, GalvaFen.clsDriver.GetMessage(rx))
        Return rx.Skip(3).Take(n).ToArray()
    End Function

    Private Shared Function LastLogLine() As String
        Return File.ReadAllLines(PathNameLogFile & "\BootPIC_LogFile.log")(0)
    End Function

    <Fact>
    Public Sub DsPicProgramWritesTheFileIntoTheBoard()
        Using b As New Board("--family dspic30 --id 0x7F --ident DFCP --s DFCP --ver 1.0 --fw 1.0")
            StartProgram(Main().smnu_Domino, "DFCP MAIN CONTROLLER", "dfcp15.hex", b.Port)
            Dim w = BootTools.My.MyProject.Forms.Frm_UpdateDsPic_NORRORIX
            w.btnId.PerformClick()
            Assert.Equal("DFCP MAIN CONTROLLER" & String_LMsg(3) & "1.0", w.lblStatus.Text)
            w.btnActivate.PerformClick()
            Assert.Equal(String_Warnings(18), w.lblStatus.Text)
            w.btnProgram.PerformClick()
            Assert.Empty(Messages)
            Assert.True(GalvaFen.clsDriver.PortOpen)
            ' PC 0x600: instructions 0x332211 and 0x665544; PC 0x17FF8: the validation words
            Assert.Equal(New Byte() {0, &H33, &H22, &H11, 0, &H66, &H55, &H44}, ReadBack("m"c, &H600, 8))
            Assert.Equal(New Byte() {0, 0, &HAA, &H55, 0, 0, &HC3, &H3C}, ReadBack("m"c, &H17FF8, 8))
            Assert.EndsWith("(New FW Ver. 1.0)" & String_Warnings(43), LastLogLine().Split("*"c)(0).Trim())
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PIC24FProgramWritesTheFileIntoTheBoard()
        Using b As New Board("--family pic24 --id 0x7F --ident DFCP4 --s DFCP4 --ver 1.0 --fw 1.0")
            StartProgram(Main().smnu_Domino, "DFCP4 MAIN CONTROLLER", "Dfcp415.hex", b.Port)
            Dim w = BootTools.My.MyProject.Forms.frm_UpdatePIC24F_NORRORIX
            w.btnId.PerformClick()
            Assert.Equal("DFCP4 MAIN CONTROLLER" & String_LMsg(3) & "1.0", w.lblStatus.Text)
            w.btnActivate.PerformClick()
            Assert.Equal(String_Warnings(18), w.lblStatus.Text)
            w.btnProgram.PerformClick()
            Assert.Empty(Messages)
            Assert.True(GalvaFen.clsDriver.PortOpen)
            ' PC 0x1000: instructions 0x332211 and 0x665544; PC 0x557F8: the validation words
            Assert.Equal(New Byte() {0, &H33, &H22, &H11, 0, &H66, &H55, &H44}, ReadBack("m"c, &H1000, 8))
            Assert.Equal(New Byte() {0, 0, &HAA, &H55, 0, 0, &HC3, &H3C}, ReadBack("m"c, &H557F8, 8))
            Assert.EndsWith("(New FW Ver. 1.0)" & String_Warnings(43), LastLogLine().Split("*"c)(0).Trim())
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PIC32ProgramWritesTheFileIntoTheBoard()
        Using b As New Board("--family pic32 --id 0xDF --ident WEBS --s WEBS --ver 1.0 --fw 1.0")
            StartProgram(Main().smnu_Domino, "WEBS", "webs15.hex", b.Port)
            Dim w = BootTools.My.MyProject.Forms.frm_UpdatePIC32_NORRORIX
            w.btnId.PerformClick()
            Assert.Equal("FW Version: 1.0  -  IP Address: 10.0.0.2", w.lblStatus.Text)
            w.btnActivate.PerformClick()
            Assert.Equal(String_Warnings(18), w.lblStatus.Text)
            w.btnProgram.PerformClick()
            Assert.Empty(Messages)
            Assert.True(GalvaFen.clsDriver.PortOpen)
            ' offset 0x2000: the 16 bytes of the file; offset 0x7FFF0: the validation words
            Assert.Equal(Enumerable.Range(&H11, 16).Select(Function(x) CByte(x)).ToArray(), ReadBack("M"c, &H2000, 16))
            Assert.Equal(New Byte() {&H3C, &HC3, &H55, &HAA}, ReadBack("M"c, &H7FFF0, 4))
            Assert.EndsWith("(New FW Ver. 1.0)" & String_Warnings(43), LastLogLine().Split("*"c)(0).Trim())
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DsPicActivateRefusesABoardWhoseVersionDoesNotMatchTheFile()
        Using b As New Board("--family dspic30 --id 0x7F --ident DFCP --s DFCP --ver 0.5 --fw 0.5")
            StartProgram(Main().smnu_Domino, "DFCP MAIN CONTROLLER", "dfcp15.hex", b.Port)
            Dim w = BootTools.My.MyProject.Forms.Frm_UpdateDsPic_NORRORIX
            McpDfcp_18F_FW_Rev = &H100 : McpDfcp_Main_FW_Rev = &H10      ' left by an earlier board
            w.btnActivate.PerformClick()
            Assert.Equal(String_Warnings(63), w.lblStatus.Text)
            Assert.False(BootInProgress)
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PIC32ProgramRefusesAFileForAnotherBootArea()
        Using b As New Board("--family pic32 --id 0xDF --ident WEBS --s WEBS --ver 1.0 --fw 1.0")
            StartProgram(Main().smnu_Domino, "WEBS", "webs16.hex", b.Port)
            Dim w = BootTools.My.MyProject.Forms.frm_UpdatePIC32_NORRORIX
            w.btnActivate.PerformClick()
            w.btnProgram.PerformClick()
            Assert.Equal("Device mismatch.", w.lblStatus.Text)
            Assert.Equal(New Byte() {&HFF, &HFF, &HFF, &HFF}, ReadBack("M"c, &H2000, 4))
            w.Close()
        End Using
    End Sub
End Class
