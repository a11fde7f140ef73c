Module modDriver
    '''''''''''''''''''''''''''''''''''''''''''''
    ' Driver state shared by clsDriver and its forms
    '''''''''''''''''''''''''''''''''''''''''''''
    'FRAMES: [Address][command][L][L payload bytes][check high][check low]
    Public TxBuffer(261) As Byte        'request being built
    Public TxBytes() As Byte            'request as sent on the wire
    Public TxBuffer64 As String         'request in base64 for Webcon
    Public RxBuffer(1024) As Byte       'answer being received
    Public RxLen As Integer             'bytes received
    Public LenAnswer As Integer         'expected answer length (32767 = from byte 2)

    'STATUS FLAGS
    Public WaitForAnswer As Boolean
    Public DataReady As Boolean
    Public AckOK As Boolean
    Public OnLine As Boolean
    Public WebconOnLine As Boolean
    Public Logging As Boolean           'set by frmLogger
    Public StopPolling As Boolean
    Public SearchingCom As Boolean
    Public EndOfLineTesting As Boolean

    'LINK SETTINGS
    Public HostName As String = ""
    Public HostPort As Integer
    Public BaseURIType As String = ""
    Public IPAddress As String = ""
    Public IPPort As Integer
    Public IPProtocol As String = "TCP"
    Public Timeout As Integer = 1000    'msec
    Public BaudRateTimeout As Integer
    Public Address As Byte              'slave address, byte 0 of every request
    Public PortName As String = "---"
    Public PortNumber As Integer        '0 closed, -1 IP, n cmbPort index

    'DEVICE
    Public ToolName As String = ""
    Public LockingHandle As IntPtr
    Public DrvLocked As Boolean
    Public Identity As Integer

    'DATA WINDOWS
    Public FLASH(255) As Byte
    Public IRAM(255) As Byte
    Public XRAM(255) As Byte
    Public FLASHAddress As Integer
    Public IRAMAddress As Integer
    Public XRAMAddress As Integer
End Module
