''' <summary>
''' Reads and writes a connected device's serial and network settings through the shared clsDriver,
''' IRAMAddress and IRAM buffer. Each request follows the same order: set IRAMAddress, fill or read
''' IRAM, call ReadIRAM or WriteIRAM, Send with the form's handle, then check Answer, Receive, and
''' check Ack. The driver lock (LockingHandle and DrvLocked) is taken before the first request and
''' released at the ExitFunction label, which both button handlers reach on every path. When
''' IDDevice is neither 1 nor 2, only the first two channels are exchanged and the other settings
''' controls are disabled. The text and combo handlers keep typed values within what one or two IRAM
''' bytes can hold.
''' </summary>
Public Class frmSetting

    ''' <summary>
    ''' Called by the read and write handlers when IDDevice is not 1 or 2, so the third channel
    ''' group and the network and MAC panels cannot be edited; EnableControls undoes it.
    ''' </summary>
    Private Sub DisableControls()

        grpRS4852.Enabled = False
        pnlIP.Enabled = False
        pnlMask.Enabled = False
        pnlGate.Enabled = False
        pnlPort.Enabled = False
        pnlMAC.Enabled = False

    End Sub

    Private Sub EnableControls()

        grpRS4852.Enabled = True
        pnlIP.Enabled = True
        pnlMask.Enabled = True
        pnlGate.Enabled = True
        pnlPort.Enabled = True
        pnlMAC.Enabled = True

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' Re-enables any panels that a read or write disabled, so all of them are enabled before
        ' the form closes.
        EnableControls()
        Me.Close()

    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        Dim BaudRate As Integer

        ' Settings block base. Eight bytes are read: bytes 0-1 hold the baud code and wait time of
        ' channel 1, bytes 2-3 those of channel 2, and bytes 6-7 those of channel 3. Bytes 4-5 are
        ' read but not shown.
        IRAMAddress = &H7FF000
        ' The lock is set before the first request. Every failure jumps to ExitFunction, and
        ' success falls through to it, so the lock is always cleared.
        LockingHandle = Me.Handle : DrvLocked = True
        clsDriver.ReadIRAM(8)
        clsDriver.Send(Me.Handle)
        If clsDriver.Answer Then
            clsDriver.Receive()
            If Not clsDriver.Ack Then
                lblSetting.Text = LMsg(8) : GoTo ExitFunction
            Else
                ' Only the low three bits form the baud code. The combo has seven entries (indices
                ' 0-6), so code 7 is shown as index 6. For example, a byte of &H0F gives code 7,
                ' which is shown as 115200.
                BaudRate = IRAM(0) And 7
                If BaudRate = 7 Then BaudRate = 6
                cmbBaud1.SelectedIndex = BaudRate
                txtWaitTime1.Text = IRAM(1)
                BaudRate = IRAM(2) And 7
                If BaudRate = 7 Then BaudRate = 6
                cmbBaud2.SelectedIndex = BaudRate
                txtWaitTime2.Text = IRAM(3)
                ' Only device IDs 1 and 2 carry the third channel, network addresses, ports and
                ' MAC; any other ID takes the Else branch.
                If clsDriver.IDDevice = 1 Or clsDriver.IDDevice = 2 Then
                    BaudRate = IRAM(6) And 7
                    If BaudRate = 7 Then BaudRate = 6
                    cmbBaud3.SelectedIndex = BaudRate
                    txtWaitTime3.Text = IRAM(7)
                    ' Twelve bytes of the network block: IP in bytes 0-3, mask in 4-7, gateway in
                    ' 8-11, one octet per text box.
                    IRAMAddress = &H7FFF00
                    clsDriver.ReadIRAM(12)
                    clsDriver.Send(Me.Handle)
                    If clsDriver.Answer Then
                        clsDriver.Receive()
                        If Not clsDriver.Ack Then
                            lblSetting.Text = LMsg(8) : GoTo ExitFunction
                        Else
                            txtIP0.Text = IRAM(0)
                            txtIP1.Text = IRAM(1)
                            txtIP2.Text = IRAM(2)
                            txtIP3.Text = IRAM(3)
                            txtMk0.Text = IRAM(4)
                            txtMk1.Text = IRAM(5)
                            txtMk2.Text = IRAM(6)
                            txtMk3.Text = IRAM(7)
                            txtGt0.Text = IRAM(8)
                            txtGt1.Text = IRAM(9)
                            txtGt2.Text = IRAM(10)
                            txtGt3.Text = IRAM(11)
                        End If
                    Else
                        ' No answer from the device: message 6 is shown and the remaining reads
                        ' are skipped.
                        lblSetting.Text = LMsg(6) : GoTo ExitFunction
                    End If
                    ' Eight ports stored as 16 bytes, high byte first. For example, bytes &H1F and
                    ' &H90 give 144 + 31 * 256 = 8080.
                    IRAMAddress = &H7FFF10
                    clsDriver.ReadIRAM(16)
                    clsDriver.Send(Me.Handle)
                    If clsDriver.Answer Then
                        clsDriver.Receive()
                        If Not clsDriver.Ack Then
                            lblSetting.Text = LMsg(8) : GoTo ExitFunction
                        Else
                            txtPort1.Text = IRAM(1) + IRAM(0) * 256
                            txtPort2.Text = IRAM(3) + IRAM(2) * 256
                            txtPort3.Text = IRAM(5) + IRAM(4) * 256
                            txtPort4.Text = IRAM(7) + IRAM(6) * 256
                            txtPort5.Text = IRAM(9) + IRAM(8) * 256
                            txtPort6.Text = IRAM(11) + IRAM(10) * 256
                            txtPort7.Text = IRAM(13) + IRAM(12) * 256
                            txtPort8.Text = IRAM(15) + IRAM(14) * 256
                        End If
                    Else
                        lblSetting.Text = LMsg(6) : GoTo ExitFunction
                    End If
                    'READ MAC ADDRESS
                    IRAMAddress = &H7FFFFA
                    ' Six MAC bytes, each shown in hex. The byte's Hex text is prefixed with "00"
                    ' and RightStr keeps two characters, so a byte of 10 appears as 0A rather than
                    ' A.
                    clsDriver.ReadIRAM(6)
                    clsDriver.Send(Me.Handle)
                    If clsDriver.Answer Then
                        clsDriver.Receive()
                        If Not clsDriver.Ack Then
                            lblSetting.Text = LMsg(8) : GoTo ExitFunction
                        Else
                            txtMAC0.Text = RightStr("00" & Hex(IRAM(0)), 2)
                            txtMAC1.Text = RightStr("00" & Hex(IRAM(1)), 2)
                            txtMAC2.Text = RightStr("00" & Hex(IRAM(2)), 2)
                            txtMAC3.Text = RightStr("00" & Hex(IRAM(3)), 2)
                            txtMAC4.Text = RightStr("00" & Hex(IRAM(4)), 2)
                            txtMAC5.Text = RightStr("00" & Hex(IRAM(5)), 2)
                        End If
                    Else
                        lblSetting.Text = LMsg(6) : GoTo ExitFunction
                    End If
                Else
                    ' Other devices have only two channels, so their network and third-channel
                    ' controls are locked.
                    Call DisableControls()
                End If
                lblSetting.Text = ""
            End If
        Else
            lblSetting.Text = LMsg(6) : GoTo ExitFunction
        End If
        ' Reached only when every read succeeded, including the shorter path for other devices;
        ' each failure jumps past this line and leaves its message in place.
        lblSetting.Text = ""
' Common exit: the driver lock is released whatever the outcome.
ExitFunction:
        LockingHandle = IntPtr.Zero : DrvLocked = False

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        ' The first write covers four bytes at the block base: the baud code and wait time for
        ' channels 1 and 2. The combo index is written directly as the baud code, which mirrors
        ' the read mapping for codes 0-6. Wait times are clamped to 255 when their boxes lose
        ' focus.
        IRAMAddress = &H7FF000
        IRAM(0) = cmbBaud1.SelectedIndex
        IRAM(1) = Val(txtWaitTime1.Text)
        IRAM(2) = cmbBaud2.SelectedIndex
        IRAM(3) = Val(txtWaitTime2.Text)
        LockingHandle = Me.Handle : DrvLocked = True
        clsDriver.WriteIRAM(4, 0)
        clsDriver.Send(Me.Handle)
        If clsDriver.Answer Then
            clsDriver.Receive()
            If Not clsDriver.Ack Then
                ' If the first write is refused, the lock is released through ExitFunction and no
                ' reset is sent.
                lblSetting.Text = LMsg(9) : GoTo ExitFunction
            Else
                If clsDriver.IDDevice = 1 Or clsDriver.IDDevice = 2 Then
                    ' Channel 3 is written at offset 6, the same bytes 6-7 that btnRead decodes.
                    ' Bytes 4-5 of the block are not written here.
                    IRAMAddress = &H7FF006
                    IRAM(0) = cmbBaud3.SelectedIndex
                    IRAM(1) = Val(txtWaitTime3.Text)
                    clsDriver.WriteIRAM(2, 0)
                    clsDriver.Send(Me.Handle)
                    If clsDriver.Answer Then
                        clsDriver.Receive()
                        If Not clsDriver.Ack Then
                            lblSetting.Text = LMsg(9) : GoTo ExitFunction
                        End If
                    Else
                        lblSetting.Text = LMsg(6) : GoTo ExitFunction
                    End If
                    ' Same layout as the read: IP, mask and gateway octets in bytes 0-11. Empty
                    ' boxes are written as 0, because Val of an empty string returns 0.
                    IRAMAddress = &H7FFF00
                    IRAM(0) = Val(txtIP0.Text)
                    IRAM(1) = Val(txtIP1.Text)
                    IRAM(2) = Val(txtIP2.Text)
                    IRAM(3) = Val(txtIP3.Text)
                    IRAM(4) = Val(txtMk0.Text)
                    IRAM(5) = Val(txtMk1.Text)
                    IRAM(6) = Val(txtMk2.Text)
                    IRAM(7) = Val(txtMk3.Text)
                    IRAM(8) = Val(txtGt0.Text)
                    IRAM(9) = Val(txtGt1.Text)
                    IRAM(10) = Val(txtGt2.Text)
                    IRAM(11) = Val(txtGt3.Text)
                    clsDriver.WriteIRAM(12, 0)
                    clsDriver.Send(Me.Handle)
                    If clsDriver.Answer Then
                        clsDriver.Receive()
                        If Not clsDriver.Ack Then
                            lblSetting.Text = LMsg(9) : GoTo ExitFunction
                        End If
                    Else
                        lblSetting.Text = LMsg(6) : GoTo ExitFunction
                    End If
                    IRAMAddress = &H7FFF10
                    ' Each port is split into a high byte followed by a low byte, the inverse of
                    ' the read. For example, 8080 And &HFF00 gives 7936, and \ 256 gives 31; 8080
                    ' And 255 gives 144. The lost-focus clamp keeps ports at or below 65535, so
                    ' the value fits in two bytes.
                    IRAM(0) = (CInt(Val(txtPort1.Text)) And &HFF00) \ 256
                    IRAM(1) = CInt(Val(txtPort1.Text)) And 255
                    IRAM(2) = (CInt(Val(txtPort2.Text)) And &HFF00) \ 256
                    IRAM(3) = CInt(Val(txtPort2.Text)) And 255
                    IRAM(4) = (CInt(Val(txtPort3.Text)) And &HFF00) \ 256
                    IRAM(5) = CInt(Val(txtPort3.Text)) And 255
                    IRAM(6) = (CInt(Val(txtPort4.Text)) And &HFF00) \ 256
                    IRAM(7) = CInt(Val(txtPort4.Text)) And 255
                    IRAM(8) = (CInt(Val(txtPort5.Text)) And &HFF00) \ 256
                    IRAM(9) = CInt(Val(txtPort5.Text)) And 255
                    IRAM(10) = (CInt(Val(txtPort6.Text)) And &HFF00) \ 256
                    IRAM(11) = CInt(Val(txtPort6.Text)) And 255
                    IRAM(12) = (CInt(Val(txtPort7.Text)) And &HFF00) \ 256
                    IRAM(13) = CInt(Val(txtPort7.Text)) And 255
                    IRAM(14) = (CInt(Val(txtPort8.Text)) And &HFF00) \ 256
                    IRAM(15) = CInt(Val(txtPort8.Text)) And 255
                    clsDriver.WriteIRAM(16, 0)
                    clsDriver.Send(Me.Handle)
                    If clsDriver.Answer Then
                        clsDriver.Receive()
                        If Not clsDriver.Ack Then
                            lblSetting.Text = LMsg(9) : GoTo ExitFunction
                        End If
                    Else
                        lblSetting.Text = LMsg(6) : GoTo ExitFunction
                    End If
                Else
                    ' Devices other than IDs 1 and 2 receive only the channel 1 and 2 write before
                    ' the reset below.
                    Call DisableControls()
                End If
                ' A reset is sent after all writes are acknowledged, for every device ID. A
                ' refused reset is reported with message 7, and no answer with message 6.
                clsDriver.Reset()
                clsDriver.Send(Me.Handle)
                If clsDriver.Answer Then
                    clsDriver.Receive()
                    If Not clsDriver.Ack Then
                        lblSetting.Text = LMsg(7) : GoTo ExitFunction
                    End If
                Else
                    lblSetting.Text = LMsg(6) : GoTo ExitFunction
                End If
                lblSetting.Text = ""
            End If
        Else
            ' No answer to the first write. No GoTo is needed, because the next line is the exit
            ' label.
            lblSetting.Text = LMsg(6)
        End If
ExitFunction:
        LockingHandle = IntPtr.Zero : DrvLocked = False

    End Sub

    Private Sub frmSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The seven rates line up with baud codes 0-6, which both buttons use as the combo index.
        ' Each combo starts at index 6, 115200, and the text defaults below stay until a
        ' successful read replaces them.
        cmbBaud1.Items.Clear()
        cmbBaud1.Items.Add("2400")
        cmbBaud1.Items.Add("4800")
        cmbBaud1.Items.Add("9600")
        cmbBaud1.Items.Add("19200")
        cmbBaud1.Items.Add("38400")
        cmbBaud1.Items.Add("57600")
        cmbBaud1.Items.Add("115200")
        cmbBaud1.SelectedIndex = 6
        cmbBaud2.Items.Clear()
        cmbBaud2.Items.Add("2400")
        cmbBaud2.Items.Add("4800")
        cmbBaud2.Items.Add("9600")
        cmbBaud2.Items.Add("19200")
        cmbBaud2.Items.Add("38400")
        cmbBaud2.Items.Add("57600")
        cmbBaud2.Items.Add("115200")
        cmbBaud2.SelectedIndex = 6
        cmbBaud3.Items.Clear()
        cmbBaud3.Items.Add("2400")
        cmbBaud3.Items.Add("4800")
        cmbBaud3.Items.Add("9600")
        cmbBaud3.Items.Add("19200")
        cmbBaud3.Items.Add("38400")
        cmbBaud3.Items.Add("57600")
        cmbBaud3.Items.Add("115200")
        cmbBaud3.SelectedIndex = 6
        txtWaitTime1.Text = "10"
        txtWaitTime2.Text = "10"
        txtWaitTime3.Text = "10"
        txtIP0.Text = "192"
        txtIP1.Text = "168"
        txtIP2.Text = "1"
        txtIP3.Text = "252"
        txtMk0.Text = "255"
        txtMk1.Text = "255"
        txtMk2.Text = "255"
        txtMk3.Text = "0"
        txtGt0.Text = "192"
        txtGt1.Text = "168"
        txtGt2.Text = "1"
        txtGt3.Text = "1"
        txtPort1.Text = "80"
        txtPort2.Text = "80"
        txtPort3.Text = "80"
        txtPort4.Text = "80"
        txtPort5.Text = "80"
        txtPort6.Text = "80"
        txtPort7.Text = "80"
        txtPort8.Text = "80"
        txtMAC0.Text = "00"
        txtMAC1.Text = "00"
        txtMAC2.Text = "00"
        txtMAC3.Text = "00"
        txtMAC4.Text = "00"
        txtMAC5.Text = "00"

    End Sub

    ''' <summary>
    ''' Selecting the whole text on focus, and again on a mouse click (next handler), lets a new
    ''' value replace the old one in a single entry.
    ''' </summary>
    Private Sub txtBoxes_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWaitTime1.Enter, txtWaitTime2.Enter, _
        txtWaitTime3.Enter, txtIP0.Enter, txtIP1.Enter, txtIP2.Enter, txtIP3.Enter, txtMk0.Enter, txtMk1.Enter, txtMk2.Enter, _
        txtMk3.Enter, txtGt0.Enter, txtGt1.Enter, txtGt2.Enter, txtGt3.Enter, txtPort1.Enter, txtPort2.Enter, txtPort3.Enter, _
        txtPort4.Enter, txtPort5.Enter, txtPort6.Enter, txtPort7.Enter, txtPort8.Enter

        CType(sender, System.Windows.Forms.TextBox).SelectAll()

    End Sub

    Private Sub txtBoxes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWaitTime1.KeyPress, txtWaitTime2.KeyPress, _
        txtWaitTime3.KeyPress, txtIP0.KeyPress, txtIP1.KeyPress, txtIP2.KeyPress, txtIP3.KeyPress, txtMk0.KeyPress, txtMk1.KeyPress, txtMk2.KeyPress, _
        txtMk3.KeyPress, txtGt0.KeyPress, txtGt1.KeyPress, txtGt2.KeyPress, txtGt3.KeyPress, txtPort1.KeyPress, txtPort2.KeyPress, txtPort3.KeyPress, _
        txtPort4.KeyPress, txtPort5.KeyPress, txtPort6.KeyPress, txtPort7.KeyPress, txtPort8.KeyPress

        ' The Then branch is empty. A key is accepted only when InputDigit returns True for its
        ' character code; otherwise Handled drops the key.
        If InputDigit(Asc(e.KeyChar)) Then
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub txtBoxes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtWaitTime1.MouseDown, txtWaitTime2.MouseDown, _
        txtWaitTime3.MouseDown, txtIP0.MouseDown, txtIP1.MouseDown, txtIP2.MouseDown, txtIP3.MouseDown, txtMk0.MouseDown, txtMk1.MouseDown, txtMk2.MouseDown, _
        txtMk3.MouseDown, txtGt0.MouseDown, txtGt1.MouseDown, txtGt2.MouseDown, txtGt3.MouseDown, txtPort1.MouseDown, txtPort2.MouseDown, txtPort3.MouseDown, _
        txtPort4.MouseDown, txtPort5.MouseDown, txtPort6.MouseDown, txtPort7.MouseDown, txtPort8.MouseDown

        CType(sender, System.Windows.Forms.TextBox).SelectAll()

    End Sub

    ''' <summary>
    ''' The wait time is always rewritten, so an empty box becomes "0" and a value such as 300
    ''' becomes "255", which fits the single byte that btnWrite sends.
    ''' </summary>
    Private Sub txtWaitTime_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWaitTime1.LostFocus, txtWaitTime2.LostFocus, txtWaitTime3.LostFocus

        Dim TextBox As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
        Dim Value As Integer

        Value = Val(TextBox.Text)
        If Value > 255 Then Value = 255
        TextBox.Text = Value.ToString

    End Sub

    ''' <summary>
    ''' The text is only rewritten when the value is above 255, so an empty octet box stays empty on
    ''' screen but is still sent as 0.
    ''' </summary>
    Private Sub txtIP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP0.LostFocus, txtIP1.LostFocus, txtIP2.LostFocus, txtIP3.LostFocus, _
        txtMk0.LostFocus, txtMk1.LostFocus, txtMk2.LostFocus, txtMk3.LostFocus, txtGt0.LostFocus, txtGt1.LostFocus, txtGt2.LostFocus, txtGt3.LostFocus

        Dim TextBox As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
        Dim Value As Integer

        Value = Val(TextBox.Text)
        If Value > 255 Then
            Value = 255
            TextBox.Text = Format(Value)
        End If

    End Sub

    ''' <summary>
    ''' The limit of 65535 keeps each port within the two bytes that btnWrite packs it into.
    ''' </summary>
    Private Sub txtIPPort_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPort1.LostFocus, txtPort2.LostFocus, txtPort3.LostFocus, _
        txtPort4.LostFocus, txtPort5.LostFocus, txtPort6.LostFocus, txtPort7.LostFocus, txtPort8.LostFocus

        Dim TextBox As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
        Dim Value As Integer

        Value = Val(TextBox.Text)
        If Value > 65535 Then
            Value = 65535
            TextBox.Text = Format(Value)
        End If

    End Sub

    ''' <summary>
    ''' Suppressing typed keys blocks text entry in the combo; together with the other two handlers,
    ''' this keeps every baud selection one of the listed rates.
    ''' </summary>
    Private Sub cmbBaud1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBaud1.KeyDown

        e.SuppressKeyPress = True

    End Sub

    ''' <summary>
    ''' Same suppression of typed keys for the second channel's combo.
    ''' </summary>
    Private Sub cmbBaud2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBaud2.KeyDown

        e.SuppressKeyPress = True

    End Sub

    ''' <summary>
    ''' Same suppression of typed keys for the third channel's combo.
    ''' </summary>
    Private Sub cmbBaud3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBaud3.KeyDown

        e.SuppressKeyPress = True

    End Sub

End Class
