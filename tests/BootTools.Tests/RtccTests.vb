Imports System.Reflection
Imports System.Runtime.InteropServices
Imports BootTools
Imports Xunit

''' <summary>The stand-in board (stubs/StandInBoard) as a process on a free 127.0.0.1 port; Dispose stops it.</summary>
Public Class StandInProcess
    Implements IDisposable
    Public ReadOnly Port As Integer = GalvaFenBoard.FreePort()
    Private ReadOnly oProc As Process
    Public Sub New(ByVal sArgs As String)
        oProc = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StandInBoard.exe") &
                              """ --port " & Port & " " & sArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        oProc.StandardOutput.ReadLine()     'listening
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not oProc.HasExited Then oProc.Kill() : oProc.WaitForExit()
    End Sub
End Class

''' <summary>
''' The main window started with switches, used as a user does: a timer closes the message boxes
''' (their texts kept in Messages) and connects the driver dialogs to the stand-in on Port.
''' </summary>
Public Module UserRun
    Public ReadOnly Messages As New List(Of String)
    Public Port As Integer
    Private Const Flags = BindingFlags.NonPublic Or BindingFlags.Instance
    <DllImport("__Internal")>
    Private Function mono_runtime_set_main_args(argc As Integer, argv As String()) As Integer
    End Function

    Private OldArgs As String()

    ''' <summary>Starts the main window with the switches (the command line stays BootTools.exe's,
    ''' so Application.StartupPath, where BootTools.ini goes, is the test folder, until CloseMain).</summary>
    Public Function StartMain(ByVal ParamArray Switches() As String) As frm_BootTools
        If OldArgs Is Nothing Then OldArgs = Environment.GetCommandLineArgs()
        mono_runtime_set_main_args(Switches.Length + 1, {"BootTools.exe"}.Concat(Switches).ToArray())
        Dim f = BootTools.My.MyProject.Forms.frm_BootTools
        f.Show()
        Return f
    End Function

    Public Sub CloseMain()
        BootTools.My.MyProject.Forms.frm_BootTools.Close()
        mod_Public.ElrotorModuleMode = False
        IO.File.Delete(IO.Path.Combine(Application.StartupPath, "BootTools.ini"))
        mono_runtime_set_main_args(OldArgs.Length, OldArgs) : OldArgs = Nothing
    End Sub

    ''' <summary>Module menu item Name under Bus (any type).</summary>
    Public Sub PickModule(ByVal Bus As ToolStripMenuItem, ByVal Name As String)
        For Each TypeItem As ToolStripMenuItem In Bus.DropDownItems
            For Each ModItem As ToolStripItem In TypeItem.DropDownItems
                If ModItem.Text = Name Then Answer(Sub() ModItem.PerformClick()) : Exit Sub
            Next
        Next
        Throw New ArgumentException(Name)
    End Sub

    ''' <summary>Runs Act while the timer answers the dialogs it opens.</summary>
    Public Sub Answer(ByVal Act As Action)
        Messages.Clear()
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType().Name = "MessageBoxForm" Then
                                           Messages.Add(CStr(f.GetType().GetField("msgbox_text", Flags).GetValue(f)))
                                           f.Close() : Exit For
                                       ElseIf f Is GalvaFen.clsDriver.frmDRV AndAlso f.Visible Then
                                           t.Stop()
                                           GalvaFen.clsDriver.RemoteIPInterface = "Other"
                                           GalvaFen.clsDriver.RemoteIP = "127.0.0.1" : GalvaFen.clsDriver.RemotePort = Port
                                           CType(f.Controls.Find("chkIP", True)(0), CheckBox).Checked = True   '"Use IP Address"
                                           CType(f.Controls.Find("btnClose", True)(0), Button).PerformClick()
                                           t.Start() : Exit For
                                       ElseIf f Is DXPDriver.clsDriver.frmDRV AndAlso f.Visible Then
                                           t.Stop()
                                           DXPDriver.clsDriver.RemoteIP = "127.0.0.1" : DXPDriver.clsDriver.RemotePort = Port
                                           CType(f.Controls.Find("chkIP", True)(0), CheckBox).Checked = True   '"Use IP Address"
                                           CType(f.Controls.Find("btnClose", True)(0), Button).PerformClick()
                                           t.Start() : Exit For
                                       End If
                                   Next
                               End Sub
            t.Start()
            Act()
        End Using
    End Sub

    Public Sub WaitFor(ByVal Cond As Func(Of Boolean), Optional ByVal ms As Integer = 3000)
        Dim sw = Stopwatch.StartNew()
        Do Until Cond() OrElse sw.ElapsedMilliseconds > ms : Application.DoEvents() : Threading.Thread.Sleep(10) : Loop
    End Sub
End Module

''' <summary>The All-In-One's clock: Module > Bralebex > AllInOne, Communication > Program, then the window's buttons.</summary>
Public Class RtccTests
    Private Shared Function Shown(ByVal Time As String, ByVal Day As String) As Date
        Return Date.ParseExact(Day & " " & Time, "dd/MM/yyyy HH:mm:ss", Nothing)
    End Function

    <Fact>
    Public Sub ReadShowsTheBoardClockAndStartUpdateSetsThePcDateAndHour()
        Using b As New StandInProcess("--family pic24 --id 2 --ident ALLINONE --s ALLINONE --ver 1.0 --fw 1.0 --clock ""2017-01-01 10:10:10""")
            Dim m = StartMain("/ELROTOR")
            Try
                UserRun.Port = b.Port
                PickModule(m.smnu_Bralebex, "AllInOne")
                Answer(Sub() m.smnu_ProgramComm.PerformClick())
                Dim f = BootTools.My.MyProject.Forms.frm_AllInOneSetDateHour
                Assert.True(f.Visible)
                WaitFor(Function() f.lbl_PcDate.Text = Date.Now.ToString("dd/MM/yyyy"))   'the PC's clock, each second
                f.btn_ReadRtcc.PerformClick()
                Assert.Equal(String_Warnings(57), f.lblStatus.Text)
                Assert.InRange(Shown(f.lbl_RtccTime.Text, f.lbl_RtccDate.Text), #1/1/2017 10:10:10 AM#, #1/1/2017 10:11:00 AM#)
                f.btn_StartUpdate.PerformClick()
                WaitFor(Function() f.lblStatus.Text = String_Warnings(56))
                f.btn_StopUpdate.PerformClick()
                f.btn_ReadRtcc.PerformClick()
                Assert.InRange(Shown(f.lbl_RtccTime.Text, f.lbl_RtccDate.Text), Date.Now.AddSeconds(-5), Date.Now)
                b.Dispose()
                f.btn_ReadRtcc.PerformClick()
                Assert.Equal(String_Warnings(2), f.lblStatus.Text)
                f.Close()
            Finally
                CloseMain()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AClockAnswerThatFailsItsCheckIsNotShownAsRead()
        ' A board that answers the driver's ID requests, and the clock read with wrong check bytes
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim th As New Threading.Thread(Sub()
                                           Dim s = l.AcceptTcpClient().GetStream(), b(255) As Byte
                                           Do While s.Read(b, 0, 256) > 0
                                               Dim iLen As Integer = If(b(1) = &H70, 68, If(b(1) = &H73, 8, 7)), r(iLen + 4) As Byte
                                               r(1) = b(1) : r(2) = CByte(iLen)
                                               If b(1) <> &H7D Then r(iLen + 4) = CByte(r(1) + r(2))
                                               s.Write(r, 0, r.Length)
                                           Loop
                                       End Sub) With {.IsBackground = True}
        th.Start()
        Dim m = StartMain("/ELROTOR")
        Try
            UserRun.Port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            PickModule(m.smnu_Bralebex, "AllInOne")
            Answer(Sub() m.smnu_ProgramComm.PerformClick())
            Dim f = BootTools.My.MyProject.Forms.frm_AllInOneSetDateHour
            f.btn_ReadRtcc.PerformClick()
            Assert.Equal(String_Errors(26), f.lblStatus.Text)
            f.Close()
        Finally
            CloseMain()
            l.Stop()
        End Try
    End Sub
End Class
