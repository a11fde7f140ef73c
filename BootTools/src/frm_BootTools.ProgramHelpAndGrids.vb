Imports System.IO.Ports

Partial Public Class frm_BootTools
    Inherits System.Windows.Forms.Form

#Region "Costanti API Windows"

    ''' <summary>
    ''' These are the wParam codes of the Windows WM_DEVICECHANGE message. They must keep the
    ''' system's values and must not be renumbered.
    ''' </summary>
    Enum WM_DEVICECHANGE_WPPARAMS
        DBT_CONFIGCHANGECANCELED = &H19
        DBT_CONFIGCHANGED = &H18
        DBT_CUSTOMEVENT = &H8006
        DBT_DEVICEARRIVAL = &H8000
        DBT_DEVICEQUERYREMOVE = &H8001
        DBT_DEVICEQUERYREMOVEFAILED = &H8002
        DBT_DEVICEREMOVECOMPLETE = &H8004
        DBT_DEVICEREMOVEPENDING = &H8003
        DBT_DEVICETYPESPECIFIC = &H8005
        DBT_DEVNODES_CHANGED = 7
        DBT_QUERYCHANGECONFIG = &H17
        DBT_USERDEFINED = &HFFFF
    End Enum

#End Region

#Region "Main Menu"

    Private Sub Smnu_ProgramComm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnu_ProgramComm.Click
        ' If no hex file is marked open, the user is asked to confirm. Answering No cancels the
        ' update before any port is touched.
        If File_Open = False Then
            'Verifica file hex chiuso - salva file hex
            Dim Risposta As Integer = MsgBox(String_Warnings(17), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, String_Warnings(0))
            If Risposta = vbNo Then Exit Sub
        End If

        'select the type of interface window : (DXP=old Unicos II Gen; NORRORIX=Unicos III and UnicosII New; I2C)
        If SelectedMod.Module_Structure.Bus_Type = 0 Then
            'programming through standard windows firmware update
            If SelectedMod.Module_Structure.Boot_Protocol < 128 Then
                'Old Protocol
                If Not (DXPDriver.clsDriver.PortOpen) Then
                    'se la porta è chiusa
                    If TempDFInterface.Length > 0 Then
                        'se l'interfaccia è stata già selezionata non la visualizza
                        DXPDriver.clsDriver.DFInterface = "-" : DXPDriver.clsDriver.DFInterface = TempDFInterface
                    End If
                    'standard procedure
                    DXPDriver.clsDriver.ShowDriver() 'visualizza la forma di configurazione
                    ' DXPWhois runs after the configuration form so the connected module is
                    ' queried on the interface just chosen. DFInterface is read only after this
                    ' call.
                    DXPDriver.clsDriver.DXPWhois() 'richiede il tipo di modulo collegato
                    Me.BringToFront()
                    'The modules not sent to the procedure in maintenance: DFCP; DFPRO; DFAPP; DFTS
                    TempDFInterface = DXPDriver.clsDriver.DFInterface
                    ' DFCP, DFPRO, DFAPP, DFTS and DFWEB are all driven as "DFRS". Only DFWEB also
                    ' closes the port, so the check below aborts the update.
                    If DXPDriver.clsDriver.DFInterface = "DFCP" Then
                        'interface nuches-bridge
                        DXPDriver.clsDriver.DFInterface = "-" : DXPDriver.clsDriver.DFInterface = "DFRS"
                    ElseIf DXPDriver.clsDriver.DFInterface = "DFPRO" Then
                        'interface nuches-connector
                        DXPDriver.clsDriver.DFInterface = "-" : DXPDriver.clsDriver.DFInterface = "DFRS"
                    ElseIf DXPDriver.clsDriver.DFInterface = "DFAPP" Then
                        'interface nuches-terminator for DiaMond
                        DXPDriver.clsDriver.DFInterface = "-" : DXPDriver.clsDriver.DFInterface = "DFRS"
                    ElseIf DXPDriver.clsDriver.DFInterface = "DFTS" Then
                        'interface TierraSegurata
                        DXPDriver.clsDriver.DFInterface = "-" : DXPDriver.clsDriver.DFInterface = "DFRS"
                    ElseIf DXPDriver.clsDriver.DFInterface = "DFWEB" Then
                        'interface DFTS_Wi-Fi / DFWEB
                        DXPDriver.clsDriver.DFInterface = "-" : DXPDriver.clsDriver.DFInterface = "DFRS"
                        'You can not update these modules by selecting a DFTS_wifi / WEB, use DFTS-TCP or direct connector for the update.
                        MsgBox(String_Warnings(45), MsgBoxStyle.Exclamation, String_Warnings(0))
                        DXPDriver.clsDriver.frmDRV.ClosePort()
                        DXPDriver.clsDriver.RemoteIPEnabled = False
                    End If

                    ' The port can still be closed here, either because the user cancelled the
                    ' configuration form or because the DFWEB branch closed it. In both cases no
                    ' update window opens.
                    If Not (DXPDriver.clsDriver.PortOpen) Then Exit Sub
                End If

                'inizializza la forma per l'aggiornamento del firmware Domino
                frm_UpdateDomino_DXP.Show()
                frm_UpdateDomino_DXP.BringToFront()
            ElseIf SelectedMod.Module_Structure.Boot_Protocol >= 128 Then
                'New Protocol
                If SelectedMod.Module_Structure.Module_ID = 1 Then
                    'contatto RÜ
                    If Not (GalvaFen.clsDriver.PortOpen) Then
                        'se la porta è chiusa
                        'standard procedure
                        GalvaFen.clsDriver.ShowDriver() 'visualizza la forma di configurazione
                        Me.BringToFront()
                        If Not (GalvaFen.clsDriver.PortOpen) Then Exit Sub
                    End If
                    'inizializza la forma per l'aggiornamento del firmware del Contatto RÜ
                    frm_UpdateContatto_NORRORIX.Show()
                    frm_UpdateContatto_NORRORIX.BringToFront()
                ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code = &H202 And SelectedMod.Module_Structure.Module_ID = &HE0 Then
                    'sono un RX1L
                    If Not (GalvaFen.clsDriver.PortOpen) Then
                        'se la porta è chiusa
                        'standard procedure
                        GalvaFen.clsDriver.ShowDriver() 'visualizza la forma di configurazione
                        Me.BringToFront()
                        If Not (GalvaFen.clsDriver.PortOpen) Then Exit Sub
                    End If
                    'inizializza la forma per l'aggiornamento del firmware RX1L
                    Frm_UpdateDsPic_NORRORIX.Show()
                    Frm_UpdateDsPic_NORRORIX.BringToFront()
                ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code = &H220 And SelectedMod.Module_Structure.Module_ID = 111 Then
                    'sono un modulo Domino
                    If Not (GalvaFen.clsDriver.PortOpen) Then
                        'se la porta è chiusa
                        'standard procedure
                        GalvaFen.clsDriver.ShowDriver() 'visualizza la forma di configurazione
                        Me.BringToFront()
                        If Not (GalvaFen.clsDriver.PortOpen) Then Exit Sub
                    End If
                    'inizializza la forma per l'aggiornamento del firmware Domino
                    frm_UpdateDomino_DXP.Show()
                    frm_UpdateDomino_DXP.BringToFront()
                ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code >= &H300 And SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H600 Then
                    'sono un dsPIC33F
                    If Not (GalvaFen.clsDriver.PortOpen) Then
                        'se la porta è chiusa tramite funzione di sistema indentifica le caratteristiche del differente produttore di chip utlizzato.
                        If SelectedMod.Module_Structure.Str_Add_Validation <> 0 And SelectedMod.Module_Structure.Str_Validation <> Nothing Then
                            GalvaFen.clsDriver.ShowDriver(SelectedMod.Module_Structure.Str_Validation)
                        Else
                            GalvaFen.clsDriver.ShowDriver()
                        End If
                        Me.BringToFront()
                        If Not (GalvaFen.clsDriver.PortOpen) Then Exit Sub
                    End If
                    If GalvaFen.clsDriver.PortOpen = True Then
                        ' The signature step runs only after the port is open, and only for
                        ' Module_ID 165 or 207 on this bus. On Bus_Type 1 the equivalent check is
                        ' Module_ID 19.
                        If SelectedMod.Module_Structure.Module_ID = 165 Or SelectedMod.Module_Structure.Module_ID = 207 Then
                            'instaura la possibilità di aggiungere una firma nel modulo da aggiornare
                            NORRORIX_UserName_PcName(Me.Handle)
                        End If
                    End If
                    'inizializza la forma per l'aggiornamento del firmware Sclera e Iride
                    frm_UpdatePIC24F_NORRORIX.Show()
                    frm_UpdatePIC24F_NORRORIX.BringToFront()
                ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code >= &H600 And SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then
                    'sono tutti i moduli dsPIC30FXX
                    If Not (GalvaFen.clsDriver.PortOpen) Then
                        'se la porta è chiusa
                        'standard procedure
                        GalvaFen.clsDriver.ShowDriver() 'visualizza la forma di configurazione
                        Me.BringToFront()
                        If Not (GalvaFen.clsDriver.PortOpen) Then Exit Sub
                    End If
                    'inizializza la forma per l'aggiornamento del firmware
                    Frm_UpdateDsPic_NORRORIX.Show()
                    Frm_UpdateDsPic_NORRORIX.BringToFront()
                ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code >= &H900 Then
                    'sono tutti i moduli PIC32MX7XX
                    If Not (GalvaFen.clsDriver.PortOpen) Then
                        'se la porta è chiusa
                        'standard procedure
                        GalvaFen.clsDriver.ShowDriver() 'visualizza la forma di configurazione
                        Me.BringToFront()
                        If Not (GalvaFen.clsDriver.PortOpen) Then Exit Sub
                    End If
                    'inizializza la forma per l'aggiornamento del firmware
                    frm_UpdatePIC32_NORRORIX.Show()
                    frm_UpdatePIC32_NORRORIX.BringToFront()
                End If
            End If
        ElseIf SelectedMod.Module_Structure.Bus_Type = 1 Then
            'programming through standard windows updating firmware uUnicos II and UnicosIII 
            If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
                'Unicos II
                If Not (GalvaFen.clsDriver.PortOpen) Then
                    'se la porta è chiusa
                    GalvaFen.clsDriver.ShowDriver()
                    Me.BringToFront()
                    If Not (GalvaFen.clsDriver.PortOpen) Then Exit Sub
                End If
                'Sorgente Interfaccia forma grafica: "frm_UpdateContatto_NORRORIX"
                If SelectedMod.Module_Structure.Module_ID <> &HEF Then
                    'sono tutti i moduli Unicos II ad eccezione dei moduli Caren Centrali
                    frm_UpdateContatto_NORRORIX.Show()
                    frm_UpdateContatto_NORRORIX.BringToFront()
                Else
                    'sono i moduli Caren Centrali
                    Frm_UpdateDsPic_NORRORIX.Show()
                    Frm_UpdateDsPic_NORRORIX.BringToFront()
                End If
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code >= &H300 And SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H600 Then
                'sono un dsPIC33F
                If Not (GalvaFen.clsDriver.PortOpen) Then
                    'se la porta è chiusa tramite funzione di sistema indentifica le caratteristiche del differente produttore di chip utlizzato.
                    If SelectedMod.Module_Structure.Str_Add_Validation <> 0 And SelectedMod.Module_Structure.Str_Validation <> Nothing Then
                        GalvaFen.clsDriver.ShowDriver(SelectedMod.Module_Structure.Str_Validation)
                    Else
                        GalvaFen.clsDriver.ShowDriver()
                    End If
                    Me.BringToFront()
                    If Not (GalvaFen.clsDriver.PortOpen) Then Exit Sub
                End If
                If GalvaFen.clsDriver.PortOpen = True Then
                    If SelectedMod.Module_Structure.Module_ID = 19 Then
                        'instaura la possibilità di aggiungere una firma nel modulo da aggiornare
                        NORRORIX_UserName_PcName(Me.Handle)
                    End If
                End If
                'inizializza la forma per l'aggiornamento del firmware Sclera e Iride
                frm_UpdatePIC24F_NORRORIX.Show()
                frm_UpdatePIC24F_NORRORIX.BringToFront()
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code >= &H600 And SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then
                'sono tutti i moduli dsPIC30FXX
                If Not (GalvaFen.clsDriver.PortOpen) Then
                    'se la porta è chiusa
                    'standard procedure
                    GalvaFen.clsDriver.ShowDriver() 'visualizza la forma di configurazione
                    Me.BringToFront()
                    If Not (GalvaFen.clsDriver.PortOpen) Then Exit Sub
                End If
                'inizializza la forma per l'aggiornamento del firmware
                Frm_UpdateDsPic_NORRORIX.Show()
                Frm_UpdateDsPic_NORRORIX.BringToFront()
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code >= &H900 Then
                'sono tutti i moduli PIC32MX7XX
                If Not (GalvaFen.clsDriver.PortOpen) Then
                    'se la porta è chiusa
                    'standard procedure
                    GalvaFen.clsDriver.ShowDriver() 'visualizza la forma di configurazione
                    Me.BringToFront()
                    If Not (GalvaFen.clsDriver.PortOpen) Then Exit Sub
                End If
                'inizializza la forma per l'aggiornamento del firmware
                frm_UpdatePIC32_NORRORIX.Show()
                frm_UpdatePIC32_NORRORIX.BringToFront()
            End If
        ElseIf SelectedMod.Module_Structure.Bus_Type = 2 Then
            'programming through standard windows updating firmware uUnicos II and UnicosIII & I2C by PICKIT-2 & other programmers
            If SelectedMod.Module_Structure.Module_ID = &H2 Then
                'sono una All-In-One (aggiornamento I2C e gestione data/ora)
                If Not (GalvaFen.clsDriver.PortOpen) Then
                    'se la porta è chiusa
                    'standard procedure
                    GalvaFen.clsDriver.ShowDriver() 'visualizza la forma di configurazione
                    Me.BringToFront()
                    If Not (GalvaFen.clsDriver.PortOpen) Then Exit Sub
                End If
                'inizializza la forma per l'aggiornamento del firmware della All-In-One
                frm_AllInOneSetDateHour.Show()
                frm_AllInOneSetDateHour.BringToFront()
            Else
                ' On Bus_Type 2, anything other than Module_ID 2 opens a window only when PIC_Code
                ' is in &H500 to &H5FF.
                If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code >= &H500 And SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H600 Then
                    'sono un PIC24F
                    If Not (GalvaFen.clsDriver.PortOpen) Then
                        'se la porta è chiusa
                        'standard procedure
                        GalvaFen.clsDriver.ShowDriver() 'visualizza la forma di configurazione
                        Me.BringToFront()
                        If Not (GalvaFen.clsDriver.PortOpen) Then Exit Sub
                    End If
                    'inizializza la forma per l'aggiornamento del firmware
                    frm_UpdatePIC24F_NORRORIX.Show()
                    frm_UpdatePIC24F_NORRORIX.BringToFront()
                End If
            End If
        ElseIf SelectedMod.Module_Structure.Bus_Type = 3 Then
            'programming through standard windows updating firmware uUnicos II and UnicosIII & CAN-LINE by PICKIT & other programmers
            If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code >= &H500 And SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H600 Then
                'sono un PIC24F
                If Not (GalvaFen.clsDriver.PortOpen) Then
                    'se la porta è chiusa
                    'standard procedure
                    GalvaFen.clsDriver.ShowDriver() 'visualizza la forma di configurazione
                    Me.BringToFront()
                    If Not (GalvaFen.clsDriver.PortOpen) Then Exit Sub
                End If
                'inizializza la forma per l'aggiornamento del firmware
                frm_UpdatePIC24F_NORRORIX.Show()
                frm_UpdatePIC24F_NORRORIX.BringToFront()
            End If
        End If
    End Sub

    Private Function DisableAllCommunications() As Boolean
        ' Clearing TempDFInterface makes the next DXP update ask for the interface again instead
        ' of restoring the last one.
        TempDFInterface = ""
        'if communication with DXP is underway, the port closes
        If DXPDriver.clsDriver.PortOpen Then DXPDriver.clsDriver.frmDRV.ClosePort()
        'if communication with NORRORIX is underway, the port closes
        If GalvaFen.clsDriver.PortOpen Then GalvaFen.clsDriver.frmDRV.ClosePort()
    End Function

    Private Sub Smnu_UserManual_Click(sender As Object, e As EventArgs) Handles smnu_UserManual.Click
        '************************************************************************
        Dim pr As New System.Diagnostics.Process
        '************************************************************************

        Dim prgKey As String = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\.pdf", Nothing, "")    'get the value of ("PDF file") key
        If prgKey <> "" Then
            'Now that we know the program register key we can query the registry for the path of the program responsible for opening pdf files...
            prgKey = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\" & prgKey & "\shell\open\command", Nothing, "")
            ' This drops the first character and cuts at the next quote, which extracts a quoted
            ' program path. For example, "C:\App\viewer.exe" "%1" becomes C:\App\viewer.exe.
            prgKey = RightStr(prgKey, Len(prgKey) - 1)
            prgKey = LeftStr(prgKey, InStr(prgKey, """") - 1)
            Dim CompleteFilePath As String
            With pr.StartInfo
                .UseShellExecute = True
                .WindowStyle = ProcessWindowStyle.Maximized
                .WorkingDirectory = Nothing
                ' FileName is replaced by the manual path before Start. With UseShellExecute the
                ' shell picks the program, so the lookup above only decides whether a PDF handler
                ' is registered.
                .FileName = prgKey
            End With

            ' Any language without a case here falls back to the English manual. CA uses the RC
            ' folder.
            Select Case Language
                Case L_ITALIAN 'Italiano
                    CompleteFilePath = My.Application.Info.DirectoryPath & "\PDF\IT\BootTools_MIT.pdf"                 'user manual Italian
                Case L_ENGLISH 'Inglese
                    CompleteFilePath = My.Application.Info.DirectoryPath & "\PDF\UK\BootTools_MUK.pdf"                 'user manual English
                Case L_CHINESE
                    CompleteFilePath = My.Application.Info.DirectoryPath & "\PDF\RC\BootTools_MRC.pdf"                 'user manual
                Case L_FRENCH 'Francese
                    CompleteFilePath = My.Application.Info.DirectoryPath & "\PDF\FR\BootTools_MFR.pdf"                 'user manual French
                Case L_GERMAN 'Tedesco
                    CompleteFilePath = My.Application.Info.DirectoryPath & "\PDF\GR\BootTools_MGR.pdf"                 'user manual German
                Case L_SPANISH 'Spanish
                    CompleteFilePath = My.Application.Info.DirectoryPath & "\PDF\ES\BootTools_MES.pdf"                 'user manual Spanish
                Case Else
                    CompleteFilePath = My.Application.Info.DirectoryPath & "\PDF\UK\BootTools_MUK.pdf"                 'user manual Default English
            End Select

            ' A missing manual shows the same error as a missing PDF handler.
            If Not IO.File.Exists(CompleteFilePath) Then
                MsgBox(String_Errors(1), MsgBoxStyle.Critical, String_Errors(0))
                Exit Sub
            End If
            '*****************************
            pr.StartInfo.FileName = CompleteFilePath
            pr.Start()
            ' Close and Dispose free only this Process object. The viewer that was started keeps
            ' running.
            pr.Close()
            pr.Dispose()
            '*****************************
        Else
            MsgBox(String_Errors(1), MsgBoxStyle.Critical, String_Errors(0))
        End If
    End Sub

    Private Sub Smnu_ReleaseNotes_Click(sender As Object, e As EventArgs) Handles smnu_ReleaseNotes.Click
        ' The flag must be set before ShowDialog because frm_About reads it to choose what to
        ' show. Each entry point sets it explicitly so a previous value never carries over.
        View_Release_Notes = True
        frm_About.ShowDialog()
    End Sub

    Private Sub Smnu_About_Click(sender As Object, e As EventArgs) Handles smnu_About.Click
        View_Release_Notes = False
        frm_About.ShowDialog()
    End Sub

#End Region

    '****************************************************************************************
    'PRIMO INDIRIZZO RAM & EEPROM
    '****************************************************************************************
    '
    '       RAM PIAZZATO NELLA CELLA SELEZIONATA (indirizzo effettivo +++ TOP +++)
    '----------------------------------------------------------------------------------------
    Private Sub Dgv_FlashMemory_RowHeaderMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv_FlashMemory.RowHeaderMouseDoubleClick
        With dgv_FlashMemory
            ' The box is prefilled with the address in the top row header and laid exactly over
            ' that header cell, so it looks like an in-place edit.
            txt_Address.Text = .Rows(0).HeaderCell.Value.ToString
            txt_Address.Top = .Top + .ColumnHeadersHeight
            txt_Address.Left = .Left
            txt_Address.Width = .Rows(0).HeaderCell.Size.Width
            txt_Address.Height = .Rows(0).HeaderCell.Size.Height
            txt_Address.Visible = True
            txt_Address.Focus()
        End With
    End Sub

    Private Sub Txt_Address_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Address.KeyPress
        ' When InputHexDigit returns True, the method exits before e.Handled is set, so the
        ' textbox receives the key. Every other key ends at e.Handled = True and is dropped.
        If InputHexDigit(Asc(e.KeyChar)) Then Exit Sub

        ' Keys.Escape and Keys.Enter equal 27 and 13, which are the character codes KeyPress
        ' delivers for those keys.
        If Asc(e.KeyChar) = Keys.Escape Then
            txt_Address.Visible = False
        End If

        If Asc(e.KeyChar) = Keys.Enter Then
            txt_Address.Visible = False
            ' The "&H" prefix makes the late-bound string-to-number conversion read the typed
            ' digits as hexadecimal, so "1A0" becomes 416.
            FirstAddFlash = "&H" & txt_Address.Text

            If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
                ' The margin kept below the end of flash is always 16 scroll steps: 128 = 16 × 8
                ' here, 256 = 16 × 16 and 512 = 16 × 32 below. If a step size changes in the
                ' scroll handler, change the margin and the divisor here to match. Example:
                ' Flash_Size 32768 clamps the start to 32640, which is scroll value 4080.
                If FirstAddFlash > (SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - 128) Then FirstAddFlash = SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - 128
                ' Setting Value from code does not raise the Scroll event, so the grid must be
                ' redrawn explicitly on the next line. Integer division rounds the bar down, but
                ' FirstAddFlash keeps the unrounded address: typing 1C gives address 28 and scroll
                ' value 3.
                vsb_GridFlash.Value = FirstAddFlash \ 8
                UpdateGridFlash()
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
                If FirstAddFlash > (SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - 256) Then FirstAddFlash = SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - 256
                vsb_GridFlash.Value = FirstAddFlash \ 16
                UpdateGridFlash()
            ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then
                If FirstAddFlash > (SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - 256) Then FirstAddFlash = SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - 256
                vsb_GridFlash.Value = FirstAddFlash \ 16
                UpdateGridFlash()
            Else
                ' Only the low 20 bits of the typed address are kept before clamping. For example,
                ' 1D001000 becomes &H1000.
                FirstAddFlash = FirstAddFlash And &HFFFFF
                If FirstAddFlash > (SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - 512) Then FirstAddFlash = SelectedMod.PIC_Structure(PicPointerArray).Flash_Size - 512
                vsb_GridFlash.Value = FirstAddFlash \ 32
                UpdateGridFlash()
            End If

        End If

        e.Handled = True

    End Sub

    Private Sub Txt_Address_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txt_Address.Visible = False
    End Sub

    '****************************************************************************************
    'FLASH
    '****************************************************************************************
    '
    '       VSB FLASH MOLTIPLICATORE SCROLL FLASH
    '----------------------------------------------------------------------------------------
    Private Sub Vsb_GridFlash_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles vsb_GridFlash.Scroll
        ' These step sizes (8, 16, 16, 32 addresses per scroll unit) must match the divisors and
        ' margins used when an address is typed in Txt_Address_KeyPress. The PIC_Code bands
        ' checked here must also stay the same.
        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
            'old  I PICs Sono 18F e 16F
            FirstAddFlash = e.NewValue * 8
            UpdateGridFlash()
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
            'I PICs Sono 18F e 16F
            FirstAddFlash = e.NewValue * 16
            UpdateGridFlash()
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then
            'I PICs Sono dsPICS
            FirstAddFlash = e.NewValue * 16
            UpdateGridFlash()
        Else
            'I PICs Sono 24F / FJs / 32MX / 32MK
            FirstAddFlash = e.NewValue * 32
            UpdateGridFlash()
        End If

    End Sub

    '****************************************************************************************
    'EEPROM
    '****************************************************************************************
    '
    '       VSB EEPROM MOLTIPLICATORE SCROLL EEPROM
    '----------------------------------------------------------------------------------------
    Private Sub Vsb_GridEEprom_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles vsb_GridEEprom.Scroll
        ' The EEPROM steps differ from the flash steps in the first band (32 here against 8 for
        ' flash). Do not copy one table into the other.
        If SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H200 Then
            'old  I PICs Sono 18F e 16F
            FirstAddEEprom = e.NewValue * 32
            UpdateGridEEprom()
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H300 Then
            'I PICs Sono 18F e 16F
            FirstAddEEprom = e.NewValue * 16
            UpdateGridEEprom()
        ElseIf SelectedMod.PIC_Structure(PicPointerArray).PIC_Code < &H900 Then
            'I PICs Sono dsPICS
            FirstAddEEprom = e.NewValue * 16
            UpdateGridEEprom()
        Else
            'I PICs Sono 24F / FJs / 32MX
            FirstAddEEprom = e.NewValue * 32
            UpdateGridEEprom()
        End If

    End Sub

    ''' <summary>
    ''' This handler is wired to MouseDown, not MouseClick. Only the right button does anything.
    ''' </summary>
    Private Sub Txt_LogPIC_FW_Update_MouseClick(sender As Object, e As MouseEventArgs) Handles txt_LogPIC_FW_Update.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
            Case Windows.Forms.MouseButtons.Right
                OpenLogFileFW_Update()
            Case Windows.Forms.MouseButtons.Middle
            Case Windows.Forms.MouseButtons.None
        End Select
    End Sub

    Private Function OpenLogFileFW_Update() As Boolean
        Dim Temp As String = ""
        Dim LineVector() As String

        dlg_OpenFile.Title = "Open log file .log"
        dlg_OpenFile.InitialDirectory = PathNameLogFile
        dlg_OpenFile.Filter = "Log files (*.log) | *.log"
        dlg_OpenFile.FilterIndex = 1
        dlg_OpenFile.FileName = ""


        ' Cancelling the dialog leaves the log text, FullPathLogFile and PathNameLogFile
        ' unchanged.
        If dlg_OpenFile.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            FullPathLogFile = dlg_OpenFile.FileName
            ' The folder is remembered so the next dialog opens in the same place.
            PathNameLogFile = IO.Path.GetDirectoryName(dlg_OpenFile.FileName)

            If (IO.File.Exists(FullPathLogFile)) Then
                LineVector = System.IO.File.ReadAllLines(FullPathLogFile)
                ' An empty file gives an array with UBound -1, so the loop is skipped and the box
                ' is left cleared.
                txt_LogPIC_FW_Update.Text = ""
                For IndexLine As Integer = 0 To UBound(LineVector)
                    txt_LogPIC_FW_Update.Text = txt_LogPIC_FW_Update.Text + LineVector(IndexLine) & vbNewLine
                Next
            End If

        End If
    End Function

End Class
