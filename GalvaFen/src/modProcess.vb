''' <summary>
''' Builds request frames for the device in the shared TxBuffer, and checks and unpacks answers held
''' in RxBuffer. Each public Q method writes the header through QHeader (slave Address, command,
''' payload length) and its payload from byte 3, then calls TxChecksum with the index of its last
''' payload byte, so the two check bytes follow it. Memory requests take their 24-bit address from
''' FLASHAddress, IRAMAddress or XRAMAddress and their data from the FLASH, IRAM or XRAM windows, so
''' callers set those first. RxChecksum validates an answer, and the Get...Data methods copy its
''' payload back into the same windows. Every call overwrites TxBuffer, so only one request can be
''' built at a time.
''' </summary>
Module modProcess
    ''' <summary>
    ''' Code bytes sent as the single payload byte of the Webcon request by QWebcon.
    ''' </summary>
    Public Const WEBCON_STOP As Byte = 1
    Public Const WEBCON_START As Byte = 2
    Public Const WEBCON_RESTART As Byte = 3
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Check bytes: 16 bit sum of bytes 0..n, high byte first
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub TxChecksum(ByVal n As Integer)
        ' The sum is masked to 16 bits on each step, so s stays in 0..&HFFFF and both CByte
        ' conversions fit.
        Dim i, s As Integer
        For i = 0 To n : s = (s + TxBuffer(i)) And &HFFFF : Next
        TxBuffer(n + 1) = CByte(s >> 8) : TxBuffer(n + 2) = CByte(s And &HFF)
    End Sub
    Public Function RxChecksum() As Boolean
        Dim i, s As Integer
        ' The shortest valid answer is five bytes: three header bytes plus two check bytes.
        If RxLen < 5 Or RxLen > RxBuffer.Length Then Return False
        For i = 0 To RxLen - 3 : s = (s + RxBuffer(i)) And &HFFFF : Next
        ' The last two bytes hold the check, high byte first; for example, a sum of &H0123 must
        ' arrive as 01 23.
        Return s = (CInt(RxBuffer(RxLen - 2)) << 8 Or RxBuffer(RxLen - 1))
    End Function
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Frame header and 24 bit address (high to low)
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub QHeader(ByVal bCmd As Byte, ByVal iLen As Integer)
        ' The length is cut to its low byte, so a length of 256 would go out as 0.
        TxBuffer(0) = Address : TxBuffer(1) = bCmd : TxBuffer(2) = CByte(iLen And &HFF)
    End Sub
    Private Sub QAddress(ByVal lAdd As Integer, ByVal iLen As Integer)
        ' Example: lAdd = &H012345 and iLen = 16 give bytes 3..6 = 01 23 45 10.
        TxBuffer(3) = CByte((lAdd >> 16) And &HFF) : TxBuffer(4) = CByte((lAdd >> 8) And &HFF)
        TxBuffer(5) = CByte(lAdd And &HFF) : TxBuffer(6) = CByte(iLen And &HFF)
    End Sub
    Private Sub QRead(ByVal bCmd As Byte, ByVal lAdd As Integer, ByVal iLen As Integer)
        ' A read carries four payload bytes (address and count), so the check goes to bytes 7 and
        ' 8.
        QHeader(bCmd, 4) : QAddress(lAdd, iLen) : TxChecksum(6)
    End Sub
    Private Sub QWrite(ByVal bCmd As Byte, ByVal lAdd As Integer, ByVal pBuf() As Byte, ByVal iLen As Integer, ByVal iOff As Integer)
        Dim i As Integer
        ' The length byte counts the four address bytes plus the data, so iLen + 4 must fit in one
        ' byte.
        QHeader(bCmd, iLen + 4) : QAddress(lAdd, iLen)
        ' pBuf must hold iOff + iLen bytes; data starts right after the count at byte 7.
        For i = 0 To iLen - 1 : TxBuffer(7 + i) = pBuf(iOff + i) : Next
        TxChecksum(iLen + 6)
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Identity, password, reset
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub QReadID()
        ' The payload is the two ASCII bytes "I" and "D".
        QHeader(DRV_READID, 2) : TxBuffer(3) = Asc("I") : TxBuffer(4) = Asc("D") : TxChecksum(4)
    End Sub
    Public Sub QReadIDDevice()
        QHeader(DRV_IDDEVICE, 2) : TxBuffer(3) = Asc("I") : TxBuffer(4) = Asc("D") : TxChecksum(4)
    End Sub
    Public Sub QSendPWD(ByVal p() As Byte)
        Dim i As Integer
        QHeader(DRV_PASSWORD, 32)
        ' p must hold at least 32 bytes; shorter passwords have to be padded by the caller.
        For i = 0 To 31 : TxBuffer(3 + i) = p(i) : Next
        TxChecksum(34)
    End Sub
    Public Sub QReset()     'reset code AA 55 C3 3C
        QHeader(DRV_RESETDSPIC, 4)
        TxBuffer(3) = &HAA : TxBuffer(4) = &H55 : TxBuffer(5) = &HC3 : TxBuffer(6) = &H3C
        TxChecksum(6)
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Outs, virtuals, ins
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub QWriteOuts(ByVal bAddress As Byte, ByVal bChannel As Byte, ByVal lValue As Integer, ByVal lMask As Integer)
        Dim i As Integer
        QHeader(DRV_WRITEOUT, 10) : TxBuffer(3) = bAddress : TxBuffer(4) = bChannel
        ' Value and mask each go out as four bytes, most significant first; lValue = &H105 gives
        ' 00 00 01 05 at bytes 5..8.
        For i = 0 To 3
            TxBuffer(5 + i) = CByte((lValue >> (24 - 8 * i)) And &HFF)
            TxBuffer(9 + i) = CByte((lMask >> (24 - 8 * i)) And &HFF)
        Next
        TxChecksum(12)
    End Sub
    Public Sub QWriteVirtual(ByVal a As Integer, ByVal v As Byte)
        ' The 16-bit point address goes high byte first, followed by the value, so the length is
        ' 3.
        QHeader(DRV_WRITEV, 3) : TxBuffer(3) = CByte((a >> 8) And &HFF) : TxBuffer(4) = CByte(a And &HFF)
        TxBuffer(5) = v : TxChecksum(5)
    End Sub
    Public Sub QReadOuts(ByVal bAddress As Byte, ByVal iLen As Integer)
        QHeader(DRV_READOUT, 2) : TxBuffer(3) = bAddress : TxBuffer(4) = CByte(iLen And &HFF) : TxChecksum(4)
    End Sub
    Public Sub QReadIns(ByVal bAddress As Byte, ByVal iLen As Integer)
        QHeader(DRV_READIN, 2) : TxBuffer(3) = bAddress : TxBuffer(4) = CByte(iLen And &HFF) : TxChecksum(4)
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' FLASH
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub QEraseFLASH(ByVal iMode As Integer)
        QHeader(DRV_ERASEFLASH, 1) : TxBuffer(3) = CByte(iMode And &HFF) : TxChecksum(3)
    End Sub
    Public Sub QEraseFLASHBlock(ByVal iMode As Integer, ByVal lAdd As Integer)
        ' Unlike QAddress, no count byte follows the address; the mode byte comes first instead.
        QHeader(DRV_ERASEFLASHBLOCK, 4) : TxBuffer(3) = CByte(iMode And &HFF)
        TxBuffer(4) = CByte((lAdd >> 16) And &HFF) : TxBuffer(5) = CByte((lAdd >> 8) And &HFF)
        TxBuffer(6) = CByte(lAdd And &HFF) : TxChecksum(6)
    End Sub
    Public Sub QProgramFLASH(ByVal iLen As Integer)
        ' The data is always taken from FLASH(0), so the window must hold the block for
        ' FLASHAddress.
        QWrite(DRV_PROGRAMFLASH, FLASHAddress, FLASH, iLen, 0)
    End Sub
    Public Sub QReadFLASH(ByVal iLen As Integer)
        QRead(DRV_READFLASH, FLASHAddress, iLen)
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' IRAM, XRAM (iOff: first byte of the window to send)
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub QReadIRAM(ByVal iLen As Integer)
        QRead(DRV_READIRAM, IRAMAddress, iLen)
    End Sub
    Public Sub QWriteIRAM(ByVal iLen As Integer, ByVal iOff As Integer)
        QWrite(DRV_WRITEIRAM, IRAMAddress, IRAM, iLen, iOff)
    End Sub
    Public Sub QReadXRAM(ByVal iLen As Integer)
        QRead(DRV_READXRAM, XRAMAddress, iLen)
    End Sub
    Public Sub QWriteXRAM(ByVal iLen As Integer, ByVal iOff As Integer)
        QWrite(DRV_WRITEXRAM, XRAMAddress, XRAM, iLen, iOff)
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Webcon polling
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub QWebcon(ByVal bCode As Byte)
        QHeader(DRV_WEBCON, 1) : TxBuffer(3) = bCode : TxChecksum(3)
    End Sub
    Public Sub QWebconStart()
        QWebcon(WEBCON_START)
    End Sub
    Public Sub QWebconStop()
        QWebcon(WEBCON_STOP)
    End Sub
    Public Sub QWebconRestart()
        QWebcon(WEBCON_RESTART)
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Answers: payload from byte 3, sized from RxLen
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub GetData(ByVal pBuf() As Byte)
        Dim i As Integer
        ' The payload count is RxLen - 5, capped at the window size: RxLen = 21 copies 16 bytes
        ' into pBuf(0..15). The frame is not checked here, so RxChecksum should pass first.
        For i = 0 To Math.Min(RxLen - 5, pBuf.Length) - 1 : pBuf(i) = RxBuffer(3 + i) : Next
    End Sub
    Public Sub GetFLASHData()
        GetData(FLASH)
    End Sub
    Public Sub GetIRAMData()
        GetData(IRAM)
    End Sub
    Public Sub GetXRAMData()
        GetData(XRAM)
    End Sub
End Module
