''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
' Stato del driver DXP, condiviso da clsDriver, frmDriver, frmLogger e modProcess.
' E' un Module nel namespace DXPDriver: frmDriver usa questi nomi senza qualificarli, e cosi'
' Logging e IPAddress vincono su Microsoft.VisualBasic.Logging e System.Net.IPAddress.
''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
Module modDriver

    ''' <summary>
    ''' One queued request: the queue code (the request's command byte), the payload and its length.
    ''' </summary>
    Public Structure DXPMessage
        Public Code As Byte
        Public Len As Integer
        Public Data() As Byte
    End Structure

    ' Index of the first payload byte of a direct answer: 2 for the 7-byte frames, 3 for DXP+.
    Public DXPData As Integer = 2

    ' Receive side: 256 data bytes + 4, or a decoded HTTPS body.
    Public RxBuffer(2047) As Byte
    Public RxLen As Integer
    ' Transmit side: the last frame sent and its length.
    Public TxBuffer(2047) As Byte
    Public TxLen As Integer

    Public OnLine As Boolean
    Public WebconOnLine As Boolean
    Public Timeout As Integer = 1000
    Public BaudRateTimeout As Integer
    ' 0 closed, n = cmbPort index, -1 = IP.
    Public PortNumber As Integer
    Public PortName As String = "---"

    Public IsDFRS As Boolean
    Public IsDFUSB As Boolean
    Public IsDFAPP As Boolean
    Public IsDFTS As Boolean
    Public IsDFCP As Boolean
    Public IsDFPRO As Boolean
    Public IsDFWEB As Boolean
    Public IsDFH As Boolean
    Public IsWEBCON As Boolean

    Public SearchingCom As Boolean
    Public WaitForAnswer As Boolean
    Public AnswerReady As Boolean
    Public DataReady As Boolean
    Public AckOK As Boolean
    Public AckError As String = ""

    ' Coda circolare di 16 richieste: vuota quando i due puntatori sono uguali.
    Public RdPointer As Integer
    Public WrPointer As Integer
    Public DXPQueue(15) As DXPMessage

    Public IPPort As Integer
    Public IPAddress As String = ""
    Public BaseURIType As String = ""
    Public SlaveAddress As Byte
    Public Logging As Boolean

End Module
