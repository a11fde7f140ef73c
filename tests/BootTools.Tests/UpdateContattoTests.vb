Imports BootTools
Imports StandInBoard
Imports Xunit

''' <summary>
''' Update the firmware of a field module as a user does it: Module menu, File > Open, Communication
''' > Program, the driver dialog to the stand-in board (UserRun.vb), then the update window's buttons.
''' The stand-in's memory is read back through the driver.
''' </summary>
Public Class UpdateContattoTests
    ''' <summary>Clicks the button and returns the window's status text.</summary>
    Private Shared Function Click(ByVal b As Button) As String
        Answer(Sub() b.PerformClick())
        Return b.FindForm().Controls.Find("lblStatus", True)(0).Text
    End Function

    <Fact>
    Public Sub ProgramWritesThePIC16FieldModuleThroughTheBusFrames()
        ' MODCL (PIC16F876, ID &HF3) at bus address 5, firmware 1.0; the file's last word, 8, opens a new block
        Using New StandIn(New clsBoard With {.Family = "pic16", .ModuleID = &HF3, .BusAddress = 5, .IdentText = "MODCL"})
            OpenAndProgram(Main().smnu_Contatto, "MODCL", "modcl5C.hex")
            Dim Ui = BootTools.My.MyProject.Forms.frm_UpdateContatto_NORRORIX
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
        End Using
    End Sub

    <Fact>
    Public Sub ProgramWritesTheDFTouch()
        Using New StandIn(New clsBoard With {.Family = "pic18", .ModuleID = 111, .IdentText = "DFTOUCH"})
            OpenAndProgram(Main().smnu_Domino, "DFTOUCH", "DFTOUCH5C.hex")
            Dim Ui = BootTools.My.MyProject.Forms.frm_UpdateDomino_DXP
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
        End Using
    End Sub

    <Fact>
    Public Sub ActivateRefusesAnotherModuleOrNoAnswer()
        ' MODWRX selected, a module with ID &H12 at its address: ID and Activate refuse it
        Using b As New StandIn(New clsBoard With {.Family = "pic18", .ModuleID = &H12, .BusAddress = 1, .IdentText = "MODWRX"})
            OpenAndProgram(Main().smnu_Contatto, "MODWRX", "MODWRX1C.hex")
            Dim Ui = BootTools.My.MyProject.Forms.frm_UpdateContatto_NORRORIX
            Assert.Equal(String_Errors(24) & "1", Click(Ui.btnId))
            Assert.Equal(String_Warnings(13) & "0112 - 0x0011" & String_Warnings(38), Click(Ui.btnActivate))
            ' Not in boot mode: the first write is refused and the log line says so
            Click(Ui.btnProgram)
            Assert.EndsWith(String_Warnings(44), LastLogLine().Split("*"c)(0).TrimEnd())
            ' The module goes silent
            b.Dispose()
            Assert.Equal(String_Warnings(37), Click(Ui.btnId))
        End Using
    End Sub
End Class
