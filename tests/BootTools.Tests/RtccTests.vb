Imports BootTools
Imports StandInBoard
Imports Xunit

''' <summary>The All-In-One's clock: Module > Bralebex > AllInOne, Communication > Program, then the window's buttons.</summary>
Public Class RtccTests
    ''' <summary>
    ''' Joins the two labels and parses them as day/month/year and 24-hour time. For example,
    ''' "01/01/2017" and "10:10:30" give 1 Jan 2017 10:10:30.
    ''' </summary>
    Private Shared Function Shown(ByVal Time As String, ByVal Day As String) As Date
        Return Date.ParseExact(Day & " " & Time, "dd/MM/yyyy HH:mm:ss", Nothing)
    End Function

    <Fact>
    Public Sub ReadShowsTheBoardClockAndStartUpdateSetsThePcDateAndHour()
        Using b As New StandIn(New clsBoard With {.Family = "pic24", .ModuleID = 2, .IdentText = "ALLINONE", .SText = "ALLINONE", .ClockBase = #1/1/2017 10:10:10 AM#})
            Dim m = StartMain("/ELROTOR")
            PickModule(m.smnu_Bralebex, "AllInOne")
            Answer(Sub() m.smnu_ProgramComm.PerformClick())
            Dim f = BootTools.My.MyProject.Forms.frm_AllInOneSetDateHour
            Assert.True(f.Visible)
            WaitFor(Function() f.lbl_PcDate.Text = Date.Now.ToString("dd/MM/yyyy"))   'the PC's clock, each second
            f.btn_ReadRtcc.PerformClick()
            Assert.Equal(String_Warnings(57), f.lblStatus.Text)
            ' The board clock starts at 10:10:10, so the upper bound allows up to 50 seconds of
            ' test run before the read.
            Assert.InRange(Shown(f.lbl_RtccTime.Text, f.lbl_RtccDate.Text), #1/1/2017 10:10:10 AM#, #1/1/2017 10:11:00 AM#)
            f.btn_StartUpdate.PerformClick()
            WaitFor(Function() f.lblStatus.Text = String_Warnings(56))
            f.btn_StopUpdate.PerformClick()
            f.btn_ReadRtcc.PerformClick()
            ' After Start Update the board should hold the PC time, within 5 seconds before now.
            Assert.InRange(Shown(f.lbl_RtccTime.Text, f.lbl_RtccDate.Text), Date.Now.AddSeconds(-5), Date.Now)
            b.Dispose()
            f.btn_ReadRtcc.PerformClick()
            Assert.Equal(String_Warnings(2), f.lblStatus.Text)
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
                                               ' Request byte 0x73 gives iLen 8, so the reply is 13
                                               ' bytes with r(1)=0x73, r(2)=8, and a last byte of
                                               ' 0x7B.
                                               Dim iLen As Integer = If(b(1) = &H70, 68, If(b(1) = &H73, 8, 7)), r(iLen + 4) As Byte
                                               r(1) = b(1) : r(2) = CByte(iLen)
                                               ' For request byte 0x7D the last byte stays 0, so
                                               ' that reply does not match the sum of bytes 1 and
                                               ' 2.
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
        Finally
            l.Stop()
        End Try
    End Sub
End Class
