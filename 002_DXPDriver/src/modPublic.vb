Option Strict On
Option Explicit On

Module modPublic

    ''' <summary>
    ''' When this is COM_IP, PortName holds the IP address; otherwise PortName stays "---".
    ''' </summary>
    Public PortNumber As Integer                ' -1 (COM_IP) = Ethernet
    ' 0 (COM_NONE) = no COM port assignment 
    ' >0 = COM Port number
    Public Const COM_IP As Integer = -1
    Public Const COM_NONE As Integer = 0

    Public PortName As String = "---"           ' IP Address (x.x.x.x)
    ' or "---" if serial com port
    Public Timeout As Integer = 1000            ' Timeout 
    Public BaudRateTimeout As Integer           ' Baud Rate
    Public SlaveAddress As Byte = 0             ' Slave Address 
    ' 0=Unconfigured (Forward compatible)
    ' NOT VALID FOR A VALID cInstrument object

    Public Const DXP_ERROR As Byte = 0
    ''' <summary>
    ''' Kept apart from DXP_TXERROR so a missing acknowledgement can be told from a transmit
    ''' failure.
    ''' </summary>
    Public Const DXP_NOACK As Byte = 240        ' originally 255
    Public Const DXP_TXERROR As Byte = 255

    Public AckErrorMessage As String            ' Response Message from 
    ' interface ACK packets.

    ' Adding for simulation purposes
    Public Logging As Boolean
    Public TKeepAlive As Integer

    Public IsDFRS As Boolean
    Public IsDFUSB As Boolean
    Public IsDFAPP As Boolean
    Public IsDFTS As Boolean
    Public IsDFCP As Boolean
    Public IsDFPRO As Boolean
    Public IsDFWEB As Boolean
    Public IsDFH As Boolean

    Public IsWEBCON As Boolean
    Public LoggerActive As Boolean


    ''' <summary>
    ''' Blocks until SendAndReceive returns; no result is passed back to the caller.
    ''' </summary>
    Public Sub WaitForAck()

        clsDriver.SendAndReceive()

    End Sub

    ' Used when a specific message number has to be referred to
    Public Enum LMsgNum
        ''' <summary>
        ''' Values count up from 0 in order, so inserting a member renumbers every later one;
        ''' LMSG_FIRST and LMSG_LAST bound the range.
        ''' </summary>
        LMSG_FIRST = 0
        LMSG_SEARCHING
        LMSG_AUTO
        LMSG_CANCEL
        LMSG_NOACKFROMINTERFACE
        LMSG_NOACKFROMMODULE
        LMSG_NOACKFROMMODULEORINVALIDADDRESS
        LMSG_TXERROR
        LMSG_UNKNOWNERROR
        LMSG_START
        LMSG_STOP
        LMSG_CONNECTINGTOHOST
        LMSG_LAST
    End Enum

End Module
