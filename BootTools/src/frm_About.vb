' The About form has two modes, chosen by a shared public flag. In splash mode it shows the
' application version and the versions reported by two driver classes. In release-notes mode it
' hides those labels and loads a language-specific text file into a rich text box. A timer slides
' a panel leftward and wraps it around, and the remaining handlers close the form or open web and
' mail targets.
Option Strict On
#Region " Import Directives "
Imports System.IO
#End Region

Public Class frm_About

#Region " Form Load"
  Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' Translate form 
    SetLanguage("BootTools", Me)

    ' The flag is read only once, at load time, so it must be set before the form is shown.
    If mod_Public.View_Release_Notes = False Then
      pnl_Splash.Visible = True
      lbl_ToolName.Visible = True
      lbl_Version.Visible = True
      lbl_NORRORIX_Driver.Visible = True
      lbl_DXP_Driver.Visible = True
      lbl_NORRORIX_Driver_Rev.Visible = True
      lbl_DXP_Driver_Rev.Visible = True

      rtb_Release_Notes.Visible = False

      ' ProductVersion comes from the assembly's version attributes, not from either driver.
      lbl_Version.Text = "Ver. " & Application.ProductVersion

      ' Show GalvaFen version
      lbl_NORRORIX_Driver_Rev.Text = "Ver. " & GalvaFen.clsDriver.Version

      ' Show DXPDriver version
      lbl_DXP_Driver_Rev.Text = "Ver. " & DXPDriver.clsDriver.Version

    Else
      pnl_Splash.Visible = False
      lbl_ToolName.Visible = False
      lbl_Version.Visible = False
      lbl_NORRORIX_Driver.Visible = False
      lbl_DXP_Driver.Visible = False
      lbl_NORRORIX_Driver_Rev.Visible = False
      lbl_DXP_Driver_Rev.Visible = False

      rtb_Release_Notes.Width = 480
      rtb_Release_Notes.Height = 300
      rtb_Release_Notes.Visible = True

      Dim FileName As String

      ' Each language has its own subfolder and file; any unlisted language falls back to the
      ' English file.
      Select Case modLanguage.Language
        Case modLanguage.L_ITALIAN
          FileName = My.Application.Info.DirectoryPath & "\Release Notes\IT\ReleasNotes_IT.txt"
        Case modLanguage.L_ENGLISH
          FileName = My.Application.Info.DirectoryPath & "\Release Notes\UK\ReleasNotes_UK.txt"
        Case modLanguage.L_CHINESE
          FileName = My.Application.Info.DirectoryPath & "\Release Notes\RC\ReleasNotes_RC.txt"
        Case modLanguage.L_FRENCH
          FileName = My.Application.Info.DirectoryPath & "\Release Notes\FR\ReleasNotes_FR.txt"
        Case modLanguage.L_GERMAN
          FileName = My.Application.Info.DirectoryPath & "\Release Notes\GR\ReleasNotes_GR.txt"
        Case modLanguage.L_SPANISH
          FileName = My.Application.Info.DirectoryPath & "\Release Notes\ES\ReleasNotes_ES.txt"
        Case Else
          FileName = My.Application.Info.DirectoryPath & "\Release Notes\UK\ReleasNotes_UK.txt"
      End Select

      ' If the file is missing, the handler shows an error whose message is entry 1 and title is
      ' entry 0, clears the box and returns, leaving the form open with empty notes.
      If IO.File.Exists(FileName) = False Then
        MsgBox(modLanguage.String_Errors(1), MsgBoxStyle.Critical, modLanguage.String_Errors(0))
        rtb_Release_Notes.Text = ""
        Exit Sub
      End If

      rtb_Release_Notes.Text = IO.File.ReadAllText(FileName)
    End If

  End Sub
#End Region

#Region " Buttons Events "
  Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Ok.Click
    Me.Close()
  End Sub
#End Region

#Region " Tick "
  Private Sub tmrScroll_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrScroll.Tick
    pnlScroll.Left = pnlScroll.Left - 1
    ' With a 200-pixel-wide panel, Left keeps dropping until it reaches -201, then jumps to the
    ' picture box's width so the panel re-enters from the right.
    If pnlScroll.Left < (0 - pnlScroll.Width) Then
      pnlScroll.Left = pct_Main.Width
    End If
  End Sub
#End Region

#Region " Link Click "
  Private Sub lklWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkl_Website.LinkClicked
    ' Starts the system's default handler for the web address.
    Process.Start("http://www.vendor.example")
  End Sub

  Private Sub lklEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkl_Email.LinkClicked
    Process.Start("mailto:info@vendor.example")
  End Sub
#End Region

End Class
