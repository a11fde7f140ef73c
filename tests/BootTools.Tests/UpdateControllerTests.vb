Imports BootTools
Imports StandInBoard
Imports Xunit

''' <summary>
''' Communication > Program for the controller boards: the dsPIC, PIC24F and PIC32 windows, run as
''' a user does (module, File > Open, Program, driver dialog over TCP to the stand-in board, UserRun.vb),
''' then the window's buttons. The image is read back from the board with clsDriver.
''' </summary>
Public Class UpdateControllerTests
    ''' <summary>Reads n bytes of the board's flash at address a with request code c ('m', 'M').</summary>
    Private Shared Function ReadBack(ByVal c As Char, ByVal a As Integer, ByVal n As Integer) As Byte()
        Dim rx = Ask(0, CByte(AscW(c)), 4, CByte(a >> 16), CByte((a >> 8) And 255), CByte(a And 255), CByte(n And 255))
        Assert.Equal(n + 5, rx.Length)
        Return rx.Skip(3).Take(n).ToArray()
    End Function

    ''' <summary>ID (the window shows IdStatus), Activate, Program in the update window w: the file is written
    ''' with no message and the log's newest line tells so.</summary>
    Private Shared Sub IdActivateProgram(ByVal w As Form, ByVal IdStatus As String)
        Dim Click = Function(b As String) As String
                        CType(w.Controls.Find(b, True)(0), Button).PerformClick()
                        Return w.Controls.Find("lblStatus", True)(0).Text
                    End Function
        Assert.Equal(IdStatus, Click("btnId"))
        Assert.Equal(String_Warnings(18), Click("btnActivate"))
        Click("btnProgram")
        Assert.Empty(Messages)
        Assert.True(GalvaFen.clsDriver.PortOpen)
        Assert.EndsWith("(New FW Ver. 1.0)" & String_Warnings(43), LastLogLine().Split("*"c)(0).Trim())
    End Sub

    <Fact>
    Public Sub DsPicProgramWritesTheFileIntoTheBoard()
        Using New StandIn(New clsBoard With {.Family = "dspic30", .ModuleID = &H7F, .IdentText = "DFCP", .SText = "DFCP"})
            OpenAndProgram(Main().smnu_Domino, "DFCP MAIN CONTROLLER", "dfcp15.hex")
            Dim w = BootTools.My.MyProject.Forms.Frm_UpdateDsPic_NORRORIX
            IdActivateProgram(w, "DFCP MAIN CONTROLLER" & String_LMsg(3) & "1.0")
            ' PC 0x600: instructions 0x332211 and 0x665544; PC 0x17FF8: the validation words
            Assert.Equal(New Byte() {0, &H33, &H22, &H11, 0, &H66, &H55, &H44}, ReadBack("m"c, &H600, 8))
            Assert.Equal(New Byte() {0, 0, &HAA, &H55, 0, 0, &HC3, &H3C}, ReadBack("m"c, &H17FF8, 8))
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PIC24FProgramWritesTheFileIntoTheBoard()
        Using New StandIn(New clsBoard With {.Family = "pic24", .ModuleID = &H7F, .IdentText = "DFCP4", .SText = "DFCP4"})
            OpenAndProgram(Main().smnu_Domino, "DFCP4 MAIN CONTROLLER", "Dfcp415.hex")
            Dim w = BootTools.My.MyProject.Forms.frm_UpdatePIC24F_NORRORIX
            IdActivateProgram(w, "DFCP4 MAIN CONTROLLER" & String_LMsg(3) & "1.0")
            ' PC 0x1000: instructions 0x332211 and 0x665544; PC 0x557F8: the validation words
            Assert.Equal(New Byte() {0, &H33, &H22, &H11, 0, &H66, &H55, &H44}, ReadBack("m"c, &H1000, 8))
            Assert.Equal(New Byte() {0, 0, &HAA, &H55, 0, 0, &HC3, &H3C}, ReadBack("m"c, &H557F8, 8))
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PIC32ProgramWritesTheFileIntoTheBoard()
        Using New StandIn(New clsBoard With {.Family = "pic32", .ModuleID = &HDF, .IdentText = "WEBS", .SText = "WEBS"})
            OpenAndProgram(Main().smnu_Domino, "WEBS", "webs15.hex")
            Dim w = BootTools.My.MyProject.Forms.frm_UpdatePIC32_NORRORIX
            ' The focus passes through the two address boxes unedited: the range stays as loaded
            For Each Box In {w.txtStartAdd, w.txtStopAdd}
                GetType(frm_UpdatePIC32_NORRORIX).GetMethod(Box.Name & "_LostFocus", Flags).Invoke(w, {Box, EventArgs.Empty})
            Next
            Assert.Equal({"2000", "7FDFC"}, {w.txtStartAdd.Text, w.txtStopAdd.Text})
            IdActivateProgram(w, "FW Version: 1.0  -  IP Address: 10.0.0.2")
            ' offset 0x2000: the 16 bytes of the file; offset 0x7FFF0: the validation words
            Assert.Equal(Enumerable.Range(&H11, 16).Select(Function(x) CByte(x)).ToArray(), ReadBack("M"c, &H2000, 16))
            Assert.Equal(New Byte() {&H3C, &HC3, &H55, &HAA}, ReadBack("M"c, &H7FFF0, 4))
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DsPicActivateRefusesABoardWhoseVersionDoesNotMatchTheFile()
        Using New StandIn(New clsBoard With {.Family = "dspic30", .ModuleID = &H7F, .IdentText = "DFCP", .SText = "DFCP", .CoMajor = 0, .CoMinor = 5, .FwMajor = 0, .FwMinor = 5})
            OpenAndProgram(Main().smnu_Domino, "DFCP MAIN CONTROLLER", "dfcp15.hex")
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
        Using New StandIn(New clsBoard With {.Family = "pic32", .ModuleID = &HDF, .IdentText = "WEBS", .SText = "WEBS"})
            OpenAndProgram(Main().smnu_Domino, "WEBS", "webs16.hex")
            Dim w = BootTools.My.MyProject.Forms.frm_UpdatePIC32_NORRORIX
            w.btnActivate.PerformClick()
            w.btnProgram.PerformClick()
            Assert.Equal("Device mismatch.", w.lblStatus.Text)
            Assert.Equal(New Byte() {&HFF, &HFF, &HFF, &HFF}, ReadBack("M"c, &H2000, 4))
            w.Close()
        End Using
    End Sub
End Class
