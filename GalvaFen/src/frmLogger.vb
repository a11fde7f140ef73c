''' <summary>
''' Shows a timestamped trace log. WriteLog appends one line per call, optionally followed by a hex
''' dump of TxBytes or RxBuffer, and the checkbox sets Logging. A user close only hides the form, so
''' the log text survives.
''' </summary>
Public Class frmLogger
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Writes one line; "TX..." dumps TxBytes(0..n), "RX..." RxBuffer(0..n), n = -1 none
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub WriteLog(ByVal sText As String, ByVal n As Integer)
        Dim i As Integer, sLine As String
        sLine = Format(Now, "HH:mm:ss.fff") & " " & sText.TrimEnd()
        If LeftStr(sText, 2) = "TX" Then
            ' Math.Min clamps n to the array's upper bound, so n = 5 with TxBytes(0..3) dumps four
            ' bytes. Each byte is padded to two hex digits, so 10 gives "0A".
            For i = 0 To Math.Min(n, UBound(TxBytes)) : sLine = sLine & " " & Hex(TxBytes(i)).PadLeft(2, "0"c) : Next
        ElseIf LeftStr(sText, 2) = "RX" Then
            For i = 0 To Math.Min(n, UBound(RxBuffer)) : sLine = sLine & " " & Hex(RxBuffer(i)).PadLeft(2, "0"c) : Next
        End If
        txtLog.AppendText(sLine & vbCrLf)
    End Sub

    Private Sub chkLog_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLog.CheckedChanged
        Logging = chkLog.Checked
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtLog.Clear()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

    ' clsDriver keeps one logger: closing only hides it
    Private Sub frmLogger_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only user closes are cancelled; any other close reason lets the form close.
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True : Me.Hide()
    End Sub
End Class
