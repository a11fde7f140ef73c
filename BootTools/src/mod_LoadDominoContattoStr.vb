''' <summary>
''' Turns line arrays made of bracketed tag rows and KEY=value rows into four sets of tables:
''' Domino_Structure, Contatto_Structure, Bralebex_Structure and Cyvator_Structure. Each set holds a
''' PIC_Structure array built from the shared PIC_Supported lines and a Module_Structure array built
''' from that set's own module lines. Each public loader clears the three shared tag-row arrays and
''' its target, removes blank rows from both inputs, and uses Find_TagPointer to record the row of
''' each known tag. It then sizes the tables from those arrays and parses the rows under each tag.
''' The PIC table must be filled before the module table, because module PIC_NAME entries copy codes
''' from it. Numbers are read as hexadecimal by StringToHex, and keys and tags match without regard
''' to letter case.
''' </summary>
Module mod_LoadDominoContattoStr

    ''' <summary>
    ''' Builds Domino_Structure from PIC_Supported and Domino_Module, with bus type 0 for the PIC
    ''' table and tag types 1 and 2 for module-type and module tags. The three tag arrays are shared
    ''' by all four loaders and by the parsers, so they are set to Nothing first. Find_TagPointer
    ''' only lengthens PIC_Tag_Array and Module_Tag_Array, so rows or lengths left from an earlier
    ''' load would otherwise carry into this one.
    ''' </summary>
    Public Function LoadDominoStruct() As Boolean

        PIC_Tag_Array = Nothing
        ModuleType_Tag_Array = Nothing
        Module_Tag_Array = Nothing
        ' Dropping both tables means that every field a block does not set comes out at its type's
        ' default after the ReDim calls below, instead of keeping a value from a previous load.
        Domino_Structure.PIC_Structure = Nothing
        Domino_Structure.Module_Structure = Nothing

        'erase empty rows
        Call EraseEmptyRows(PIC_Supported)
        ' EraseEmptyRows takes its array ByRef, so PIC_Supported and Domino_Module themselves lose
        ' their blank rows here. Every row number recorded afterwards refers to the compacted
        ' arrays. The parsers' fixed-size read windows therefore count only written rows, so blank
        ' lines inside a block don't use up the window.
        Call EraseEmptyRows(Domino_Module)

        'find the beginning of each pic 
        Call Find_TagPointer(PIC_Supported, 0)
        'allocate the structure
        ReDim Domino_Structure.PIC_Structure(PIC_Tag_Array.Length - 1)
        ' load the pic structure
        Call DataStructure_PIC(PIC_Supported, PIC_Tag_Array, 0)

        'find the beginning of each modle type and each module
        Call Find_TagPointer(Domino_Module, 1)
        ' Type 1 fills ModuleType_Tag_Array and type 2 fills Module_Tag_Array, both from the same
        ' compacted rows. The two scans don't depend on each other, but both must finish before
        ' DominoDataStructure_Module, which reads ModuleType_Tag_Array to set each module's type.
        ' The PIC table has to be parsed before this point, because module PIC_NAME entries copy
        ' PIC_Code values out of Domino_Structure.PIC_Structure.
        Call Find_TagPointer(Domino_Module, 2)
        'allocate the structure
        ReDim Domino_Structure.Module_Structure(Module_Tag_Array.Length - 1)
        ' load the module structure
        Call DominoDataStructure_Module(Domino_Module, Module_Tag_Array)

        ' False is returned on every path regardless of what was found, so success shows only in
        ' the contents of Domino_Structure, not in the result.
        Return False

    End Function

    ''' <summary>
    ''' Same steps as LoadDominoStruct, into Contatto_Structure, with Contatto_Module, bus type 1
    ''' and tag types 3 and 4. PIC_Supported is compacted and scanned again on every load, and each
    ''' loader passes it to DataStructure_PIC. All four structures therefore build their PIC tables
    ''' from the same PIC lines and differ only in where the values are stored.
    ''' </summary>
    Public Function LoadContattoStruct() As Boolean

        ' Resetting here matters even right after a Domino load: if no Contatto type tag were
        ' found, ModuleType_Tag_Array could otherwise still hold Domino type rows, and the
        ' Contatto type lookup reads it by index.
        PIC_Tag_Array = Nothing
        ModuleType_Tag_Array = Nothing
        Module_Tag_Array = Nothing
        Contatto_Structure.PIC_Structure = Nothing
        Contatto_Structure.Module_Structure = Nothing

        'erase empty rows
        Call EraseEmptyRows(PIC_Supported)
        ' Contatto_Module is compacted in place, which shifts the row numbers that Find_TagPointer
        ' records for tag types 3 and 4.
        Call EraseEmptyRows(Contatto_Module)

        'find the beginning of each pic 
        Call Find_TagPointer(PIC_Supported, 0)
        'allocate the structure
        ReDim Contatto_Structure.PIC_Structure(PIC_Tag_Array.Length - 1)
        ' load the pic structure
        Call DataStructure_PIC(PIC_Supported, PIC_Tag_Array, 1)

        'find the beginning of each modle type and each module
        Call Find_TagPointer(Contatto_Module, 3)
        ' Contatto_Structure.Module_Structure is then sized from Module_Tag_Array. It gets one
        ' entry per slot, up to the highest CONTATTO_MODULE_STR index whose tag was found; slots
        ' for names never found are left at row 0.
        Call Find_TagPointer(Contatto_Module, 4)
        'allocate the structure
        ReDim Contatto_Structure.Module_Structure(Module_Tag_Array.Length - 1)
        ' load the module structure
        Call ContattoDataStructure_Module(Contatto_Module, Module_Tag_Array)

        Return False

    End Function

    ''' <summary>
    ''' Same steps as the Domino loader, on Bralebex_Module into Bralebex_Structure, with bus type 2
    ''' and tag types 5 and 6.
    ''' </summary>
    Public Function LoadElrotorStruct() As Boolean

        PIC_Tag_Array = Nothing
        ModuleType_Tag_Array = Nothing
        Module_Tag_Array = Nothing
        ' Both Bralebex tables are dropped so that entries from an earlier Bralebex load can't
        ' outlive a change in PIC_Supported or Bralebex_Module; the ReDim calls below rebuild them
        ' with default fields.
        Bralebex_Structure.PIC_Structure = Nothing
        Bralebex_Structure.Module_Structure = Nothing

        'erase empty rows
        Call EraseEmptyRows(PIC_Supported)
        Call EraseEmptyRows(Bralebex_Module)

        'find the beginning of each pic 
        Call Find_TagPointer(PIC_Supported, 0)
        'allocate the structure
        ReDim Bralebex_Structure.PIC_Structure(PIC_Tag_Array.Length - 1)
        ' load the pic structure
        Call DataStructure_PIC(PIC_Supported, PIC_Tag_Array, 2)

        'find the beginning of each modle type and each module
        Call Find_TagPointer(Bralebex_Module, 5)
        ' Both Bralebex tag scans must finish before the module parse.
        Call Find_TagPointer(Bralebex_Module, 6)
        'allocate the structure
        ReDim Bralebex_Structure.Module_Structure(Module_Tag_Array.Length - 1)
        ' load the module structure
        Call BralebexDataStructure_Module(Bralebex_Module, Module_Tag_Array)

        ' As in the other loaders, the result is fixed at False and says nothing about what was
        ' parsed.
        Return False

    End Function

    ''' <summary>
    ''' Same steps as the Domino loader, on Cyvator_Module, with bus type 3 and tag types 7 and 8.
    ''' </summary>
    Public Function LoadCyvatorStruct() As Boolean

        PIC_Tag_Array = Nothing
        ModuleType_Tag_Array = Nothing
        Module_Tag_Array = Nothing
        ' Cyvator_Structure is rebuilt from scratch on each call, so fields a block omits come out
        ' at their defaults rather than at earlier values.
        Cyvator_Structure.PIC_Structure = Nothing
        Cyvator_Structure.Module_Structure = Nothing

        'erase empty rows
        Call EraseEmptyRows(PIC_Supported)
        Call EraseEmptyRows(Cyvator_Module)

        'find the beginning of each pic 
        Call Find_TagPointer(PIC_Supported, 0)
        'allocate the structure
        ReDim Cyvator_Structure.PIC_Structure(PIC_Tag_Array.Length - 1)
        ' load the pic structure
        Call DataStructure_PIC(PIC_Supported, PIC_Tag_Array, 3)

        'find the beginning of each modle type and each module
        Call Find_TagPointer(Cyvator_Module, 7)
        ' Both Cyvator tag scans must finish before the module parse.
        Call Find_TagPointer(Cyvator_Module, 8)
        'allocate the structure
        ReDim Cyvator_Structure.Module_Structure(Module_Tag_Array.Length - 1)
        ' load the module structure
        Call CyvatorDataStructure_Module(Cyvator_Module, Module_Tag_Array)

        Return False

    End Function

    ''' <summary>
    ''' Compacts an array in place. Rows whose text is non-blank after trimming are copied forward
    ''' in their original order, then the array is cut to their count. Example: "[A]", "", "  ",
    ''' "K=1" become "[A]", "K=1", so the row that was 3 becomes 1. Kept rows are stored untrimmed.
    ''' Each element has to be a string, not Nothing, because Trim is called on it.
    ''' </summary>
    Private Function EraseEmptyRows(ByRef Array() As String) As Boolean
        'tolgo le righe vuote in mezzo ai vettori

        Dim i As Integer
        Dim index As Integer

        i = 0
        ' i is the next free slot and never exceeds index, so the copy only writes over rows
        ' already read and no row is lost before it is checked.
        For index = 0 To UBound(Array)
            If Array(index).Trim.Length > 0 Then
                Array(i) = Array(index)
                i = i + 1
            End If
        Next
        ' With i rows kept, the upper bound becomes i - 1. If every row was blank that bound is
        ' -1, which in VB.NET leaves a zero-length array rather than failing.
        ReDim Preserve Array(i - 1)

        ' The result is always True and carries no information.
        Return True

    End Function

    ''' <summary>
    ''' Finds the rows that hold bracketed tags of one family and records, for each known name, the
    ''' row where it was found. TagType 0 checks PIC_STR and fills PIC_Tag_Array. The odd values 1,
    ''' 3, 5 and 7 check a platform's module-type list and fill ModuleType_Tag_Array. The even
    ''' values 2, 4, 6 and 8 check its module list and fill Module_Tag_Array. Slot k of the target
    ''' matches index k of the list, which is how the parsers pair each row with its name. Any other
    ''' TagType scans the rows but records nothing.
    ''' </summary>
    Private Function Find_TagPointer(ByVal Array() As String, ByVal TagType As Byte) As Boolean
        'TAGTYPE  = 0  ---> FW supportati dalla piattaforma Domino
        'TAGTYPE  = 1  ---> Tipo moduli supportati dalla piattaforma Domino
        'TAGTYPE  = 2  ---> Moduli supportati dalla piattaforma Domino
        'TAGTYPE  = 3  ---> Tipo moduli supportati dalla piattaforma Contatto
        'TAGTYPE  = 4  ---> Moduli supportati dalla piattaforma Contatto
        'TAGTYPE  = 5  ---> Tipo moduli supportati dalla piattaforma Bralebex
        'TAGTYPE  = 6  ---> Moduli supportati dalla piattaforma Bralebex
        'TAGTYPE  = 7  ---> Tipo moduli supportati dalla piattaforma Cyvator
        'TAGTYPE  = 8  ---> Moduli supportati dalla piattaforma Cyvator

        Dim tmp As String
        Dim i, k As Integer

        Dim Array_remTag1() As Char = {"["c}
        Dim Array_remTag2() As Char = {"]"c}

        ' Every row is examined, so a tag is found wherever it sits. If the same name appears
        ' twice, the later row overwrites the earlier one and only that later block is parsed.
        For i = 0 To UBound(Array)

            If Not Array(i) Is Nothing Then

                tmp = ""
                ' Text up to and including the first '[' is dropped. A row without '[' leaves tmp
                ' empty, which the tmp.Length checks below treat as no tag, so KEY=value rows are
                ' passed over.
                If Array(i).IndexOfAny(Array_remTag1) <> -1 Then tmp = Array(i).Remove(0, Array(i).IndexOfAny(Array_remTag1) + 1)
                ' Then text from the first ']' to the end is cut off, leaving what was inside the
                ' brackets: "[ABC] ; x" gives "ABC". A row with '[' but no ']' keeps everything
                ' after the '['. Spaces inside the brackets are kept, so "[ ABC ]" yields " ABC "
                ' and won't match "ABC".
                If tmp.IndexOfAny(Array_remTag2) <> -1 Then tmp = tmp.Remove(tmp.IndexOfAny(Array_remTag2), tmp.Length - tmp.IndexOfAny(Array_remTag2))

                Select Case TagType
                    Case 0
                        If tmp.Length > 0 Then
                            'sono al tag di una PIC
                            For k = 0 To UBound(PIC_STR)
                                ' StrComp with CompareMethod.Text ignores letter case, so "[abc]"
                                ' and "[ABC]" find the same name; Exit For keeps the first
                                ' matching list index.
                                If StrComp(tmp, PIC_STR(k), CompareMethod.Text) = 0 Then
                                    'trovata la PIC
                                    If PIC_Tag_Array Is Nothing OrElse k > UBound(PIC_Tag_Array) Then ReDim Preserve PIC_Tag_Array(k)
                                    ' PIC_Tag_Array is lengthened only when k lies past its end,
                                    ' and ReDim Preserve keeps the rows already stored while new
                                    ' slots start at 0. Example: PIC_STR(3) at row 12 gives {0, 0,
                                    ' 0, 12}; PIC_STR(1) found later at row 40 gives {0, 40, 0,
                                    ' 12}. The final length, one past the highest index found, is
                                    ' the number of PIC entries the loader allocates.
                                    PIC_Tag_Array(k) = i
                                    Exit For
                                End If
                            Next
                        End If
                    Case 1
                        If tmp.Length > 0 Then
                            'sono al tag di un tipo di modulo DOMINO
                            For k = 0 To UBound(DOMINO_TYPE_MODULE_STR)
                                If StrComp(tmp, DOMINO_TYPE_MODULE_STR(k), CompareMethod.Text) = 0 Then
                                    'trovato il tipo di modulo
                                    ReDim Preserve ModuleType_Tag_Array(k)
                                    ' Here the array is resized to exactly k + 1 on every match,
                                    ' so it can also get shorter. Its final length is one past the
                                    ' index of the type tag met last in row order, and any slots
                                    ' beyond it are dropped. Example: type tags 0, 1 and 2 at rows
                                    ' 2, 20 and 45 give {2, 20, 45}. The module parsers treat the
                                    ' slots as rising row numbers, which holds when type tags
                                    ' appear in the file in list order.
                                    ModuleType_Tag_Array(k) = i
                                    Exit For
                                End If
                            Next
                        End If
                    Case 2
                        If tmp.Length > 0 Then
                            'sono al tag di un modulo DOMINO
                            For k = 0 To UBound(DOMINO_MODULE_STR)
                                If StrComp(tmp, DOMINO_MODULE_STR(k), CompareMethod.Text) = 0 Then
                                    'trovato il modulo
                                    If Module_Tag_Array Is Nothing OrElse k > UBound(Module_Tag_Array) Then ReDim Preserve Module_Tag_Array(k)
                                    ' Same grow-only rule as for PIC_Tag_Array. The final length
                                    ' sets how many module entries are allocated, including
                                    ' entries for module names whose tag never appeared, which
                                    ' keep row 0.
                                    Module_Tag_Array(k) = i
                                    Exit For
                                End If
                            Next

                        End If
                    ' Cases 3 to 8 repeat cases 1 and 2 for the other lists: odd types resize
                    ' ModuleType_Tag_Array exactly, and even types only grow Module_Tag_Array.
                    Case 3
                        If tmp.Length > 0 Then
                            'sono al tag di un tipo di modulo CONTATTO
                            For k = 0 To UBound(CONTATTO_TYPE_MODULE_STR)
                                If StrComp(tmp, CONTATTO_TYPE_MODULE_STR(k), CompareMethod.Text) = 0 Then
                                    'trovato il tipo di modulo
                                    ReDim Preserve ModuleType_Tag_Array(k)
                                    ModuleType_Tag_Array(k) = i
                                    Exit For
                                End If
                            Next
                        End If
                    Case 4
                        If tmp.Length > 0 Then
                            'sono al tag di un modulo CONTATTO
                            For k = 0 To UBound(CONTATTO_MODULE_STR)
                                If StrComp(tmp, CONTATTO_MODULE_STR(k), CompareMethod.Text) = 0 Then
                                    'trovato il modulo
                                    If Module_Tag_Array Is Nothing OrElse k > UBound(Module_Tag_Array) Then ReDim Preserve Module_Tag_Array(k)
                                    Module_Tag_Array(k) = i
                                    Exit For
                                End If
                            Next

                        End If
                    Case 5
                        If tmp.Length > 0 Then
                            'sono al tag di un tipo di modulo BRALEBEX
                            For k = 0 To UBound(BRALEBEX_TYPE_MODULE_STR)
                                If StrComp(tmp, BRALEBEX_TYPE_MODULE_STR(k), CompareMethod.Text) = 0 Then
                                    'trovato il tipo di modulo
                                    ReDim Preserve ModuleType_Tag_Array(k)
                                    ModuleType_Tag_Array(k) = i
                                    Exit For
                                End If
                            Next
                        End If
                    Case 6
                        If tmp.Length > 0 Then
                            'sono al tag di un modulo BRALEBEX
                            For k = 0 To UBound(BRALEBEX_TAG_MODULE_STR)
                                If StrComp(tmp, BRALEBEX_TAG_MODULE_STR(k), CompareMethod.Text) = 0 Then
                                    'trovato il modulo
                                    If Module_Tag_Array Is Nothing OrElse k > UBound(Module_Tag_Array) Then ReDim Preserve Module_Tag_Array(k)
                                    Module_Tag_Array(k) = i
                                    Exit For
                                End If
                            Next

                        End If
                    Case 7
                        If tmp.Length > 0 Then
                            'sono al tag di un tipo di modulo CYVATOR
                            For k = 0 To UBound(CYVATOR_TYPE_MODULE_STR)
                                If StrComp(tmp, CYVATOR_TYPE_MODULE_STR(k), CompareMethod.Text) = 0 Then
                                    'trovato il tipo di modulo
                                    ReDim Preserve ModuleType_Tag_Array(k)
                                    ModuleType_Tag_Array(k) = i
                                    Exit For
                                End If
                            Next
                        End If
                    Case 8
                        If tmp.Length > 0 Then
                            'sono al tag di un modulo CYVATOR
                            For k = 0 To UBound(CYVATOR_TAG_MODULE_STR)
                                If StrComp(tmp, CYVATOR_TAG_MODULE_STR(k), CompareMethod.Text) = 0 Then
                                    'trovato il modulo
                                    If Module_Tag_Array Is Nothing OrElse k > UBound(Module_Tag_Array) Then ReDim Preserve Module_Tag_Array(k)
                                    Module_Tag_Array(k) = i
                                    Exit For
                                End If
                            Next

                        End If

                End Select

            End If

        Next

        ' Always False; callers read the shared tag arrays instead of this result.
        Return False

    End Function

    ''' <summary>
    ''' Fills PIC_Structure in the structure picked by BusType, taking entry i from the rows under
    ''' PIC_STR(i)'s tag. In each row of the window, the text before '=' is the key; its index in
    ''' PIC_DATA_STR selects the field, and StringToHex reads the value as hex. Rows are trimmed in
    ''' place, and an array passed ByVal still shares its elements, so the caller's PIC_Supported
    ''' ends up trimmed. A BusType other than 0 to 3 matches keys but stores nothing. PIC_Structure
    ''' must already have at least as many entries as Tag_Array.
    ''' </summary>
    Private Function DataStructure_PIC(ByVal Data_Array() As String, ByVal Tag_Array() As Integer, ByVal BusType As Byte) As Boolean
        ' BUSTYPE = 0  Domino,  = 1 Contatto,  = 2  Bralebex,  = 3  Cyvator

        Dim i, index_start, index_end, k As Integer
        Dim tmp As String
        Dim Array_remTag1() As Char = {"="c}
        Dim PIC_type_tmp As Integer = 0

        ' Tag_Array(i) and PIC_STR(i) share index i, and entry i of PIC_Structure receives the
        ' data, so table order follows PIC_STR rather than the order of blocks in the file.
        For i = 0 To UBound(Tag_Array)
            'ricerco tutti i dati legati ad ogni pic
            If Not TagAtRow(Data_Array, Tag_Array(i), PIC_STR(i)) Then Continue For
            index_start = Tag_Array(i) + 1
            ' The window is counted in rows and ends early at the next tag line. It runs from the row
            ' after the tag through PIC_DATA_STR.Length rows further, which is Length + 1 rows.
            ' With 22 keys and a tag at row 10, at most rows 11 to 33 are read, so a block shorter
            ' than that does not let lines of the following block fall inside the window.
            index_end = Tag_Array(i) + 1 + PIC_DATA_STR.Length

            For k = index_start To index_end
                ' Return False leaves the whole function, not only this PIC. When a window runs
                ' past the last row without meeting another tag row, every entry after i in
                ' Tag_Array stays unparsed. Example: with 22 keys, rows 0 to 29 and a tag at row
                ' 20, rows 21 to 29 are read and k = 30 returns.
                If k > UBound(Data_Array) Then Return False  'per evitare il messaggio di errore nella multiple selection
                tmp = ""
                If Not Data_Array(k) Is Nothing Then
                    ' The trimmed text is written back into the row, so StartsWith and the key and
                    ' value offsets below all count from the first non-blank character.
                    Data_Array(k) = Data_Array(k).Trim
                    ' A row starting with '[' is the next tag, so the block ends here; Exit For
                    ' stops only this PIC's window.
                    If Data_Array(k).StartsWith("[") Then Exit For
                    ' The key is everything before the first '='. It is not trimmed here, unlike
                    ' in the module parsers, so a space before '=' stays part of the key, and the
                    ' key must still match a PIC_DATA_STR entry for the row to count. Rows without
                    ' '=' leave tmp empty and are ignored.
                    If Data_Array(k).IndexOfAny(Array_remTag1) <> -1 Then tmp = Data_Array(k).Remove(Data_Array(k).IndexOfAny(Array_remTag1), Data_Array(k).Length - Data_Array(k).IndexOfAny(Array_remTag1))
                End If

                If tmp.Length > 0 Then
                    For PIC_type_tmp = 0 To UBound(PIC_DATA_STR)
                        ' The key match ignores letter case, and the matching index, not the key
                        ' text, decides which field is written.
                        If StrComp(tmp, PIC_DATA_STR(PIC_type_tmp), CompareMethod.Text) = 0 Then
                            'trovato il tipo di dato 

                            Select Case PIC_type_tmp
                                ' The Case order is not numeric, but each PIC_DATA_STR index maps
                                ' to one field: 0 PIC_Code and PIC_Name, 1 PIC_FlashCode, 2
                                ' Flash_AddMask, 3 Flash_UserStart, 4 Flash_Size, 5
                                ' Flash_BootStart, 6 Flash_BootSize, 7 Eeprom_Start, 8
                                ' Eeprom_Size, 9 ID_Start, 10 ID_Size, 11 Fuse_Start, 12
                                ' Fuse_Size, 13 ID_ModuleStart, 14 ID_ModuleSize, 15
                                ' CodeValidationBlock, 16 CodeValidationStart, 17
                                ' CodeValidationSize, and 18 to 21 CodeValidation(0) to (3). A
                                ' matched index with no Case is ignored.
                                Case 0
                                    ' Remove(0, tmp.Length + 3) drops the key, the '=' and the two
                                    ' characters after it. For "KEY=  1A2B", tmp is "KEY", six
                                    ' characters go, and "1A2B" is left, read as 0x1A2B = 6699.
                                    ' The row must be at least that long, or Remove throws
                                    ' ArgumentOutOfRangeException. Every value case below uses the
                                    ' same offset.
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            ' CUShort throws OverflowException when the hex value
                                            ' exceeds FFFF. PIC_Name is set only in this case, so
                                            ' a block without its index-0 key leaves the name
                                            ' empty, and module PIC_NAME lookups can't find that
                                            ' PIC.
                                            Domino_Structure.PIC_Structure(i).PIC_Code = CUShort(StringToHex(tmp))
                                            Domino_Structure.PIC_Structure(i).PIC_Name = PIC_STR(i)
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).PIC_Code = CUShort(StringToHex(tmp))
                                            Contatto_Structure.PIC_Structure(i).PIC_Name = PIC_STR(i)
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).PIC_Code = CUShort(StringToHex(tmp))
                                            Bralebex_Structure.PIC_Structure(i).PIC_Name = PIC_STR(i)
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).PIC_Code = CUShort(StringToHex(tmp))
                                            Cyvator_Structure.PIC_Structure(i).PIC_Name = PIC_STR(i)
                                    End Select

                                Case 1

                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).PIC_FlashCode = CUShort(StringToHex(tmp))
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).PIC_FlashCode = CUShort(StringToHex(tmp))
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).PIC_FlashCode = CUShort(StringToHex(tmp))
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).PIC_FlashCode = CUShort(StringToHex(tmp))
                                    End Select

                                Case 2

                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            ' Unlike PIC_Code and PIC_FlashCode, the address and
                                            ' size fields here and below take StringToHex's UInt32
                                            ' result with no CUShort or CByte in between.
                                            Domino_Structure.PIC_Structure(i).Flash_AddMask = StringToHex(tmp)
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).Flash_AddMask = StringToHex(tmp)
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).Flash_AddMask = StringToHex(tmp)
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).Flash_AddMask = StringToHex(tmp)
                                    End Select

                                Case 4
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).Flash_Size = StringToHex(tmp)
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).Flash_Size = StringToHex(tmp)
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).Flash_Size = StringToHex(tmp)
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).Flash_Size = StringToHex(tmp)
                                    End Select

                                Case 3
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).Flash_UserStart = StringToHex(tmp)
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).Flash_UserStart = StringToHex(tmp)
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).Flash_UserStart = StringToHex(tmp)
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).Flash_UserStart = StringToHex(tmp)
                                    End Select

                                Case 6
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).Flash_BootSize = StringToHex(tmp)
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).Flash_BootSize = StringToHex(tmp)
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).Flash_BootSize = StringToHex(tmp)
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).Flash_BootSize = StringToHex(tmp)
                                    End Select

                                Case 5
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).Flash_BootStart = StringToHex(tmp)
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).Flash_BootStart = StringToHex(tmp)
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).Flash_BootStart = StringToHex(tmp)
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).Flash_BootStart = StringToHex(tmp)
                                    End Select

                                Case 8
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).Eeprom_Size = StringToHex(tmp)
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).Eeprom_Size = StringToHex(tmp)
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).Eeprom_Size = StringToHex(tmp)
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).Eeprom_Size = StringToHex(tmp)
                                    End Select

                                Case 7
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).Eeprom_Start = StringToHex(tmp)
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).Eeprom_Start = StringToHex(tmp)
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).Eeprom_Start = StringToHex(tmp)
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).Eeprom_Start = StringToHex(tmp)
                                    End Select

                                Case 10
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            ' CByte accepts 0 to FF only, so a larger value throws
                                            ' OverflowException; the same holds for Fuse_Size,
                                            ' ID_ModuleSize and CodeValidationSize below.
                                            Domino_Structure.PIC_Structure(i).ID_Size = CByte(StringToHex(tmp))
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).ID_Size = CByte(StringToHex(tmp))
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).ID_Size = CByte(StringToHex(tmp))
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).ID_Size = CByte(StringToHex(tmp))
                                    End Select

                                Case 9
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).ID_Start = StringToHex(tmp)
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).ID_Start = StringToHex(tmp)
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).ID_Start = StringToHex(tmp)
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).ID_Start = StringToHex(tmp)
                                    End Select

                                Case 12
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).Fuse_Size = CByte(StringToHex(tmp))
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).Fuse_Size = CByte(StringToHex(tmp))
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).Fuse_Size = CByte(StringToHex(tmp))
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).Fuse_Size = CByte(StringToHex(tmp))

                                    End Select

                                Case 11
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).Fuse_Start = StringToHex(tmp)
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).Fuse_Start = StringToHex(tmp)
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).Fuse_Start = StringToHex(tmp)
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).Fuse_Start = StringToHex(tmp)
                                    End Select

                                Case 13
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).ID_ModuleStart = StringToHex(tmp)
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).ID_ModuleStart = StringToHex(tmp)
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).ID_ModuleStart = StringToHex(tmp)
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).ID_ModuleStart = StringToHex(tmp)
                                    End Select

                                Case 14
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).ID_ModuleSize = CByte(StringToHex(tmp))
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).ID_ModuleSize = CByte(StringToHex(tmp))
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).ID_ModuleSize = CByte(StringToHex(tmp))
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).ID_ModuleSize = CByte(StringToHex(tmp))
                                    End Select

                                Case 15
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).CodeValidationBlock = StringToHex(tmp)
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).CodeValidationBlock = StringToHex(tmp)
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).CodeValidationBlock = StringToHex(tmp)
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).CodeValidationBlock = StringToHex(tmp)
                                    End Select

                                Case 16
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).CodeValidationStart = StringToHex(tmp)
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).CodeValidationStart = StringToHex(tmp)
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).CodeValidationStart = StringToHex(tmp)
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).CodeValidationStart = StringToHex(tmp)
                                    End Select

                                Case 17
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            Domino_Structure.PIC_Structure(i).CodeValidationSize = CByte(StringToHex(tmp))
                                        Case 1
                                            Contatto_Structure.PIC_Structure(i).CodeValidationSize = CByte(StringToHex(tmp))
                                        Case 2
                                            Bralebex_Structure.PIC_Structure(i).CodeValidationSize = CByte(StringToHex(tmp))
                                        Case 3
                                            Cyvator_Structure.PIC_Structure(i).CodeValidationSize = CByte(StringToHex(tmp))
                                    End Select

                                Case 18
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            ' ReDim Preserve sets CodeValidation to exactly index
                                            ' + 1 slots and keeps the earlier ones. With keys 18
                                            ' to 21 in rising order the array ends with four
                                            ' values; a lower key met after a higher one would
                                            ' shorten it again and drop the later slots.
                                            ReDim Preserve Domino_Structure.PIC_Structure(i).CodeValidation(0)
                                            Domino_Structure.PIC_Structure(i).CodeValidation(0) = StringToHex(tmp)
                                        Case 1
                                            ReDim Preserve Contatto_Structure.PIC_Structure(i).CodeValidation(0)
                                            Contatto_Structure.PIC_Structure(i).CodeValidation(0) = StringToHex(tmp)
                                        Case 2
                                            ReDim Preserve Bralebex_Structure.PIC_Structure(i).CodeValidation(0)
                                            Bralebex_Structure.PIC_Structure(i).CodeValidation(0) = StringToHex(tmp)
                                        Case 3
                                            ReDim Preserve Cyvator_Structure.PIC_Structure(i).CodeValidation(0)
                                            Cyvator_Structure.PIC_Structure(i).CodeValidation(0) = StringToHex(tmp)
                                    End Select

                                Case 19
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            ' Key 19 makes two slots and keeps slot 0 from key 18;
                                            ' if key 18 never appeared, slot 0 stays 0.
                                            ReDim Preserve Domino_Structure.PIC_Structure(i).CodeValidation(1)
                                            Domino_Structure.PIC_Structure(i).CodeValidation(1) = StringToHex(tmp)
                                        Case 1
                                            ReDim Preserve Contatto_Structure.PIC_Structure(i).CodeValidation(1)
                                            Contatto_Structure.PIC_Structure(i).CodeValidation(1) = StringToHex(tmp)
                                        Case 2
                                            ReDim Preserve Bralebex_Structure.PIC_Structure(i).CodeValidation(1)
                                            Bralebex_Structure.PIC_Structure(i).CodeValidation(1) = StringToHex(tmp)
                                        Case 3
                                            ReDim Preserve Cyvator_Structure.PIC_Structure(i).CodeValidation(1)
                                            Cyvator_Structure.PIC_Structure(i).CodeValidation(1) = StringToHex(tmp)
                                    End Select

                                Case 20
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            ReDim Preserve Domino_Structure.PIC_Structure(i).CodeValidation(2)
                                            Domino_Structure.PIC_Structure(i).CodeValidation(2) = StringToHex(tmp)
                                        Case 1
                                            ReDim Preserve Contatto_Structure.PIC_Structure(i).CodeValidation(2)
                                            Contatto_Structure.PIC_Structure(i).CodeValidation(2) = StringToHex(tmp)
                                        Case 2
                                            ReDim Preserve Bralebex_Structure.PIC_Structure(i).CodeValidation(2)
                                            Bralebex_Structure.PIC_Structure(i).CodeValidation(2) = StringToHex(tmp)
                                        Case 3
                                            ReDim Preserve Cyvator_Structure.PIC_Structure(i).CodeValidation(2)
                                            Cyvator_Structure.PIC_Structure(i).CodeValidation(2) = StringToHex(tmp)
                                    End Select

                                Case 21
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Select Case BusType
                                        Case 0
                                            ' After this case CodeValidation has four slots,
                                            ' provided no lower validation key follows it in the
                                            ' block.
                                            ReDim Preserve Domino_Structure.PIC_Structure(i).CodeValidation(3)
                                            Domino_Structure.PIC_Structure(i).CodeValidation(3) = StringToHex(tmp)
                                        Case 1
                                            ReDim Preserve Contatto_Structure.PIC_Structure(i).CodeValidation(3)
                                            Contatto_Structure.PIC_Structure(i).CodeValidation(3) = StringToHex(tmp)
                                        Case 2
                                            ReDim Preserve Bralebex_Structure.PIC_Structure(i).CodeValidation(3)
                                            Bralebex_Structure.PIC_Structure(i).CodeValidation(3) = StringToHex(tmp)
                                        Case 3
                                            ReDim Preserve Cyvator_Structure.PIC_Structure(i).CodeValidation(3)
                                            Cyvator_Structure.PIC_Structure(i).CodeValidation(3) = StringToHex(tmp)
                                    End Select

                            End Select

                        End If
                    Next

                End If
            Next
        Next

    End Function

    ''' <summary>
    ''' Fills the Domino module table, one entry per module tag, from the lines after each tag. The
    ''' Contatto, Bralebex and Cyvator versions below follow the same rules and differ only in the
    ''' lists and tables they use.
    ''' </summary>
    Private Function DominoDataStructure_Module(ByVal Data_Array() As String, ByVal Tag_Array() As Integer) As Boolean

        ' These variables are reused for every module: s indexes the type and PIC lookups, and
        ' PIC_number counts items in comma lists. PIC_number is a Byte and is reset at the start
        ' of each PIC_NAME or FWREV_VS_PICCODE row.
        Dim i, index_start, index_end, k, s As Integer
        Dim tmp As String
        Dim Array_remTag1() As Char = {"="c}
        Dim Module_type_tmp As Integer
        Dim PIC_number As Byte = 0

        ' Entry i of Module_Structure is filled from the rows below Tag_Array(i), the tag of
        ' DOMINO_MODULE_STR(i), so table order follows that list, not the order of blocks in the
        ' file.
        For i = 0 To UBound(Tag_Array)
            'ricerco tutti i dati legati ad ogni moduli
            index_start = Tag_Array(i) + 1
            ' Same fixed window as for PICs: DOMINO_DATA_STR.Length + 1 rows after the tag. With
            ' 16 keys and a tag at row 40, at most rows 41 to 57 are read, since reading stops at
            ' the next tag line.
            index_end = Tag_Array(i) + 1 + DOMINO_DATA_STR.Length

            For k = index_start To index_end
                ' Returning here abandons every later entry in Tag_Array as well, just as in
                ' DataStructure_PIC.
                If k > UBound(Data_Array) Then Return False  'per evitare il messaggio di errore nella multiple selection
                tmp = ""
                If Not Data_Array(k) Is Nothing Then
                    ' Trimming is written back into the caller's Domino_Module rows, since the
                    ' array shares its elements with the caller.
                    Data_Array(k) = Data_Array(k).Trim
                    If Data_Array(k).StartsWith("[") Then Exit For
                    If Data_Array(k).IndexOfAny(Array_remTag1) <> -1 Then
                        ' The key is the text before the first '=', then trimmed, so "KEY = value"
                        ' and "KEY=value" both give "KEY". The value offsets below are counted
                        ' from this trimmed length on the trimmed row.
                        tmp = Data_Array(k).Remove(Data_Array(k).IndexOfAny(Array_remTag1), Data_Array(k).Length - Data_Array(k).IndexOfAny(Array_remTag1))
                        tmp = tmp.Trim
                    End If
                End If

                If tmp.Length > 0 Then
                    For Module_type_tmp = 0 To UBound(DOMINO_DATA_STR)
                        If StrComp(tmp, DOMINO_DATA_STR(Module_type_tmp), CompareMethod.Text) = 0 Then
                            'trovato il tipo di dato 
                            'TYPE 0 --> "BUS_TYPE"
                            'TYPE 1 --> "MODULE_NAME"
                            'TYPE 2 --> "MODULE_FILENAME"
                            'TYPE 3 --> "MODULE_ID"
                            'TYPE 4 --> "BUS_ID_REQCODE"
                            'TYPE 5 --> "MODULE_TYPECODE"
                            'TYPE 6 --> "MODULE_STATUS"
                            'TYPE 7 --> "BOOT_PROTOCOL"
                            'TYPE 8 --> "FLASHBYTEWRITE"
                            'TYPE 9 --> "FLASHBYTEREAD"
                            'TYPE 10 --> "PIC_NAME"
                            'TYPE 11 --> "FWREV_VS_PICCODE"
                            'TYPE 12 --> "STR_ADD_VALIDATION"
                            'TYPE 13 --> "STR_VALIDATION"
                            'TYPE 14 --> "BOOTACTIVATIONCODE"
                            'TYPE 15 --> "BOOTRESETCODE"


                            Select Case Module_type_tmp
                                Case 0
                                    ' Numeric values skip the key, the '=' and two more
                                    ' characters. For "BUS_TYPE = 0x02", tmp is "BUS_TYPE" (8
                                    ' characters), and removing 11 leaves "0x02". StringToHex
                                    ' drops the 'X' and CByte gets 2; CByte throws
                                    ' OverflowException above FF.
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Domino_Structure.Module_Structure(i).Bus_Type = CByte(StringToHex(tmp))

                                Case 1
                                    ' Text values drop only the key and one more character, so
                                    ' they expect '=' directly after the key: "MODULE_NAME=ABC"
                                    ' gives "ABC". The row is already trimmed, so no trailing
                                    ' spaces remain.
                                    Domino_Structure.Module_Structure(i).Module_Name = Data_Array(k).Remove(0, tmp.Length + 1)
                                    'ricerco a quale tipo di modulo appartiene il nome
                                    For s = 0 To UBound(ModuleType_Tag_Array)
                                        ' The module's type is the type tag whose rows enclose
                                        ' this MODULE_NAME row: slot s covers rows from
                                        ' ModuleType_Tag_Array(s) up to the next slot's row.
                                        ' Example: type tags at rows 5, 30 and 60 and a name at
                                        ' row 42. s = 0 fails because 42 is not below 30, and s =
                                        ' 1 matches, giving String_DominoModType(1).
                                        ' ModuleType_Tag_Array must not be Nothing, since UBound
                                        ' is taken on it.
                                        If s < ModuleType_Tag_Array.Length - 1 Then
                                            If k >= ModuleType_Tag_Array(s) And k < ModuleType_Tag_Array(s + 1) Then
                                                Domino_Structure.Module_Structure(i).Module_Type = String_DominoModType(s)
                                                Exit For
                                            End If
                                        Else
                                            ' The last slot is reached only when no earlier range
                                            ' matched, and it takes every remaining row. With the
                                            ' rows above, a name at row 70 and a name at row 3
                                            ' both get String_DominoModType(2).
                                            Domino_Structure.Module_Structure(i).Module_Type = String_DominoModType(s)
                                            Exit For
                                        End If
                                    Next

                                Case 2
                                    ' Same text rule as MODULE_NAME: only the key and the one
                                    ' character after it are dropped.
                                    Domino_Structure.Module_Structure(i).Module_FileName = Data_Array(k).Remove(0, tmp.Length + 1)

                                Case 3
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    ' MODULE_ID is narrowed to a Byte, so "MODULE_ID = 0x1A"
                                    ' leaves "0x1A" and stores 26, while anything over FF throws.
                                    Domino_Structure.Module_Structure(i).Module_ID = CByte(StringToHex(tmp))

                                Case 4
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Domino_Structure.Module_Structure(i).Bus_ID_ReqCode = CByte(StringToHex(tmp))

                                Case 5
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Domino_Structure.Module_Structure(i).Module_TypeCode = CByte(StringToHex(tmp))

                                Case 6
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Domino_Structure.Module_Structure(i).Module_Status = CByte(StringToHex(tmp))

                                Case 7
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Domino_Structure.Module_Structure(i).Boot_Protocol = CByte(StringToHex(tmp))

                                Case 8
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    ' FlashByteWrite and FlashByteRead are narrowed with CUShort,
                                    ' so they accept values up to FFFF.
                                    Domino_Structure.Module_Structure(i).FlashByteWrite = CUShort(StringToHex(tmp))

                                Case 9
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Domino_Structure.Module_Structure(i).FlashByteRead = CUShort(StringToHex(tmp))

                                Case 10
                                    ' Resetting PIC_number means that a second PIC_NAME row in the
                                    ' same block refills the arrays from slot 0 rather than
                                    ' appending to them.
                                    PIC_number = 0

                                    tmp = Data_Array(k).Remove(0, tmp.Length + 1)
                                    ' With no comma the row holds one name. ReDim Preserve to
                                    ' bound 0 leaves exactly one slot in both PIC_Name and
                                    ' PIC_Code, even if an earlier row had made them longer.
                                    If tmp.IndexOf(",") = -1 Then ' la riga contiene solo il nome della pic'
                                        ReDim Preserve Domino_Structure.Module_Structure(i).PIC_Name(PIC_number)
                                        ReDim Preserve Domino_Structure.Module_Structure(i).PIC_Code(PIC_number)
                                        Domino_Structure.Module_Structure(i).PIC_Name(PIC_number) = tmp
                                        'passo a cercare il codice della pic
                                        For s = 0 To UBound(Domino_Structure.PIC_Structure)
                                            ' The code is copied from
                                            ' Domino_Structure.PIC_Structure, which is why the
                                            ' loader parses PICs before modules. Names match
                                            ' without regard to case and the first match wins; if
                                            ' none matches, PIC_Code(0) keeps the value it already
                                            ' had, which is 0 for a new slot.
                                            If StrComp(Domino_Structure.Module_Structure(i).PIC_Name(PIC_number), Domino_Structure.PIC_Structure(s).PIC_Name, CompareMethod.Text) = 0 Then
                                                'trovato, assegno il codice alla pic
                                                Domino_Structure.Module_Structure(i).PIC_Code(PIC_number) = Domino_Structure.PIC_Structure(s).PIC_Code
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        ' Each pass grows both arrays by one slot and stores one
                                        ' name and its code in slot PIC_number, until tmp has been
                                        ' used up.
                                        Do
                                            ReDim Preserve Domino_Structure.Module_Structure(i).PIC_Name(PIC_number)
                                            ReDim Preserve Domino_Structure.Module_Structure(i).PIC_Code(PIC_number)
                                            If tmp.IndexOf(",") <> -1 Then
                                                Domino_Structure.Module_Structure(i).PIC_Name(PIC_number) = tmp.Remove(tmp.IndexOf(","), tmp.Length - tmp.IndexOf(","))
                                                ' Removing up to IndexOf(",") + 2 drops the comma
                                                ' and the character after it, so items are expected
                                                ' to be separated by ", ". Example: "AA, BB, CC"
                                                ' yields AA, BB and CC in slots 0 to 2.
                                                tmp = tmp.Remove(0, tmp.IndexOf(",") + 2)
                                            Else
                                                Domino_Structure.Module_Structure(i).PIC_Name(PIC_number) = tmp
                                                tmp = ""
                                            End If

                                            'passo a cercare il codice della pic
                                            For s = 0 To UBound(Domino_Structure.PIC_Structure)
                                                If StrComp(Domino_Structure.Module_Structure(i).PIC_Name(PIC_number), Domino_Structure.PIC_Structure(s).PIC_Name, CompareMethod.Text) = 0 Then
                                                    'trovato, assegno il codice alla pic
                                                    Domino_Structure.Module_Structure(i).PIC_Code(PIC_number) = Domino_Structure.PIC_Structure(s).PIC_Code
                                                    Exit For
                                                End If
                                            Next
                                            ' The counter moves to the next slot; the Loop Until
                                            ' test ends the list once the last item has set tmp to
                                            ' empty.
                                            PIC_number = PIC_number + 1
                                        Loop Until tmp.Length = 0
                                    End If

                                Case 11
                                    PIC_number = 0

                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    If tmp.IndexOf(",") = -1 Then ' la riga contiene solo il numero di revisione
                                        ReDim Preserve Domino_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number)
                                        ' A lone value is cut to its last four characters before
                                        ' parsing: "0x0102" becomes "0102", giving 0x0102 = 258.
                                        ' The value must have at least four characters, otherwise
                                        ' Remove gets a negative count and throws.
                                        Domino_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number) = CUShort(StringToHex(tmp.Remove(0, tmp.Length - 4)))
                                    Else
                                        Do
                                            ReDim Preserve Domino_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number)
                                            If tmp.IndexOf(",") <> -1 Then
                                                ' Items before a comma are parsed whole rather than
                                                ' cut to four characters, with StringToHex skipping
                                                ' the "0x" and CUShort throwing above FFFF. "0x0102,
                                                ' 0x0203" gives 258 in slot 0; the last item is then
                                                ' cut to "0203" and gives 515 in slot 1.
                                                Domino_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number) = CUShort(StringToHex(tmp.Remove(tmp.IndexOf(","), tmp.Length - tmp.IndexOf(","))))
                                                tmp = tmp.Remove(0, tmp.IndexOf(",") + 2)
                                            Else
                                                Domino_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number) = CUShort(StringToHex(tmp.Remove(0, tmp.Length - 4)))
                                                tmp = ""
                                            End If

                                            PIC_number = PIC_number + 1
                                        Loop Until tmp.Length = 0
                                    End If

                                Case 12
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    ' STR_ADD_VALIDATION is read as hex; a nonzero value is what
                                    ' allows STR_VALIDATION to be stored below.
                                    Domino_Structure.Module_Structure(i).Str_Add_Validation = StringToHex(tmp)

                                Case 13
                                    ' Str_Validation is kept only when Str_Add_Validation is
                                    ' already above 0, so STR_ADD_VALIDATION has to come earlier
                                    ' in the block for the string to be stored.
                                    If Domino_Structure.Module_Structure(i).Str_Add_Validation > 0 Then
                                        Domino_Structure.Module_Structure(i).Str_Validation = Data_Array(k).Remove(0, tmp.Length + 1)
                                    End If

                                Case 14
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    ' BootActivationCode and BootResetCode take StringToHex's
                                    ' UInt32 with no narrowing call, so up to eight hex digits
                                    ' reach the assignment.
                                    Domino_Structure.Module_Structure(i).BootActivationCode = StringToHex(tmp)

                                Case 15
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Domino_Structure.Module_Structure(i).BootResetCode = StringToHex(tmp)

                            End Select

                        End If
                    Next

                End If
            Next
        Next

    End Function

    ''' <summary>
    ''' Contatto counterpart of DominoDataStructure_Module. It reads CONTATTO_DATA_STR for keys,
    ''' String_ContattoModType for type names and Contatto_Structure.PIC_Structure for PIC codes.
    ''' </summary>
    Private Function ContattoDataStructure_Module(ByVal Data_Array() As String, ByVal Tag_Array() As Integer) As Boolean

        Dim i, index_start, index_end, k, s As Integer
        Dim tmp As String
        Dim Array_remTag1() As Char = {"="c}
        Dim Module_type_tmp As Integer
        Dim PIC_number As Byte = 0

        For i = 0 To UBound(Tag_Array)
            'ricerco tutti i dati legati ad ogni moduli
            index_start = Tag_Array(i) + 1
            ' The window is sized by CONTATTO_DATA_STR, so adding keys to that list widens the
            ' window for every Contatto module block.
            index_end = Tag_Array(i) + 1 + CONTATTO_DATA_STR.Length

            For k = index_start To index_end
                ' Reaching the end of Contatto_Module returns at once, so modules later in
                ' Tag_Array keep their defaults.
                If k > UBound(Data_Array) Then Return False  'per evitare il messaggio di errore nella multiple selection
                tmp = ""
                If Not Data_Array(k) Is Nothing Then
                    Data_Array(k) = Data_Array(k).Trim
                    If Data_Array(k).StartsWith("[") Then Exit For
                    If Data_Array(k).IndexOfAny(Array_remTag1) <> -1 Then
                        tmp = Data_Array(k).Remove(Data_Array(k).IndexOfAny(Array_remTag1), Data_Array(k).Length - Data_Array(k).IndexOfAny(Array_remTag1))
                        tmp = tmp.Trim
                    End If
                End If


                If tmp.Length > 0 Then
                    For Module_type_tmp = 0 To UBound(CONTATTO_DATA_STR)
                        If StrComp(tmp, CONTATTO_DATA_STR(Module_type_tmp), CompareMethod.Text) = 0 Then
                            'trovato il tipo di dato 
                            'TYPE 0 --> "BUS_TYPE"
                            'TYPE 1 --> "MODULE_NAME"
                            'TYPE 2 --> "MODULE_FILENAME"
                            'TYPE 3 --> "MODULE_ID"
                            'TYPE 4 --> "BUS_ID_REQCODE"
                            'TYPE 5 --> "MODULE_TYPECODE"
                            'TYPE 6 --> "MODULE_STATUS"
                            'TYPE 7 --> "BOOT_PROTOCOL"
                            'TYPE 8 --> "FLASHBYTEWRITE"
                            'TYPE 9 --> "FLASHBYTEREAD"
                            'TYPE 10 --> "PIC_NAME"
                            'TYPE 11 --> "FWREV_VS_PICCODE"
                            'TYPE 12 --> "STR_ADD_VALIDATION"
                            'TYPE 13 --> "STR_VALIDATION"
                            'TYPE 14 --> "BOOTACTIVATIONCODE"
                            'TYPE 15 --> "BOOTRESETCODE"


                            Select Case Module_type_tmp
                                Case 0
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Contatto_Structure.Module_Structure(i).Bus_Type = CByte(StringToHex(tmp))

                                Case 1
                                    ' Type names come from String_ContattoModType, indexed by the
                                    ' slots that tag type 3 stored from CONTATTO_TYPE_MODULE_STR.
                                    Contatto_Structure.Module_Structure(i).Module_Name = Data_Array(k).Remove(0, tmp.Length + 1)
                                    'ricerco a quale tipo di modulo appartiene il nome
                                    For s = 0 To UBound(ModuleType_Tag_Array)
                                        If s < ModuleType_Tag_Array.Length - 1 Then
                                            If k >= ModuleType_Tag_Array(s) And k < ModuleType_Tag_Array(s + 1) Then
                                                Contatto_Structure.Module_Structure(i).Module_Type = String_ContattoModType(s)
                                                Exit For
                                            End If
                                        Else
                                            Contatto_Structure.Module_Structure(i).Module_Type = String_ContattoModType(s)
                                            Exit For
                                        End If
                                    Next

                                Case 2
                                    Contatto_Structure.Module_Structure(i).Module_FileName = Data_Array(k).Remove(0, tmp.Length + 1)

                                Case 3
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Contatto_Structure.Module_Structure(i).Module_ID = CByte(StringToHex(tmp))

                                Case 4
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Contatto_Structure.Module_Structure(i).Bus_ID_ReqCode = CByte(StringToHex(tmp))

                                Case 5
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Contatto_Structure.Module_Structure(i).Module_TypeCode = CByte(StringToHex(tmp))

                                Case 6
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Contatto_Structure.Module_Structure(i).Module_Status = CByte(StringToHex(tmp))

                                Case 7
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Contatto_Structure.Module_Structure(i).Boot_Protocol = CByte(StringToHex(tmp))

                                Case 8
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Contatto_Structure.Module_Structure(i).FlashByteWrite = CUShort(StringToHex(tmp))

                                Case 9
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Contatto_Structure.Module_Structure(i).FlashByteRead = CUShort(StringToHex(tmp))

                                Case 10
                                    PIC_number = 0

                                    tmp = Data_Array(k).Remove(0, tmp.Length + 1)
                                    If tmp.IndexOf(",") = -1 Then ' la riga contiene solo il nome della pic'
                                        ReDim Preserve Contatto_Structure.Module_Structure(i).PIC_Name(PIC_number)
                                        ReDim Preserve Contatto_Structure.Module_Structure(i).PIC_Code(PIC_number)
                                        Contatto_Structure.Module_Structure(i).PIC_Name(PIC_number) = tmp
                                        'passo a cercare il codice della pic
                                        For s = 0 To UBound(Contatto_Structure.PIC_Structure)
                                            ' The code is looked up in Contatto_Structure's own
                                            ' PIC table, which DataStructure_PIC filled with bus
                                            ' type 1; an unmatched name keeps code 0.
                                            If StrComp(Contatto_Structure.Module_Structure(i).PIC_Name(PIC_number), Contatto_Structure.PIC_Structure(s).PIC_Name, CompareMethod.Text) = 0 Then
                                                'trovato, assegno il codice alla pic
                                                Contatto_Structure.Module_Structure(i).PIC_Code(PIC_number) = Contatto_Structure.PIC_Structure(s).PIC_Code
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Do
                                            ReDim Preserve Contatto_Structure.Module_Structure(i).PIC_Name(PIC_number)
                                            ReDim Preserve Contatto_Structure.Module_Structure(i).PIC_Code(PIC_number)
                                            If tmp.IndexOf(",") <> -1 Then
                                                Contatto_Structure.Module_Structure(i).PIC_Name(PIC_number) = tmp.Remove(tmp.IndexOf(","), tmp.Length - tmp.IndexOf(","))
                                                tmp = tmp.Remove(0, tmp.IndexOf(",") + 2)
                                            Else
                                                Contatto_Structure.Module_Structure(i).PIC_Name(PIC_number) = tmp
                                                tmp = ""
                                            End If

                                            'passo a cercare il codice della pic
                                            For s = 0 To UBound(Contatto_Structure.PIC_Structure)
                                                If StrComp(Contatto_Structure.Module_Structure(i).PIC_Name(PIC_number), Contatto_Structure.PIC_Structure(s).PIC_Name, CompareMethod.Text) = 0 Then
                                                    'trovato, assegno il codice alla pic
                                                    Contatto_Structure.Module_Structure(i).PIC_Code(PIC_number) = Contatto_Structure.PIC_Structure(s).PIC_Code
                                                    Exit For
                                                End If
                                            Next
                                            PIC_number = PIC_number + 1
                                        Loop Until tmp.Length = 0
                                    End If

                                Case 11
                                    PIC_number = 0

                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    If tmp.IndexOf(",") = -1 Then ' la riga contiene solo il numero di revisione
                                        ReDim Preserve Contatto_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number)
                                        Contatto_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number) = CUShort(StringToHex(tmp.Remove(0, tmp.Length - 4)))
                                    Else
                                        Do
                                            ReDim Preserve Contatto_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number)
                                            If tmp.IndexOf(",") <> -1 Then
                                                Contatto_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number) = CUShort(StringToHex(tmp.Remove(tmp.IndexOf(","), tmp.Length - tmp.IndexOf(","))))
                                                tmp = tmp.Remove(0, tmp.IndexOf(",") + 2)
                                            Else
                                                Contatto_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number) = CUShort(StringToHex(tmp.Remove(0, tmp.Length - 4)))
                                                tmp = ""
                                            End If

                                            PIC_number = PIC_number + 1
                                        Loop Until tmp.Length = 0
                                    End If

                                Case 12
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Contatto_Structure.Module_Structure(i).Str_Add_Validation = StringToHex(tmp)

                                Case 13
                                    ' Here too STR_ADD_VALIDATION must come before STR_VALIDATION
                                    ' for the string to be kept.
                                    If Contatto_Structure.Module_Structure(i).Str_Add_Validation > 0 Then
                                        Contatto_Structure.Module_Structure(i).Str_Validation = Data_Array(k).Remove(0, tmp.Length + 1)
                                    End If

                                Case 14
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Contatto_Structure.Module_Structure(i).BootActivationCode = StringToHex(tmp)

                                Case 15
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Contatto_Structure.Module_Structure(i).BootResetCode = StringToHex(tmp)

                            End Select

                        End If
                    Next

                End If
            Next

        Next

    End Function

    ''' <summary>
    ''' Bralebex counterpart. It reads BRALEBEX_DATA_STR keys, String_BralebexModType names and
    ''' Bralebex_Structure's PIC table; its module slots come from tag type 6, matched against
    ''' BRALEBEX_TAG_MODULE_STR.
    ''' </summary>
    Private Function BralebexDataStructure_Module(ByVal Data_Array() As String, ByVal Tag_Array() As Integer) As Boolean

        Dim i, index_start, index_end, k, s As Integer
        Dim tmp As String
        Dim Array_remTag1() As Char = {"="c}
        Dim Module_type_tmp As Integer
        Dim PIC_number As Byte = 0

        For i = 0 To UBound(Tag_Array)
            'ricerco tutti i dati legati ad ogni moduli
            index_start = Tag_Array(i) + 1
            ' Same fixed window, sized by BRALEBEX_DATA_STR.Length.
            index_end = Tag_Array(i) + 1 + BRALEBEX_DATA_STR.Length

            For k = index_start To index_end
                ' Ends parsing for this entry and all later Bralebex entries.
                If k > UBound(Data_Array) Then Return False  'per evitare il messaggio di errore nella multiple selection
                tmp = ""
                If Not Data_Array(k) Is Nothing Then
                    Data_Array(k) = Data_Array(k).Trim
                    ' A '[' row closes the block as in the other parsers, so only the rows between
                    ' two tags belong to one module.
                    If Data_Array(k).StartsWith("[") Then Exit For
                    If Data_Array(k).IndexOfAny(Array_remTag1) <> -1 Then
                        tmp = Data_Array(k).Remove(Data_Array(k).IndexOfAny(Array_remTag1), Data_Array(k).Length - Data_Array(k).IndexOfAny(Array_remTag1))
                        tmp = tmp.Trim
                    End If
                End If


                If tmp.Length > 0 Then
                    For Module_type_tmp = 0 To UBound(BRALEBEX_DATA_STR)
                        If StrComp(tmp, BRALEBEX_DATA_STR(Module_type_tmp), CompareMethod.Text) = 0 Then
                            'trovato il tipo di dato 
                            'TYPE 0 --> "BUS_TYPE"
                            'TYPE 1 --> "MODULE_NAME"
                            'TYPE 2 --> "MODULE_FILENAME"
                            'TYPE 3 --> "MODULE_ID"
                            'TYPE 4 --> "BUS_ID_REQCODE"
                            'TYPE 5 --> "MODULE_TYPECODE"
                            'TYPE 6 --> "MODULE_STATUS"
                            'TYPE 7 --> "BOOT_PROTOCOL"
                            'TYPE 8 --> "FLASHBYTEWRITE"
                            'TYPE 9 --> "FLASHBYTEREAD"
                            'TYPE 10 --> "PIC_NAME"
                            'TYPE 11 --> "FWREV_VS_PICCODE"
                            'TYPE 12 --> "STR_ADD_VALIDATION"
                            'TYPE 13 --> "STR_VALIDATION"
                            'TYPE 14 --> "BOOTACTIVATIONCODE"
                            'TYPE 15 --> "BOOTRESETCODE"


                            Select Case Module_type_tmp
                                Case 0
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Bralebex_Structure.Module_Structure(i).Bus_Type = CByte(StringToHex(tmp))

                                Case 1
                                    Bralebex_Structure.Module_Structure(i).Module_Name = Data_Array(k).Remove(0, tmp.Length + 1)
                                    'ricerco a quale tipo di modulo appartiene il nome
                                    For s = 0 To UBound(ModuleType_Tag_Array)
                                        If s < ModuleType_Tag_Array.Length - 1 Then
                                            If k >= ModuleType_Tag_Array(s) And k < ModuleType_Tag_Array(s + 1) Then
                                                ' ModuleType_Tag_Array here holds rows from tag type
                                                ' 5, matched against BRALEBEX_TYPE_MODULE_STR, so
                                                ' its slot numbers index String_BralebexModType.
                                                Bralebex_Structure.Module_Structure(i).Module_Type = String_BralebexModType(s)
                                                Exit For
                                            End If
                                        Else
                                            Bralebex_Structure.Module_Structure(i).Module_Type = String_BralebexModType(s)
                                            Exit For
                                        End If
                                    Next

                                Case 2
                                    Bralebex_Structure.Module_Structure(i).Module_FileName = Data_Array(k).Remove(0, tmp.Length + 1)

                                Case 3
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Bralebex_Structure.Module_Structure(i).Module_ID = CByte(StringToHex(tmp))

                                Case 4
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Bralebex_Structure.Module_Structure(i).Bus_ID_ReqCode = CByte(StringToHex(tmp))

                                Case 5
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Bralebex_Structure.Module_Structure(i).Module_TypeCode = CByte(StringToHex(tmp))

                                Case 6
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Bralebex_Structure.Module_Structure(i).Module_Status = CByte(StringToHex(tmp))

                                Case 7
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Bralebex_Structure.Module_Structure(i).Boot_Protocol = CByte(StringToHex(tmp))

                                Case 8
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Bralebex_Structure.Module_Structure(i).FlashByteWrite = CUShort(StringToHex(tmp))

                                Case 9
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Bralebex_Structure.Module_Structure(i).FlashByteRead = CUShort(StringToHex(tmp))

                                Case 10
                                    PIC_number = 0

                                    tmp = Data_Array(k).Remove(0, tmp.Length + 1)
                                    ' Codes are looked up in Bralebex_Structure.PIC_Structure. An
                                    ' unmatched name keeps code 0.
                                    If tmp.IndexOf(",") = -1 Then ' la riga contiene solo il nome della pic'
                                        ReDim Preserve Bralebex_Structure.Module_Structure(i).PIC_Name(PIC_number)
                                        ReDim Preserve Bralebex_Structure.Module_Structure(i).PIC_Code(PIC_number)
                                        Bralebex_Structure.Module_Structure(i).PIC_Name(PIC_number) = tmp
                                        'passo a cercare il codice della pic
                                        For s = 0 To UBound(Bralebex_Structure.PIC_Structure)
                                            If StrComp(Bralebex_Structure.Module_Structure(i).PIC_Name(PIC_number), Bralebex_Structure.PIC_Structure(s).PIC_Name, CompareMethod.Text) = 0 Then
                                                'trovato, assegno il codice alla pic
                                                Bralebex_Structure.Module_Structure(i).PIC_Code(PIC_number) = Bralebex_Structure.PIC_Structure(s).PIC_Code
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Do
                                            ReDim Preserve Bralebex_Structure.Module_Structure(i).PIC_Name(PIC_number)
                                            ReDim Preserve Bralebex_Structure.Module_Structure(i).PIC_Code(PIC_number)
                                            If tmp.IndexOf(",") <> -1 Then
                                                Bralebex_Structure.Module_Structure(i).PIC_Name(PIC_number) = tmp.Remove(tmp.IndexOf(","), tmp.Length - tmp.IndexOf(","))
                                                ' The separator rule is ", " as in the Domino
                                                ' parser: the comma and the character after it are
                                                ' skipped.
                                                tmp = tmp.Remove(0, tmp.IndexOf(",") + 2)
                                            Else
                                                Bralebex_Structure.Module_Structure(i).PIC_Name(PIC_number) = tmp
                                                tmp = ""
                                            End If

                                            'passo a cercare il codice della pic
                                            For s = 0 To UBound(Bralebex_Structure.PIC_Structure)
                                                If StrComp(Bralebex_Structure.Module_Structure(i).PIC_Name(PIC_number), Bralebex_Structure.PIC_Structure(s).PIC_Name, CompareMethod.Text) = 0 Then
                                                    'trovato, assegno il codice alla pic
                                                    Bralebex_Structure.Module_Structure(i).PIC_Code(PIC_number) = Bralebex_Structure.PIC_Structure(s).PIC_Code
                                                    Exit For
                                                End If
                                            Next
                                            PIC_number = PIC_number + 1
                                        Loop Until tmp.Length = 0
                                    End If

                                Case 11
                                    PIC_number = 0

                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    If tmp.IndexOf(",") = -1 Then ' la riga contiene solo il numero di revisione
                                        ReDim Preserve Bralebex_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number)
                                        Bralebex_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number) = CUShort(StringToHex(tmp.Remove(0, tmp.Length - 4)))
                                    Else
                                        Do
                                            ReDim Preserve Bralebex_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number)
                                            If tmp.IndexOf(",") <> -1 Then
                                                Bralebex_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number) = CUShort(StringToHex(tmp.Remove(tmp.IndexOf(","), tmp.Length - tmp.IndexOf(","))))
                                                tmp = tmp.Remove(0, tmp.IndexOf(",") + 2)
                                            Else
                                                Bralebex_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number) = CUShort(StringToHex(tmp.Remove(0, tmp.Length - 4)))
                                                tmp = ""
                                            End If

                                            PIC_number = PIC_number + 1
                                        Loop Until tmp.Length = 0
                                    End If

                                Case 12
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Bralebex_Structure.Module_Structure(i).Str_Add_Validation = StringToHex(tmp)

                                Case 13
                                    ' Str_Validation depends on Str_Add_Validation having been set
                                    ' by an earlier row of this block.
                                    If Bralebex_Structure.Module_Structure(i).Str_Add_Validation > 0 Then
                                        Bralebex_Structure.Module_Structure(i).Str_Validation = Data_Array(k).Remove(0, tmp.Length + 1)
                                    End If

                                Case 14
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Bralebex_Structure.Module_Structure(i).BootActivationCode = StringToHex(tmp)

                                Case 15
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Bralebex_Structure.Module_Structure(i).BootResetCode = StringToHex(tmp)

                            End Select

                        End If
                    Next

                End If
            Next

        Next

    End Function


    ''' <summary>
    ''' Cyvator counterpart. It reads CYVATOR_DATA_STR keys, String_CyvatorModType names and
    ''' Cyvator_Structure's PIC table; module slots come from tag type 8 against
    ''' CYVATOR_TAG_MODULE_STR, and type slots from tag type 7.
    ''' </summary>
    Private Function CyvatorDataStructure_Module(ByVal Data_Array() As String, ByVal Tag_Array() As Integer) As Boolean

        Dim i, index_start, index_end, k, s As Integer
        Dim tmp As String
        Dim Array_remTag1() As Char = {"="c}
        Dim Module_type_tmp As Integer
        Dim PIC_number As Byte = 0

        For i = 0 To UBound(Tag_Array)
            'ricerco tutti i dati legati ad ogni moduli
            index_start = Tag_Array(i) + 1
            ' Same fixed window, sized by CYVATOR_DATA_STR.Length.
            index_end = Tag_Array(i) + 1 + CYVATOR_DATA_STR.Length

            For k = index_start To index_end
                ' Ends parsing for this entry and all later Cyvator entries.
                If k > UBound(Data_Array) Then Return False  'per evitare il messaggio di errore nella multiple selection
                tmp = ""
                If Not Data_Array(k) Is Nothing Then
                    Data_Array(k) = Data_Array(k).Trim
                    If Data_Array(k).StartsWith("[") Then Exit For
                    If Data_Array(k).IndexOfAny(Array_remTag1) <> -1 Then
                        tmp = Data_Array(k).Remove(Data_Array(k).IndexOfAny(Array_remTag1), Data_Array(k).Length - Data_Array(k).IndexOfAny(Array_remTag1))
                        tmp = tmp.Trim
                    End If
                End If

                If tmp.Length > 0 Then
                    For Module_type_tmp = 0 To UBound(CYVATOR_DATA_STR)
                        If StrComp(tmp, CYVATOR_DATA_STR(Module_type_tmp), CompareMethod.Text) = 0 Then
                            'trovato il tipo di dato 
                            'TYPE 0 --> "BUS_TYPE"
                            'TYPE 1 --> "MODULE_NAME"
                            'TYPE 2 --> "MODULE_FILENAME"
                            'TYPE 3 --> "MODULE_ID"
                            'TYPE 4 --> "BUS_ID_REQCODE"
                            'TYPE 5 --> "MODULE_TYPECODE"
                            'TYPE 6 --> "MODULE_STATUS"
                            'TYPE 7 --> "BOOT_PROTOCOL"
                            'TYPE 8 --> "FLASHBYTEWRITE"
                            'TYPE 9 --> "FLASHBYTEREAD"
                            'TYPE 10 --> "PIC_NAME"
                            'TYPE 11 --> "FWREV_VS_PICCODE"
                            'TYPE 12 --> "STR_ADD_VALIDATION"
                            'TYPE 13 --> "STR_VALIDATION"
                            'TYPE 14 --> "BOOTACTIVATIONCODE"
                            'TYPE 15 --> "BOOTRESETCODE"


                            Select Case Module_type_tmp
                                Case 0
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Cyvator_Structure.Module_Structure(i).Bus_Type = CByte(StringToHex(tmp))

                                Case 1
                                    Cyvator_Structure.Module_Structure(i).Module_Name = Data_Array(k).Remove(0, tmp.Length + 1)
                                    'ricerco a quale tipo di modulo appartiene il nome
                                    For s = 0 To UBound(ModuleType_Tag_Array)
                                        If s < ModuleType_Tag_Array.Length - 1 Then
                                            If k >= ModuleType_Tag_Array(s) And k < ModuleType_Tag_Array(s + 1) Then
                                                ' The enclosing-range rule picks
                                                ' String_CyvatorModType(s), and rows outside every
                                                ' closed range fall to the last slot.
                                                Cyvator_Structure.Module_Structure(i).Module_Type = String_CyvatorModType(s)
                                                Exit For
                                            End If
                                        Else
                                            Cyvator_Structure.Module_Structure(i).Module_Type = String_CyvatorModType(s)
                                            Exit For
                                        End If
                                    Next

                                Case 2
                                    Cyvator_Structure.Module_Structure(i).Module_FileName = Data_Array(k).Remove(0, tmp.Length + 1)

                                Case 3
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Cyvator_Structure.Module_Structure(i).Module_ID = CByte(StringToHex(tmp))

                                Case 4
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Cyvator_Structure.Module_Structure(i).Bus_ID_ReqCode = CByte(StringToHex(tmp))

                                Case 5
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Cyvator_Structure.Module_Structure(i).Module_TypeCode = CByte(StringToHex(tmp))

                                Case 6
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Cyvator_Structure.Module_Structure(i).Module_Status = CByte(StringToHex(tmp))

                                Case 7
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Cyvator_Structure.Module_Structure(i).Boot_Protocol = CByte(StringToHex(tmp))

                                Case 8
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Cyvator_Structure.Module_Structure(i).FlashByteWrite = CUShort(StringToHex(tmp))

                                Case 9
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Cyvator_Structure.Module_Structure(i).FlashByteRead = CUShort(StringToHex(tmp))

                                Case 10
                                    PIC_number = 0

                                    tmp = Data_Array(k).Remove(0, tmp.Length + 1)
                                    ' Codes are looked up in Cyvator_Structure.PIC_Structure. An
                                    ' unmatched name keeps code 0.
                                    If tmp.IndexOf(",") = -1 Then ' la riga contiene solo il nome della pic'
                                        ReDim Preserve Cyvator_Structure.Module_Structure(i).PIC_Name(PIC_number)
                                        ReDim Preserve Cyvator_Structure.Module_Structure(i).PIC_Code(PIC_number)
                                        Cyvator_Structure.Module_Structure(i).PIC_Name(PIC_number) = tmp
                                        'passo a cercare il codice della pic
                                        For s = 0 To UBound(Cyvator_Structure.PIC_Structure)
                                            If StrComp(Cyvator_Structure.Module_Structure(i).PIC_Name(PIC_number), Cyvator_Structure.PIC_Structure(s).PIC_Name, CompareMethod.Text) = 0 Then
                                                'trovato, assegno il codice alla pic
                                                Cyvator_Structure.Module_Structure(i).PIC_Code(PIC_number) = Cyvator_Structure.PIC_Structure(s).PIC_Code
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        Do
                                            ReDim Preserve Cyvator_Structure.Module_Structure(i).PIC_Name(PIC_number)
                                            ReDim Preserve Cyvator_Structure.Module_Structure(i).PIC_Code(PIC_number)
                                            If tmp.IndexOf(",") <> -1 Then
                                                Cyvator_Structure.Module_Structure(i).PIC_Name(PIC_number) = tmp.Remove(tmp.IndexOf(","), tmp.Length - tmp.IndexOf(","))
                                                tmp = tmp.Remove(0, tmp.IndexOf(",") + 2)
                                            Else
                                                Cyvator_Structure.Module_Structure(i).PIC_Name(PIC_number) = tmp
                                                tmp = ""
                                            End If

                                            'passo a cercare il codice della pic
                                            For s = 0 To UBound(Cyvator_Structure.PIC_Structure)
                                                If StrComp(Cyvator_Structure.Module_Structure(i).PIC_Name(PIC_number), Cyvator_Structure.PIC_Structure(s).PIC_Name, CompareMethod.Text) = 0 Then
                                                    'trovato, assegno il codice alla pic
                                                    Cyvator_Structure.Module_Structure(i).PIC_Code(PIC_number) = Cyvator_Structure.PIC_Structure(s).PIC_Code
                                                    Exit For
                                                End If
                                            Next
                                            PIC_number = PIC_number + 1
                                        Loop Until tmp.Length = 0
                                    End If

                                Case 11
                                    PIC_number = 0

                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    If tmp.IndexOf(",") = -1 Then ' la riga contiene solo il numero di revisione
                                        ReDim Preserve Cyvator_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number)
                                        Cyvator_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number) = CUShort(StringToHex(tmp.Remove(0, tmp.Length - 4)))
                                    Else
                                        Do
                                            ReDim Preserve Cyvator_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number)
                                            If tmp.IndexOf(",") <> -1 Then
                                                Cyvator_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number) = CUShort(StringToHex(tmp.Remove(tmp.IndexOf(","), tmp.Length - tmp.IndexOf(","))))
                                                ' Comma lists of revisions are split on ", " here
                                                ' too, and only the final item is cut to its last
                                                ' four characters.
                                                tmp = tmp.Remove(0, tmp.IndexOf(",") + 2)
                                            Else
                                                Cyvator_Structure.Module_Structure(i).FwRev_Vs_PicCode(PIC_number) = CUShort(StringToHex(tmp.Remove(0, tmp.Length - 4)))
                                                tmp = ""
                                            End If

                                            PIC_number = PIC_number + 1
                                        Loop Until tmp.Length = 0
                                    End If

                                Case 12
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Cyvator_Structure.Module_Structure(i).Str_Add_Validation = StringToHex(tmp)

                                Case 13
                                    ' Stored only when an earlier STR_ADD_VALIDATION row in this
                                    ' block gave a value above 0.
                                    If Cyvator_Structure.Module_Structure(i).Str_Add_Validation > 0 Then
                                        Cyvator_Structure.Module_Structure(i).Str_Validation = Data_Array(k).Remove(0, tmp.Length + 1)
                                    End If

                                Case 14
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Cyvator_Structure.Module_Structure(i).BootActivationCode = StringToHex(tmp)

                                Case 15
                                    tmp = Data_Array(k).Remove(0, tmp.Length + 3)
                                    Cyvator_Structure.Module_Structure(i).BootResetCode = StringToHex(tmp)

                            End Select

                        End If

                    Next

                End If
            Next

        Next

    End Function


    ''' <summary>
    ''' Reports whether row Row holds the bracket tag Name. It extracts the bracket text the same
    ''' way Find_TagPointer does, taking the text after the first '[' up to the first ']', and
    ''' compares it without regard to case. A row with no '[' gives empty text and so fails unless
    ''' Name is empty. DataStructure_PIC calls it because unfound PIC slots hold row 0, which must
    ''' not be parsed as that PIC's block.
    ''' </summary>
    Private Function TagAtRow(ByVal Data_Array() As String, ByVal Row As Integer, ByVal Name As String) As Boolean
        Dim tmp As String = ""
        ' OrElse stops before Data_Array(Row) is read when Row is past the end, so an out-of-range
        ' row gives False instead of an exception.
        If Row > UBound(Data_Array) OrElse Data_Array(Row) Is Nothing Then Return False
        If Data_Array(Row).IndexOf("["c) <> -1 Then tmp = Data_Array(Row).Remove(0, Data_Array(Row).IndexOf("["c) + 1)
        ' Remove with one argument drops everything from ']' onward: "[ABC]x" gives "ABC".
        If tmp.IndexOf("]"c) <> -1 Then tmp = tmp.Remove(tmp.IndexOf("]"c))
        Return StrComp(tmp, Name, CompareMethod.Text) = 0
    End Function

    ''' <summary>
    ''' Converts text to a UInt32 by reading it as hexadecimal, whatever it looks like: "10" gives
    ''' 16, not 10. Characters outside 0-9 and A-F are skipped, so a sign is lost and "-5" gives 5.
    ''' Only the first eight hex digits count, since positions 8 and up fall into empty Case Else
    ''' branches: "123456789" gives 0x12345678. Empty text, or text with no hex digit, gives 0.
    ''' </summary>
    Private Function StringToHex(ByVal Data As String) As UInt32
        'funzione di conversione da stringa a valore esadecimale

        Dim tmp As String
        Dim tmpChar As Char
        Dim tmpByte As UInt32
        Dim i As Byte

        If Data.Length > 0 Then
            ' Upper-casing lets "a" to "f" match the letter case below.
            tmp = Data.ToUpper
            i = 0
            tmpByte = 0

            Do
                ' i indexes the working copy tmp, which shrinks as skipped characters are removed,
                ' so i equals the number of hex digits already read.
                tmpChar = CChar(tmp.Substring(i, 1))
                Select Case tmpChar
                    Case "A"c, "B"c, "C"c, "D"c, "E"c, "F"c
                        Select Case i
                            Case 0
                                ' Asc(c) - 65 maps 'A' to 'F' onto 0 to 5, and adding 10 gives 10
                                ' to 15. The first digit assigns instead of adding, so the value
                                ' starts fresh.
                                tmpByte = CByte(Asc(tmpChar) - 65) + 10
                            Case 1 To 7
                                ' Shifting left four bits multiplies by 16 and makes room for the
                                ' new digit: "1F" gives 1, then 1 * 16 + 15 = 31. Eight digits
                                ' fill all 32 bits, which is why accumulation stops after position
                                ' 7.
                                tmpByte <<= 4
                                tmpByte = tmpByte + CByte(Asc(tmpChar) - 65) + 10
                            Case Else
                        End Select
                    Case "0"c To "9"c
                        Select Case i
                            Case 0
                                ' CStr and then CByte turn the digit character into its value, 0
                                ' to 9.
                                tmpByte = CByte(CStr(tmpChar))
                            Case 1 To 7
                                tmpByte <<= 4
                                tmpByte = tmpByte + CByte(CStr(tmpChar))
                            Case Else
                        End Select
                    Case Else
                        ' A non-hex character is cut out of the working copy and the index stays
                        ' put so the next character is read at the same position. "0X1A" becomes
                        ' "01A" and yields 0x1A = 26. Separators such as spaces, 'x' or 'h' are
                        ' therefore skipped rather than ending the parse.
                        tmp = tmp.Remove(i, 1)
                        ' Continue Do jumps to the Loop Until test with i unchanged, and if the
                        ' removal emptied the rest of the string, the test ends the loop. "XY"
                        ' loses both letters this way and returns 0.
                        Continue Do
                End Select
                ' i advances only after a hex digit, so the loop ends once every remaining
                ' character has been either read or skipped.
                i += 1
            Loop Until i >= tmp.Length
        Else
            tmpByte = 0
        End If

        ' The value built so far is returned even when trailing digits were ignored past position
        ' 7.
        Return tmpByte

    End Function


End Module
