Imports System.IO
Imports BootTools
Imports Xunit

''' <summary>
''' Options > Language, Help > About and Release Notes, the error dialog and the boot-log viewer,
''' through the main window's own menu items and events. UserRun's timer answers the dialog each job opens.
''' </summary>
Public Class LanguageHelpTests

    ''' <summary>Options > Language, one option clicked, then Close.</summary>
    Private Shared Sub ChooseWithMenu(ByVal Opt As Func(Of frm_Language, RadioButton))
        ' The second argument returns False for any window that is not the Language form, so only
        ' that dialog is driven. The option is clicked before Close so the chosen language is
        ' applied while the window is still open.
        Answer(Sub() Main().smnu_Language.PerformClick(),
               Function(f)
                   Dim l = TryCast(f, frm_Language)
                   If l Is Nothing Then Return False
                   Opt(l).PerformClick()
                   l.btn_Close.PerformClick()
                   Return True
               End Function)
    End Sub

    ''' <summary>
    ''' Searches the whole control tree of the form by name. Index 0 throws if no control has that
    ''' name.
    ''' </summary>
    Private Shared Function DriverText(ByVal f As Form, ByVal Name As String) As String
        Return f.Controls.Find(Name, True)(0).Text
    End Function

    <Fact>
    Public Sub LanguageTranslatesMenusMessagesModuleMenusAndDriversAndSurvivesARestart()
        ' The Finally block puts English back even when an assertion fails. Without it, later
        ' tests would start in German, because the language is shared state and closing the window
        ' writes it to BootTools.ini.
        Try
            ChooseWithMenu(Function(l) l.opt_Ger)
            Assert.Equal("Datei", Main().mnu_File.Text)
            Assert.Equal("Benutzerhandbuch", Main().smnu_UserManual.Text)
            Assert.Equal("Eingangsmodule", Main().smnu_Domino.DropDownItems(0).Text)
            Assert.Equal("Keine HEX-Datei geöffnet. Fortfahren?", String_Warnings(17))
            ' Both drivers' forms must pick up the new language, not only the main window.
            Assert.Equal("Automatische &Erkennung", DriverText(GalvaFen.clsDriver.frmDRV, "btnAuto"))
            Assert.Equal("Automatische &Erkennung", DriverText(DXPDriver.clsDriver.frmDRV, "btnAuto"))

            ' Closing writes BootTools.ini, a new main window reads it as it loads.
            Main().Close()
            Assert.Equal("Datei", Main().mnu_File.Text)
        Finally
            ChooseWithMenu(Function(l) l.opt_Eng)
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionsOfBootToolsAndBothDrivers()
        Dim Texts As String() = Nothing
        Answer(Sub() Main().smnu_About.PerformClick(),
               Function(f)
                   Dim a = TryCast(f, frm_About)
                   If a Is Nothing Then Return False
                   Texts = {a.lbl_Version.Text, a.lbl_NORRORIX_Driver_Rev.Text, a.lbl_DXP_Driver_Rev.Text}
                   a.cmd_Ok.PerformClick()
                   Return True
               End Function)
        ' Index 0 assumes the BootTools assembly carries an informational-version attribute; the
        ' label is expected to show that string after "Ver. ".
        Dim BootToolsVersion = GetType(frm_About).Assembly.GetCustomAttributes(GetType(Reflection.AssemblyInformationalVersionAttribute), False)
        Assert.Equal({"Ver. " & CType(BootToolsVersion(0), Reflection.AssemblyInformationalVersionAttribute).InformationalVersion, "Ver. " & GalvaFen.clsDriver.Version,
                      "Ver. " & DXPDriver.clsDriver.Version}, Texts)
    End Sub

    <Fact>
    Public Sub ReleaseNotesShowTheNotesOfTheCurrentLanguage()
        Dim Notes As String = Nothing
        Dim Window = Main()
        ' The language is set directly rather than through the menu. The Finally block resets it
        ' to English because later tests share it.
        Language = L_ITALIAN
        Try
            Answer(Sub() Window.smnu_ReleaseNotes.PerformClick(),
                   Function(f)
                       Dim a = TryCast(f, frm_About)
                       If a Is Nothing Then Return False
                       Notes = a.rtb_Release_Notes.Text
                       a.cmd_Ok.PerformClick()
                       Return True
                   End Function)
        Finally
            Language = L_ENGLISH
        End Try
        Assert.StartsWith("BootTools - Note di rilascio", Notes)
    End Sub

    <Fact>
    Public Sub AnErrorOnTheUIThreadOpensTheErrorDialogWhoseCopyAndContinueWork()
        Dim Report As String = Nothing
        Dim Ctl As New Thrower
        ' The window is created before the message is posted, so its handler is in place when the
        ' exception occurs.
        Main()                                  ' its Form_Load hands the UI thread's errors to the dialog
        Answer(Sub() Ctl.Post(),
               Function(f)
                   Dim h = TryCast(f, frm_ErrorHandler)
                   If h Is Nothing Then Return False
                   h.btn_Copy.PerformClick()
                   ' The report is read from the clipboard right after Copy and before Continue
                   ' closes the dialog.
                   Report = Clipboard.GetText()
                   h.btn_Continue.PerformClick()
                   Return True
               End Function)
        Assert.StartsWith("Unhandled Exception: Test error 4711", Report)
        Assert.Contains("GalvaFen:  " & GalvaFen.clsDriver.Version, Report)
        ' After Continue the main window must still be open, so the error did not end the
        ' application.
        Assert.True(Main().Visible)
    End Sub

    <Fact>
    Public Sub RightClickOnTheLoggerBoxShowsTheChosenLog()
        ' The log file is written to the temp folder. It is deleted in Finally, and the shared log
        ' path is restored there.
        Dim LogFile = Path.Combine(Path.GetTempPath(), "BootPIC_Test.log")
        File.WriteAllText(LogFile, "15/12/2026 18:20:00 : DF4I - OK" & vbCrLf)
        Dim OldPath = PathNameLogFile
        Try
            Dim Box = Main().txt_LogPIC_FW_Update
            ' The right button pressed on the box, as the mouse raises it.
            Answer(Sub() GetType(Control).GetMethod("OnMouseDown", Flags).Invoke(Box, {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)}),
                   Function(f)
                       ' The open-file dialog is recognised by the full name of its internal form
                       ' type.
                       If f.GetType().FullName <> "System.Windows.Forms.CommonDialog+DialogForm" Then Return False
                       Dim Dlg = Main().dlg_OpenFile
                       ' Reflection sets the dialog's private file-name box and clicks its Open
                       ' button. This matches typing the path and pressing Open.
                       CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Dlg), Control).Text = LogFile
                       CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(Dlg), Button).PerformClick()
                       Return True
                   End Function)
            Assert.Equal("15/12/2026 18:20:00 : DF4I - OK" & vbNewLine, Box.Text)
        Finally
            PathNameLogFile = OldPath
            File.Delete(LogFile)
        End Try
    End Sub

    ''' <summary>A control that fails while it handles a message of the UI thread's queue.</summary>
    Private Class Thrower
        Inherits Control
        Private Const WM_USER = &H400
        ''' <summary>
        ''' Reading Handle creates the control's window if needed. The message is posted to that
        ''' window through the internal XplatUI class, so the exception is raised only when the
        ''' message queue is next pumped.
        ''' </summary>
        Public Sub Post()
            Dim X = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI")
            Dim MsgType = GetType(Control).Assembly.GetType("System.Windows.Forms.Msg")
            X.GetMethod("PostMessage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static, Nothing,
                        {GetType(IntPtr), MsgType, GetType(IntPtr), GetType(IntPtr)}, Nothing).Invoke(Nothing, {Handle, [Enum].ToObject(MsgType, WM_USER), IntPtr.Zero, IntPtr.Zero})
        End Sub
        Protected Overrides Sub WndProc(ByRef m As Message)
            ' Any other message goes to the base handler, so only this one fails.
            If m.Msg = WM_USER Then Throw New InvalidOperationException("Test error 4711")
            MyBase.WndProc(m)
        End Sub
    End Class
End Class
