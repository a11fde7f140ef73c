' Loads Intel HEX files into three byte images, FlashMemory, EepromMemory and FuseMemory, checks
' that the loaded flash belongs to the selected module and chip, and shows the images as hex
' tables in the grids of frm_BootTools. Every method branches on
' SelectedMod.PIC_Structure(PicPointerArray).PIC_Code by range: below &H200, below &H300, below
' &H900, or above. That branch fixes how many bytes make one word, how addresses are scaled and
' how grid cells are laid out. The images are sized from the largest Flash_Size, Eeprom_Size and
' Fuse_Size found in both module tables, not from the selected chip. Control runs from OpenFile
' through the optional file-name check in CheckFwRevVsPicType to OpenFileStep2, which parses
' flash, validates it with CheckFileID and refreshes the grid, then parses EEPROM and fuses only
' in EndOfLineTestMode; the flash parser leaves StartAdd, StopAdd and LastAdd for CheckFileID, and
' failed checks restore the images from their mirror arrays.
Imports System.IO

Module mod_HexConverter

    ''' <summary>
    ''' Each parser reads the record type from characters 8 and 9 of a line and matches it against
    ''' these values. A type-2 record rejects the whole file, type 1 stops reading, and any type not
    ''' listed here falls through the Select Case and is skipped.
    ''' </summary>
    Public Const DATA_RECORD As Integer = 0 '//Data Record:     RECTYP=0, OFFSET and DATA A
    Public Const END_OF_FILE As Integer = 1 '//End of File Record： RECTYP=1, AND NO DATA
    Public Const SEGMENT_ADD_RECORD As Integer = 2 '//Extended Segment Address Record:  RECTYP=2, AND DATA=Segment Base Address
    Public Const LINEAR_ADD_RECORD As Integer = 4 '//Extended Linear Address Record：   RECTYP=4, AND DATA=Upper 16 bits. (bits 16-3l) of the Linear Base Address (LBA)

    Public Const MAX_PIC_SWITCH As Byte = 20

    ''' <summary>
    ''' Sizes the flash image from all chips of Domino_Structure and Contatto_Structure rather than
    ''' from the selected chip.
    ''' </summary>
    Public Function CreateFlashMemoryArray() As Boolean
        Dim Aus As Boolean
        Dim MaxFlash As UInt32 = 0
        ' Scans every chip of Domino_Structure and then Contatto_Structure. Neither table may be
        ' Nothing, because UBound throws on a Nothing array.
        For IndexCount As Integer = 0 To UBound(Domino_Structure.PIC_Structure)
            If MaxFlash < Domino_Structure.PIC_Structure(IndexCount).Flash_Size Then
                MaxFlash = Domino_Structure.PIC_Structure(IndexCount).Flash_Size
            End If
        Next
        For IndexCount As Integer = 0 To UBound(Contatto_Structure.PIC_Structure)
            If MaxFlash < Contatto_Structure.PIC_Structure(IndexCount).Flash_Size Then
                MaxFlash = Contatto_Structure.PIC_Structure(IndexCount).Flash_Size
            End If
        Next
        ' The factor two turns the largest Flash_Size into a byte count, so Flash_Size &H4000
        ' gives EraseFlashMemory(&H8000). Flash_Size is UInt32, so CInt throws OverflowException
        ' if the doubled size passes Integer.MaxValue.
        EraseFlashMemory(CInt(MaxFlash * 2))
        Return Aus
    End Function

    ''' <summary>
    ''' ReDim with upper bound MaxLenght makes MaxLenght + 1 bytes and discards earlier contents, so
    ''' any image loaded before is lost. The fill pattern comes from the selected chip even though
    ''' the size comes from all chips, so SelectedMod and PicPointerArray must be set before the
    ''' call.
    ''' </summary>
    Public Function EraseFlashMemory(ByVal MaxLenght As Integer) As Boolean
        Dim Aus As Boolean
        Dim I As Integer

        ReDim FlashMemory(MaxLenght)
        For I = LBound(FlashMemory) To UBound(FlashMemory)
            ' Chips below &H200 keep each word in two bytes, low byte first. &HFF at even indexes
            ' and &H3F at odd ones make every word read &H3FFF, a value with its 14 low bits set.
            ' Every other family gets &HFF in every byte.
            If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then 'PIC16F7xx
                If (I Mod 2 = 0) Then
                    FlashMemory(I) = &HFF
                Else
                    FlashMemory(I) = &H3F
                End If
            Else 'PIC18 - dsPIC30 - PIC32mx
                FlashMemory(I) = &HFF
            End If
        Next

        Return Aus
    End Function

    ''' <summary>
    ''' Uses the same two-table scan as CreateFlashMemoryArray, over Eeprom_Size.
    ''' </summary>
    Public Function CreateEepromMemoryArray() As Boolean
        Dim Aus As Boolean
        Dim MaxEeprom As UInt32 = 0
        For IndexCount As Integer = 0 To UBound(Domino_Structure.PIC_Structure)
            If MaxEeprom < Domino_Structure.PIC_Structure(IndexCount).Eeprom_Size Then
                MaxEeprom = Domino_Structure.PIC_Structure(IndexCount).Eeprom_Size
            End If
        Next
        For IndexCount As Integer = 0 To UBound(Contatto_Structure.PIC_Structure)
            If MaxEeprom < Contatto_Structure.PIC_Structure(IndexCount).Eeprom_Size Then
                MaxEeprom = Contatto_Structure.PIC_Structure(IndexCount).Eeprom_Size
            End If
        Next
        ' Four bytes are reserved per unit, so a largest Eeprom_Size of &H100 gives
        ' EraseEepromMemory(&H400), an array indexed 0 to &H400.
        EraseEepromMemory(CInt(MaxEeprom * 4))
        Return Aus
    End Function

    ''' <summary>
    ''' Reallocates and sets every byte to &amp;HFF for all chip families, so whatever the EEPROM
    ''' image held before is gone.
    ''' </summary>
    Public Function EraseEepromMemory(ByVal MaxLenght As Integer) As Boolean
        Dim Aus As Boolean
        Dim I As Integer

        ReDim EepromMemory(MaxLenght)
        For I = LBound(EepromMemory) To UBound(EepromMemory)
            EepromMemory(I) = &HFF
        Next

        Return Aus
    End Function

    ''' <summary>
    ''' Sizes the fuse image the same way, from the largest Fuse_Size of both tables.
    ''' </summary>
    Public Function CreateFuseMemoryArray() As Boolean
        Dim Aus As Boolean
        Dim MaxFuse As UInt32 = 0
        For IndexCount As Integer = 0 To UBound(Domino_Structure.PIC_Structure)
            If MaxFuse < Domino_Structure.PIC_Structure(IndexCount).Fuse_Size Then
                MaxFuse = Domino_Structure.PIC_Structure(IndexCount).Fuse_Size
            End If
        Next
        For IndexCount As Integer = 0 To UBound(Contatto_Structure.PIC_Structure)
            If MaxFuse < Contatto_Structure.PIC_Structure(IndexCount).Fuse_Size Then
                MaxFuse = Contatto_Structure.PIC_Structure(IndexCount).Fuse_Size
            End If
        Next
        ' Four bytes per unit: a largest Fuse_Size of 14 gives EraseFuseMemory(56), an array
        ' indexed 0 to 56.
        EraseFuseMemory(CInt(MaxFuse * 4))
        Return Aus

    End Function

    ''' <summary>
    ''' Fills every byte with &amp;HFF whatever the chip family, unlike EraseFlashMemory.
    ''' </summary>
    Public Function EraseFuseMemory(ByVal MaxLenght As Integer) As Boolean
        Dim Aus As Boolean
        Dim I As Integer

        ReDim FuseMemory(MaxLenght)
        For I = LBound(FuseMemory) To UBound(FuseMemory)
            FuseMemory(I) = &HFF
        Next

        Return Aus
    End Function

    ''' <summary>
    ''' Fills the 16-row flash grid starting at FirstAddFlash. FirstAddFlash counts words for chips
    ''' below &amp;H200 and address units for the dsPIC/PIC24 range, and the code doubles it to get
    ''' a byte index. For PIC18 and PIC32 it is already a byte index. Every index is ANDed with
    ''' Flash_AddMask or Flash_AddMask*2 before FlashMemory is read, and each cell shows the bytes
    ''' of one word highest byte first.
    ''' </summary>
    Public Function UpdateGridFlash() As Boolean

        Dim Aus As Boolean
        Dim bTemp1 As Byte, bTemp2 As Byte, bTemp3 As Byte, bTemp4 As Byte
        Dim lAddress As Integer
        Dim PaddingTemp As New System.Windows.Forms.Padding(0, 3, 0, 3)

        With frm_BootTools.dgv_FlashMemory
            ' Sixteen rows are always shown. The dsPIC/PIC24 and PIC32 branches fill only columns
            ' 0 to 7 whatever ColumnCount is.
            .RowCount = 16
            .RowHeadersDefaultCellStyle.Padding = PaddingTemp
            If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
                For lCol As Integer = 0 To .ColumnCount - 1
                    .Columns(lCol).HeaderCell.Value = RightStr("00" & Hex(lCol), 2)
                Next
                For lRow As Integer = 0 To .RowCount - 1
                    ' The row header is the word address of the row's first cell, eight words per
                    ' row. FirstAddFlash &H100 gives headers &H100, &H108, &H110 and so on, in
                    ' five hex digits after masking with Flash_AddMask*2.
                    .Rows(lRow).HeaderCell.Value = RightStr("00000" & Hex((FirstAddFlash + lRow * 8) And (SelectedMod.PIC_Structure(PicPointerArray).Flash_AddMask * 2)), 5)
                Next
                For lRow As Integer = 0 To .RowCount - 1
                    For lCol As Integer = 0 To .ColumnCount - 1
                        ' Byte index = twice the word address, 16 bytes per row and 2 per column.
                        ' FirstAddFlash &H100, row 2, column 3 gives &H200 + 32 + 6 = &H226, which
                        ' is word &H113. The mask is doubled here because it is applied to a byte
                        ' index.
                        lAddress = ((2 * FirstAddFlash + lRow * 16 + 2 * lCol) And (SelectedMod.PIC_Structure(PicPointerArray).Flash_AddMask * 2))
                        bTemp1 = FlashMemory(lAddress + 0)
                        bTemp2 = FlashMemory(lAddress + 1)
                        ' Shows the odd byte first so the little-endian pair reads as one word:
                        ' bytes &HFF then &H3F display as "3FFF".
                        .Item(lCol, lRow).Value = RightStr("00" & Hex(bTemp2), 2) & RightStr("00" & Hex(bTemp1), 2)
                    Next
                Next

            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then 'PIC18
                ' PIC18 addresses are byte addresses, so column headers count 0, 2, 4 and so on,
                ' and FirstAddFlash is used without doubling.
                For lCol As Integer = 0 To .ColumnCount - 1
                    .Columns(lCol).HeaderCell.Value = RightStr("00" & Hex(2 * lCol), 2)
                Next
                For lRow As Integer = 0 To .RowCount - 1
                    ' Each row starts 16 bytes after the one above: FirstAddFlash &H800 gives
                    ' headers &H800, &H810, &H820.
                    .Rows(lRow).HeaderCell.Value = RightStr("00000" & Hex((FirstAddFlash + lRow * 16) And (SelectedMod.PIC_Structure(PicPointerArray).Flash_AddMask)), 5)
                Next
                For lRow As Integer = 0 To .RowCount - 1
                    For lCol As Integer = 0 To .ColumnCount - 1
                        ' The cell takes the 16-bit word at byte FirstAddFlash + 16*row + 2*col,
                        ' masked with Flash_AddMask itself rather than its double.
                        lAddress = ((FirstAddFlash + lRow * 16 + 2 * lCol) And (SelectedMod.PIC_Structure(PicPointerArray).Flash_AddMask))
                        bTemp1 = FlashMemory(lAddress + 0)
                        bTemp2 = FlashMemory(lAddress + 1)
                        .Item(lCol, lRow).Value = RightStr("00" & Hex(bTemp2), 2) & RightStr("00" & Hex(bTemp1), 2)
                    Next
                Next
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then 'dsPIC30 - PIC24
                ' Column headers step by 2 address units per instruction. The row headers are set
                ' inside the column loop, so each row header is written once per column with the
                ' same value.
                For lCol As Integer = 0 To .ColumnCount - 1
                    .Columns(lCol).HeaderCell.Value = RightStr("00" & Hex(2 * lCol), 2)
                    For lRow As Integer = 0 To .RowCount - 1
                        ' Row header = FirstAddFlash + 16*row, masked with Flash_AddMask*2: eight
                        ' instructions of two address units per row.
                        .Rows(lRow).HeaderCell.Value = RightStr("00000" & Hex(((FirstAddFlash + lRow * 16) And (SelectedMod.PIC_Structure(PicPointerArray).Flash_AddMask * 2))), 5)
                    Next
                Next
                For lRow As Integer = 0 To .RowCount - 1
                    For lCol As Integer = 0 To 7
                        ' Each instruction takes four bytes of the image, so the byte index is
                        ' 2*FirstAddFlash + 32*row + 4*col. FirstAddFlash &H200, row 1, column 2
                        ' gives &H400 + 32 + 8 = &H428, twice the address &H214 that lies two
                        ' columns right of header &H210.
                        lAddress = ((2 * FirstAddFlash + lRow * 32 + 4 * lCol) And (SelectedMod.PIC_Structure(PicPointerArray).Flash_AddMask * 2))
                        bTemp1 = FlashMemory(lAddress + 0)
                        bTemp2 = FlashMemory(lAddress + 1)
                        bTemp3 = FlashMemory(lAddress + 2)
                        ' Only three of the four bytes appear, highest first. The byte at lAddress
                        ' + 3 is not read here.
                        .Item(lCol, lRow).Value = RightStr("00" & Hex(bTemp3), 2) & RightStr("00" & Hex(bTemp2), 2) & RightStr("00" & Hex(bTemp1), 2)
                    Next
                Next
            Else 'PIC32mx
                ' PIC32 uses byte addresses with four bytes per word, so column headers run 0, 4,
                ' 8 and so on.
                For lCol As Integer = 0 To .ColumnCount - 1
                    .Columns(lCol).HeaderCell.Value = RightStr("00" & Hex(4 * lCol), 2)
                    For lRow As Integer = 0 To .RowCount - 1
                        ' The header is the masked image offset shown as a 32-bit address, with
                        ' &H1D00 added to its upper 16 bits and an underscore between the halves.
                        ' An offset of &H12340 that the mask leaves unchanged gives "1D01_2340".
                        ' This adds back the &H1D000000 that OpenHexFileFlash subtracts from PIC32
                        ' linear addresses.
                        .Rows(lRow).HeaderCell.Value = RightStr("0000" & Hex(((FirstAddFlash + lRow * 32) And SelectedMod.PIC_Structure(PicPointerArray).Flash_AddMask) \ 65536 + &H1D00), 4) & "_" & RightStr("0000" & Hex(((FirstAddFlash + lRow * 32) And SelectedMod.PIC_Structure(PicPointerArray).Flash_AddMask) Mod 65536), 4)
                    Next
                Next
                For lRow As Integer = 0 To .RowCount - 1
                    For lCol As Integer = 0 To 7
                        ' Byte index = FirstAddFlash + 32*row + 4*col, masked, so eight columns of
                        ' four bytes fill each 32-byte row.
                        lAddress = ((FirstAddFlash + lRow * 32 + 4 * lCol) And SelectedMod.PIC_Structure(PicPointerArray).Flash_AddMask)
                        bTemp1 = FlashMemory(lAddress + 0)
                        bTemp2 = FlashMemory(lAddress + 1)
                        bTemp3 = FlashMemory(lAddress + 2)
                        bTemp4 = FlashMemory(lAddress + 3)
                        ' The four bytes are stored little-endian and shown highest first: bytes
                        ' 78 56 34 12 read "12345678".
                        .Item(lCol, lRow).Value = RightStr("00" & Hex(bTemp4), 2) & RightStr("00" & Hex(bTemp3), 2) & RightStr("00" & Hex(bTemp2), 2) & RightStr("00" & Hex(bTemp1), 2)
                    Next
                Next
            End If
            .Invalidate() ' Mono repaints only the changed cells, not their row headers
        End With
        Return Aus

    End Function

    ''' <summary>
    ''' Fills the EEPROM grid with one image byte per cell and column headers 0, 1, 2 and so on for
    ''' every family. RowCount is Eeprom_Size divided by 16 or 64 with "/" and CInt, so a size that
    ''' does not divide evenly rounds to the nearest value, ties to even, instead of truncating.
    ''' </summary>
    Public Function UpdateGridEEPROM() As Boolean

        Dim Aus As Boolean
        Dim lAddress As Integer
        Dim lCol As Integer, lRow As Integer
        Dim PaddingTemp As New System.Windows.Forms.Padding(0, 3, 0, 3)

        With frm_BootTools.dgv_EEpromMemory
            For lCol = 0 To .ColumnCount - 1
                .Columns(lCol).HeaderCell.Value = RightStr("00" & Hex(lCol), 2)
            Next
            If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then 'PIC16F7xx
                .RowCount = CInt(SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size / 16)
                .RowHeadersDefaultCellStyle.Padding = PaddingTemp
                For lRow = 0 To .RowCount - 1
                    ' The header adds Eeprom_Start to the offset: Eeprom_Start &H2100,
                    ' FirstAddEEprom 0 and row 1 give "2110".
                    .Rows(lRow).HeaderCell.Value = RightStr("0000" & Hex(SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start + FirstAddEEprom + lRow * 16), 4)
                Next
                For lRow = 0 To .RowCount - 1
                    For lCol = 0 To .ColumnCount - 1
                        ' The image holds two bytes per EEPROM location for these chips. Each cell
                        ' reads the even index 2*FirstAddEEprom + 32*row + 2*col, and the odd byte
                        ' is not shown. For example, row 1, column 3 with FirstAddEEprom 0 reads
                        ' index 38.
                        lAddress = (2 * FirstAddEEprom + lRow * 32 + 2 * lCol)
                        .Item(lCol, lRow).Value = RightStr("00" & Hex(EepromMemory(lAddress)), 2)
                    Next
                Next
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then 'PIC18
                .RowCount = CInt(SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size / 16)
                .RowHeadersDefaultCellStyle.Padding = PaddingTemp
                For lRow = 0 To .RowCount - 1
                    .Rows(lRow).HeaderCell.Value = RightStr("000000" & Hex(SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start + FirstAddEEprom + lRow * 16), 6)
                Next
                For lRow = 0 To .RowCount - 1
                    For lCol = 0 To .ColumnCount - 1
                        ' PIC18 EEPROM is packed one byte per cell at FirstAddEEprom + 16*row +
                        ' col, with six-digit headers.
                        lAddress = (FirstAddEEprom + lRow * 16 + lCol)
                        .Item(lCol, lRow).Value = RightStr("00" & Hex(EepromMemory(lAddress)), 2)
                    Next
                Next
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then 'dsPIC30 - PIC24
                ' Rows = Eeprom_Size / 64, while each row header still advances by 16.
                .RowCount = CInt(SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size / 64)
                .RowHeadersDefaultCellStyle.Padding = PaddingTemp
                For lRow = 0 To .RowCount - 1
                    .Rows(lRow).HeaderCell.Value = RightStr("000000" & Hex(SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start + FirstAddEEprom + lRow * 16), 6)
                Next
                For lRow = 0 To .RowCount - 1
                    For lCol = 0 To .ColumnCount - 1
                        ' The base uses doubled FirstAddEEprom and 32 bytes per row. Because lCol
                        ' is even here, the base moves 4 bytes for each pair of cells.
                        lAddress = (FirstAddEEprom * 2 + lRow * 32 + 2 * lCol)
                        .Item(lCol, lRow).Value = RightStr("00" & Hex(EepromMemory(lAddress + 0)), 2)
                        ' VB keeps changes made to a For variable inside the loop body, so lCol
                        ' advances by 2 per pass. At lCol 0, cells 0 and 1 get bytes 0 and 1. At
                        ' lCol 2, cells 2 and 3 get bytes 4 and 5. Bytes 2 and 3 of every four are
                        ' never shown.
                        lCol += 1
                        .Item(lCol, lRow).Value = RightStr("00" & Hex(EepromMemory(lAddress + 1)), 2)
                    Next
                Next
            Else 'PIC32mx
                ' PIC32 EEPROM rows = Eeprom_Size / 64, headers stepping by 16.
                .RowCount = CInt(SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size / 64)
                .RowHeadersDefaultCellStyle.Padding = PaddingTemp
                For lRow = 0 To .RowCount - 1
                    .Rows(lRow).HeaderCell.Value = RightStr("000000" & Hex(SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start + FirstAddEEprom + lRow * 16), 6)
                Next
                For lRow = 0 To .RowCount - 1
                    For lCol = 0 To .ColumnCount - 1
                        ' Here lAddress = base + lCol, and lCol advances four per pass through the
                        ' increments inside the loop body. Cells 0 to 3 get bytes 0 to 3, cells 4
                        ' to 7 get bytes 4 to 7, so each row shows contiguous bytes.
                        lAddress = (FirstAddEEprom + lRow * 16 + lCol)
                        .Item(lCol, lRow).Value = RightStr("00" & Hex(EepromMemory(lAddress + 0)), 2)
                        lCol += 1
                        .Item(lCol, lRow).Value = RightStr("00" & Hex(EepromMemory(lAddress + 1)), 2)
                        lCol += 1
                        .Item(lCol, lRow).Value = RightStr("00" & Hex(EepromMemory(lAddress + 2)), 2)
                        lCol += 1
                        .Item(lCol, lRow).Value = RightStr("00" & Hex(EepromMemory(lAddress + 3)), 2)
                    Next
                Next
            End If
            .Invalidate() ' Mono repaints only the changed cells, not their row headers
        End With
        Return Aus

    End Function

    ''' <summary>
    ''' Fills the three-column fuse grid: column 0 the address, column 1 the value, column 2 a
    ''' description looked up in Pic_Fuse, or "##########" when none matches. Each Pic_Fuse entry is
    ''' a two-column 2D array. Its element (0,1) names the chip, and its later rows pair an address
    ''' text with a description.
    ''' </summary>
    Public Function UpdateGridFuse() As Boolean

        Dim Aus As Boolean
        Dim bTemp1 As Byte, bTemp2 As Byte, bTemp3 As Byte, bTemp4 As Byte
        Dim lAddress As Integer
        Dim lRow As Integer
        Dim JollyDesc As String
        Dim PaddingTemp As New System.Windows.Forms.Padding(0, 3, 0, 3)
        Dim myDgv = frm_BootTools.dgv_FuseMemory

        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then    'PIC16F7xx
            ' Rows are cleared first so rows left from a previous chip, with their headers, values
            ' and descriptions, do not survive a change of RowCount.
            myDgv.Rows.Clear()
            ' Fuses of chips below &H200 are two-byte words, so Fuse_Size 8 gives four rows.
            myDgv.RowCount = SelectedMod.PIC_Structure(PicPointerArray).Fuse_Size \ 2
            myDgv.RowHeadersDefaultCellStyle.Padding = PaddingTemp
            For lRow = 0 To myDgv.RowCount - 1
                myDgv.Rows(lRow).HeaderCell.Value = CStr(lRow)
                ' Column 0 shows Fuse_Start + FirstAddFuse + row in four digits. The same string
                ' is compared with the Pic_Fuse addresses below.
                myDgv.Item(0, lRow).Value = RightStr("0000" & Hex(SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start + FirstAddFuse + lRow), 4)
                ' Two image bytes per word, low byte first: row 3 with FirstAddFuse 0 reads bytes
                ' 6 and 7.
                lAddress = (2 * FirstAddFuse + 2 * lRow)
                bTemp1 = FuseMemory(lAddress + 0)
                bTemp2 = FuseMemory(lAddress + 1)
                myDgv.Item(1, lRow).Value = RightStr("00" & Hex(bTemp2), 2) & RightStr("00" & Hex(bTemp1), 2)
                myDgv.Item(2, lRow).Value = "##########"

                ' Scans every Pic_Fuse table whose chip name equals PIC_Name, ignoring case. No
                ' loop exits early, so when several rows hold the same address the last one wins.
                For Index1 As Integer = 0 To UBound(Pic_Fuse)
                    If StrComp(Pic_Fuse(Index1).GetValue(0, 1).ToString, SelectedMod.PIC_Structure(PicPointerArray).PIC_Name, vbTextCompare) = 0 Then 'PIC Found
                        ' Length \ 2 is the row count of a two-column array. Row 0 holds the chip
                        ' name, so the scan starts at row 1.
                        For Index2 As Integer = 1 To (Pic_Fuse(Index1).Length \ 2) - 1
                            JollyDesc = Pic_Fuse(Index1).GetValue(Index2, 0).ToString
                            JollyDesc = JollyDesc.Replace("0x", "")
                            ' Removing "0x" lets "0x2007" match the grid text "2007". Case is
                            ' ignored, but the table text must have the same number of digits,
                            ' leading zeros included.
                            If StrComp(RightStr("0000" & Hex(SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start + FirstAddFuse + lRow), 4), JollyDesc, vbTextCompare) = 0 Then 'Descrizione trovata
                                myDgv.Item(2, lRow).Value = Pic_Fuse(Index1).GetValue(Index2, 1).ToString
                            End If
                        Next
                    End If
                Next
            Next
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then 'PIC18
            myDgv.Rows.Clear()
            ' PIC18 fuses are single bytes, so there is one row per unit of Fuse_Size.
            myDgv.RowCount = CInt(SelectedMod.PIC_Structure(PicPointerArray).Fuse_Size)
            myDgv.RowHeadersDefaultCellStyle.Padding = PaddingTemp
            For lRow = 0 To myDgv.RowCount - 1
                myDgv.Rows(lRow).HeaderCell.Value = CStr(lRow)
                ' Six-digit address and one byte at FirstAddFuse + row.
                myDgv.Item(0, lRow).Value = RightStr("000000" & Hex(SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start + FirstAddFuse + lRow), 6)
                lAddress = (FirstAddFuse + lRow)
                bTemp1 = FuseMemory(lAddress + 0)
                myDgv.Item(1, lRow).Value = RightStr("00" & Hex(bTemp1), 2)
                myDgv.Item(2, lRow).Value = "##########"

                For Index1 As Integer = 0 To UBound(Pic_Fuse)
                    If StrComp(Pic_Fuse(Index1).GetValue(0, 1).ToString, SelectedMod.PIC_Structure(PicPointerArray).PIC_Name, vbTextCompare) = 0 Then 'PIC Found
                        For Index2 As Integer = 1 To (Pic_Fuse(Index1).Length \ 2) - 1
                            JollyDesc = Pic_Fuse(Index1).GetValue(Index2, 0).ToString
                            JollyDesc = JollyDesc.Replace("0x", "")
                            If StrComp(RightStr("000000" & Hex(SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start + FirstAddFuse + lRow), 6), JollyDesc, vbTextCompare) = 0 Then 'Descrizione trovata
                                myDgv.Item(2, lRow).Value = Pic_Fuse(Index1).GetValue(Index2, 1).ToString
                            End If
                        Next
                    End If
                Next
            Next
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then 'dsPIC30 - PIC24
            myDgv.Rows.Clear()
            ' dsPIC/PIC24 fuses take Fuse_Size \ 2 rows.
            myDgv.RowCount = SelectedMod.PIC_Structure(PicPointerArray).Fuse_Size \ 2
            myDgv.RowHeadersDefaultCellStyle.Padding = PaddingTemp
            For lRow = 0 To myDgv.RowCount - 1
                myDgv.Rows(lRow).HeaderCell.Value = CStr(lRow)
                ' The address column ignores FirstAddFuse and steps 2 per row: Fuse_Start &HF80000
                ' and row 3 give "F80006". The value index below still includes FirstAddFuse.
                myDgv.Item(0, lRow).Value = RightStr("000000" & Hex(SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start + 2 * lRow), 6)
                ' Four image bytes per fuse, of which the low two are shown. Row 3 with
                ' FirstAddFuse 0 reads bytes 12 and 13.
                lAddress = (2 * FirstAddFuse + 4 * lRow)
                bTemp1 = FuseMemory(lAddress + 0)
                bTemp2 = FuseMemory(lAddress + 1)
                myDgv.Item(1, lRow).Value = RightStr("00" & Hex(bTemp2), 2) & RightStr("00" & Hex(bTemp1), 2)
                myDgv.Item(2, lRow).Value = "##########"

                For Index1 As Integer = 0 To UBound(Pic_Fuse)
                    If StrComp(Pic_Fuse(Index1).GetValue(0, 1).ToString, SelectedMod.PIC_Structure(PicPointerArray).PIC_Name, vbTextCompare) = 0 Then 'PIC Found
                        For Index2 As Integer = 1 To (Pic_Fuse(Index1).Length \ 2) - 1
                            JollyDesc = Pic_Fuse(Index1).GetValue(Index2, 0).ToString
                            JollyDesc = JollyDesc.Replace("0x", "")
                            If StrComp(RightStr("000000" & Hex(SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start + 2 * lRow), 6), JollyDesc, vbTextCompare) = 0 Then 'Descrizione trovata
                                myDgv.Item(2, lRow).Value = Pic_Fuse(Index1).GetValue(Index2, 1).ToString
                            End If
                        Next
                    End If
                Next
            Next
        Else 'PIC32mx
            myDgv.Rows.Clear()
            ' PIC32 fuses are 32-bit words, so there are Fuse_Size \ 4 rows, addressed Fuse_Start
            ' + 4*row in eight digits.
            myDgv.RowCount = SelectedMod.PIC_Structure(PicPointerArray).Fuse_Size \ 4
            myDgv.RowHeadersDefaultCellStyle.Padding = PaddingTemp
            For lRow = 0 To myDgv.RowCount - 1
                myDgv.Rows(lRow).HeaderCell.Value = CStr(lRow)
                myDgv.Item(0, lRow).Value = RightStr("00000000" & Hex(SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start + 4 * lRow), 8)
                ' Unlike the dsPIC/PIC24 branch, FirstAddFuse is not doubled. The four bytes are
                ' shown highest first.
                lAddress = (FirstAddFuse + 4 * lRow)
                bTemp1 = FuseMemory(lAddress + 0)
                bTemp2 = FuseMemory(lAddress + 1)
                bTemp3 = FuseMemory(lAddress + 2)
                bTemp4 = FuseMemory(lAddress + 3)
                myDgv.Item(1, lRow).Value = RightStr("00" & Hex(bTemp4), 2) & RightStr("00" & Hex(bTemp3), 2) & RightStr("00" & Hex(bTemp2), 2) & RightStr("00" & Hex(bTemp1), 2)
                myDgv.Item(2, lRow).Value = "##########"

                For Index1 As Integer = 0 To UBound(Pic_Fuse)
                    If StrComp(Pic_Fuse(Index1).GetValue(0, 1).ToString, SelectedMod.PIC_Structure(PicPointerArray).PIC_Name, vbTextCompare) = 0 Then 'PIC Found
                        For Index2 As Integer = 1 To (Pic_Fuse(Index1).Length \ 2) - 1
                            JollyDesc = Pic_Fuse(Index1).GetValue(Index2, 0).ToString
                            JollyDesc = JollyDesc.Replace("0x", "")
                            If StrComp(RightStr("00000000" & Hex(SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start + 4 * lRow), 8), JollyDesc, vbTextCompare) = 0 Then 'Descrizione trovata
                                myDgv.Item(2, lRow).Value = Pic_Fuse(Index1).GetValue(Index2, 1).ToString
                            End If
                        Next
                    End If
                Next
            Next
        End If

        Return Aus

    End Function

    ''' <summary>
    ''' Shows the open dialog, checks the file name against the selected module, then loads the
    ''' file. On a cancel or any rejection, the three memory images are restored from their mirrors before the
    ''' message is shown.
    ''' </summary>
    Public Function OpenFile() As Boolean
        Dim Aus As Boolean
        Dim FileNameTemp As String

        With frm_BootTools
            .dlg_OpenFile.Title = "Import file .Hex"
            ' The dialog opens in PathName, which is updated below each time a file is accepted by
            ' the dialog.
            .dlg_OpenFile.InitialDirectory = PathName
            .dlg_OpenFile.Filter = "Hex files (*.Hex) | *.Hex"
            .dlg_OpenFile.FilterIndex = 1
            .dlg_OpenFile.FileName = ""
            'Visualizza la finestra di scelta File
            If .dlg_OpenFile.ShowDialog() = DialogResult.OK Then
                ' FullPath, PathName and FileName change as soon as OK is pressed, before any
                ' check, so they hold the chosen name even if the load is refused.
                ' OpenHexFileFlash and the other parsers read FullPath.
                FullPath = .dlg_OpenFile.FileName
                PathName = Path.GetDirectoryName(.dlg_OpenFile.FileName)
                FileName = .dlg_OpenFile.SafeFileName
                ' With FileNameTestON off, neither the name nor the chip code is checked, and the
                ' chip selected before stays in use.
                If FileNameTestON Then
                    ' Strips the last six characters, which are the two-digit code plus the
                    ' extension, so "MODNAME3A.hex" leaves "MODNAME". The name must start with
                    ' Module_FileName, compared without regard to case. A name shorter than six
                    ' characters leaves nothing, which matches no module.
                    FileNameTemp = FileName.Remove(Math.Max(FileName.Length - 6, 0))
                    ' InStr returning 1 means the stripped name begins with Module_FileName. A
                    ' return of 0 or of a later position both reject the file.
                    If InStr(FileNameTemp, SelectedMod.Module_Structure.Module_FileName, vbTextCompare) = 1 Then
                        ' On success CheckFwRevVsPicType selects the chip coded in the name and
                        ' rebuilds the flash and EEPROM images for it, so on this path parsing
                        ' starts from freshly erased arrays.
                        If Not CheckFwRevVsPicType(FileName) Then
                            ' All three images are restored here, while CheckFileID restores only
                            ' flash and EEPROM.
                            FlashMemory = FlashMemoryMirror
                            EepromMemory = EepromMemoryMirror
                            FuseMemory = FuseMemoryMirror
                            MsgBox(String_Errors(27), vbExclamation, String_Errors(0))
                            Exit Function
                        End If
                        OpenFileStep2()
                    Else
                        FlashMemory = FlashMemoryMirror
                        EepromMemory = EepromMemoryMirror
                        FuseMemory = FuseMemoryMirror
                        ' The message shows the expected pattern, Module_FileName followed by
                        ' "XX.HEX".
                        MsgBox(String_Errors(6) & vbCrLf & String_Errors(8) & FileName & vbCrLf & String_Errors(9) & SelectedMod.Module_Structure.Module_FileName & "XX.HEX", vbExclamation, String_Errors(0))
                    End If
                Else
                    OpenFileStep2()
                End If

            Else
                ' A cancelled dialog restores the images too.
                FlashMemory = FlashMemoryMirror
                EepromMemory = EepromMemoryMirror
                FuseMemory = FuseMemoryMirror
            End If

        End With

        Return Aus
    End Function

    ''' <summary>
    ''' Loads flash and checks the IDs. In EndOfLineTestMode it also parses EEPROM and fuses of an accepted file, each
    ''' of which rereads the same file.
    ''' </summary>
    Public Function OpenFileStep2() As Boolean

        With frm_BootTools
            If OpenHexFileFlash() Then
                ' PicSwitchCounter is reset only after the flash parse succeeds and before the ID
                ' check.
                PicSwitchCounter = 0
                ' CheckFileID restores the images and shows its own message on a mismatch. The
                ' False return leaves the window title and File_Open as they were for the previous
                ' file.
                If CheckFileID() Then
                    .Text = "BootTools - Ver " & Application.ProductVersion & " - " & FullPath
                    UpdateGridFlash()
                    File_Open = True
                Else
                    Return False
                End If
            Else
                .Text = "BootTools - Ver " & Application.ProductVersion
                File_Open = False
                Return False
            End If

            ' EEPROM and fuse results only decide whether their grids are redrawn. A failure there
            ' changes neither File_Open nor the True result.
            If EndOfLineTestMode Then
                If OpenHexFileEEPROM() Then
                    UpdateGridEEPROM()
                End If
                If OpenHexFileFuse() Then
                    UpdateGridFuse()
                End If
            End If

        End With

        Return True


    End Function

    ''' <summary>
    ''' Returns True when the two-digit code in the file name falls in a range of FwRev_Vs_PicCode,
    ''' after selecting that chip and rebuilding the images and form for it.
    ''' </summary>
    Public Function CheckFwRevVsPicType(ByVal FileNameToCheck As String) As Boolean
        Dim PicServedFromFile As Byte
        Dim minPicCode As Byte
        Dim maxPicCode As Byte
        ' The flag works inverted: it starts True and is set False when a range matches.
        Dim PicFound As Boolean = True
        Dim Index1 As Byte


        ' Keeps the two hex digits in front of the four-character extension: "MODNAME3A.hex"
        ' becomes "3A.hex", then "3A", which is &H3A = 58. A shorter name or other characters
        ' there match no chip.
        Try
            FileNameToCheck = FileNameToCheck.Remove(0, FileNameToCheck.Length - 6)
            FileNameToCheck = FileNameToCheck.Remove(2, 4)
            PicServedFromFile = CType(Convert.ToInt16(FileNameToCheck, 16), Byte)
        Catch ex As Exception
            Return False
        End Try

        Index1 = 0
        Do
            ' Each entry packs a half-open range: the high byte is the first code served, the low
            ' byte the first code not served. Entry &H2040 accepts &H20 to &H3F, so &H3A = 58
            ' matches and &H40 would not.
            minPicCode = CByte(SelectedMod.Module_Structure.FwRev_Vs_PicCode(Index1) >> 8)
            maxPicCode = CByte(SelectedMod.Module_Structure.FwRev_Vs_PicCode(Index1) And &HFF)
            If PicServedFromFile >= minPicCode And PicServedFromFile < maxPicCode Then
                PicFound = False
                ' The first matching entry wins, and its index becomes PicPointerArray, the index
                ' every method here uses into PIC_Structure. It stays at this value even if the
                ' parse that follows fails.
                PicPointerArray = Index1
                Exit Do
            End If
            Index1 += 1
        Loop While Index1 < SelectedMod.Module_Structure.PIC_Code.Length
        ' Without a match, PicPointerArray and the images are left as they were.
        If PicFound Then
            CheckFwRevVsPicType = False 'Firmware cross compatibile
        Else
            'Settaggio Chip corretto
            With frm_BootTools
                .tss_ModuleSelected.Text = SelectedMod.Module_Structure.Module_Name
                .tss_PicSelected.Text = SelectedMod.PIC_Structure(PicPointerArray).PIC_Name
                .lblNameFlash.Text = SelectedMod.Module_Structure.Module_Name
                ' The form's labels and menus are updated for the chosen chip before the flash and
                ' EEPROM images are reallocated. The erase fill depends on PicPointerArray, so it
                ' must be set first. The fuse image is not rebuilt here.
                .CalcCheckFlashForPIC16F87x()
                .MenuSelectController()
                CreateFlashMemoryArray()
                CreateEepromMemoryArray()
                .RecalcMaximumFlash_vsbGrid()
                UpdateGridFlash()
            End With
            CheckFwRevVsPicType = True
        End If

    End Function

    ''' <summary>
    ''' Parses every line of FullPath into FlashMemory and tracks StartAdd, the lowest used address,
    ''' and StopAdd, the highest, later rounded up to a block end. It also tracks LastAdd, the
    ''' highest stored address, which CheckFileID compares with Flash_Size. The units are words for
    ''' chips below &amp;H200 and bytes otherwise. Format errors show a message and return False;
    ''' exceptions are logged and end with a False result too.
    ''' </summary>
    Public Function OpenHexFileFlash() As Boolean

        '******************************************************************************************
        ' This function will open and read data from the HEX file.
        '******************************************************************************************
        Dim Instruction_Length As Byte
        Dim Address_Offset As Integer
        Dim Data_Record As Byte
        Dim ExAddress As Integer
        Dim Buffer As Byte
        Dim I As Integer
        Dim K As Integer

        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then 'PIC16F7xx
            ' Start and stop are seeded at opposite ends so the loop can only lower StartAdd and
            ' raise StopAdd. Here StartAdd begins at word Flash_Size - Flash_BootSize and StopAdd
            ' at word 3.
            StartAdd = (SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - SelectedMod.PIC_Structure(PicPointerArray).Flash_BootSize)
            StopAdd = &H3
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then 'PIC18
            StartAdd = SelectedMod.PIC_Structure(PicPointerArray).Flash_UserStart
            StopAdd = SelectedMod.PIC_Structure(PicPointerArray).Flash_UserStart
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then 'dsPIC30 - PIC24
            ' dsPIC/PIC24 seeds StartAdd with CodeValidationBlock doubled to a byte address. PIC32
            ' gets no seed because both values are replaced after the loop.
            StartAdd = CInt(SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock * 2)
            StopAdd = &H0
        End If
        ' LastAdd restarts at 0 for each file. The dsPIC/PIC24 and PIC32 branches never raise it.
        LastAdd = &H0

        Try

            ' FileString is shared with the EEPROM and fuse parsers, which read the same file
            ' again into it.
            FileString = File.ReadAllLines(FullPath)
            For ArrayCount As Integer = 0 To UBound(FileString)
                ' A line that does not start with ":" aborts the load. Bytes already stored stay
                ' in FlashMemory.
                If Mid(FileString(ArrayCount), 1, 1) <> ":" Then
                    MsgBox(String_Errors(2), vbExclamation Or vbOKOnly, String_Errors(0))
                    OpenHexFileFlash = False
                    Exit Function
                End If
                ' Mid is 1-based. The byte count is at characters 2 to 3, the 16-bit offset at 4
                ' to 7, the type at 8 to 9, and the data from 10 on, two hex digits per byte.
                ' ":10010000…" gives 16 bytes at offset &H0100 of type 0. The checksum at the end
                ' of the line is not read.
                Instruction_Length = CByte("&H" & Mid(FileString(ArrayCount), 2, 2))
                Address_Offset = CInt("&H" & Mid(FileString(ArrayCount), 4, 4))
                Data_Record = CByte("&H" & Mid(FileString(ArrayCount), 8, 2))
                Select Case Data_Record
                    Case mod_HexConverter.DATA_RECORD
                        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then 'PIC16F7xx
                            For Index1 As Integer = 0 To Instruction_Length - 1
                                Buffer = CByte("&H" & Mid(FileString(ArrayCount), 10 + 2 * Index1, 2))
                                ' The range test uses the record's start address, not each byte's.
                                ' Every byte of a record that starts inside the window is
                                ' therefore stored, even if its last bytes lie past it.
                                If (ExAddress + Address_Offset) >= 0 And (ExAddress + Address_Offset) < 2 * (SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - &H1) Then
                                    I = (ExAddress + Address_Offset) + Index1
                                    FlashMemory(I) = Buffer
                                    ' Words are two bytes for these chips, so K is the word
                                    ' address: byte &H0010 gives word 8.
                                    K = I \ 2 'Punto gia usato
                                    ' With Bus_Type 0 and Module_ID above 1, words 0 to 2 never
                                    ' lower StartAdd. In every other case any stored word can.
                                    If SelectedMod.Module_Structure.Bus_Type = 0 Then 'PIC_ID leggibile solo da hex
                                        If SelectedMod.Module_Structure.Module_ID > 1 Then
                                            If (K >= 3) And (K < StartAdd) Then
                                                StartAdd = K
                                            End If
                                        Else
                                            If (K >= 0) And (K < StartAdd) Then
                                                StartAdd = K
                                            End If
                                        End If
                                    Else
                                        If (K >= 0) And (K < StartAdd) Then
                                            StartAdd = K
                                        End If
                                    End If
                                    ' StopAdd only grows for words below Flash_Size -
                                    ' Flash_BootSize - 1, so data from there up does not extend
                                    ' it. LastAdd takes any stored word.
                                    If (K > StopAdd) And (K < SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - SelectedMod.PIC_Structure(PicPointerArray).Flash_BootSize - 1) Then
                                        StopAdd = K
                                    End If
                                    If (K > LastAdd) Then
                                        LastAdd = K
                                    End If
                                End If
                            Next
                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then 'PIC18
                            For Index1 As Integer = 0 To Instruction_Length - 1
                                Buffer = CByte("&H" & Mid(FileString(ArrayCount), 10 + 2 * Index1, 2))
                                ' PIC18 works in bytes, and unlike the other branches the upper
                                ' bound is inclusive, so a record may start at 2*(Flash_Size - 1).
                                If (ExAddress + Address_Offset) >= 0 And (ExAddress + Address_Offset) <= 2 * (SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - &H1) Then
                                    I = (ExAddress + Address_Offset) + Index1
                                    FlashMemory(I) = Buffer
                                    ' StartAdd only drops for bytes at or above Flash_UserStart.
                                    If I > (SelectedMod.PIC_Structure(PicPointerArray).Flash_UserStart - 1) And I < (StartAdd) Then
                                        StartAdd = I
                                    End If
                                    ' For PIC_Code &H220, StopAdd is limited to bytes below
                                    ' Flash_Size - Flash_BootSize - 1. Other PIC18 chips let any
                                    ' stored byte raise it.
                                    If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code = &H220 Then  'Caso speciale PIC18F64J90 / PIC18F66J90 / PIC18F67J90
                                        If (I > StopAdd) And (I < SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - SelectedMod.PIC_Structure(PicPointerArray).Flash_BootSize - 1) Then
                                            StopAdd = I
                                        End If
                                    Else
                                        If (I > StopAdd) Then
                                            StopAdd = I
                                        End If
                                    End If
                                    If (I > LastAdd) Then
                                        LastAdd = I
                                    End If
                                End If
                            Next

                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then 'dsPIC30 - PIC24
                            For Index1 As Integer = 0 To Instruction_Length - 1
                                Buffer = CByte("&H" & Mid(FileString(ArrayCount), 10 + 2 * Index1, 2))
                                If (ExAddress + Address_Offset) >= 0 And (ExAddress + Address_Offset) < 2 * (SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - &H1) Then
                                    I = (ExAddress + Address_Offset) + Index1
                                    FlashMemory(I) = Buffer
                                    ' File addresses are already byte indexes here. StartAdd takes
                                    ' the lowest byte above 2*(Flash_UserStart - 1), and bytes
                                    ' from 2*CodeValidationStart on never raise StopAdd.
                                    If (I > 2 * (SelectedMod.PIC_Structure(PicPointerArray).Flash_UserStart - 1)) And I < StartAdd Then
                                        StartAdd = I
                                    End If
                                    If (I > StopAdd) And (I < 2 * SelectedMod.PIC_Structure(PicPointerArray).CodeValidationStart) Then
                                        StopAdd = I
                                    End If
                                Else
                                    K = (ExAddress + Address_Offset) + Index1
                                End If
                            Next
                        Else 'PIC32MX
                            For Index1 As Integer = 0 To Instruction_Length - 1
                                Buffer = CByte("&H" & Mid(FileString(ArrayCount), 10 + 2 * Index1, 2))
                                ' PIC32 stores bytes whose record starts below Flash_Size after
                                ' the &H1D000000 shift, and tracks no bounds in the loop.
                                If (ExAddress + Address_Offset) >= 0 And (ExAddress + Address_Offset) < SelectedMod.PIC_Structure(PicPointerArray).Flash_Size Then
                                    I = (ExAddress + Address_Offset) + Index1
                                    FlashMemory(I) = Buffer
                                Else
                                    K = (ExAddress + Address_Offset) + Index1
                                End If
                            Next
                        End If
                    ' Lines after the end-of-file record are never read.
                    Case END_OF_FILE
                        Exit For
                    ' Extended segment address records end the load with message 4 and a False
                    ' result.
                    Case SEGMENT_ADD_RECORD
                        MsgBox(String_Errors(4), 48 + 0, String_Errors(0))
                        OpenHexFileFlash = False
                        Exit Function
                    Case LINEAR_ADD_RECORD
                        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then 'PIC16F7xx
                            ' The upper 16 bits come from the record's four data digits.
                            ' ":020000040001F9" gives ExAddress &H10000, which is added to the
                            ' offset of every later data record. VB checks Integer multiplication,
                            ' so a value of &H8000 or more overflows and ends in the Catch block.
                            ExAddress = (CInt("&H" & Mid(FileString(ArrayCount), 10, 4)) * &H10000)
                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then 'PIC18
                            ExAddress = (CInt("&H" & Mid(FileString(ArrayCount), 10, 4)) * &H10000)
                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then 'dsPIC30 - PIC24
                            ExAddress = (CInt("&H" & Mid(FileString(ArrayCount), 10, 4)) * &H10000)
                        Else 'PIC32MX
                            ' PIC32 shifts the base down by &H1D000000, so &H1D00 maps to image
                            ' offset 0 and &H1D01 to &H10000. A smaller base goes negative and
                            ' fails the >= 0 test.
                            ExAddress = (CInt("&H" & Mid(FileString(ArrayCount), 10, 4)) * &H10000 - &H1D000000)
                        End If
                End Select
            Next
            ' StopAdd is a word address here. It is rounded up to the last word of a 4-, 8- or
            ' 32-word block, depending on PIC_Code. The last word of a block is left unchanged.
            If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then 'PIC16F7xx
                If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H103 Then
                    If (StopAdd Mod 4) <> 3 Then
                        StopAdd = StopAdd + (4 - StopAdd Mod 4 - 1)
                    End If
                ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code >= &H103 And SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H105 Then 'Small_FLASH
                    If (StopAdd Mod 8) <> 7 Then
                        StopAdd = StopAdd + (8 - StopAdd Mod 8 - 1)
                    End If
                Else 'Medium_FLASH
                    ' Example for 32-word blocks: StopAdd &H105 gives a remainder of 5, so 26 is
                    ' added and StopAdd becomes &H11F.
                    If (StopAdd Mod 32) <> 31 Then
                        StopAdd = StopAdd + (32 - StopAdd Mod 32 - 1)
                    End If
                End If
                ' Chips with Flash_UserStart at &H400 or more ignore the StartAdd found in the
                ' file and start from Flash_UserStart.
                If SelectedMod.PIC_Structure(PicPointerArray).Flash_UserStart >= &H400 Then
                    StartAdd = SelectedMod.PIC_Structure(PicPointerArray).Flash_UserStart
                End If
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then 'PIC18
                ' Adding 64 and clearing the low six bits gives the start of the next 64-byte
                ' block, and minus one gives the last byte of the current one. &H1234 gives
                ' &H123F, and &H123F stays. The mask also drops bits above bit 16.
                StopAdd = ((StopAdd + 64) And &H1FFC0) - 1
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H400 Then 'dsPIC30F
                ' StartAdd is rounded down to a multiple of 256 bytes, for example &H1234 to
                ' &H1200. StopAdd becomes the last byte of its block of &H400 × 2 = 2048 bytes.
                StartAdd = StartAdd And (Not (&HFF))
                StopAdd = GenerateStopAdd(StopAdd, &H400, 2, False)
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H600 Then 'dsPIC33F / PIC24H
                StartAdd = StartAdd And (Not (&HFF))
                ' Same rounding with blocks of &H800 × 2 = 4096 bytes.
                StopAdd = GenerateStopAdd(StopAdd, &H800, 2, False)
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H700 Then 'PIC24E
                StartAdd = StartAdd And (Not (&HFF))
                ' Blocks of 128 bytes. The True flag makes GenerateStopAdd move a result whose low
                ' byte is not zero on to the next multiple of 256.
                StopAdd = GenerateStopAdd(StopAdd, &H40, 2, True)
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then
                StartAdd = StartAdd And (Not (&HFF))
                ' The remaining codes below &H900 use 2048-byte blocks.
                StopAdd = GenerateStopAdd(StopAdd, &H400, 2, False)
            Else 'PIC32mx
                ' PIC32 bounds ignore the file contents: StartAdd is the masked Flash_UserStart
                ' and StopAdd the byte before the masked CodeValidationBlock.
                StartAdd = CInt(SelectedMod.PIC_Structure(PicPointerArray).Flash_UserStart And SelectedMod.PIC_Structure(PicPointerArray).Flash_AddMask)
                StopAdd = CInt((SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock And SelectedMod.PIC_Structure(PicPointerArray).Flash_AddMask) - 1)
            End If


            OpenHexFileFlash = True

        Catch ex As Exception
            ' Any exception ends here, such as a non-hex digit in CByte or CInt or an index
            ' outside FlashMemory. The result was never set, so the function returns False, and
            ' the title loses the file path.
            Write_LogFile(ex, "OpenHexFileFlash()")
            MsgBox(String_Errors(7) + vbCrLf + FileName + vbCrLf + Err.Description, vbExclamation Or vbOKOnly, String_Errors(0))
            frm_BootTools.Text = "BootTools - Ver " & Application.ProductVersion
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Rounds Add up to the last unit of its block of K_Add * InstructionLenght units. With
    ''' 2048-unit blocks, Add 5000 gives 2*2048 + 2047 = 6143. An Add that is already a multiple,
    ''' such as 4096, gives 4095, the end of the block before it, and Add 0 gives -1.
    ''' </summary>
    Public Function GenerateStopAdd(ByVal Add As Integer, ByVal K_Add As Integer, ByVal InstructionLenght As Byte, ByVal dsPic30Ftype As Boolean) As Integer

        Dim StopAddReturn As Integer
        Dim iMask As Integer = &HFF
        Dim iNotMask As Integer = &HFFFFF00
        Dim AddTemp As Integer = &H100

        If Add Mod (K_Add * InstructionLenght) > 0 Then
            StopAddReturn = ((Add \ (K_Add * InstructionLenght)) * (K_Add * InstructionLenght)) + K_Add * InstructionLenght - 1
        Else
            StopAddReturn = ((Add \ (K_Add * InstructionLenght)) * (K_Add * InstructionLenght)) - 1
        End If
        ' With dsPic30Ftype True, a result whose low byte is not zero has bits 0 to 7 and 28 to 31
        ' cleared, and then 256 is added. With 128-unit blocks, Add 200 first gives 255 and then
        ' 256.
        If dsPic30Ftype Then 'dsPIC30F
            If (StopAddReturn And iMask) > 0 Then
                StopAddReturn = (StopAddReturn And iNotMask) + AddTemp
            End If
        End If
        GenerateStopAdd = StopAddReturn
    End Function

    ''' <summary>
    ''' Rounds Add down to a multiple of K_Add * InstructionLenght: 2048-unit blocks and Add 5000
    ''' give 4096. A zero product throws DivideByZeroException.
    ''' </summary>
    Public Function GenerateStartAdd(ByVal Add As Integer, ByVal K_Add As Integer, ByVal InstructionLenght As Byte) As Integer
        Return (Add \ (K_Add * InstructionLenght)) * (K_Add * InstructionLenght)
    End Function

    ''' <summary>
    ''' Rereads FullPath with the same line format and address records as OpenHexFileFlash. It
    ''' stores only bytes whose record starts inside the selected chip's EEPROM window, at their
    ''' offset from Eeprom_Start, and keeps no bounds. Errors end as in the flash parser.
    ''' </summary>
    Public Function OpenHexFileEEPROM() As Boolean

        '******************************************************************************************
        ' This function will open and read data from the HEX file.
        '******************************************************************************************
        Dim Instruction_Length As Byte
        Dim Address_Offset As Integer
        Dim Data_Record As Byte
        Dim ExAddress As Integer
        Dim Buffer As Byte
        Dim I As Integer
        Dim K As Integer

        Try

            FileString = File.ReadAllLines(FullPath)
            For ArrayCount As Integer = 0 To UBound(FileString)
                If Mid(FileString(ArrayCount), 1, 1) <> ":" Then
                    MsgBox(String_Errors(2), 48 + 0, String_Errors(0))
                    OpenHexFileEEPROM = False
                    Exit Function
                End If
                Instruction_Length = CByte("&H" & Mid(FileString(ArrayCount), 2, 2))
                Address_Offset = CInt("&H" & Mid(FileString(ArrayCount), 4, 4))
                Data_Record = CByte("&H" & Mid(FileString(ArrayCount), 8, 2))
                Select Case Data_Record
                    Case mod_HexConverter.DATA_RECORD
                        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then 'PIC16F7xx
                            For Index1 As Integer = 0 To Instruction_Length - 1
                                Buffer = CByte("&H" & Mid(FileString(ArrayCount), 10 + 2 * Index1, 2))
                                ' The window is in doubled units for chips below &H200. With
                                ' Eeprom_Start &H2100 it starts at byte &H4200, and a byte at
                                ' &H4203 lands at index 3 of EepromMemory.
                                If ((ExAddress + Address_Offset) >= SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start * 2) And ((ExAddress + Address_Offset) < (2 * (SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start + SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size - 1))) Then
                                    I = (ExAddress + Address_Offset) + Index1
                                    EepromMemory(I - (SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start * 2)) = Buffer
                                End If
                            Next
                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then 'PIC18
                            For Index1 As Integer = 0 To Instruction_Length - 1
                                Buffer = CByte("&H" & Mid(FileString(ArrayCount), 10 + 2 * Index1, 2))
                                ' PIC18 uses Eeprom_Start undoubled as the lower bound and index
                                ' base. The upper bound is 2*(Eeprom_Start + Eeprom_Size - 1) and
                                ' inclusive.
                                If ((ExAddress + Address_Offset) >= (SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start)) And (ExAddress + Address_Offset <= (2 * (SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start + SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size - 1))) Then
                                    I = (ExAddress + Address_Offset) + Index1
                                    EepromMemory(I - (SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start)) = Buffer
                                End If
                            Next

                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then 'dsPIC30 - PIC24
                            For Index1 As Integer = 0 To Instruction_Length - 1
                                Buffer = CByte("&H" & Mid(FileString(ArrayCount), 10 + 2 * Index1, 2))
                                ' dsPIC/PIC24 uses the same doubled window as the first branch.
                                If ((ExAddress + Address_Offset) >= (SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start * 2)) And ((ExAddress + Address_Offset) < (2 * (SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start + SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size - 1))) Then
                                    I = (ExAddress + Address_Offset) + Index1
                                    EepromMemory(I - (SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start * 2)) = Buffer
                                Else
                                    K = (ExAddress + Address_Offset) + Index1
                                End If
                            Next

                        Else 'PIC32mx

                            For Index1 As Integer = 0 To Instruction_Length - 1
                                Buffer = CByte("&H" & Mid(FileString(ArrayCount), 10 + 2 * Index1, 2))
                                ' The PIC32 window runs from Eeprom_Start up to, not including,
                                ' Eeprom_Start + Eeprom_Size, after the &H1D000000 shift applied
                                ' in the address-record case.
                                If ((ExAddress + Address_Offset) >= SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start) And ((ExAddress + Address_Offset) < (SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start + SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size)) Then
                                    I = (ExAddress + Address_Offset) + Index1
                                    EepromMemory(I - SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Start) = Buffer
                                Else
                                    K = (ExAddress + Address_Offset) + Index1
                                End If
                            Next

                        End If
                    Case END_OF_FILE
                        Exit For
                    Case SEGMENT_ADD_RECORD
                        MsgBox(String_Errors(4), 48 + 0, String_Errors(0))
                        OpenHexFileEEPROM = False
                        Exit Function

                    Case LINEAR_ADD_RECORD
                        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then 'PIC16F7xx
                            ExAddress = (CInt("&H" & Mid(FileString(ArrayCount), 10, 4)) * &H10000)
                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then 'PIC18
                            ExAddress = (CInt("&H" & Mid(FileString(ArrayCount), 10, 4)) * &H10000)
                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then 'dsPIC30 - PIC24
                            ExAddress = (CInt("&H" & Mid(FileString(ArrayCount), 10, 4)) * &H10000)
                        Else 'PIC32mx
                            ExAddress = (CInt("&H" & Mid(FileString(ArrayCount), 10, 4)) * &H10000 - &H1D000000)
                        End If
                End Select
            Next

            ' Returns True even when no byte fell inside the window. The image then keeps whatever
            ' it held before, &HFF after an erase.
            OpenHexFileEEPROM = True

        Catch ex As Exception
            Write_LogFile(ex, "OpenHexFileEEPROM()")
            MsgBox(String_Errors(7) + vbCrLf + FileName + vbCrLf + Err.Description, vbExclamation Or vbOKOnly, String_Errors(0))
            frm_BootTools.Text = "BootTools - Ver " & Application.ProductVersion
            Exit Function
        End Try

    End Function


    ''' <summary>
    ''' Runs the same parse for the window given by Fuse_Start and Fuse_Size and stores into
    ''' FuseMemory. The per-family scaling is the same as in the EEPROM parser.
    ''' </summary>
    Public Function OpenHexFileFuse() As Boolean

        '******************************************************************************************
        ' This function will open and read data from the HEX file.
        '******************************************************************************************
        Dim Instruction_Length As Byte
        Dim Address_Offset As Integer
        Dim Data_Record As Byte
        Dim ExAddress As Integer
        Dim Buffer As Byte
        Dim I As Integer
        Dim K As Integer


        Try

            FileString = File.ReadAllLines(FullPath)
            For ArrayCount As Integer = 0 To UBound(FileString)
                If Mid(FileString(ArrayCount), 1, 1) <> ":" Then
                    MsgBox(String_Errors(2), 48 + 0, String_Errors(0))
                    OpenHexFileFuse = False
                    Exit Function
                End If
                Instruction_Length = CByte("&H" & Mid(FileString(ArrayCount), 2, 2))
                Address_Offset = CInt("&H" & Mid(FileString(ArrayCount), 4, 4))
                Data_Record = CByte("&H" & Mid(FileString(ArrayCount), 8, 2))
                Select Case Data_Record
                    Case mod_HexConverter.DATA_RECORD

                        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then 'PIC16F7xx
                            For Index1 As Integer = 0 To Instruction_Length - 1
                                Buffer = CByte("&H" & Mid(FileString(ArrayCount), 10 + 2 * Index1, 2))
                                ' With Fuse_Start &H2007 the window starts at byte &H400E, and a
                                ' byte at &H400F lands at index 1 of FuseMemory.
                                If ((ExAddress + Address_Offset) >= (SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start * 2)) And ((ExAddress + Address_Offset) < (2 * (SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start + SelectedMod.PIC_Structure(PicPointerArray).Fuse_Size - 1))) Then
                                    I = (ExAddress + Address_Offset) + Index1
                                    FuseMemory(I - (SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start * 2)) = Buffer
                                End If
                            Next

                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then 'PIC18
                            For Index1 As Integer = 0 To Instruction_Length - 1
                                Buffer = CByte("&H" & Mid(FileString(ArrayCount), 10 + 2 * Index1, 2))
                                ' As for EEPROM, the lower bound is undoubled and the upper bound
                                ' doubled and inclusive.
                                If ((ExAddress + Address_Offset) >= (SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start)) And (ExAddress + Address_Offset <= (2 * (SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start + SelectedMod.PIC_Structure(PicPointerArray).Fuse_Size - 1))) Then
                                    I = (ExAddress + Address_Offset) + Index1
                                    FuseMemory(I - (SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start)) = Buffer
                                End If
                            Next

                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then 'dsPIC30 - PIC24
                            For Index1 As Integer = 0 To Instruction_Length - 1
                                Buffer = CByte("&H" & Mid(FileString(ArrayCount), 10 + 2 * Index1, 2))
                                If ((ExAddress + Address_Offset) >= (SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start * 2)) And ((ExAddress + Address_Offset) < (2 * (SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start + SelectedMod.PIC_Structure(PicPointerArray).Fuse_Size - 1))) Then
                                    I = (ExAddress + Address_Offset) + Index1
                                    FuseMemory(I - (SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start * 2)) = Buffer
                                Else
                                    K = (ExAddress + Address_Offset) + Index1
                                End If
                            Next

                        Else 'PIC32mx

                            For Index1 As Integer = 0 To Instruction_Length - 1
                                Buffer = CByte("&H" & Mid(FileString(ArrayCount), 10 + 2 * Index1, 2))
                                ' The PIC32 window runs from Fuse_Start up to, not including,
                                ' Fuse_Start + Fuse_Size.
                                If ((ExAddress + Address_Offset) >= SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start) And ((ExAddress + Address_Offset) < (SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start + SelectedMod.PIC_Structure(PicPointerArray).Fuse_Size)) Then
                                    I = (ExAddress + Address_Offset) + Index1
                                    FuseMemory(I - SelectedMod.PIC_Structure(PicPointerArray).Fuse_Start) = Buffer
                                Else
                                    K = (ExAddress + Address_Offset) + Index1
                                End If
                            Next

                        End If
                    Case END_OF_FILE
                        Exit For
                    Case SEGMENT_ADD_RECORD
                        MsgBox(String_Errors(4), 48 + 0, String_Errors(0))
                        OpenHexFileFuse = False
                        Exit Function

                    Case LINEAR_ADD_RECORD
                        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then 'PIC16F7xx
                            ExAddress = (CInt("&H" & Mid(FileString(ArrayCount), 10, 4)) * &H10000)
                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then 'PIC18
                            ExAddress = (CInt("&H" & Mid(FileString(ArrayCount), 10, 4)) * &H10000)
                        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then 'dsPIC30 - PIC24
                            ExAddress = (CInt("&H" & Mid(FileString(ArrayCount), 10, 4)) * &H10000)
                        Else 'PIC32mx
                            ' Unlike the flash and EEPROM parsers, the PIC32 base is not shifted
                            ' by &H1D000000 here, so Fuse_Start is compared with the unshifted
                            ' address.
                            ExAddress = (CInt("&H" & Mid(FileString(ArrayCount), 10, 4)) * &H10000)
                        End If
                End Select
            Next

            OpenHexFileFuse = True

        Catch ex As Exception
            Write_LogFile(ex, "OpenHexFileFuse()")
            MsgBox(String_Errors(7) + vbCrLf + FileName + vbCrLf + Err.Description, vbExclamation Or vbOKOnly, String_Errors(0))
            frm_BootTools.Text = "BootTools - Ver " & Application.ProductVersion
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Checks that the loaded flash image carries the expected module ID and validation words, read
    ''' at fixed addresses from PIC_Structure and Module_Structure. On a mismatch it restores
    ''' FlashMemory and EepromMemory from their mirrors, leaving the fuse image as parsed, shows
    ''' message 6 and returns False.
    ''' </summary>
    Public Function CheckFileID() As Boolean

        Dim lAddress As Integer
        Dim ModuleID As UInt16
        Dim C1, C2, C3, C4 As UInt32 'dsPic33F
        Dim FileID As String 'CheckID alla fine del file

        With frm_BootTools

            If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then 'PIC16F7xx
                ' LastAdd is a word address for these chips. When it exceeds Flash_Size no test is
                ' made, and the method ends at the final Return True.
                If LastAdd <= SelectedMod.PIC_Structure(PicPointerArray).Flash_Size Then
                    ' With Module_ID above 1, the ID is read from around ID_ModuleStart. Which
                    ' bytes form it depends on Bus_Type and Flash_UserStart.
                    If SelectedMod.Module_Structure.Module_ID > 1 Then
                        lAddress = SelectedMod.PIC_Structure(PicPointerArray).ID_ModuleStart
                        If SelectedMod.Module_Structure.Bus_Type = 0 Then
                            ' Only the low byte of the next word counts here: ID_ModuleStart &H10
                            ' reads byte &H22.
                            If SelectedMod.PIC_Structure(PicPointerArray).Flash_UserStart >= &H400 Then
                                ModuleID = CUShort(FlashMemory((lAddress + 1) * 2))
                            Else
                                ' Otherwise the full little-endian word is read, so ID_ModuleStart
                                ' &H10 takes bytes &H20 and &H21.
                                ModuleID = CUShort(FlashMemory((lAddress * 2)) Or (CUShort(FlashMemory((lAddress * 2) + 1)) << 8))
                            End If
                        Else
                            ModuleID = CUShort(FlashMemory((lAddress * 2)))
                        End If

                        ' Below &H105 the ID must equal CodeValidation(3). After that only C4, the
                        ' fourth word at CodeValidationBlock, is compared; C1 to C3 are read but
                        ' not tested.
                        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H105 Then 'Se i pic non sono 16F87x
                            If ModuleID = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(3) Then 'Device_ID è in Word MSB  
                                lAddress = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationBlock
                                ' Each word is two little-endian bytes at twice its word address,
                                ' so bytes &H34 then &H12 give &H1234.
                                C1 = FlashMemory(lAddress * 2) Or (CUInt(FlashMemory((lAddress * 2) + 1)) << 8)
                                C2 = FlashMemory((lAddress + 1) * 2) Or (CUInt(FlashMemory(((lAddress + 1) * 2) + 1)) << 8)
                                C3 = FlashMemory((lAddress + 2) * 2) Or (CUInt(FlashMemory(((lAddress + 2) * 2) + 1)) << 8)
                                If SelectedMod.Module_Structure.Bus_Type = 0 Then
                                    C4 = FlashMemory((lAddress + 3) * 2) Or (CUInt(FlashMemory(((lAddress + 3) * 2) + 1)) << 8)
                                Else
                                    C4 = FlashMemory((lAddress + 3) * 2)
                                End If
                                If C4 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(3) Then 'Device_ID è in Word LSB 
                                    Return True
                                Else
                                    FlashMemory = FlashMemoryMirror
                                    EepromMemory = EepromMemoryMirror
                                    MsgBox(String_Errors(6), vbExclamation Or vbOKOnly, String_Errors(0))
                                    Return False
                                End If
                            Else
                                FlashMemory = FlashMemoryMirror
                                EepromMemory = EepromMemoryMirror
                                MsgBox(String_Errors(6), vbExclamation Or vbOKOnly, String_Errors(0))
                                Return False
                            End If
                        Else
                            ' From &H105 on, the ID must equal Module_ID itself. Then the four
                            ' words starting two words before CodeValidationStart must equal
                            ' CodeValidation(0) to (3) in order.
                            If ModuleID = SelectedMod.Module_Structure.Module_ID Then 'Device_ID è in Word MSB  
                                lAddress = CInt(SelectedMod.PIC_Structure(PicPointerArray).CodeValidationStart - 2)
                                C1 = FlashMemory((lAddress * 2)) Or (CUInt(FlashMemory(((lAddress * 2) + 1))) << 8)
                                C2 = FlashMemory(((lAddress + 1) * 2)) Or (CUInt(FlashMemory(((lAddress + 1) * 2) + 1)) << 8)
                                C3 = FlashMemory(((lAddress + 2) * 2)) Or (CUInt(FlashMemory(((lAddress + 2) * 2) + 1)) << 8)
                                C4 = FlashMemory(((lAddress + 3) * 2)) Or (CUInt(FlashMemory(((lAddress + 3) * 2) + 1)) << 8)
                                If C1 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(0) And C2 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(1) And C3 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(2) And C4 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(3) Then
                                    Return True
                                Else
                                    FlashMemory = FlashMemoryMirror
                                    EepromMemory = EepromMemoryMirror
                                    MsgBox(String_Errors(6), vbExclamation Or vbOKOnly, String_Errors(0))
                                    Return False
                                End If
                            Else
                                FlashMemory = FlashMemoryMirror
                                EepromMemory = EepromMemoryMirror
                                MsgBox(String_Errors(6), vbExclamation Or vbOKOnly, String_Errors(0))
                                Return False
                            End If
                        End If
                    Else
                        ' With Module_ID not above 1, only the low byte at ID_ModuleStart is
                        ' checked, against CodeValidation(3).
                        lAddress = SelectedMod.PIC_Structure(PicPointerArray).ID_ModuleStart
                        ModuleID = CUShort(FlashMemory((lAddress * 2)))
                        If ModuleID = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(3) Then
                            Return True
                        Else
                            FlashMemory = FlashMemoryMirror
                            EepromMemory = EepromMemoryMirror
                            MsgBox(String_Errors(6), vbExclamation Or vbOKOnly, String_Errors(0))
                            Return False
                        End If
                    End If
                End If

                'PIC18
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then

                ' When ID_ModuleStart and ID_ModuleSize are both 0 there is no separate ID. Two
                ' little-endian words at byte CodeValidationStart must then equal
                ' CodeValidation(0) and (1), with no doubling since PIC18 addresses are bytes.
                If SelectedMod.PIC_Structure(PicPointerArray).ID_ModuleStart = 0 And SelectedMod.PIC_Structure(PicPointerArray).ID_ModuleSize = 0 Then 'Caso in cui CodeValidation = ID_Module        
                    If LastAdd <= SelectedMod.PIC_Structure(PicPointerArray).Flash_Size Then
                        lAddress = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationStart
                        C1 = FlashMemory(lAddress) Or (CUInt(FlashMemory(lAddress + 1)) << 8)
                        C2 = FlashMemory(lAddress + 2) Or (CUInt(FlashMemory(lAddress + 3)) << 8)
                        If C1 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(0) And C2 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(1) Then 'Device_ID è in Word MSB
                            Return True
                        Else
                            FlashMemory = FlashMemoryMirror
                            EepromMemory = EepromMemoryMirror
                            MsgBox(String_Errors(6), vbExclamation Or vbOKOnly, String_Errors(0))
                            Return False
                        End If
                    End If

                Else

                    If LastAdd <= SelectedMod.PIC_Structure(PicPointerArray).Flash_Size Then
                        lAddress = SelectedMod.PIC_Structure(PicPointerArray).ID_ModuleStart
                        ' Otherwise the ID byte sits at ID_ModuleStart, or one byte later when
                        ' Bus_Type is 0 and Module_ID is not 1. Then one word at
                        ' CodeValidationStart must equal CodeValidation(0).
                        If SelectedMod.Module_Structure.Bus_Type = 0 Then
                            If SelectedMod.Module_Structure.Module_ID = 1 Then
                                ModuleID = CUShort(FlashMemory(lAddress))
                            Else
                                ModuleID = CUShort(FlashMemory(lAddress + 1))
                            End If
                        Else
                            ModuleID = CUShort(FlashMemory(lAddress))
                        End If
                        If ModuleID = SelectedMod.Module_Structure.Module_ID Then
                            lAddress = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationStart
                            C1 = FlashMemory(lAddress) Or (CUInt(FlashMemory(lAddress + 1)) << 8)
                            If C1 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(0) Then
                                Return True
                            Else
                                FlashMemory = FlashMemoryMirror
                                EepromMemory = EepromMemoryMirror
                                MsgBox(String_Errors(6), vbExclamation Or vbOKOnly, String_Errors(0))
                                Return False
                            End If
                        Else
                            FlashMemory = FlashMemoryMirror
                            EepromMemory = EepromMemoryMirror
                            MsgBox(String_Errors(6), vbExclamation Or vbOKOnly, String_Errors(0))
                            Return False
                        End If
                    End If
                End If
                'dsPIC30 - PIC24
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then
                ' Only the case without a separate ID is tested. With a nonzero ID_ModuleStart or
                ' ID_ModuleSize this branch does nothing and reaches Return True.
                If SelectedMod.PIC_Structure(PicPointerArray).ID_ModuleStart = 0 And SelectedMod.PIC_Structure(PicPointerArray).ID_ModuleSize = 0 Then 'Caso in cui CodeValidation = ID_Module        
                    If LastAdd <= SelectedMod.PIC_Structure(PicPointerArray).Flash_Size Then
                        lAddress = SelectedMod.PIC_Structure(PicPointerArray).CodeValidationStart
                        ' Addresses are doubled to bytes and each instruction takes four bytes, so
                        ' C1 to C3 are the low words of three consecutive instructions.
                        ' CodeValidationStart &H100 reads bytes &H200/&H201, &H204/&H205 and
                        ' &H208/&H209.
                        C1 = FlashMemory((lAddress * 2)) Or (CUInt(FlashMemory(((lAddress * 2) + 1))) << 8)
                        C2 = FlashMemory(((lAddress * 2) + 4)) Or (CUInt(FlashMemory(((lAddress * 2) + 5))) << 8)
                        C3 = FlashMemory(((lAddress * 2) + 8)) Or (CUInt(FlashMemory(((lAddress * 2) + 9))) << 8)
                        If C1 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(0) And C2 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(1) And C3 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(2) Then
                            ' In VB a Nothing string compares equal to "", so an empty
                            ' Str_Validation also fails this test. In that case the file is
                            ' accepted on the three words alone.
                            If SelectedMod.Module_Structure.Str_Add_Validation > 0 And SelectedMod.Module_Structure.Str_Validation <> Nothing Then
                                Dim FileIDtemp2 As String
                                If SelectedMod.Module_Structure.Str_Add_Validation > 0 Then 'Dato presente in hexFile
                                    lAddress = SelectedMod.Module_Structure.Str_Add_Validation * 2
                                    FileIDtemp2 = ""
                                    For IndexCount As Integer = 0 To SelectedMod.Module_Structure.Str_Validation.Length - 1
                                        ' One character per instruction: the byte at every fourth
                                        ' index from 2*Str_Add_Validation, as many as
                                        ' Str_Validation has characters. The comparison ignores
                                        ' case.
                                        FileIDtemp2 = FileIDtemp2 & Chr(FlashMemory(lAddress + (IndexCount * 4)))
                                    Next
                                    'Case insensitive
                                    If StrComp(FileIDtemp2, SelectedMod.Module_Structure.Str_Validation, CompareMethod.Text) <> 0 Then
                                        FlashMemory = FlashMemoryMirror
                                        EepromMemory = EepromMemoryMirror
                                        MsgBox(String_Errors(6), vbExclamation Or vbOKOnly, String_Errors(0))
                                        Return False
                                    Else
                                        Return True
                                    End If
                                End If
                            Else
                                Return True
                            End If
                        End If
                        ' Reached when any of C1 to C3 differs from its CodeValidation entry.
                        FlashMemory = FlashMemoryMirror
                        EepromMemory = EepromMemoryMirror
                        MsgBox(String_Errors(6), vbExclamation Or vbOKOnly, String_Errors(0))
                        Return False
                    End If


                Else
                End If
            Else 'PIC32mx
                ' PIC32 also tests only the case without a separate ID.
                If SelectedMod.PIC_Structure(PicPointerArray).ID_ModuleStart = 0 And SelectedMod.PIC_Structure(PicPointerArray).ID_ModuleSize = 0 Then 'Caso in cui CodeValidation = ID_Module        
                    If LastAdd <= SelectedMod.PIC_Structure(PicPointerArray).Flash_Size Then
                        ' Only the low 20 bits of CodeValidationStart index the image, so
                        ' &H1D012340 reads from &H12340.
                        lAddress = CInt(SelectedMod.PIC_Structure(PicPointerArray).CodeValidationStart And &HFFFFF)
                        ' Four little-endian 32-bit words: bytes 78 56 34 12 give &H12345678. All
                        ' four must equal CodeValidation(0) to (3).
                        C1 = FlashMemory(lAddress) Or (CUInt(FlashMemory(lAddress + 1)) << 8) Or (CUInt(FlashMemory(lAddress + 2)) << 16) Or (CUInt(FlashMemory(lAddress + 3)) << 24)
                        C2 = FlashMemory(lAddress + 4) Or (CUInt(FlashMemory(lAddress + 5)) << 8) Or (CUInt(FlashMemory(lAddress + 6)) << 16) Or (CUInt(FlashMemory(lAddress + 7)) << 24)
                        C3 = FlashMemory(lAddress + 8) Or (CUInt(FlashMemory(lAddress + 9)) << 8) Or (CUInt(FlashMemory(lAddress + 10)) << 16) Or (CUInt(FlashMemory(lAddress + 11)) << 24)
                        C4 = FlashMemory(lAddress + 12) Or (CUInt(FlashMemory(lAddress + 13)) << 8) Or (CUInt(FlashMemory(lAddress + 14)) << 16) Or (CUInt(FlashMemory(lAddress + 15)) << 24)
                        If C1 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(0) And C2 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(1) And C3 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(2) And C4 = SelectedMod.PIC_Structure(PicPointerArray).CodeValidation(3) Then
                            Return True
                        Else
                            FlashMemory = FlashMemoryMirror
                            EepromMemory = EepromMemoryMirror
                            MsgBox(String_Errors(6), vbExclamation Or vbOKOnly, String_Errors(0))
                            Return False
                        End If
                    End If


                Else

                End If
            End If
            ' Accepts every file for which no branch above returned. Examples are a LastAdd beyond
            ' Flash_Size, or a dsPIC/PIC24/PIC32 chip with a nonzero ID_ModuleStart or
            ' ID_ModuleSize.
            Return True
        End With

    End Function

End Module
