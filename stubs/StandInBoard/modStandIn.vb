''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
' STAND-IN BOARD: stands in for a board (a device), not real firmware. It listens on 127.0.0.1 for
' the drivers' TCP mode and plays the one board chosen on the command line:
'   mono StandInBoard.exe --port 5599 --family pic24 --id 19 --addr 0 --ident MCP4 --s MCP4 --ver 1.0 --fw 1.0
'   --port N         TCP port on 127.0.0.1 (required)
'   --family F       dspic30 | pic24 (24-bit words) | pic18 (bytes) | pic16 (14-bit words) | pic32 (4 KB pages)
'   --id N           module ID (decimal, or hex as 0x.. / &H..)
'   --addr N         bus address (Contatto / DXP bus module)
'   --ident TEXT     identity of the 'p' answer (64 characters at most)
'   --s TEXT         8 characters of the 's' answer
'   --ver MA.MI      co-processor firmware;  --fw MA.MI  main (module) firmware
'   --password TEXT  password the board asks for (none by default)
'   --clock "yyyy-MM-dd HH:mm:ss"  the clock at start (RAM 0..6; default: the PC's)
'   --dxp KIND       DXP interface instead of NORRORIX: DFRS DFUSB DFAPP (direct) DFTS DFCP DFPRO DFWEB (DXP+)
'   --dxpver MA.MI   interface version for Whois
'   --act HEX --rst HEX  boot activation / reset codes (defaults: NORRORIX 55AA3CC3/AA55C33C,
'                    DXP 333355AA/AA5555AA, DFPRO AA5555AA/55AAAA55)
'   --log            print each request and answer
''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
Imports System.Net
Imports System.Net.Sockets

Public Module modStandIn
    Public Board As New clsBoard

    Function Main(ByVal args() As String) As Integer
        Dim iPort As Integer = 0, sAct As String = "", sRst As String = ""
        Dim i As Integer = 0
        Do While i < args.Length
            Dim sVal As String = If(i + 1 < args.Length, args(i + 1), "")
            Select Case args(i).ToLower
                Case "--port" : iPort = CInt(Num(sVal))
                Case "--family" : Board.Family = sVal.ToLower
                Case "--id" : Board.ModuleID = CByte(Num(sVal))
                Case "--addr" : Board.BusAddress = CByte(Num(sVal))
                Case "--ident" : Board.IdentText = sVal
                Case "--s" : Board.SText = sVal
                Case "--ver" : Ver(sVal, Board.CoMajor, Board.CoMinor)
                Case "--fw" : Ver(sVal, Board.FwMajor, Board.FwMinor)
                Case "--password" : Board.Password = sVal
                Case "--clock" : Board.ClockBase = Date.ParseExact(sVal, "yyyy-MM-dd HH:mm:ss", Nothing)
                Case "--dxp" : Board.DXPKind = sVal.ToUpper
                Case "--dxpver"
                    Dim h, l As Byte : Ver(sVal, h, l) : Board.DXPVersion = (h << 4) Or (l And 15)
                Case "--act" : sAct = sVal
                Case "--rst" : sRst = sVal
                Case "--log" : Board.Logging = True : i -= 1
                Case Else
                    Console.Error.WriteLine("StandInBoard: unknown option " & args(i)) : Return 2
            End Select
            i += 2
        Loop
        If iPort <= 0 Then Console.Error.WriteLine("StandInBoard: --port N is required") : Return 2
        If Board.DXPKind = "DFPRO" Then
            Board.ActCode = &HAA5555AAUI : Board.RstCode = &H55AAAA55UI
        ElseIf Board.DXPKind <> "" Then
            Board.ActCode = &H333355AAUI : Board.RstCode = &HAA5555AAUI
        End If
        If sAct <> "" Then Board.ActCode = CUInt(Num("0x" & sAct.Replace("0x", "")))
        If sRst <> "" Then Board.RstCode = CUInt(Num("0x" & sRst.Replace("0x", "")))
        Board.Setup()
        Listen(Board, iPort)
        Console.WriteLine("StandInBoard (a stand-in device) on 127.0.0.1:" & iPort & ": " &
                          If(Board.DXPKind = "", "NORRORIX", Board.DXPKind) & " " & Board.Family & " ID " & Board.ModuleID)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Return 0
    End Function
    
    ' Plays brd on 127.0.0.1:iPort from a background thread, one connection at a time
    ' (call brd.Setup() first). Stop() on the listener ends it.
    
    Public Function Listen(ByVal brd As clsBoard, ByVal iPort As Integer) As TcpListener
        Dim lsn As New TcpListener(IPAddress.Loopback, iPort)
        lsn.Start()
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              Do
                                                  Using c As TcpClient = lsn.AcceptTcpClient()
                                                      Serve(brd, c)
                                                  End Using
                                              Loop
                                          Catch
                                          End Try
                                      End Sub)
        t.IsBackground = True : t.Start()
        Return lsn
    End Function
    ''''''''''''''''''''''''''''''''''''''''''
    ' Serves one connection: whole frames in, one answer each. Bytes that make no whole frame
    ' within 300 ms are taken as one bad frame.
    ''''''''''''''''''''''''''''''''''''''''''
    Public Sub Serve(ByVal brd As clsBoard, ByVal c As TcpClient)
        Dim b(8191) As Byte, n, k As Integer, bStale As Boolean
        Dim s As NetworkStream = c.GetStream()
        Try
            Do
                bStale = False
                If c.Client.Poll(300000, SelectMode.SelectRead) Then
                    If c.Client.Available = 0 Then Exit Do
                    k = s.Read(b, n, Math.Min(b.Length - n, c.Client.Available)) : n += k
                Else
                    bStale = True
                End If
                Do While n > 0
                    k = brd.FrameLength(b, n)
                    If k = 0 And bStale Then k = n
                    If k = 0 Then Exit Do
                    Dim f(k - 1) As Byte, r() As Byte
                    Array.Copy(b, f, k) : Array.Copy(b, k, b, 0, n - k) : n -= k
                    r = If(k >= 3, brd.Answer(f), Nothing)
                    If brd.Logging Then Console.WriteLine("RX " & BitConverter.ToString(f) & vbCrLf & "TX " & If(r Is Nothing, "-", BitConverter.ToString(r)))
                    If r IsNot Nothing Then s.Write(r, 0, r.Length)
                Loop
                If n = b.Length Then n = 0
            Loop
        Catch ex As Exception
            If brd.Logging Then Console.WriteLine("connection closed: " & ex.Message)
        End Try
    End Sub
    Private Function Num(ByVal s As String) As Long
        s = s.Trim
        If s.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then Return Convert.ToInt64(s.Substring(2), 16)
        If s.StartsWith("&H", StringComparison.OrdinalIgnoreCase) Then Return Convert.ToInt64(s.Substring(2), 16)
        Return CLng(s)
    End Function
    Private Sub Ver(ByVal s As String, ByRef h As Byte, ByRef l As Byte)
        Dim p() As String = s.Split("."c)
        h = CByte(p(0)) : l = If(p.Length > 1, CByte(p(1)), CByte(0))
    End Sub
End Module
