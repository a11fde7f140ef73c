''' <summary>
''' Lets the user pick one of six interface languages, using the option buttons or the flag
''' pictures.
''' </summary>
Public Class frm_Language
    Private Sub frmLanguage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case Language

            ' Checking a button here fires no Click, so opening the dialog changes no setting. If
            ' Language matches no case, no button is checked.
            Case L_ITALIAN : Me.opt_Ita.Checked = True
            Case L_ENGLISH : Me.opt_Eng.Checked = True
            Case L_CHINESE : Me.opt_Chi.Checked = True
            Case L_FRENCH : Me.opt_Fra.Checked = True
            Case L_GERMAN : Me.opt_Ger.Checked = True
            Case L_SPANISH : Me.opt_Spa.Checked = True

        End Select

        ' Carica le impostazioni della lingua.
        SetLanguage("BootTools", Me, , , , , ToolTips_frm_Language)
    End Sub
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click

        ' Chiudi la finestra.
        Me.Close()

    End Sub
    Private Sub optLanguage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_Eng.Click, opt_Chi.Click, opt_Ita.Click, opt_Fra.Click, opt_Ger.Click, opt_Spa.Click
        ' DirectCast throws if this handler is ever attached to a control that is not a
        ' RadioButton.
        Dim strName As String = DirectCast(sender, RadioButton).Name

        ' The sender is matched by control name. A name matching none of the branches does
        ' nothing.
        If strName = opt_Ita.Name Then

            ' Personalizza il set di caratteri con quelli Italiani.
            Call ChooseLanguage(L_ITALIAN)

        ElseIf strName = opt_Eng.Name Then

            ' Personalizza il set di caratteri con quelli Inglesi.
            Call ChooseLanguage(L_ENGLISH)

        ElseIf strName = opt_Chi.Name Then

            ' Personalizza il set di caratteri con quelli Cinesi.
            Call ChooseLanguage(L_CHINESE)

        ElseIf strName = opt_Fra.Name Then

            ' Personalizza il set di caratteri con quelli Francesi.
            Call ChooseLanguage(L_FRENCH)

        ElseIf strName = opt_Ger.Name Then

            ' Personalizza il set di caratteri con quelli Tedeschi.
            Call ChooseLanguage(L_GERMAN)

        ElseIf strName = opt_Spa.Name Then

            ' Personalizza il set di caratteri con quelli Spagnoli.
            Call ChooseLanguage(L_SPANISH)

        End If
    End Sub
    Private Sub pctLanguage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pct_Eng.Click, pct_Chi.Click, pct_Ita.Click, pct_Fra.Click, pct_Ger.Click, pct_Spa.Click
        Dim strName As String = DirectCast(sender, PictureBox).Name

        If strName = pct_Ita.Name Then

            ' Setting Checked in code raises CheckedChanged, not Click, so ChooseLanguage runs
            ' only once per picture click.
            opt_Ita.Checked = True

            ' Personalizza il set di caratteri con quelli Italiani.
            Call ChooseLanguage(L_ITALIAN)

        ElseIf strName = pct_Eng.Name Then

            opt_Eng.Checked = True

            ' Personalizza il set di caratteri con quelli Inglesi.
            Call ChooseLanguage(L_ENGLISH)

        ElseIf strName = pct_Chi.Name Then

            opt_Chi.Checked = True

            ' Personalizza il set di caratteri con quelli Cinesi.
            Call ChooseLanguage(L_CHINESE)

        ElseIf strName = pct_Fra.Name Then

            opt_Fra.Checked = True

            ' Personalizza il set di caratteri con quelli Francesi.
            Call ChooseLanguage(L_FRENCH)

        ElseIf strName = pct_Ger.Name Then

            opt_Ger.Checked = True

            ' Personalizza il set di caratteri con quelli Tedeschi.
            Call ChooseLanguage(L_GERMAN)

        ElseIf strName = pct_Spa.Name Then

            opt_Spa.Checked = True

            ' Personalizza il set di caratteri con quelli Spagnoli.
            Call ChooseLanguage(L_SPANISH)

        End If
    End Sub
    Private Sub ChooseLanguage(ByVal i As Byte)
        ' Assigned before the SetLanguage calls below, none of which takes a language argument.
        Language = i

        ' Applica le nuove impostazioni alla lingua.
        SetLanguage("BootTools", Me, , , , , ToolTips_frm_Language)

        ' Applica le nuove impostazioni alla lingua della finestra principale.
        SetLanguage("BootTools", frm_BootTools, frm_BootTools.mnu_BootTools, , , , frm_BootTools.ttp_BootTools)

        SetLanguage("BootTools", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

        ' The two driver components get the same value as this dialog and the main window.
        GalvaFen.clsDriver.ChangeLanguage(Language)
        DXPDriver.clsDriver.ChangeLanguage(Language)
    End Sub
End Class
