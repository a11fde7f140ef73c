Option Strict Off
Option Explicit On
Imports System.IO

Partial Public Class frm_BootTools
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one Cyvator entry per module type, with that type's modules beneath it. It can be
    ''' rerun because the dropdown is cleared first.
    ''' </summary>
    Private Sub CreateCyvatorMenu()
        Dim i As Integer
        Dim j As Integer

        ' Maximum modules list 
        Dim MaxListMod As Integer = 0

        ' Clear dropdown item to start list again
        smnu_Cyvator.DropDownItems.Clear()

        ' List for all possible type of modules
        For i = 0 To UBound(String_CyvatorModType)
            ' Create type of module entry   (So that we do not create the same one twice)
            Dim Type_Item As New System.Windows.Forms.ToolStripMenuItem
            ' The type entry is added even when no module of that type is shown, which leaves it
            ' with no children.
            Type_Item.Text = String_CyvatorModType(i)
            smnu_Cyvator.DropDownItems.Add(Type_Item)


            ' Search all modules that is present into this first level menu
            ' that start from the current maximum module
            For j = MaxListMod To UBound(Cyvator_Structure.Module_Structure)

                ' Each module is compared with every type entry added so far, but it always lands
                ' under the current Type_Item. This relies on Module_Structure being grouped by
                ' type, in the same order as String_CyvatorModType.
                For Each item In smnu_Cyvator.DropDownItems

                    ' Check if the category of a module if equal to menu
                    If item.ToString = Cyvator_Structure.Module_Structure(j).Module_Type Then
                        ' Status 0 modules always appear, and status 1 modules appear only in
                        ' ProtoModuleMode. Any other status is never listed, though it is still
                        ' counted in MaxListMod.
                        Dim mod_Item As New System.Windows.Forms.ToolStripMenuItem
                        mod_Item.Text = Cyvator_Structure.Module_Structure(j).Module_Name

                        ' Check if this module is in maintanance or not
                        If Cyvator_Structure.Module_Structure(j).Module_Status = 0 Then
                            ' Normal module used
                            Type_Item.DropDownItems.Add(mod_Item)
                            AddHandler mod_Item.Click, AddressOf CyvatorModuleName_click

                        Else
                            ' Module in maintanance are showed only in Prototype mode
                            If (ProtoModuleMode = True) And (Cyvator_Structure.Module_Structure(j).Module_Status = 1) Then
                                ' Prototype mode code
                                Type_Item.DropDownItems.Add(mod_Item)
                                ' Change color to red and change icon to gear to show that is under maitanance
                                Type_Item.DropDown.Items(Type_Item.DropDownItems.Count - 1).ForeColor = Color.Red
                                ' The last dropdown item is mod_Item, which was just added, so
                                ' only that entry gets the colour and icon.
                                Type_Item.DropDown.Items(Type_Item.DropDownItems.Count - 1).Image = My.Resources.Gear3
                                ' Assign handler
                                AddHandler mod_Item.Click, AddressOf CyvatorModuleName_click
                            End If
                        End If

                        ' MaxListMod counts every module matched so far, hidden ones included, so
                        ' the search for the next type starts after the modules already placed.
                        ' Example: with three modules of the first type at indexes 0 to 2, the
                        ' second type is searched from index 3.
                        MaxListMod += 1
                    End If
                Next

            Next
        Next

        ' Need to remove and restore??? It seems that the program do not put it at the end of the main menu by itself
        Me.Controls.Add(mnu_BootTools)
    End Sub

    ''' <summary>
    ''' Selects Domino module 0 with its PICs and the first of them.
    ''' </summary>
    Private Sub SelectFirstDominoMod()
        Dim ModelFound As Boolean
        Dim i, j As Integer

        ' Select first module available
        SelectedMod.PIC_Structure = Nothing
        ReDim SelectedMod.PIC_Structure(UBound(Domino_Structure.Module_Structure(0).PIC_Name))
        PicPointerArray = 0
        SelectedMod.Module_Structure = Domino_Structure.Module_Structure(0)
        ' Element j gets the PIC named by PIC_Name(j). If nothing matches, it keeps its default
        ' value.
        For i = 0 To UBound(Domino_Structure.PIC_Structure)
            For j = 0 To UBound(Domino_Structure.Module_Structure(0).PIC_Name)
                If StrComp(Domino_Structure.Module_Structure(0).PIC_Name(j), Domino_Structure.PIC_Structure(i).PIC_Name, CompareMethod.Text) = 0 Then
                    SelectedMod.PIC_Structure(j) = Domino_Structure.PIC_Structure(i)
                    ModelFound = True
                    Exit For    ' Found the good module no need to continue
                End If
            Next
        Next

        CalcCheckFlashForPIC16F87x()
        MenuSelectController()
        ' Unlike the menu handlers, the address here is 1 whatever the Module_ID.
        SelectedMod.Module_Structure.Module_Address = 1

        ' Full name module
        tss_ModuleSelected.Text = SelectedMod.Module_Structure.Module_Name
        ' Full name PIC
        tss_PicSelected.Text = SelectedMod.PIC_Structure(PicPointerArray).PIC_Name
        ' Module name under GridView Flash
        lblNameFlash.Text = SelectedMod.Module_Structure.Module_Name
        ' Module name under GridView Eeprom
        lblNameEEprom.Text = SelectedMod.Module_Structure.Module_Name
        ' Module name under GridView Fuse
        lblNameFuse.Text = SelectedMod.Module_Structure.Module_Name
    End Sub

    ''' <summary>
    ''' This must run before any tab is removed. Otherwise hidden pages are missing from the
    ''' snapshot and every later index shifts.
    ''' </summary>
    Private Sub CreateListOfTabPage()
        For Each Page As TabPage In tab_Memory.TabPages
            ListTabPage.Add(Page)
        Next
    End Sub

    ''' <summary>
    ''' Removes every snapshot page except index 0.
    ''' </summary>
    Private Sub RemoveAllTabs()
        Dim i As Byte = 0
        For Each item In ListTabPage
            If i > 0 Then
                tab_Memory.TabPages.Remove(item)
            End If
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' IndexTab is a position in ListTabPage, not in the tabs currently shown.
    ''' </summary>
    Private Sub RemoveSingleTabs(ByVal IndexTab As Integer)
        Dim i As Byte = 0
        For Each item In ListTabPage
            If i = IndexTab Then
                tab_Memory.TabPages.Remove(item)
            End If
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Pages are appended at the end, so the call order sets the tab order. ShowHideTAB adds page 1
    ''' before page 2 to keep the designer order.
    ''' </summary>
    Private Sub AddSingleTabPage(ByVal IndexTab As Integer)
        Dim i As Byte = 0
        For Each item In ListTabPage
            If i = IndexTab Then
                tab_Memory.TabPages.Add(item)
            End If
            i += 1
        Next
    End Sub


    ''' <summary>
    ''' Page 0 always stays visible. Page 1 appears only when the chip has EEPROM and
    ''' EndOfLineTestMode is on. Page 2 follows EndOfLineTestMode and page 3 follows TestMode in
    ''' both cases.
    ''' </summary>
    Private Sub ShowHideTAB()
        If SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size = 0 Then
            ' Module without Eeprom
            RemoveAllTabs()

            If EndOfLineTestMode = True Then
                ' End of line view
                AddSingleTabPage(2)
            End If

            If TestMode = True Then
                ' Test view
                AddSingleTabPage(3)
            End If
        Else
            ' Module with Eeprom
            RemoveAllTabs()

            If EndOfLineTestMode = True Then
                ' End of line view
                AddSingleTabPage(1)
                AddSingleTabPage(2)
            End If

            If TestMode = True Then
                ' Test view
                AddSingleTabPage(3)
            End If
        End If
    End Sub


    Private Sub Smnu_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnu_Open.Click
        ' With this option is possibile change SW version selection
        Const NOT_CONNECTED As String = ""

        ' Every module selection fills this label, so empty text means no module has been chosen
        ' yet and opening is refused.
        If lblNameFlash.Text = NOT_CONNECTED Then
            MsgBox(String_Errors(5), MsgBoxStyle.Exclamation, String_Errors(0))
        Else
            ReDim FlashMemoryMirror(FlashMemory.Length)
            ReDim EepromMemoryMirror(EepromMemory.Length)
            ReDim FuseMemoryMirror(FuseMemory.Length)

            ' Array assignment copies the reference, not the contents. The mirrors keep the
            ' previous memory only if the Create...MemoryArray calls below build new arrays rather
            ' than clearing these ones. The ReDim sizes above are replaced here.
            FlashMemoryMirror = FlashMemory
            EepromMemoryMirror = EepromMemory
            FuseMemoryMirror = FuseMemory

            CreateFlashMemoryArray()
            CreateEepromMemoryArray()
            CreateFuseMemoryArray()
            OpenFile()
            ' Save path name file into inifile
            Save_Path_For_Ini(FullPath)
        End If
    End Sub

    Private Sub Smnu_New_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnu_New.Click
        ' The connection is dropped before the memory is cleared and module 0 is selected.
        DisableAllCommunications()

        CreateFlashMemoryArray()
        CreateEepromMemoryArray()
        CreateFuseMemoryArray()
        SelectFirstDominoMod()

        FirstAddFlash = 0
        vsb_GridFlash.Value() = 0
        ' This always uses 8 cells per row, whatever the PIC_Code, while
        ' RecalcMaximumFlash_vsbGrid picks 8, 16 or 32. Example: Flash_Size 8192 gives (8192 - 8)
        ' / 8 = 1023, so rows 0 to 1023.
        vsb_GridFlash.Maximum = ((SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - 8) / 8)
        UpdateGridFlash()

        FirstAddEEprom = 0
        ' Each row holds 16 bytes. Example: Eeprom_Size 256 gives (256 - 16) / 16 = 15. A chip
        ' without EEPROM gives -1.
        vsb_GridEEprom.Maximum = ((SelectedMod.PIC_Structure(PicPointerArray).Eeprom_Size - 16) / 16)
        vsb_GridEEprom.Value() = 0
        UpdateGridEEPROM()

        FirstAddFuse = 0
        UpdateGridFuse()

        File_Open = False

        ' -------------------------------------------------------------------------------------------------
        ' Default Start and Stop address
        ' -------------------------------------------------------------------------------------------------
        StartAdd = SelectedMod.PIC_Structure(PicPointerArray).Flash_UserStart
        StopAdd = SelectedMod.PIC_Structure(PicPointerArray).Flash_Size
    End Sub


    Private Sub Smnu_Exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnu_Exit.Click
        Me.Close()
    End Sub


    Private Sub Smnu_PathFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles smnu_Path_File1.Click, smnu_Path_File2.Click, smnu_Path_File3.Click, smnu_Path_File4.Click
        Dim MI As ToolStripMenuItem
        MI = sender
        Dim i As Integer
        ' Items are matched by Name without case. If none matches, FullPath, PathName and FileName
        ' keep their previous values.
        For i = 0 To UBound(smnu_PathFile)
            If StrComp(smnu_PathFile(i).Name, MI.Name, CompareMethod.Text) = 0 Then
                ' Return Path_File
                FullPath = PathFileName(i)
                PathName = Path.GetDirectoryName(PathFileName(i))      ' Return directory
                FileName = Path.GetFileName(PathFileName(i))           ' Return only File and extension
            End If
        Next i

        ' The images before the click are the ones a rejected file puts back.
        FlashMemoryMirror = FlashMemory
        EepromMemoryMirror = EepromMemory
        FuseMemoryMirror = FuseMemory

        If FileNameTestON = True Then
            ' InStr returning 1 means the file name starts with Module_FileName, compared without
            ' case. The same text found later in the name does not count as a match.
            If InStr(FileName, SelectedMod.Module_Structure.Module_FileName, CompareMethod.Text) = 1 Then
                If CheckFwRevVsPicType(FileName) = False Then
                    FlashMemory = FlashMemoryMirror
                    EepromMemory = EepromMemoryMirror
                    FuseMemory = FuseMemoryMirror
                    MsgBox(String_Errors(27), MsgBoxStyle.Exclamation, String_Errors(0))
                    ' Exit Sub skips Save_Path_For_Ini, so a file that fails the revision check is
                    ' not remembered in the ini file.
                    Exit Sub
                Else
                    OpenFileStep2()
                End If
            Else
                ' On a name mismatch the code falls through, so the path below is still saved to
                ' the ini file.
                FlashMemory = FlashMemoryMirror
                EepromMemory = EepromMemoryMirror
                FuseMemory = FuseMemoryMirror
                MsgBox(String_Errors(6) & vbCrLf & String_Errors(8) & FileName & vbCrLf & String_Errors(9) & SelectedMod.Module_Structure.Module_FileName & "XX.HEX", MsgBoxStyle.Exclamation, String_Errors(0))
            End If

        Else

            If CheckFwRevVsPicType(FileName) = False Then
                FlashMemory = FlashMemoryMirror
                EepromMemory = EepromMemoryMirror
                FuseMemory = FuseMemoryMirror
                MsgBox(String_Errors(27), MsgBoxStyle.Exclamation, String_Errors(0))
                Exit Sub
            Else

                OpenFileStep2()
            End If

        End If

        ' Save path name file into inifile
        Save_Path_For_Ini(FullPath)
    End Sub

    Private Sub DominoModuleName_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i, j As Integer
        Dim n As UInt16

        For i = 0 To UBound(Domino_Structure.Module_Structure)
            ' Matching uses the menu text without case and stops at the first hit, so module names
            ' must be unique within Domino_Structure. If nothing matches, SelectedMod is left as
            ' it was, while the bus flags below still change.
            If StrComp(Domino_Structure.Module_Structure(i).Module_Name, sender.ToString, CompareMethod.Text) = 0 Then

                ' The connection is dropped only when the boot protocol or bus type changes.
                ' Switching between modules on the same protocol and bus keeps it.
                If (SelectedMod.Module_Structure.Boot_Protocol <> Domino_Structure.Module_Structure(i).Boot_Protocol) Or (SelectedMod.Module_Structure.Bus_Type <> Domino_Structure.Module_Structure(i).Bus_Type) Then
                    DisableAllCommunications()
                End If

                SelectedMod.Module_Structure = Domino_Structure.Module_Structure(i)
                ' If no PIC_Name matches an entry of PIC_Structure, PIC_Structure stays Nothing
                ' for the PIC label read below. Every module must name at least one listed PIC.
                SelectedMod.PIC_Structure = Nothing
                n = 0

                ' Find all version of PIC that could match with this module
                For j = 0 To UBound(Domino_Structure.Module_Structure(i).PIC_Name)
                    For ii = 0 To UBound(Domino_Structure.PIC_Structure)
                        If StrComp(Domino_Structure.Module_Structure(i).PIC_Name(j), Domino_Structure.PIC_Structure(ii).PIC_Name, CompareMethod.Text) = 0 Then

                            ' The list follows the order of the module's PIC_Name entries. A name
                            ' that appears twice in PIC_Structure is added twice.
                            ReDim Preserve SelectedMod.PIC_Structure(n)
                            SelectedMod.PIC_Structure(n) = Domino_Structure.PIC_Structure(ii)
                            ' MaxPicPointerArray below comes from the length of PIC_Code, not from
                            ' n. It equals the last index of this list only when PIC_Code has one
                            ' entry per matched PIC.
                            n = n + 1

                            ' Initialize the amount of PIC code handled for that module
                            MaxPicPointerArray = Domino_Structure.Module_Structure(i).PIC_Code.Length - 1
                        End If
                    Next ii
                Next j

                ' Assign a default pin code
                PicPointerArray = 0

                ' There will be only one ...
                Exit For
            End If

        Next i

        ' Belonging to one type of communication bus
        DominoSelected = True
        ContattoSelected = False
        BralebexSelected = False
        CyvatorSelected = False

        File_Open = False

        ' -------------------------------------------------------------------------------------------------
        ' Default Address for all module and except for SafeFirmware,
        ' SafeFirmware module can work *| ONLY |* with address = 0
        ' -------------------------------------------------------------------------------------------------
        SelectedMod.Module_Structure.Module_Address = 1
        ' -------------------------------------------------------------------------------------------------
        If (SelectedMod.Module_Structure.Module_ID = 1) Or (SelectedMod.Module_Structure.Module_ID = 224) Then
            SelectedMod.Module_Structure.Module_Address = 0
        End If

        ' -------------------------------------------------------------------------------------------------
        ' Name of Module
        ' -------------------------------------------------------------------------------------------------
        tss_ModuleSelected.Text = SelectedMod.Module_Structure.Module_Name
        ' -------------------------------------------------------------------------------------------------
        ' Name of uC
        ' -------------------------------------------------------------------------------------------------
        tss_PicSelected.Text = SelectedMod.PIC_Structure(PicPointerArray).PIC_Name
        ' -------------------------------------------------------------------------------------------------
        ' Full Name of Module under CheckBox Flash
        ' -------------------------------------------------------------------------------------------------
        lblNameFlash.Text = SelectedMod.Module_Structure.Module_Name
        ' -------------------------------------------------------------------------------------------------
        ' Full Name of Module under CheckBox EEprom
        ' -------------------------------------------------------------------------------------------------
        lblNameEEprom.Text = SelectedMod.Module_Structure.Module_Name
        ' -------------------------------------------------------------------------------------------------
        ' Full Name of Module under CheckBox Fuse
        ' -------------------------------------------------------------------------------------------------
        lblNameFuse.Text = SelectedMod.Module_Structure.Module_Name

        CalcCheckFlashForPIC16F87x()
        MenuSelectController()

        CreateFlashMemoryArray()
        CreateEepromMemoryArray()
        CreateFuseMemoryArray()

        ' The arrays are rebuilt before the scroll ranges and grids are recalculated. ShowHideTAB
        ' runs last because it reads Eeprom_Size of the PIC chosen above.
        RecalcMaximumFlash_vsbGrid()
        UpdateGridFlash()
        RecalcMaximumEEprom_vsbGrid()
        UpdateGridEEPROM()
        UpdateGridFuse()

        ' Remove or Show different type of TABS
        ShowHideTAB()
    End Sub

    Private Sub ContattoModuleName_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim j As Integer
        Dim n As UInt16

        For i = 0 To UBound(Contatto_Structure.Module_Structure)
            ' Same lookup, PIC list and connection rules as DominoModuleName_click. Here only
            ' Module_ID 1 forces address 0.
            If StrComp(Contatto_Structure.Module_Structure(i).Module_Name, sender.ToString, CompareMethod.Text) = 0 Then
                If (SelectedMod.Module_Structure.Boot_Protocol <> Contatto_Structure.Module_Structure(i).Boot_Protocol) Or (SelectedMod.Module_Structure.Bus_Type <> Contatto_Structure.Module_Structure(i).Bus_Type) Then
                    DisableAllCommunications()
                End If
                SelectedMod.Module_Structure = Contatto_Structure.Module_Structure(i)
                SelectedMod.PIC_Structure = Nothing
                n = 0
                ' Find all version of PIC that could match with this module
                For j = 0 To UBound(Contatto_Structure.Module_Structure(i).PIC_Name)

                    For ii = 0 To UBound(Contatto_Structure.PIC_Structure)
                        If StrComp(Contatto_Structure.Module_Structure(i).PIC_Name(j), Contatto_Structure.PIC_Structure(ii).PIC_Name, CompareMethod.Text) = 0 Then

                            ReDim Preserve SelectedMod.PIC_Structure(n)
                            SelectedMod.PIC_Structure(n) = Contatto_Structure.PIC_Structure(ii)
                            n = n + 1

                            ' Initialize the amount of PIC code handled for that module
                            MaxPicPointerArray = Contatto_Structure.Module_Structure(i).PIC_Code.Length - 1
                        End If
                    Next

                Next
                PicPointerArray = 0
                Exit For
            End If
        Next

        ' Belonging to one type of communication bus
        DominoSelected = False
        ContattoSelected = True
        BralebexSelected = False
        CyvatorSelected = False

        File_Open = False
        ' -------------------------------------------------------------------------------------------------
        ' Default Address for all module and except Display,
        ' Display module can work *| ONLY |* with address = 0
        ' -------------------------------------------------------------------------------------------------
        SelectedMod.Module_Structure.Module_Address = 1
        ' -------------------------------------------------------------------------------------------------
        If SelectedMod.Module_Structure.Module_ID = 1 Then
            SelectedMod.Module_Structure.Module_Address = 0
        End If
        ' -------------------------------------------------------------------------------------------------
        ' Name of Module
        ' -------------------------------------------------------------------------------------------------
        tss_ModuleSelected.Text = SelectedMod.Module_Structure.Module_Name
        ' -------------------------------------------------------------------------------------------------
        ' Name of uC
        ' -------------------------------------------------------------------------------------------------
        tss_PicSelected.Text = SelectedMod.PIC_Structure(PicPointerArray).PIC_Name
        ' -------------------------------------------------------------------------------------------------
        ' Full Name of Module under CheckBox Flash
        ' -------------------------------------------------------------------------------------------------
        lblNameFlash.Text = SelectedMod.Module_Structure.Module_Name
        ' -------------------------------------------------------------------------------------------------
        ' Full Name of Module under CheckBox EEprom
        ' -------------------------------------------------------------------------------------------------
        lblNameEEprom.Text = SelectedMod.Module_Structure.Module_Name
        ' -------------------------------------------------------------------------------------------------
        ' Full Name of Module under CheckBox Fuse
        ' -------------------------------------------------------------------------------------------------
        lblNameFuse.Text = SelectedMod.Module_Structure.Module_Name

        CalcCheckFlashForPIC16F87x()
        MenuSelectController()


        CreateFlashMemoryArray()
        CreateEepromMemoryArray()
        CreateFuseMemoryArray()

        ' Same order as the Domino handler: arrays first, then the scroll ranges and grids, then
        ' the tabs.
        RecalcMaximumFlash_vsbGrid()
        UpdateGridFlash()
        RecalcMaximumEEprom_vsbGrid()
        UpdateGridEEPROM()
        UpdateGridFuse()

        ' Remove or Show different type of TABS
        ShowHideTAB()
    End Sub

    Private Sub BralebexModuleName_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim j As Integer
        Dim n As UInt16

        For i = 0 To UBound(Bralebex_Structure.Module_Structure)

            ' Same lookup, PIC list and connection rules as DominoModuleName_click. Here only
            ' Module_ID 1 forces address 0.
            If StrComp(Bralebex_Structure.Module_Structure(i).Module_Name, sender.ToString, CompareMethod.Text) = 0 Then

                If (SelectedMod.Module_Structure.Boot_Protocol <> Bralebex_Structure.Module_Structure(i).Boot_Protocol) Or (SelectedMod.Module_Structure.Bus_Type <> Bralebex_Structure.Module_Structure(i).Bus_Type) Then
                    DisableAllCommunications()
                End If

                ' Structure with all module and PIC assigned to it
                SelectedMod.Module_Structure = Bralebex_Structure.Module_Structure(i)
                SelectedMod.PIC_Structure = Nothing
                n = 0
                ' Find all version of PIC that could match with this module
                For j = 0 To UBound(Bralebex_Structure.Module_Structure(i).PIC_Name)
                    For ii = 0 To UBound(Bralebex_Structure.PIC_Structure)

                        If StrComp(Bralebex_Structure.Module_Structure(i).PIC_Name(j), Bralebex_Structure.PIC_Structure(ii).PIC_Name, CompareMethod.Text) = 0 Then

                            ReDim Preserve SelectedMod.PIC_Structure(n)
                            SelectedMod.PIC_Structure(n) = Bralebex_Structure.PIC_Structure(ii)
                            n = n + 1

                            ' Initialize the amount of PIC code handled for that module
                            MaxPicPointerArray = Bralebex_Structure.Module_Structure(i).PIC_Code.Length - 1
                        End If
                    Next

                Next
                PicPointerArray = 0
                Exit For
            End If
        Next

        ' Belonging to one type of communication bus
        DominoSelected = False
        ContattoSelected = False
        BralebexSelected = True
        CyvatorSelected = False

        File_Open = False
        ' -------------------------------------------------------------------------------------------------
        ' Default Address for all module and except Display,
        ' Display module can work *| ONLY |* with address = 0
        ' -------------------------------------------------------------------------------------------------
        SelectedMod.Module_Structure.Module_Address = 1
        ' -------------------------------------------------------------------------------------------------
        If SelectedMod.Module_Structure.Module_ID = 1 Then
            SelectedMod.Module_Structure.Module_Address = 0
        End If
        ' -------------------------------------------------------------------------------------------------
        ' Name of Module
        ' -------------------------------------------------------------------------------------------------
        tss_ModuleSelected.Text = SelectedMod.Module_Structure.Module_Name
        ' -------------------------------------------------------------------------------------------------
        ' Name of uC
        ' -------------------------------------------------------------------------------------------------
        tss_PicSelected.Text = SelectedMod.PIC_Structure(PicPointerArray).PIC_Name
        ' -------------------------------------------------------------------------------------------------
        ' Full Name of Module under CheckBox Flash
        ' -------------------------------------------------------------------------------------------------
        lblNameFlash.Text = SelectedMod.Module_Structure.Module_Name
        ' -------------------------------------------------------------------------------------------------
        ' Full Name of Module under CheckBox EEprom
        ' -------------------------------------------------------------------------------------------------
        lblNameEEprom.Text = SelectedMod.Module_Structure.Module_Name
        ' -------------------------------------------------------------------------------------------------
        ' Full Name of Module under CheckBox Fuse
        ' -------------------------------------------------------------------------------------------------
        lblNameFuse.Text = SelectedMod.Module_Structure.Module_Name

        CalcCheckFlashForPIC16F87x()
        MenuSelectController()


        CreateFlashMemoryArray()
        CreateEepromMemoryArray()
        CreateFuseMemoryArray()

        ' Same order as the Domino handler: arrays first, then the scroll ranges and grids, then
        ' the tabs.
        RecalcMaximumFlash_vsbGrid()
        UpdateGridFlash()
        RecalcMaximumEEprom_vsbGrid()
        UpdateGridEEPROM()
        UpdateGridFuse()

        ' Remove or Show different type of TABS
        ShowHideTAB()
    End Sub


    Private Sub CyvatorModuleName_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim j As Integer
        Dim n As UInt16

        For i = 0 To UBound(Cyvator_Structure.Module_Structure)

            ' Same lookup, PIC list and connection rules as DominoModuleName_click. Cyvator
            ' modules always keep address 1.
            If StrComp(Cyvator_Structure.Module_Structure(i).Module_Name, sender.ToString, CompareMethod.Text) = 0 Then

                If (SelectedMod.Module_Structure.Boot_Protocol <> Cyvator_Structure.Module_Structure(i).Boot_Protocol) Or (SelectedMod.Module_Structure.Bus_Type <> Cyvator_Structure.Module_Structure(i).Bus_Type) Then
                    DisableAllCommunications()
                End If

                ' Structure with all module and PIC assigned to it
                SelectedMod.Module_Structure = Cyvator_Structure.Module_Structure(i)
                SelectedMod.PIC_Structure = Nothing
                n = 0
                ' Find all version of PIC that could match with this module
                For j = 0 To UBound(Cyvator_Structure.Module_Structure(i).PIC_Name)
                    For ii = 0 To UBound(Cyvator_Structure.PIC_Structure)

                        If StrComp(Cyvator_Structure.Module_Structure(i).PIC_Name(j), Cyvator_Structure.PIC_Structure(ii).PIC_Name, CompareMethod.Text) = 0 Then

                            ReDim Preserve SelectedMod.PIC_Structure(n)
                            SelectedMod.PIC_Structure(n) = Cyvator_Structure.PIC_Structure(ii)
                            n = n + 1

                            ' Initialize the amount of PIC code handled for that module
                            MaxPicPointerArray = Cyvator_Structure.Module_Structure(i).PIC_Code.Length - 1
                        End If
                    Next

                Next
                PicPointerArray = 0
                Exit For
            End If
        Next

        ' Belonging to one type of communication bus
        DominoSelected = False
        ContattoSelected = False
        BralebexSelected = False
        CyvatorSelected = True
        File_Open = False

        ' -------------------------------------------------------------------------------------------------
        ' Default Address for all modules
        ' -------------------------------------------------------------------------------------------------
        SelectedMod.Module_Structure.Module_Address = 1
        ' -------------------------------------------------------------------------------------------------
        ' Name of Module
        ' -------------------------------------------------------------------------------------------------
        tss_ModuleSelected.Text = SelectedMod.Module_Structure.Module_Name
        ' -------------------------------------------------------------------------------------------------
        ' Name of uC
        ' -------------------------------------------------------------------------------------------------
        tss_PicSelected.Text = SelectedMod.PIC_Structure(PicPointerArray).PIC_Name
        ' -------------------------------------------------------------------------------------------------
        ' Full Name of Module under CheckBox Flash
        ' -------------------------------------------------------------------------------------------------
        lblNameFlash.Text = SelectedMod.Module_Structure.Module_Name
        ' -------------------------------------------------------------------------------------------------
        ' Full Name of Module under CheckBox EEprom
        ' -------------------------------------------------------------------------------------------------
        lblNameEEprom.Text = SelectedMod.Module_Structure.Module_Name
        ' -------------------------------------------------------------------------------------------------
        ' Full Name of Module under CheckBox Fuse
        ' -------------------------------------------------------------------------------------------------
        lblNameFuse.Text = SelectedMod.Module_Structure.Module_Name

        CalcCheckFlashForPIC16F87x()
        MenuSelectController()


        CreateFlashMemoryArray()
        CreateEepromMemoryArray()
        CreateFuseMemoryArray()

        ' Same order as the Domino handler: arrays first, then the scroll ranges and grids, then
        ' the tabs.
        RecalcMaximumFlash_vsbGrid()
        UpdateGridFlash()
        RecalcMaximumEEprom_vsbGrid()
        UpdateGridEEPROM()
        UpdateGridFuse()

        ' Remove or Show different type of TABS
        ShowHideTAB()
    End Sub


    Public Sub RecalcMaximumFlash_vsbGrid()
        ' -------------------------------------------------------------------------------------------------
        ' A new proper range must defined everytime with initial value of 10 to avoid
        ' ErrorNotValidValue execution
        ' -------------------------------------------------------------------------------------------------
        Try
            FirstAddFlash = 0
            vsb_GridFlash.Maximum = 10
            vsb_GridFlash.Value() = 0

            ' The row width follows the PIC_Code range: below &H200 it is 8 cells, below &H300 it
            ' is 16, below &H900 it is 32 with Flash_Size doubled, and from &H900 up it is 32.
            ' Maximum is the last row index counted from 0. Example with Flash_Size 8192: 1023,
            ' 511, (16384 - 32) / 32 = 511, and 255. The division gives a Double, which is rounded
            ' when stored in Maximum.
            If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
                '16 bit word 
                '  Flash = 1 byte and 6 bits
                vsb_GridFlash.Maximum = ((SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - 8) / 8)
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
                '14 bit word 
                '  Flash = 2 byte and 4 bits
                vsb_GridFlash.Maximum = ((SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - 16) / 16)

            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then
                '14 bit word 
                '  Flash = 4 byte and 5 bits
                vsb_GridFlash.Maximum = ((SelectedMod.PIC_Structure(PicPointerArray).Flash_Size * 2 - 32) / 32)

            Else
                '14 bit word 
                '  Flash = 4 byte and 5 bits
                vsb_GridFlash.Maximum = ((SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - 32) / 32)
            End If

        Catch ex As Exception
            ' Errors are logged and not rethrown. If the size assignment fails, the bar keeps
            ' Maximum 10 and Value 0.
            Write_LogFile(ex, "RecalcMaximumFlash_vsbGrid()")
        End Try
    End Sub
End Class
