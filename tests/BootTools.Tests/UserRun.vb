Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports BootTools
Imports StandInBoard
Imports Xunit

''' <summary>The stand-in board (stubs/StandInBoard's clsBoard, in-process) on a free 127.0.0.1 port, which the
''' driver dialogs answered by UserRun connect to. Dispose stops it and drops its connection: the board goes silent.</summary>
Public Class StandIn
    Implements IDisposable
    Public ReadOnly Board As clsBoard, Port As Integer
    Private ReadOnly oListener As New TcpListener(IPAddress.Loopback, 0), oClients As New List(Of TcpClient)
    Public Sub New(ByVal b As clsBoard)
        Board = b : b.Setup()
        oListener.Start() : Port = CType(oListener.LocalEndpoint, IPEndPoint).Port
        UserRun.Port = Port
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              Do
                                                  Dim c = oListener.AcceptTcpClient()
                                                  SyncLock oClients : oClients.Add(c) : End SyncLock
                                                  modStandIn.Serve(b, c) : c.Close()
                                              Loop
                                          Catch
                                          End Try
                                      End Sub) With {.IsBackground = True}
        t.Start()
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        oListener.Stop()
        SyncLock oClients : oClients.ForEach(Sub(c) c.Close()) : End SyncLock
    End Sub
End Class

''' <summary>
''' The main window used as a user does: started with switches, its menus, and a timer that answers the dialogs
''' (message boxes closed, their texts kept in Messages; the open dialog; the driver dialogs connected to the
''' stand-in on Port). CloseMain, after each test (TestSetup.vb), resets what a test leaves behind.
''' </summary>
Public Module UserRun
    Public ReadOnly Messages As New List(Of String)
    Public Port As Integer                  'the stand-in the driver dialogs connect to
    Public FileToOpen As String             'the open dialog's answer (Nothing: Cancel)
    Public Const Flags = BindingFlags.NonPublic Or BindingFlags.Instance
    ' The form reads Environment.GetCommandLineArgs(); under Mono the runtime keeps them here.
    <DllImport("__Internal")>
    Private Function mono_runtime_set_main_args(argc As Integer, argv As String()) As Integer
    End Function

    Private OldArgs As String()

    ''' <summary>A file of data\.</summary>
    Public Function Data(ByVal Name As String, <CallerFilePath> Optional ByVal Src As String = "") As String
        Return IO.Path.Combine(IO.Path.GetDirectoryName(Src), "data", Name)
    End Function

    Public Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start() : FreePort = CType(l.LocalEndpoint, IPEndPoint).Port : l.Stop()
    End Function

    ''' <summary>The main window, shown if it is not.</summary>
    Public Function Main() As frm_BootTools
        Dim f = BootTools.My.MyProject.Forms.frm_BootTools
        If Not f.Visible Then f.Show()
        Return f
    End Function

    ''' <summary>Starts the main window with the switches (the command line stays BootTools.exe's,
    ''' so Application.StartupPath, where BootTools.ini goes, is the test folder, until CloseMain).</summary>
    Public Function StartMain(ByVal ParamArray Switches() As String) As frm_BootTools
        If OldArgs Is Nothing Then OldArgs = Environment.GetCommandLineArgs()
        mono_runtime_set_main_args(Switches.Length + 1, {"BootTools.exe"}.Concat(Switches).ToArray())
        Return Main()
    End Function

    ''' <summary>Closes BootTools' windows and the drivers' ports; resets the modes, BootTools.ini and the command line.</summary>
    Public Sub CloseMain()
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Assembly Is GetType(frm_BootTools).Assembly).Reverse().ToList()
            f.Close()                                       'the main window last
        Next
        If GalvaFen.clsDriver.PortOpen Then GalvaFen.clsDriver.frmDRV.ClosePort()
        If DXPDriver.clsDriver.PortOpen Then DXPDriver.clsDriver.frmDRV.ClosePort()
        DXPDriver.clsDriver.DFInterface = "DFRS"            'a DFPRO's Whois leaves DXPData at 3 (stale for the next interface)
        mod_Public.ElrotorModuleMode = False : EndOfLineTestMode = False
        IO.File.Delete(IO.Path.Combine(Application.StartupPath, "BootTools.ini"))
        If OldArgs IsNot Nothing Then mono_runtime_set_main_args(OldArgs.Length, OldArgs) : OldArgs = Nothing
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

    ''' <summary>Module > Bus > type > Name, File > Open with the file of data\, Communication > Program through the
    ''' driver dialog to the stand-in on Port.</summary>
    Public Sub OpenAndProgram(ByVal Bus As ToolStripMenuItem, ByVal Name As String, ByVal HexFile As String)
        PickModule(Bus, Name)
        FileToOpen = Data(HexFile)
        Answer(Sub() Main().smnu_Open.PerformClick())
        Assert.True(File_Open)
        Answer(Sub() Main().smnu_ProgramComm.PerformClick())
        Assert.True(GalvaFen.clsDriver.PortOpen OrElse DXPDriver.clsDriver.PortOpen)
    End Sub

    ''' <summary>Runs Act while the timer answers the dialogs it opens: Ans first, if given (each form is offered
    ''' to it; Act must get at least one answer from it), then message boxes, the open dialog and the driver dialogs.</summary>
    Public Sub Answer(ByVal Act As Action, Optional ByVal Ans As Func(Of Form, Boolean) = Nothing)
        Dim Done As Boolean = Ans Is Nothing
        Messages.Clear()
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If Not f.Visible Then Continue For
                                       If Ans IsNot Nothing AndAlso Ans(f) Then
                                           Done = True : Exit For
                                       ElseIf f.GetType().Name = "MessageBoxForm" Then
                                           Messages.Add(CStr(f.GetType().GetField("msgbox_text", Flags).GetValue(f)))
                                           f.Close() : Exit For
                                       ElseIf f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" Then
                                           Dim dlg = BootTools.My.MyProject.Forms.frm_BootTools.dlg_OpenFile
                                           If FileToOpen Is Nothing Then
                                               CType(GetType(FileDialog).GetField("cancelButton", Flags).GetValue(dlg), Button).PerformClick()
                                           Else
                                               CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(dlg), Control).Text = FileToOpen
                                               CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(dlg), Button).PerformClick()
                                           End If
                                           Exit For
                                       ElseIf f Is GalvaFen.clsDriver.frmDRV Then
                                           GalvaFen.clsDriver.RemoteIPInterface = "Other"
                                           GalvaFen.clsDriver.RemoteIP = "127.0.0.1" : GalvaFen.clsDriver.RemotePort = Port
                                           CType(f.Controls.Find("chkIP", True)(0), CheckBox).Checked = True   '"Use IP Address"
                                           CType(f.Controls.Find("btnClose", True)(0), Button).PerformClick()
                                           Exit For
                                       ElseIf f Is DXPDriver.clsDriver.frmDRV Then
                                           DXPDriver.clsDriver.RemoteIP = "127.0.0.1" : DXPDriver.clsDriver.RemotePort = Port
                                           CType(f.Controls.Find("chkIP", True)(0), CheckBox).Checked = True   '"Use IP Address"
                                           CType(f.Controls.Find("btnID", True)(0), Button).PerformClick()
                                           CType(f.Controls.Find("btnClose", True)(0), Button).PerformClick()
                                           Exit For
                                       End If
                                   Next
                                   t.Start()
                               End Sub
            t.Start()
            Act()
            WaitFor(Function() Done, 10000)
        End Using
        Assert.True(Done)
    End Sub

    Public Sub WaitFor(ByVal Cond As Func(Of Boolean), Optional ByVal ms As Integer = 3000)
        Dim sw = Stopwatch.StartNew()
        Do Until Cond() OrElse sw.ElapsedMilliseconds > ms : Application.DoEvents() : Threading.Thread.Sleep(10) : Loop
    End Sub

    ''' <summary>One request to the board through GalvaFen's driver; returns the answer.</summary>
    Public Function Ask(ParamArray ByVal Frame() As Byte) As Byte()
        Dim r(1023) As Byte
        GalvaFen.clsDriver.SendGeneric(IntPtr.Zero, Frame, Frame.Length)
        Do : Application.DoEvents() : Loop While GalvaFen.clsDriver.Busy
        Assert.True(GalvaFen.clsDriver.Answer)
        GalvaFen.clsDriver.Receive()
        Return r.Take(GalvaFen.clsDriver.GetMessage(r)).ToArray()
    End Function

    ''' <summary>The newest line of the update log.</summary>
    Public Function LastLogLine() As String
        Return IO.File.ReadAllLines(PathNameLogFile & "\BootPIC_LogFile.log")(0)
    End Function
End Module
