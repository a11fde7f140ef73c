Imports BootTools
Imports StandInBoard
Imports Xunit

''' <summary>
''' Firmware update of a Domino DXP bus module and of a DFPRO, as a user runs it: module, File > Open,
''' Communication > Program, the DXPDriver dialog over TCP to the stand-in (UserRun.vb), then ID and
''' Program in the update window.
''' </summary>
Public Class UpdateDominoDxpTests

    ''' <summary>ID, Program, then the log's newest line.</summary>
    Private Shared Function IdAndProgram(ByVal f As frm_UpdateDomino_DXP, ByVal sIdStatus As String) As String
        f.btnId.PerformClick()
        Assert.Equal(sIdStatus, f.lblStatus.Text)
        f.btnProgram.PerformClick()
        Assert.Equal(sIdStatus, f.lblStatus.Text)          ' the restarted module answered ID
        Return LastLogLine()
    End Function

    <Fact>
    Public Sub BusModuleIsWrittenWordByWordAndAnswersAgain()
        Dim b As New clsBoard With {.DXPKind = "DFRS", .DXPVersion = &H23, .Family = "pic16", .ModuleID = &H41,
                                    .BusAddress = 1, .FwMajor = 3, .FwMinor = 5, .ActCode = &H333355AAUI}
        Using New StandIn(b)
            OpenAndProgram(Main().smnu_Domino, "DF4I", "df4i35.hex")
            Dim f = BootTools.My.MyProject.Forms.frm_UpdateDomino_DXP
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
        End Using
    End Sub

    <Fact>
    Public Sub DFPROIsWrittenIn64ByteBlocksAndAnswersAgain()
        Dim b As New clsBoard With {.DXPKind = "DFPRO", .DXPVersion = &H10, .Family = "pic18", .ModuleID = &H8F,
                                    .ActCode = &HAA5555AAUI, .RstCode = &H55AAAA55UI}
        b.EEPROM(&HF00006) = 0 : b.EEPROM(&HF00007) = &H50     ' not calibrated (version 1.0 checks it)
        Using New StandIn(b)
            OpenAndProgram(Main().smnu_Domino, "DFPRO", "dfpro15.hex")
            Dim f = BootTools.My.MyProject.Forms.frm_UpdateDomino_DXP
            Dim sLog = IdAndProgram(f, "DFPRO - Fw Ver. 1.0")
            For a As Integer = &H600 To &H63F : Assert.Equal(FlashMemory(a), b.Flash(a)) : Next
            For a As Integer = &H1FFC0 To &H1FFFF : Assert.Equal(FlashMemory(a), b.Flash(a)) : Next
            Assert.Equal(CByte(&HA1), b.Flash(&H600))
            Assert.False(b.BootMode)
            Assert.Equal(New Byte() {&H45, &H73}, {b.EEPROM(&HF00006), b.EEPROM(&HF00007)})
            Assert.Contains("DFPRO (Prev. FW Ver. 1.0) ---> (New FW Ver. 1.0)", sLog)
            Assert.Contains(String_Warnings(43) & " *****", sLog)
        End Using
    End Sub

End Class
