Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports BootTools
Imports Xunit

''' <summary>
''' Update the firmware of a field module as a user does it: Module menu, File > Open, Communication
''' > Program, the driver dialog to the stand-in board (stubs/StandInBoard, started on a free port),
''' then the update window's buttons. The stand-in's memory is read back through the driver.
''' </summary>
Public Class UpdateContattoTests
    Private Const Flags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private Shared FileToOpen As String, BoardPort As Integer
    Private Shared ReadOnly Messages As New List(Of String)

    Private Shared Function Src(<CallerFilePath> Optional ByVal s As String = "") As String
        Return Path.GetDirectoryName(s)
    End Function

    Private Shared Function Main() As frm_BootTools
        Dim f = BootTools.My.MyProject.Forms.frm_BootTools
        If Not f.Visible Then f.Show()
        Return f
    End Function

    ''' <summary>Runs Act while a timer closes message boxes and fills the dialogs it opens.</summary>
    Private Shared Sub Answer(ByVal Act As Action)
        Messages.Clear()
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, AddressOf Answer_Tick
            t.Start()
            Act()
        End Using
    End Sub

    Private Shared Sub Answer_Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", Flags).GetValue(f)))
                f.Close()
                Exit For
            ElseIf f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" Then
                Dim dlg = Main().dlg_OpenFile
                CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(dlg), Control).Text = FileToOpen
                CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(dlg), Button).PerformClick()
                Exit For
            ElseIf f Is GalvaFen.clsDriver.frmDRV AndAlso f.Visible Then
                ' "Use IP Address" with "Other", 127.0.0.1 and the stand-in's port, then Close
                CType(f.Controls.Find("rbtOther", True)(0), RadioButton).Checked = True
                Dim Box = Function(n As String) f.Controls.Find(n, True)(0)
                For Each n In {"txtIP0", "txtIP1", "txtIP2", "txtIP3"}
                    Box(n).Text = If(n = "txtIP0", "127", If(n = "txtIP3", "1", "0"))
                    f.GetType().GetMethod("txtIP_LostFocus", Flags).Invoke(f, {Box(n), EventArgs.Empty})
                Next
                Box("txtIPPort").Text = CStr(BoardPort)
                f.GetType().GetMethod("txtIPPort_LostFocus", Flags).Invoke(f, {Box("txtIPPort"), EventArgs.Empty})
                CType(Box("chkIP"), CheckBox).Checked = True
                CType(Box("btnClose"), Button).PerformClick()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Starts the stand-in, then: Module > Menu > type > Name, File > Open with the HEX file,
    ''' Communication > Program through the driver dialog. Returns the stand-in's process.
    ''' </summary>
    Private Shared Function OpenUpdate(ByVal Menu As ToolStripMenuItem, ByVal Name As String, ByVal HexFile As String, ByVal Board As String) As Process
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start() : BoardPort = CType(l.LocalEndpoint, IPEndPoint).Port : l.Stop()
        Dim Exe As String = Path.Combine(Src(), "..", "..", "stubs", "StandInBoard", "bin", "Debug", "net48", "StandInBoard.exe")
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & Exe & """ --port " & BoardPort & " " & Board) With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        p.StandardOutput.ReadLine()
        Try
            GalvaFen.clsDriver.frmDRV.ClosePort() : Main() : TestMode = False
            For Each TypeItem As ToolStripMenuItem In Menu.DropDownItems
                For Each ModItem As ToolStripItem In TypeItem.DropDownItems
                    If ModItem.Text = Name Then Answer(Sub() ModItem.PerformClick())
                Next
            Next
            FileToOpen = Path.Combine(Src(), "data", HexFile)
            Answer(Sub() Main().smnu_Open.PerformClick())
            Assert.True(File_Open)
            Answer(Sub() Main().smnu_ProgramComm.PerformClick())
            Assert.True(GalvaFen.clsDriver.PortOpen)
        Catch
            p.Kill() : Throw
        End Try
        Return p
    End Function

    Private Shared Sub CloseUpdate(ByVal Ui As Form, ByVal p As Process)
        Ui.Close() : Main().Close()
        GalvaFen.clsDriver.frmDRV.ClosePort()
        If Not p.HasExited Then p.Kill()
        p.WaitForExit()
    End Sub

    ''' <summary>Clicks the button and returns the window's status text.</summary>
    Private Shared Function Click(ByVal b As Button) As String
        Answer(Sub() b.PerformClick())
        Return b.FindForm().Controls.Find("lblStatus", True)(0).Text
    End Function

    ''' <summary>One request to the stand-in through the driver; returns the answer.</summary>
    Private Shared Function Ask(ParamArray ByVal Frame() As Byte) As Byte()
        Dim r(300) As Byte
        GalvaFen.clsDriver.SendGeneric(IntPtr.Zero, Frame, Frame.Length)
        Do : Application.DoEvents() : Loop While GalvaFen.clsDriver.Busy
        GalvaFen.clsDriver.Receive()
        GalvaFen.clsDriver.GetMessage(r)
        Return r
    End Function

    Private Shared Function LastLogLine() As String
        Return File.ReadAllText(FullPathLogFile).Split(ControlChars.Lf)(0)
    End Function

    <Fact>
    Public Sub ProgramWritesThePIC16FieldModuleThroughTheBusFrames()
        ' MODCL (PIC16F876, ID &HF3) at bus address 5; the file's last word, 8, opens a new block
        Dim p = OpenUpdate(Main().smnu_Contatto, "MODCL", "modcl5C.hex", "--family pic16 --id 0xF3 --addr 5 --ident MODCL --ver 1.0 --fw 1.0")
        Dim Ui = BootTools.My.MyProject.Forms.frm_UpdateContatto_NORRORIX
        Try
            Ui.txtAddress.Text = "5"
            GetType(frm_UpdateContatto_NORRORIX).GetMethod("TxtAddress_LostFocus", Flags).Invoke(Ui, {Ui.txtAddress, EventArgs.Empty})
            Assert.Equal("MODCL - Fw Ver. 1.0", Click(Ui.btnId))
            Assert.Equal(String_Warnings(18), Click(Ui.btnActivate))
            Assert.Equal("MODCL - Fw Ver. 1.0", Click(Ui.btnProgram))
            Assert.Contains("MODCL (Prev. FW Ver. 1.0) ---> (New FW Ver. 1.0)" & String_Warnings(43), LastLogLine())
            ' Words 0..8 as [high, low], and the ID word after the validation words
            For Each blk In {({0, &H2800, &H2801, &H2802, &H2803}), ({4, &H2804, &H2805, &H2806, &H2807}),
                             ({8, &H2808, &H3FFF, &H3FFF, &H3FFF}), ({&H1EFC, &H3FFF, &H3FFF, &H3FFF, &HF3})}
                Dim r = Ask(0, &H66, 3, 5, CByte(blk(0) >> 8), CByte(blk(0) And 255))
                For k As Integer = 0 To 3
                    Assert.Equal(blk(k + 1), r(4 + 2 * k) * 256 + r(5 + 2 * k))
                Next
            Next
            ' Back in application mode: the module refuses the reset
            Assert.Equal(String_Warnings(2), Click(Ui.btnReset))
        Finally
            CloseUpdate(Ui, p)
        End Try
    End Sub

    <Fact>
    Public Sub ProgramWritesTheDFTouch()
        Dim p = OpenUpdate(Main().smnu_Domino, "DFTOUCH", "DFTOUCH5C.hex", "--family pic18 --id 111 --ident DFTOUCH --ver 1.0 --fw 1.0")
        Dim Ui = BootTools.My.MyProject.Forms.frm_UpdateDomino_DXP
        Try
            Assert.Equal("DFTOUCH" & String_LMsg(3) & "1.0", Click(Ui.btnId))
            Assert.Equal(String_Warnings(18), Click(Ui.btnActivate))
            Assert.Equal(String_Warnings(33), Click(Ui.btnProgram))
            Assert.Contains("DFTOUCH (Prev. FW Ver. 1.0) ---> (New FW Ver. 1.0)" & String_Warnings(43), LastLogLine())
            Dim r = Ask(0, &H6D, 4, 0, 6, 0, &H40)
            For k As Integer = 0 To 15 : Assert.Equal(&H50 + k, CInt(r(3 + k))) : Next
            Assert.Equal(&HFF, CInt(r(3 + 16)))
            r = Ask(0, &H6D, 4, 0, 6, &H40, &H40)
            Assert.Equal({&H70, &H71, &HFF}, {r(3), r(4), r(5)})
            r = Ask(0, &H6D, 4, 1, &HFF, &HC0, &H40)
            Assert.Equal({&H3C, &HC3, &H55, &HAA}, {r(63), r(64), r(65), r(66)})
        Finally
            CloseUpdate(Ui, p)
        End Try
    End Sub

    <Fact>
    Public Sub ActivateRefusesAnotherModuleOrNoAnswer()
        ' MODWRX selected, a module with ID &H12 at its address: ID and Activate refuse it
        Dim p = OpenUpdate(Main().smnu_Contatto, "MODWRX", "MODWRX1C.hex", "--family pic18 --id 0x12 --addr 1 --ident MODWRX --ver 1.0 --fw 1.0")
        Dim Ui = BootTools.My.MyProject.Forms.frm_UpdateContatto_NORRORIX
        Try
            Assert.Equal(String_Errors(24) & "1", Click(Ui.btnId))
            Assert.Equal(String_Warnings(13) & "0112 - 0x0011" & String_Warnings(38), Click(Ui.btnActivate))
            ' Not in boot mode: the first write is refused and the log line says so
            Click(Ui.btnProgram)
            Assert.EndsWith(String_Warnings(44), LastLogLine().Split("*"c)(0).TrimEnd())
            ' The module goes silent
            p.Kill() : p.WaitForExit()
            Assert.Equal(String_Warnings(37), Click(Ui.btnId))
        Finally
            CloseUpdate(Ui, p)
        End Try
    End Sub
End Class
