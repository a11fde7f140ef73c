Public Class frmPassword
    ''' <summary>
    ''' Password typed on OK, at most 32 characters. clsDriver reads it through the class name.
    ''' </summary>
    Public Shared sPassword As String = ""

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        sPassword = txtPassword.Text
    End Sub
End Class
