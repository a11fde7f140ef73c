''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
' STAND-IN GATEWAY: stands in for the Webcon gateway, a server that relays the drivers' HTTPS
' requests to the boards and polls their bus. It is not that server: it serves HTTPS on 127.0.0.1,
' takes the frame from the raw query "?password&IOserver&base64", hands it to the stand-in board
' (clsBoard.Answer) and answers the board's frame in base64. A stop polling frame ('@' 1) stops the
' polling for PollWatchdog seconds (each stop renews it), a start frame ('@' 2) starts it again.
' The certificate comes from webcon-cert.sh (~/.config/standin-webcon/localhost.pfx).
'   mono StandInBoard.exe --webcon 8443 --family dspic30 ...      (board options as for --port)
''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates

Public Module modWebcon
    Public PollWatchdog As Integer = 60
    Public Polling As Boolean = True
    Private PollTimer As Threading.Timer, PollLock As New Object

    ' Serves brd over HTTPS on 127.0.0.1:iPort from a background thread (call brd.Setup() first).
    Public Function ListenWebcon(ByVal brd As clsBoard, ByVal iPort As Integer) As TcpListener
        Dim cert As New X509Certificate2(CertFile(), "standin")
        Dim lsn As New TcpListener(IPAddress.Loopback, iPort)
        lsn.Start()
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              Do
                                                  Dim c As TcpClient = lsn.AcceptTcpClient()
                                                  Dim w As New Threading.Thread(Sub() ServeHttps(brd, c, cert))
                                                  w.IsBackground = True : w.Start()
                                              Loop
                                          Catch
                                          End Try
                                      End Sub)
        t.IsBackground = True : t.Start()
        Return lsn
    End Function
    ' localhost.pfx, made by webcon-cert.sh in ~/.config/standin-webcon
    Public Function CertFile() As String
        Dim s As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "standin-webcon", "localhost.pfx")
        If Not File.Exists(s) Then Throw New FileNotFoundException(s & ": run stubs/StandInBoard/webcon-cert.sh")
        Return s
    End Function
    ''''''''''''''''''''''''''''''''''''''''''
    ' One connection: GET requests (kept alive), one frame each
    ''''''''''''''''''''''''''''''''''''''''''
    Private Sub ServeHttps(ByVal brd As clsBoard, ByVal c As TcpClient, ByVal cert As X509Certificate2)
        Try
            Using s As New SslStream(c.GetStream())
                s.AuthenticateAsServer(cert, False, SslProtocols.Tls Or SslProtocols.Tls11 Or SslProtocols.Tls12, False)
                Do
                    Dim sHead As String = ReadHead(s)
                    If sHead = "" Then Exit Do
                    Dim sTarget As String = sHead.Split(" "c)(1), r() As Byte = Nothing, sBody As String = ""
                    Dim q() As String = sTarget.Substring(sTarget.IndexOf("?"c) + 1).Split("&"c)
                    Try
                        Dim f() As Byte = Convert.FromBase64String(q(q.Length - 1))
                        r = If(f.Length >= 3, brd.Answer(f), Nothing)
                        If f.Length = 6 AndAlso f(1) = &H40 AndAlso f(2) = 1 AndAlso r IsNot Nothing AndAlso r(3) = &HFF Then SetPolling(f(3) <> 1)
                        If brd.Logging Then Console.WriteLine("GET " & sTarget & vbCrLf & "RX " & BitConverter.ToString(f) & vbCrLf & "TX " & If(r Is Nothing, "-", BitConverter.ToString(r)))
                    Catch ex As FormatException
                    End Try
                    If r IsNot Nothing Then sBody = Convert.ToBase64String(r)
                    Dim b() As Byte = Text.Encoding.ASCII.GetBytes(If(r Is Nothing, "HTTP/1.1 400 Bad Request", "HTTP/1.1 200 OK") & vbCrLf &
                        "Content-Type: text/plain" & vbCrLf & "Content-Length: " & sBody.Length & vbCrLf & vbCrLf & sBody)
                    s.Write(b, 0, b.Length)
                Loop
            End Using
        Catch ex As Exception
            If brd.Logging Then Console.WriteLine("connection closed: " & ex.Message)
        End Try
        c.Close()
    End Sub
    Private Function ReadHead(ByVal s As Stream) As String
        Dim sb As New Text.StringBuilder, k As Integer
        Do Until sb.Length >= 4 AndAlso sb.ToString(sb.Length - 4, 4) = vbCrLf & vbCrLf
            k = s.ReadByte()
            If k < 0 Then Return ""
            sb.Append(ChrW(k))
        Loop
        Return sb.ToString
    End Function
    Private Sub SetPolling(ByVal bOn As Boolean)
        SyncLock PollLock
            If PollTimer Is Nothing Then PollTimer = New Threading.Timer(Sub() SetPolling(True))
            PollTimer.Change(If(bOn, Threading.Timeout.Infinite, PollWatchdog * 1000), Threading.Timeout.Infinite)
            If Polling <> bOn Then Console.WriteLine("gateway: polling " & If(bOn, "started", "stopped"))
            Polling = bOn
        End SyncLock
    End Sub
End Module
