' Declares shared serial-link state: Uart holds flags, counters, received text and the current
' state, with nested constants naming mode or command codes and an OkError result enum, while RT
' holds the unit's real-time AFR voltage.
Imports System.Management

Module UartTypeDef

    Public Uart As COM_UART
    Structure COM_UART
        Dim B_READY_TX As Boolean
        Dim B_SHOW_vBT As Boolean
        Dim timShow_vBt As Integer
        Dim ComandEven As Integer
        Dim SwitchMode As Boolean
        Dim nByte As Integer
        Dim BOK As Boolean ';//---------- ket qua tra ve khi gui goi tin
        Dim tNoRx As Integer '//-------- ko thay tra ve 1 goi tin trong time
        Dim lastLength1 As Integer
        Dim lastLength2 As Integer
        Dim Dat As String
        Dim CurState As Integer
        Dim CurStateTem As Integer
        Dim BitOnLine As Boolean
        Dim nNoRT As Integer
        Dim B_AFR As Boolean
        Dim WrNumPage As Integer
        ''' <summary>
        ''' Mode groups named codes: CLOSE and OPEN are 0 and 1, and the others are distinct values
        ''' that each fit in one byte.
        ''' </summary>
        Structure Mode
            Const CLOSE As Integer = 0
            Const OPEN As Integer = 1
            Const Online As Integer = &H5A
            Const OnLineAfr As Integer = &HA5
            Const RT As Integer = &H69
            Const RESET As Integer = &H8B
            Const Rd As Integer = &H9A
            Const RdAll As Integer = &HAB
            Const WrAll As Integer = &HBC
            Const Wr As Integer = &HCD
            Const NoSpiRd As Integer = &HAE
            Const STUDY_TPS As Integer = &H77
            Const TEST_INJ As Integer = &HDC
            ''' <summary>
            ''' Rd_AfrRecord alone is declared as Byte.
            ''' </summary>
            Const Rd_AfrRecord As Byte = &H48

        End Structure

        ''' <summary>
        ''' OkError values are numbered from 0 in order: ERR is 0, OK 1, NO 2 and RX 3.
        ''' </summary>
        Enum OkError
            ERR
            OK
            NO
            RX
        End Enum

    End Structure

    ''' <summary>
    ''' The real-time values of the unit: vAFR is the AFR sensor's voltage.
    ''' </summary>
    Public RT As RT_DAT
    Structure RT_DAT
        Dim vAFR As Single
    End Structure


End Module
