''' <summary>
''' Logger of the frames sent and received; "Logging" turns it on.
''' </summary>
Public Class frmLogger
    Public Sub WriteLog(ByVal s As String)
        txtLog.AppendText(Format(Now, "HH:mm:ss.fff") & " " & s & vbCrLf)
    End Sub
    Private Sub chkLogging_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLogging.CheckedChanged
        Logging = chkLogging.Checked
    End Sub
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtLog.Clear()
    End Sub
    Private Sub frmLogger_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The form is shared by clsDriver: it hides instead of closing.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
End Class
