' Loads translated user-interface text from per-language text files and applies it to a form's
' controls, menus, strips and tooltips, or fills module-level string tables. SetLanguage picks the
' file from the current Language value and falls back to the English file. ParseLanguageFile then
' reads the section whose header matches the form. For each Name.Property entry it asks
' ControlSearch and Object_Property_Load to find the matching item and set its text. When no form
' is given, the [LMsg] section is parsed into the String_* arrays, which other code can read after
' this call.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Module modLanguage
	
	'Language
	'------------------
	'   0 - Italiano
	'   1 - English
	'   2 - Chinese
	'   3 - French
	'   4 - German
	'   5 - Spanish
	'------------------
	Public Language As Byte
	
	''' <summary>
	''' Values stored in Language; SetLanguage maps each one to a file suffix and a flag image.
	''' </summary>
	Public Const L_ITALIAN As Byte = 0
	Public Const L_ENGLISH As Byte = 1
	Public Const L_CHINESE As Byte = 2
    Public Const L_FRENCH As Byte = 3
	Public Const L_GERMAN As Byte = 4
    Public Const L_SPANISH As Byte = 5
	
	''' <summary>
	''' Property suffixes accepted after the dot in an entry name such as "cmdOk.Text"; the match is
	''' exact, since Select Case uses the default binary comparison.
	''' </summary>
	Public Const TEXT_OBJECT As String = "Text"
	Public Const TOOLTIPTEXT_OBJECT As String = "ToolTipText"
	
	''' <summary>
	''' String tables filled only from the [LMsg] section; each entry is stored at the number that
	''' leads its key name.
	''' </summary>
	Public String_LMsg() As String
	Public String_Errors() As String
	Public String_Warnings() As String
	Public String_DominoModType() As String
	Public String_ContattoModType() As String
	Public String_BralebexModType() As String
	Public String_CyvatorModType() As String

    ''' <summary>
    ''' Sets the flag image on the language menu and resolves the language file path before parsing
    ''' it. The f, m, t, c, ss and tt arguments are passed on unchanged to ParseLanguageFile.
    ''' </summary>
    Public Sub SetLanguage(ByVal file As String, ByRef f As System.Windows.Forms.Form, Optional ByRef m As System.Windows.Forms.MenuStrip = Nothing, Optional ByRef t As System.Windows.Forms.ToolStrip = Nothing, Optional ByRef c As System.Windows.Forms.ContextMenuStrip = Nothing, Optional ByRef ss As System.Windows.Forms.StatusStrip = Nothing, Optional ByRef tt As System.Windows.Forms.ToolTip = Nothing)
        Dim fi As FileInfo
        Dim filename As String

        ' The file argument is a base name, for example "Main", which becomes "<app
        ' folder>\Language\Main-IT.txt" for Italian.
        filename = My.Application.Info.DirectoryPath & "\Language\" & file

        ' A Language value outside 0–5 matches no case, so no suffix is added and the flag image
        ' is left as it was.
        Select Case Language
            Case L_ITALIAN
                frm_BootTools.smnu_Language.Image = My.Resources.Italy
                filename = filename & "-IT.txt"
            Case L_ENGLISH
                frm_BootTools.smnu_Language.Image = My.Resources.United_Kingdom
                filename = filename & "-UK.txt"
            Case L_CHINESE
                frm_BootTools.smnu_Language.Image = My.Resources.China
                filename = filename & "-RC.txt"
            Case L_FRENCH
                frm_BootTools.smnu_Language.Image = My.Resources.France
                filename = filename & "-FR.txt"
            Case L_GERMAN
                frm_BootTools.smnu_Language.Image = My.Resources.Germany
                filename = filename & "-DE.txt"
            Case L_SPANISH
                frm_BootTools.smnu_Language.Image = My.Resources.Spain
                filename = filename & "-ES.txt"
        End Select

        ' The selected language may not exist, so we test it.
        fi = New FileInfo(filename)
        ' The fallback is not checked again; if the English file is missing too, ParseLanguageFile
        ' finds no file and returns without changing anything.
        If fi.Exists = False Then
            ' But at least, English must exist.
            frm_BootTools.smnu_Language.Image = My.Resources.United_Kingdom
            filename = My.Application.Info.DirectoryPath & "\Language\" & file & "-UK.txt"
        End If

        ' The fallback also replaces the flag image, so the menu icon shows the language that was
        ' actually loaded.
        Call ParseLanguageFile(filename, f, m, t, c, ss, tt)
    End Sub

    ''' <summary>
    ''' Searches depth-first through every nested child control of o and stops at the first control
    ''' that Object_Property_Load accepts. It returns True so the caller can skip the menu and strip
    ''' searches.
    ''' </summary>
    Function ControlSearch(ByRef o As System.Windows.Forms.Control, ByVal CtrlName As String, ByVal CtrlText As String, ByRef tt As ToolTip) As Boolean
        Dim q As System.Windows.Forms.Control
        Dim ToolStripItem As System.Windows.Forms.ToolStripItem

        ' Each child is tried before its own children, so a parent whose name matches wins over a
        ' descendant with the same name.
        For Each q In o.Controls
            ToolStripItem = Nothing
            If Object_Property_Load(q, ToolStripItem, CtrlName, CtrlText, tt) Then Return True

            ' Only containers (panels, group boxes and the like) have children, so leaf controls
            ' end the recursion here.
            If q.Controls.Count Then
                If ControlSearch(q, CtrlName, CtrlText, tt) Then Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Applies one entry to either a control or a strip item, whichever is not Nothing; the control
    ''' takes priority when both are given. It returns True when the name matches and the property
    ''' is Text or ToolTipText, even if the text is blank. This way a blank entry still ends the
    ''' search and keeps the designer's text.
    ''' </summary>
    Function Object_Property_Load(ByRef Object_Control As System.Windows.Forms.Control, ByRef Menu_Control As System.Windows.Forms.ToolStripItem, ByVal CtrlName As String, ByVal CtrlText As String, ByRef tt As ToolTip) As Boolean
        Dim res As Integer
        Dim Obj As String = ""
        Dim Obj_Prop As String = ""

        ' The entry name is split at its first dot: "cmdOk.ToolTipText" gives Obj "cmdOk" and
        ' Obj_Prop "ToolTipText". A name with no dot returns False.
        res = InStr(CtrlName, ".")
        If res Then
            Obj = Left(CtrlName, res - 1)
            Obj_Prop = Right(CtrlName, Len(CtrlName) - res)

            ' Object names are compared case-insensitively, so "CMDOK.Text" also matches a control
            ' named cmdOk.
            If Not Object_Control Is Nothing Then
                If StrComp(Object_Control.Name, Obj, CompareMethod.Text) = 0 Then
                    Select Case Obj_Prop
                        Case TEXT_OBJECT
                            ' A form control's tooltip goes through the shared ToolTip component
                            ' (tt), while a strip item keeps its own ToolTipText property.
                            If Trim(CtrlText) <> "" Then Object_Control.Text = CtrlText
                            Return True
                        Case TOOLTIPTEXT_OBJECT
                            If Trim(CtrlText) <> "" Then tt.SetToolTip(Object_Control, CtrlText)
                            Return True
                    End Select
                End If
            ElseIf Not Menu_Control Is Nothing Then
                ' Callers pass Nothing as the control when they search menus and strips, which
                ' sends them to this branch.
                If StrComp(Menu_Control.Name, Obj, CompareMethod.Text) = 0 Then
                    Select Case Obj_Prop
                        Case TEXT_OBJECT
                            If Trim(CtrlText) <> "" Then Menu_Control.Text = CtrlText
                            Return True
                        Case TOOLTIPTEXT_OBJECT
                            If Trim(CtrlText) <> "" Then Menu_Control.ToolTipText = CtrlText
                            Return True
                    End Select
                End If
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Reads FileName one line at a time, looking for the header of the wanted section. It then
    ''' parses each Name="text" line until the next header or the end of the file. Lines without
    ''' ="…" in the section are skipped.
    ''' </summary>
    Sub ParseLanguageFile(ByVal FileName As String, ByRef f As System.Windows.Forms.Form, Optional ByRef m As System.Windows.Forms.MenuStrip = Nothing, Optional ByRef t As System.Windows.Forms.ToolStrip = Nothing, Optional ByRef c As System.Windows.Forms.ContextMenuStrip = Nothing, Optional ByRef ss As System.Windows.Forms.StatusStrip = Nothing, Optional ByRef tt As System.Windows.Forms.ToolTip = Nothing)
        Dim sr As StreamReader
        Dim buffer As String
        Dim res As Integer
        Dim Obj As String
        Dim Obj_Prop As String
        Dim Prop_text As String
        Dim formname As String
        Dim lmsg_label As String = ""
        Dim lmsg_text As String = ""

        ' A missing file is not an error; every existing text stays as it is.
        If Not File.Exists(FileName) Then
            Exit Sub
        End If

        ' Encoding.Default reads the file with the platform's default encoding, so the translation
        ' files must be saved in that encoding for accented or Chinese characters to appear
        ' correctly.
        sr = New StreamReader(FileName, System.Text.Encoding.Default)
        Try
        ' Passing Nothing for the form means "load the message tables"; each table is reset to a
        ' single empty slot before the [LMsg] entries refill it.
        If f Is Nothing Then
            ' Search [LMsg]
            formname = "[LMsg]"
            ReDim String_LMsg(0)
            ReDim String_Errors(0)
            ReDim String_Warnings(0)
            ReDim String_DominoModType(0)
            ReDim String_ContattoModType(0)
            ReDim String_BralebexModType(0)
            ReDim String_CyvatorModType(0)
        Else
            ' The language file section has the same name of the form, adding the tag identifier ([]).
            formname = "[" & f.Name & "]"
        End If

        ' ReadLine returns Nothing at end of file, which ends both loops.
        Do
            buffer = sr.ReadLine()

            ' Search for Control Properties of the Form
            If buffer = formname Then
                ' Left on a Nothing buffer returns "", so reaching the end of the file inside the
                ' section falls through to the loop test and stops.
                Do
                    buffer = sr.ReadLine()
                    ' A line starting with "[" is the next section header and marks the end of the
                    ' current section.
                    If Left(buffer, 1) <> "[" Then
                        ' For the line `3_ERR="Timeout"`, the match is at position 6. This gives
                        ' Obj "3_ERR" and a tail of `Timeout"`, from which the closing quote is
                        ' stripped next.
                        res = InStr(buffer, "=""")
                        If res Then
                            Obj = Left(buffer, res - 1)
                            ' The text ends at the first quote after the opening one, so a
                            ' translated string cannot contain a double quote.
                            Prop_text = Right(buffer, Len(buffer) - res - 1)
                            ' Removing last "
                            res = InStr(Prop_text, """")
                            If res Then
                                Prop_text = Left(Prop_text, res - 1)
                                ' Load LMsg strings and errors messages singularly
                                If StrComp(formname, "[LMsg]", CompareMethod.Text) = 0 Then
                                    ' Val reads the leading digits of the key, so
                                    ' "12_CYVATOR_MODTYPE" lands in slot 12. ReDim Preserve sets
                                    ' the upper bound to exactly that index, so each table ends at
                                    ' the index of its last entry read.
                                    If InStr(Obj, "_DOMINO_MODTYPE") Then
                                        ReDim Preserve String_DominoModType(Val(Obj))
                                        String_DominoModType(Val(Obj)) = Prop_text
                                    ElseIf InStr(Obj, "_CONTATTO_MODTYPE") Then
                                        ReDim Preserve String_ContattoModType(Val(Obj))
                                        String_ContattoModType(Val(Obj)) = Prop_text
                                    ElseIf InStr(Obj, "_BRALEBEX_MODTYPE") Then
                                        ReDim Preserve String_BralebexModType(Val(Obj))
                                        String_BralebexModType(Val(Obj)) = Prop_text
                                    ElseIf InStr(Obj, "_CYVATOR_MODTYPE") Then
                                        ReDim Preserve String_CyvatorModType(Val(Obj))
                                        String_CyvatorModType(Val(Obj)) = Prop_text
                                    ElseIf InStr(Obj, "_ERR") Then
                                        ' The module-type checks come first, so a key is filed
                                        ' under _ERR or _WRN only when it carries none of the
                                        ' module-type tags.
                                        ReDim Preserve String_Errors(Val(Obj))
                                        String_Errors(Val(Obj)) = Prop_text
                                    ElseIf InStr(Obj, "_WRN") Then
                                        ReDim Preserve String_Warnings(Val(Obj))
                                        String_Warnings(Val(Obj)) = Prop_text
                                    Else
                                        ' A key with no known tag goes to the general message
                                        ' table; a key without leading digits gives Val 0 and
                                        ' overwrites slot 0.
                                        ReDim Preserve String_LMsg(Val(Obj))
                                        String_LMsg(Val(Obj)) = Prop_text
                                    End If
                                Else
                                    ' Searching for the Form Caption
                                    If StrComp(Obj, "caption", CompareMethod.Text) = 0 Then
                                        ' "caption" (any case) is the reserved key for the form's
                                        ' title bar text.
                                        f.Text = Prop_text
                                    Else
                                        ' Search for the Object Name && Property
                                        If ControlSearch(f, Obj, Prop_text, tt) Then
                                            ' Continue Do skips the menu and strip searches and
                                            ' reads the next line of the section.
                                            Continue Do
                                        End If

                                        ' Searching the Object Name on Menu
                                        Dim i, j As Integer
                                        ' Menu items do not belong to the form's Controls
                                        ' collection, so they need a separate search over the
                                        ' MenuStrip hierarchy.
                                        If m IsNot Nothing Then
                                            With m
                                                ' The search covers three levels: top-level items,
                                                ' their drop-down items, and the items one level
                                                ' below those. The first match jumps to
                                                ' line_continue and reads the next line.
                                                For Each MainMenuItem As System.Windows.Forms.ToolStripItem In m.Items
                                                    ' Load menu and tooltip text of main menu items
                                                    If Object_Property_Load(Nothing, MainMenuItem, Obj, Prop_text, tt) Then
                                                        GoTo line_continue
                                                    End If

                                                    ' Each top-level item is cast to ToolStripMenuItem
                                                    ' to reach its DropDownItems.
                                                    For j = 0 To (m.Items.Count - 1)
                                                        Dim ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
                                                        ToolStripMenuItem1 = m.Items.Item(j)

                                                        ' Load menu and tooltip text of main menu subitems
                                                        For Each ToolStripMenuItemDropDown As Object In ToolStripMenuItem1.DropDownItems
                                                            ' Separators and other non-menu items in a drop-down
                                                            ' are skipped, since only ToolStripMenuItem entries
                                                            ' are searched deeper.
                                                            If TypeOf (ToolStripMenuItemDropDown) Is System.Windows.Forms.ToolStripMenuItem Then
                                                                ' Search for the Object Name && Property
                                                                If Object_Property_Load(Nothing, ToolStripMenuItemDropDown, Obj, Prop_text, tt) Then
                                                                    GoTo line_continue
                                                                End If

                                                                ' This is the deepest level searched; items nested
                                                                ' further down cannot be translated through the menu
                                                                ' search.
                                                                For Each ToolStripMenuItemDropDownDropDown As Object In DirectCast(ToolStripMenuItemDropDown, System.Windows.Forms.ToolStripMenuItem).DropDownItems
                                                                    If TypeOf (ToolStripMenuItemDropDown) Is System.Windows.Forms.ToolStripDropDownItem Then
                                                                        ' Search for the Object Name && Property
                                                                        If Object_Property_Load(Nothing, ToolStripMenuItemDropDownDropDown, Obj, Prop_text, tt) Then
                                                                            GoTo line_continue
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        Next
                                                    Next
                                                Next
                                            End With
                                        End If

                                        ' Searching the Object Name on ToolStrip
                                        If t IsNot Nothing Then
                                            ' Only the direct items of the ToolStrip are searched;
                                            ' drop-down buttons' children are not visited.
                                            With t
                                                For Each StripItem As System.Windows.Forms.ToolStripItem In t.Items
                                                    ' Search for the Object Name && Property
                                                    If Object_Property_Load(Nothing, StripItem, Obj, Prop_text, tt) Then
                                                        GoTo line_continue
                                                    End If
                                                Next
                                            End With
                                        End If

                                        ' Searching the Object Name on ContextMenuStrip
                                        If c IsNot Nothing Then
                                            ' As with the ToolStrip, only the top-level items of
                                            ' the context menu are matched.
                                            With c
                                                For Each StripItem As System.Windows.Forms.ToolStripItem In c.Items
                                                    ' Search for the Object Name && Property
                                                    If Object_Property_Load(Nothing, StripItem, Obj, Prop_text, tt) Then
                                                        GoTo line_continue
                                                    End If
                                                Next
                                            End With
                                        End If

                                        ' Searching the Object Name on StatusStrip
                                        If ss IsNot Nothing Then
                                            ' The StatusStrip is searched last; an entry name
                                            ' matched nowhere is silently ignored.
                                            With ss
                                                For Each StripItem As System.Windows.Forms.ToolStripItem In ss.Items
                                                    ' Search for the Object Name && Property
                                                    If Object_Property_Load(Nothing, StripItem, Obj, Prop_text, tt) Then
                                                        GoTo line_continue
                                                    End If
                                                Next
                                            End With
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Setting buffer to Nothing ends the inner loop and also the outer one, so
                        ' reading stops after the wanted section instead of looking for a second
                        ' section with the same name.
                        buffer = Nothing
                    End If
' Every successful match in a menu or strip jumps here, straight to the loop test, so the
' remaining strips are not searched for that entry.
line_continue:
                Loop Until buffer Is Nothing
            End If
        Loop Until buffer Is Nothing
        Finally
            ' The reader is closed in Finally, so the file is released even if a cast or a control
            ' update throws.
            sr.Close()
        End Try
    End Sub

End Module
