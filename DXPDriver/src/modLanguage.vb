' Loads translated UI text from per-language text files and applies it to a Windows Forms form,
' its nested controls, menu, tool strip, context menu, status strip and tooltips; when no form is
' given, it fills the shared LMsg, Errors and Warnings arrays instead. SetLanguage builds the file
' path from the current Language and falls back to the "-UK" file. ParseLanguageFile finds the
' section for the form and applies each name="text" entry to the first matching target, trying
' ControlSearch first and then each strip through Object_Property_Load. ParseForm and ParseControl
' do the reverse: they produce an empty section template listing every control and item name.
' Language must be set before SetLanguage is called.
Option Strict Off
Option Explicit On

Imports System.IO

Module modLanguage
	
	''' <summary>
	''' Language codes that SetLanguage maps to file suffixes; any other value gets no suffix, so
	''' the bare path usually does not exist and the "-UK" fallback is used.
	''' </summary>
	Public Const L_ITALIAN As Byte = 0
	Public Const L_ENGLISH As Byte = 1
	Public Const L_CHINESE As Byte = 2
    Public Const L_FRENCH As Byte = 3
    Public Const L_GERMAN As Byte = 4
    Public Const L_SPANISH As Byte = 5

    'Strings for multiple usage in forms.
    Public Const TEXT_OBJECT As String = "Text"
    ''' <summary>
    ''' Property names matched against the part of a key after the object name, so
    ''' "dgvData.Column(2).HeaderText" resolves to HEADERTEXT_OBJECT.
    ''' </summary>
    Public Const HEADERTEXT_OBJECT As String = "HeaderText"
    Public Const TOOLTIPTEXT_OBJECT As String = "ToolTipText"

    'LANGUAGE SELECTED
    Public Language As Byte

	'LANGUAGE STRINGS
	Public LMsg(13) As String

	'LANGUAGE ERRORS
	Public Errors() As String

	'LANGUAGE WARNINGS
	Public Warnings() As String

	''' <summary>
	''' For example, with file "Main" and Language = L_FRENCH the path is "&lt;app
	''' folder&gt;\Language\Main-FR.txt". Pass f as Nothing to load the [LMsg] section into the
	''' message arrays instead of translating a form.
	''' </summary>
	Public Sub SetLanguage(ByVal file As String, Optional ByRef f As System.Windows.Forms.Form = Nothing, Optional ByRef m As System.Windows.Forms.MenuStrip = Nothing, Optional ByRef t As System.Windows.Forms.ToolStrip = Nothing, Optional ByRef c As System.Windows.Forms.ContextMenuStrip = Nothing, Optional ByRef ss As System.Windows.Forms.StatusStrip = Nothing, Optional ByRef tt As System.Windows.Forms.ToolTip = Nothing)
        'SET LANGUAGE IF EXISTS, OTHERWISE SETS TO ENGLISH
        Dim sPath As String
        sPath = My.Application.Info.DirectoryPath & "\Language\" & file
		Select Case Language
			Case L_ITALIAN
				sPath = sPath & "-IT.txt"
			Case L_ENGLISH
				sPath = sPath & "-UK.txt"
			Case L_CHINESE
				sPath = sPath & "-RC.txt"
            Case L_FRENCH
                sPath = sPath & "-FR.txt"
            Case L_GERMAN
                sPath = sPath & "-DE.txt"
            Case L_SPANISH
                sPath = sPath & "-ES.txt"
		End Select
        Dim fInfo As New FileInfo(sPath)
		' If the "-UK" file is missing too, ParseLanguageFile returns at once and nothing changes.
		If fInfo.Exists = False Then sPath = My.Application.Info.DirectoryPath & "\Language\" & file & "-UK.txt"

        ParseLanguageFile(sPath, f, m, t, c, ss, tt)

	End Sub

    ''' <summary>
    ''' Searches depth-first: each child is tried before its own children, so controls inside panels
    ''' or group boxes are reached. It stops at the first control whose name matches and whose
    ''' property was set.
    ''' </summary>
    Public Function ControlSearch(ByRef o As System.Windows.Forms.Control, ByVal CtrlName As String, ByVal CtrlText As String, ByRef tt As System.Windows.Forms.ToolTip) As Boolean
        Dim c As System.Windows.Forms.Control
        For Each c In o.Controls
            If Object_Property_Load(c, Nothing, CtrlName, CtrlText, tt) = True Then Return True
            ' Recurses only into controls that have children, and passes True up so the caller
            ' stops at the first match.
            If c.Controls.Count <> 0 Then If ControlSearch(c, CtrlName, CtrlText, tt) = True Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Splits CtrlName into "object.property" and applies CtrlText to the form control if one is
    ''' given, otherwise to the menu item. It returns True only when a property was actually set, so
    ''' a key with no dot, an unknown property or a name mismatch returns False and the caller keeps
    ''' searching.
    ''' </summary>
    Public Function Object_Property_Load(ByRef Object_Control As System.Windows.Forms.Control, ByRef Menu_Control As System.Windows.Forms.ToolStripItem, ByVal CtrlName As String, ByVal CtrlText As String, ByRef tt As System.Windows.Forms.ToolTip) As Boolean
        Dim f As Integer
        Dim sObj As String = ""
        Dim iRow As Integer
        Dim iPos As Integer
        Dim sProp As String = ""
        'GET OBJECT NAME E PROPERTY NAME
        iPos = InStr(CtrlName, ".")

        ' InStr returns 0 when there is no match, and Nothing for an Integer is 0, so this tests
        ' whether a dot was found.
        If iPos <> Nothing Then
            sObj = LeftStr(CtrlName, iPos - 1)
            sProp = RightStr(CtrlName, Len(CtrlName) - iPos)
            ' Drops one more leading segment: "dgv.Column(3).HeaderText" gives sProp
            ' "Column(3).HeaderText" and then "HeaderText". A third dot would leave "x.Text",
            ' which matches no case.
            If InStr(sProp, ".") <> Nothing Then sProp = RightStr(sProp, Len(sProp) - InStr(sProp, "."))

            If Object_Control IsNot Nothing Then
                'form control search
                If StrComp(Object_Control.Name, sObj, CompareMethod.Text) = 0 Then

                    Select Case sProp
                        Case TEXT_OBJECT
                            Object_Control.Text = CtrlText
                            Return True
                        Case HEADERTEXT_OBJECT
                            ' Reads the two characters after the first "(", so indices run from 1
                            ' to 99. "Column(3)" gives Mid "3)" and Val 3, which is column index
                            ' 2; "Column(12)" gives 12.
                            iRow = Val(Mid(CtrlName, InStr(CtrlName, "(") + 1, 2))
                            If InStr(CtrlName, ".Column(") <> Nothing Then
                                ' The named control must be a DataGridView for the cast, and file
                                ' indices are 1-based, hence the -1.
                                CType(Object_Control, System.Windows.Forms.DataGridView).Columns(iRow - 1).HeaderText = CtrlText
                                Return True
                            ElseIf InStr(CtrlName, ".Row(") <> Nothing Then
                                ' If the row does not exist yet, the assignment throws and the
                                ' catch adds a single row and retries. This covers an index one
                                ' past the current row count.
                                Try
                                    CType(Object_Control, System.Windows.Forms.DataGridView).Rows(iRow - 1).HeaderCell.Value = CtrlText
                                Catch
                                    CType(Object_Control, System.Windows.Forms.DataGridView).Rows.Add()
                                    CType(Object_Control, System.Windows.Forms.DataGridView).Rows(iRow - 1).HeaderCell.Value = CtrlText
                                End Try
                                Return True
                            End If
                        Case TOOLTIPTEXT_OBJECT
                            ' Needs a non-null ToolTip; keys ending in ToolTipText for controls
                            ' are only useful when tt is passed.
                            tt.SetToolTip(Object_Control, CtrlText)
                            Return True
                    End Select
                End If
            Else
                'menu object search
                If Menu_Control IsNot Nothing Then
                    ' Menu items support only Text and ToolTipText; a HeaderText key returns False
                    ' here.
                    If StrComp(Menu_Control.Name, sObj, CompareMethod.Text) = 0 Then

                        Select Case sProp
                            Case TEXT_OBJECT
                                Menu_Control.Text = CtrlText
                                Return True
                            Case TOOLTIPTEXT_OBJECT
                                Menu_Control.ToolTipText = CtrlText
                                Return True
                        End Select
                    End If
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' File format: a line "[FormName]" (or "[LMsg]") opens a section, followed by name="text"
    ''' lines. The section ends at the next line starting with "[" or at end of file. Lines without
    ''' =" are ignored, so they can serve as comments.
    ''' </summary>
    Public Sub ParseLanguageFile(ByVal FileName As String, ByRef f As System.Windows.Forms.Form, Optional ByRef m As System.Windows.Forms.MenuStrip = Nothing, Optional ByRef t As System.Windows.Forms.ToolStrip = Nothing, Optional ByRef c As System.Windows.Forms.ContextMenuStrip = Nothing, Optional ByRef ss As System.Windows.Forms.StatusStrip = Nothing, Optional ByRef tt As System.Windows.Forms.ToolTip = Nothing)

        Dim sObj As String = ""
        Dim sProp As String
        Dim i, iPos As Integer
        Dim sLine As String
        Dim sReadLine As String
        Dim iRow As Integer
        Dim sHeader As String = ""
        Dim TmpMnu As System.Windows.Forms.ToolStripMenuItem

        ' A missing file is not an error; current texts and message arrays stay as they were.
        If File.Exists(FileName) = False Then Exit Sub

        'READ LANGUAGE FILE
        Dim oFile As New StreamReader(FileName, System.Text.Encoding.Default)
        Try

        ' With no form, the arrays are cut to one element each and then regrown from the file, so
        ' any stale entries are cleared.
        If f Is Nothing Then
            sHeader = "[LMsg]"
            ReDim LMsg(0)
            ReDim Errors(0)
            ReDim Warnings(0)
        Else
            sHeader = "[" & f.Name & "]"
        End If
        Do
            sReadLine = oFile.ReadLine()
            ' The whole line must equal the header, so the section name must match the form's Name
            ' exactly as written.
            If sReadLine = sHeader Then

                Do
                    sReadLine = oFile.ReadLine()
                    If LeftStr(sReadLine, 1) <> "[" Then
                        'UPDATE CONTROL TEXT IF PROPERTIES IN FILE LANGUAGE
                        iPos = InStr(sReadLine, "=" & Chr(34))
                        If iPos <> Nothing Then
                            sObj = LeftStr(sReadLine, iPos - 1)
                            sLine = RightStr(sReadLine, Len(sReadLine) - iPos - 1)
                            iPos = InStr(sLine, Chr(34))
                            If iPos <> Nothing Then
                                sLine = LeftStr(sLine, iPos - 1)
                                'FOR INI FILE TYPE PROPERTY
                                If StrComp(sHeader, "[LMsg]", CompareMethod.Text) = 0 Then
                                    If InStr(sObj, "_ERR") <> Nothing Then
                                        ReDim Preserve Errors(Val(sObj))
                                        Errors(Val(sObj)) = sLine
                                    ElseIf InStr(sObj, "_WRN") <> Nothing Then
                                        ReDim Preserve Warnings(Val(sObj))
                                        Warnings(Val(sObj)) = sLine
                                    Else
                                        ReDim Preserve LMsg(Val(sObj))
                                        LMsg(Val(sObj)) = sLine
                                    End If
                                Else

                                    'FOR FORMS PROPERTY
                                    If StrComp(sObj, "caption", CompareMethod.Text) = 0 Then
                                        ' The special key "caption" (any case) sets the form title
                                        ' rather than a control.
                                        f.Text = sLine
                                    Else

                                        'FORM CONTROLS PARSE
                                        If ControlSearch(f, sObj, sLine, tt) = True Then Continue Do

                                        'MENU FORM PARSE
                                        If Not m Is Nothing Then
                                            ' Tries strips only after no form control matched, and
                                            ' Continue Do moves on to the next file line at the
                                            ' first hit, so each key sets at most one target.
                                            ' Top-level menu entries are cast to
                                            ' ToolStripMenuItem, and items are searched up to four
                                            ' levels deep.
                                            For i = 0 To m.Items.Count - 1
                                                TmpMnu = CType(m.Items(i), System.Windows.Forms.ToolStripMenuItem)
                                                If Object_Property_Load(Nothing, TmpMnu, sObj, sLine, tt) = True Then Continue Do
                                                For Each tmpSubMnu As System.Windows.Forms.ToolStripItem In TmpMnu.DropDown.Items
                                                    If TypeOf (tmpSubMnu) Is System.Windows.Forms.ToolStripMenuItem Then
                                                        If Object_Property_Load(Nothing, CType(tmpSubMnu, System.Windows.Forms.ToolStripMenuItem), sObj, sLine, tt) = True Then Continue Do
                                                        For Each tmpSSubMnu As System.Windows.Forms.ToolStripItem In CType(tmpSubMnu, System.Windows.Forms.ToolStripMenuItem).DropDownItems
                                                            If TypeOf (tmpSSubMnu) Is System.Windows.Forms.ToolStripMenuItem Then
                                                                If Object_Property_Load(Nothing, CType(tmpSSubMnu, System.Windows.Forms.ToolStripMenuItem), sObj, sLine, tt) = True Then Continue Do
                                                                For Each tmpSSSubMnu As System.Windows.Forms.ToolStripItem In CType(tmpSSubMnu, System.Windows.Forms.ToolStripMenuItem).DropDownItems
                                                                    If TypeOf (tmpSSSubMnu) Is System.Windows.Forms.ToolStripDropDownItem Then
                                                                        If Object_Property_Load(Nothing, CType(tmpSSSubMnu, System.Windows.Forms.ToolStripMenuItem), sObj, sLine, tt) = True Then Continue Do
                                                                    End If
                                                                Next
                                                            End If
                                                        Next
                                                    End If
                                                Next
                                            Next
                                        End If
                                        'TOOL STRIP FORM PARSE
                                        If Not t Is Nothing Then
                                            ' Only the tool strip's top-level items are searched.
                                            For Each TmpTBI As System.Windows.Forms.ToolStripItem In t.Items
                                                If Object_Property_Load(Nothing, TmpTBI, sObj, sLine, tt) = True Then Continue Do
                                            Next
                                        End If
                                        'CONTEXT MENU STRIP FORM PARSE
                                        If Not c Is Nothing Then
                                            ' Context menu entries are matched at the top level
                                            ' and one level of submenu below ToolStripMenuItem
                                            ' entries.
                                            For Each TmpTBI As System.Windows.Forms.ToolStripItem In c.Items
                                                If Object_Property_Load(Nothing, TmpTBI, sObj, sLine, tt) = True Then Continue Do
                                                For i = 0 To c.Items.Count - 1
                                                    If TypeOf (c.Items(i)) Is System.Windows.Forms.ToolStripMenuItem Then
                                                        TmpMnu = CType(c.Items(i), System.Windows.Forms.ToolStripMenuItem)
                                                        For Each TmpMnuItm As System.Windows.Forms.ToolStripItem In TmpMnu.DropDown.Items
                                                            If TypeOf (TmpMnuItm) Is System.Windows.Forms.ToolStripMenuItem Then
                                                                If Object_Property_Load(Nothing, TmpMnuItm, sObj, sLine, tt) = True Then Continue Do
                                                            End If
                                                        Next
                                                    End If
                                                Next
                                            Next
                                        End If
                                        ' Status strip items are searched at the top level only.
                                        If Not ss Is Nothing Then
                                            For Each TmpTBI As System.Windows.Forms.ToolStripItem In ss.Items
                                                If Object_Property_Load(Nothing, TmpTBI, sObj, sLine, tt) = True Then Continue Do
                                            Next
                                        End If
                                    End If
                                End If

                            End If
                        End If
                    Else
                        ' Reaching the next section header ends both loops, so only the first
                        ' section with a matching header is applied and the rest of the file is
                        ' not read.
                        sReadLine = Nothing
                    End If
                Loop While Not sReadLine Is Nothing

            End If
        Loop While Not sReadLine Is Nothing

        Finally
            ' The reader is closed even if a cast or index lookup throws partway through the
            ' section.
            oFile.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a section template for this form: a header, a caption line, and a Name.Text="" line
    ''' for every control (via ParseControl), menu items to three levels, tool strip items, context
    ''' menu items with one submenu level, and status strip items, each ending in CRLF. Only .Text
    ''' keys are emitted; HeaderText and ToolTipText entries have to be added by hand.
    ''' </summary>
    Public Function ParseForm(ByRef f As System.Windows.Forms.Form, Optional ByRef m As System.Windows.Forms.MenuStrip = Nothing, Optional ByRef t As System.Windows.Forms.ToolStrip = Nothing, Optional ByRef c As System.Windows.Forms.ContextMenuStrip = Nothing, Optional ByRef ss As System.Windows.Forms.StatusStrip = Nothing, Optional ByRef tt As System.Windows.Forms.ToolTip = Nothing) As String
        Dim i As Integer
        Dim sReadLine As String = "[" & f.Name & "]" & vbCrLf
        Dim TmpMnu As System.Windows.Forms.ToolStripMenuItem

        sReadLine = sReadLine & "caption=" & Chr(34) & Chr(34) & vbCrLf

        For Each fControl As System.Windows.Forms.Control In f.Controls
            sReadLine = sReadLine & ParseControl(fControl)
        Next
        If Not m Is Nothing Then
            For i = 0 To m.Items.Count - 1
                ' As in ParseLanguageFile, every top-level menu entry must be a ToolStripMenuItem
                ' for this cast.
                TmpMnu = CType(m.Items(i), ToolStripMenuItem)
                sReadLine = sReadLine & TmpMnu.Name & ".Text=" & Chr(34) & Chr(34) & vbCrLf
                For Each tmpSubMnu As System.Windows.Forms.ToolStripItem In TmpMnu.DropDown.Items
                    If TypeOf (tmpSubMnu) Is System.Windows.Forms.ToolStripMenuItem Then
                        sReadLine = sReadLine & CType(tmpSubMnu, System.Windows.Forms.ToolStripMenuItem).Name & ".Text=" & Chr(34) & Chr(34) & vbCrLf
                        For Each tmpSSubMnu As System.Windows.Forms.ToolStripItem In CType(tmpSubMnu, System.Windows.Forms.ToolStripMenuItem).DropDownItems
                            If TypeOf (tmpSSubMnu) Is System.Windows.Forms.ToolStripDropDownItem Then
                                sReadLine = sReadLine & CType(tmpSSubMnu, System.Windows.Forms.ToolStripDropDownItem).Name & ".Text=" & Chr(34) & Chr(34) & vbCrLf
                            End If
                        Next
                    End If
                Next
            Next
        End If
        If Not t Is Nothing Then
            For Each TmpTBI As System.Windows.Forms.ToolStripItem In t.Items
                sReadLine = sReadLine & TmpTBI.Name & ".Text=" & Chr(34) & Chr(34) & vbCrLf
            Next
        End If
        If Not c Is Nothing Then
            For Each TmpTBI As System.Windows.Forms.ToolStripItem In c.Items
                sReadLine = sReadLine & TmpTBI.Name & ".Text=" & Chr(34) & Chr(34) & vbCrLf
                If TypeOf (TmpTBI) Is System.Windows.Forms.ToolStripMenuItem Then
                    TmpMnu = CType(TmpTBI, ToolStripMenuItem)
                    For Each TmpMnuItm As System.Windows.Forms.ToolStripItem In TmpMnu.DropDown.Items
                        If TypeOf (TmpMnuItm) Is System.Windows.Forms.ToolStripMenuItem Then
                            sReadLine = sReadLine & TmpMnuItm.Name & ".Text=" & Chr(34) & Chr(34) & vbCrLf
                        End If
                    Next
                End If
            Next
        End If
        If Not ss Is Nothing Then
            For Each TmpTBI As System.Windows.Forms.ToolStripItem In ss.Items
                sReadLine = sReadLine & TmpTBI.Name & ".Text=" & Chr(34) & Chr(34) & vbCrLf
            Next
        End If

        Return sReadLine

    End Function

    ''' <summary>
    ''' Emits a line for the control and then, depth-first, for each descendant, so a parent's line
    ''' always comes before its children's. The output matches the key format Object_Property_Load
    ''' expects.
    ''' </summary>
    Public Function ParseControl(ByRef o As System.Windows.Forms.Control) As String
        Dim sReadLine As String = o.Name & ".Text=" & Chr(34) & Chr(34) & vbCrLf
        ' A count of 0 equals Nothing for an Integer, so this tests whether the control has
        ' children.
        If o.Controls.Count <> Nothing Then

            For Each c As System.Windows.Forms.Control In o.Controls
                sReadLine = sReadLine & ParseControl(c)
            Next

        End If
        Return sReadLine
    End Function

End Module
