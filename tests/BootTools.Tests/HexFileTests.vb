Imports System.IO
Imports BootTools
Imports Xunit

''' <summary>
''' File > Open, New, the recent files and the memory grids, through the main window's own menu
''' items. UserRun's timer answers the open dialog with a file of data\ (or cancels it) and closes each
''' message box, keeping its text. Each test starts the main window and ends by closing it.
''' </summary>
Public Class HexFileTests

    ''' <summary>File > Open... with Name chosen in the dialog (Nothing: Cancel).</summary>
    Private Shared Sub OpenWithMenu(ByVal Name As String)
        FileToOpen = If(Name Is Nothing, Nothing, Data(Name))
        Answer(Sub() Main().smnu_Open.PerformClick())
    End Sub

    Private Shared Sub NewWithMenu()
        Answer(Sub() Main().smnu_New.PerformClick())
    End Sub

    ''' <summary>The address box over the flash grid: Address typed, then Enter.</summary>
    Private Shared Sub GoToAddress(ByVal Address As String)
        Main().txt_Address.Text = Address
        GetType(frm_BootTools).GetMethod("Txt_Address_KeyPress", Flags).Invoke(Main(), {Main().txt_Address, New KeyPressEventArgs(ChrW(Keys.Enter))})
    End Sub

    Private Shared Function Cell(ByVal Col As Integer, ByVal Row As Integer) As String
        Return CStr(Main().dgv_FlashMemory.Item(Col, Row).Value)
    End Function

    Private Shared Function RowHeader(ByVal Row As Integer) As String
        Return CStr(Main().dgv_FlashMemory.Rows(Row).HeaderCell.Value)
    End Function

    <Fact>
    Public Sub OpenShowsTheFileInTheGrid()
        OpenWithMenu("df4i30.hex")
        Assert.Empty(Messages)
        Assert.True(File_Open)
        Assert.EndsWith(" - " & Data("df4i30.hex"), Main().Text)
        ' PIC16 words: bytes 8A 01 at byte 8 are word 4; the type-04 record leaves word 0 blank.
        Assert.Equal("018A", Cell(4, 0))
        Assert.Equal("3FFF", Cell(0, 0))
        Assert.Equal("PIC16F872", Main().tss_PicSelected.Text)
    End Sub

    <Fact>
    Public Sub EachFamilyShowsItsBytesAtTheirAddresses()
        PickModule(Main().smnu_Domino, "DFTOUCH")             ' PIC18: byte addresses, type-04 upper word 0001
        EndOfLineTestMode = True            ' /ENDOFLINETEST: EEPROM at F00000, fuses at 300000
        OpenWithMenu("DFTOUCH10.hex")
        Assert.Empty(Messages)
        GoToAddress("600")
        Assert.Equal("00600", RowHeader(0))
        Assert.Equal("2211", Cell(0, 0))
        Assert.Equal({"F00000", "DE", "AD"}, {Main().dgv_EEpromMemory.Rows(0).HeaderCell.Value, Main().dgv_EEpromMemory.Item(0, 0).Value, Main().dgv_EEpromMemory.Item(1, 0).Value})
        Assert.Equal({"300000", "01"}, {Main().dgv_FuseMemory.Item(0, 0).Value, Main().dgv_FuseMemory.Item(1, 0).Value})

        PickModule(Main().smnu_Domino, "DFCP4 MAIN CONTROLLER")   ' PIC24: 2 addresses and 4 bytes an instruction
        OpenWithMenu("Dfcp410.hex")
        Assert.Empty(Messages)
        GoToAddress("1000")
        Assert.Equal("01000", RowHeader(0))
        Assert.Equal("030201", Cell(0, 0))
        Assert.Equal("060504", Cell(1, 0))

        PickModule(Main().smnu_Domino, "WEBS")                ' PIC32: 1D00_0000 is offset 0
        OpenWithMenu("webs10.hex")
        Assert.Empty(Messages)
        GoToAddress("1D002000")
        Assert.Equal("1D00_2000", RowHeader(0))
        Assert.Equal("44332211", Cell(0, 0))
        Assert.EndsWith(Data("webs10.hex"), Main().Text)
    End Sub

    <Fact>
    Public Sub OpenThenCancelKeepsTheOpenFile()
        OpenWithMenu("df4i30.hex")
        OpenWithMenu(Nothing)
        Assert.True(File_Open)
        Assert.EndsWith(Data("df4i30.hex"), Main().Text)
        Assert.Equal(CByte(&H8A), FlashMemory(8))
    End Sub

    <Fact>
    Public Sub NewAfterTheSecondProcessorVariantSelectsTheFirstModule()
        OpenWithMenu("df4i80.hex")          ' right after the start
        Assert.Empty(Messages)
        Assert.Equal("PIC16F886", Main().tss_PicSelected.Text)
        Assert.Equal("018A", Cell(4, 0))
        NewWithMenu()
        Assert.False(File_Open)
        Assert.Equal("PIC16F872", Main().tss_PicSelected.Text)
        Assert.Equal("DF4I", Main().tss_ModuleSelected.Text)
        Assert.Equal("3FFF", Cell(4, 0))
    End Sub

    <Fact>
    Public Sub RecentFileIsKeptAcrossARestartAndOpens()
        OpenWithMenu("df4i30.hex")
        Main().Close()                      ' writes BootTools.ini
        Dim Item = Main().smnu_PathFile(0)  ' a new main window reads it
        Assert.True(Item.Available)
        Assert.Equal(Data("df4i30.hex"), PathFileName(0))
        Assert.EndsWith("df4i30.hex", Item.Text)
        Answer(Sub() Item.PerformClick())
        Assert.Empty(Messages)
        Assert.True(File_Open)
        Assert.Equal("018A", Cell(4, 0))
    End Sub

    <Fact>
    Public Sub RecentListSkipsAMissingFileAndRefusesAWrongOne()
        File.WriteAllLines(Path.Combine(Application.StartupPath, "BootTools.ini"), {"FAST_FILE_PATH1=" & Data("gone30.hex"), "FAST_FILE_PATH2=" & Data("df4i31.hex"), "FAST_FILE_PATH3=" & Data("df4i30.hex")})
        Assert.True(Main().smnu_PathFile(1).Available)
        Assert.Equal({Data("df4i31.hex"), Data("df4i30.hex"), Nothing, Nothing}, PathFileName)
        Answer(Sub() Main().smnu_PathFile(0).PerformClick())
        Assert.Equal({String_Errors(6)}, Messages)
        Assert.False(File_Open)
        UpdateGridFlash()                   ' the image before the click is back
        Assert.Equal("3FFF", Cell(4, 0))
    End Sub

    <Fact>
    Public Sub FwCodeInTheFileNamePicksTheProcessorVariant()
        Main()
        Assert.True(CheckFwRevVsPicType("df4i3F.hex"))
        Assert.Equal(0, PicPointerArray)
        Assert.True(CheckFwRevVsPicType("DF4I80.HEX"))
        Assert.Equal(1, PicPointerArray)
        Assert.Equal("PIC16F886", Main().tss_PicSelected.Text)
        Assert.False(CheckFwRevVsPicType("df4i40.hex"))     ' upper bounds are excluded
        Assert.False(CheckFwRevVsPicType("df4i2F.hex"))
    End Sub

    <Fact>
    Public Sub ParserReadsDataEndAndExtendedLinearRecordsAndRefusesSegmentRecords()
        PickModule(Main().smnu_Domino, "DFTOUCH")
        FullPath = Data("DFTOUCH11.hex")
        Assert.True(OpenHexFileFlash())
        Assert.Equal(New Byte() {&H11, &H22, &HFF}, {FlashMemory(&H600), FlashMemory(&H601), FlashMemory(&H602)})
        Assert.Equal(New Byte() {&H3C, &HC3, &H55, &HAA}, {FlashMemory(&H1FFFC), FlashMemory(&H1FFFD), FlashMemory(&H1FFFE), FlashMemory(&H1FFFF)})
        Assert.Equal(New Byte() {&HFF, &HFF}, {FlashMemory(0), FlashMemory(1)})      ' 04 records are not data
        Assert.Equal(CByte(&HFF), FlashMemory(&H700))                            ' nothing after the 01 record

        FullPath = Data("DFTOUCH12.hex")
        Answer(Sub() Assert.False(OpenHexFileFlash()))
        Assert.Equal({String_Errors(4)}, Messages)
    End Sub

    <Fact>
    Public Sub WrongNameBadLineAndWrongIdAreRefusedWithTheirMessages()
        OpenWithMenu("DFTOUCH10.hex")
        Assert.Equal({String_Errors(6) & vbCrLf & String_Errors(8) & "DFTOUCH10.hex" & vbCrLf & String_Errors(9) & "df4iXX.HEX"}, Messages)
        OpenWithMenu("df4i32.hex")
        Assert.Equal({String_Errors(2)}, Messages)
        OpenWithMenu("x.hex")                                 ' too short for a name and a code
        Assert.Equal({String_Errors(6) & vbCrLf & String_Errors(8) & "x.hex" & vbCrLf & String_Errors(9) & "df4iXX.HEX"}, Messages)
        OpenWithMenu("df4iXY.hex")                            ' no hex code
        Assert.Equal({String_Errors(27)}, Messages)
        OpenWithMenu("df4i31.hex")
        Assert.Equal({String_Errors(6)}, Messages)
        Assert.False(File_Open)
        Assert.DoesNotContain("df4i3", Main().Text)

        PickModule(Main().smnu_Domino, "DFCP4 MAIN CONTROLLER")
        OpenWithMenu("Dfcp411.hex")
        Assert.Equal({String_Errors(6)}, Messages)
        Assert.False(File_Open)
        Assert.DoesNotContain("Dfcp411", Main().Text)

        PickModule(Main().smnu_Domino, "DFTOUCH")             ' /ENDOFLINETEST: the refused file's EEPROM is not read
        EndOfLineTestMode = True
        OpenWithMenu("DFTOUCH10.hex")
        OpenWithMenu("DFTOUCH13.hex")
        Assert.Equal({String_Errors(6)}, Messages)
        Assert.Equal(New Byte() {&HDE, &HAD}, {EepromMemory(0), EepromMemory(1)})
    End Sub

End Class
