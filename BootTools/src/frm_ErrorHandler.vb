' Shows error text in a box whose labels are set for "BootTools" on load; Quit and Continue both
' close it, Copy puts the text on the clipboard, and Report also copies it before opening the
' default mail handler with a prefilled subject and body.
Option Strict Off
Option Explicit On

Public Class frm_ErrorHandler

    Private Sub frm_ErrorHandler_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call SetLanguage("BootTools", Me)

    End Sub


    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Quit.Click

        Me.Close()

    End Sub


    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Continue.Click

        ' Same action as Quit; the form sets no result that tells the two apart.
        Me.Close()

    End Sub


    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Copy.Click

        My.Computer.Clipboard.SetText(Me.rtb_Error.Text)

    End Sub

    Private Sub btnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Report.Click

        Dim p As New Process
        ' The mail link carries no error text, so the clipboard is filled first and the body asks
        ' the user to paste it.
        My.Computer.Clipboard.SetText(Me.rtb_Error.Text)
        Dim _mail As String
        _mail = "mailto:support@toolmaker.example"
        _mail = _mail & "?subject=" & "BootTools: " & Me.Text
        ' %0A is a percent-encoded line break in the mail body.
        _mail = _mail & "&body=%0APlease paste the clipboard and add comments.%0A"
        With p.StartInfo
            .FileName = _mail
            ' Shell execute hands the mailto link to the registered mail handler instead of
            ' running it as a program.
            .UseShellExecute = True
            .RedirectStandardOutput = False
        End With
        p.Start()
        p.Dispose()
    End Sub

End Class
