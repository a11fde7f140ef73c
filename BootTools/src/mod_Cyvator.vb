Imports System.Net.Mime.MediaTypeNames
Module mod_Cyvator

    ''' <summary>
    ''' Both arrays are declared without a size, so they stay Nothing until sized.
    ''' </summary>
    Public Structure t_Cyvator_Structure
        Dim PIC_Structure() As t_PIC_Structure
        Dim Module_Structure() As t_Module_Structure
    End Structure
    Public Cyvator_Structure As t_Cyvator_Structure

    Public Const ID_VIP As Byte = &H0 'ID for CYVATOR VIP Module
    Public Const VIP As String = "VIP" 'Name for CYVATOR VIP Module

    Public Const CYVATOR As Byte = 3
    Public Const CYVATOR_TYPE_TAG As Byte = 7
    Public Const CYVATOR_TAG As Byte = 8

    Public CYVATOR_TYPE_MODULE_STR() As String = {"WEIGHING_SYSTEMS"}
    Public CYVATOR_TAG_MODULE_STR() As String = {"VIP"}

    ''' <summary>
    ''' Sixteen key names, one for each key line of Cyvator_Module, kept in the same order.
    ''' </summary>
    Public CYVATOR_DATA_STR() As String = {"BUS_TYPE",
                                         "NAME_MODULE",
                                         "FILE_NAME",
                                         "ID_MODULE",
                                         "BUS_ID_REQ_CODE",
                                         "TYPE_CODE_MODULE",
                                         "MOD_STATUS",
                                         "BOOT_TYPE",
                                         "FLASH_WR_BYTE",
                                         "FLASH_RD_BYTE",
                                         "PIC_TYPE",
                                         "FW_REV_TYPE",
                                         "STR_MODULE_ADD",
                                         "STR_MODULE_VAL",
                                         "STR_BOOT_ACT",
                                         "STR_BOOT_RST"}

    ''' <summary>
    ''' The bracketed headers match CYVATOR_TYPE_MODULE_STR and CYVATOR_TAG_MODULE_STR. The keys
    ''' follow CYVATOR_DATA_STR in the same order. BUS_TYPE repeats CYVATOR and ID_MODULE repeats
    ''' ID_VIP, so edit both sides together. Flash sizes are hex: 0x0080 is 128 bytes written,
    ''' 0x0100 is 256 bytes read.
    ''' </summary>
    Public Cyvator_Module() As String = {"[WEIGHING_SYSTEMS]",
                                       vbTab & "[VIP]",
                                       "   BUS_TYPE=0x03",
                                       vbTab & "NAME_MODULE=VIP",
                                       vbTab & "FILE_NAME=Vip",
                                       vbTab & "ID_MODULE=0x00",
                                       "   BUS_ID_REQ_CODE=0x00",
                                       "   TYPE_CODE_MODULE=0x02",
                                       "   MOD_STATUS=0x00",
                                       "   BOOT_TYPE=0x80",
                                       "   FLASH_WR_BYTE=0x0080",
                                       "   FLASH_RD_BYTE=0x0100",
                                       vbTab & "PIC_TYPE=PIC24EP512GU810",
                                       vbTab & "FW_REV_TYPE=" & "0x1090",
                                       "   STR_MODULE_ADD=0x000000",
                                       "   STR_MODULE_VAL=",
                                       "   STR_BOOT_ACT=0x55AA3CC3",
                                       "   STR_BOOT_RST=0xAA55C33C"}


    End Module
