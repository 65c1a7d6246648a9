Module modDriver

    ' New CodeNames
    Public Const DXP_HEADER As Byte = &H55 'FXIN = &H55 (FTS)
    '  FXP DATA FRAMES

    Public Const FXP_HSYCO As Byte = &H40  ' HS share ECU List
    Public Const FXP_DXP As Byte = &H41    ' DXP Transfer
    Public Const FXP_SETVIRTUAL As Byte = &H78 ' Set Virtual up to 6 bytes ' OBSLETE
    Public Const FXP_RAMWRITE As Byte = &H7E       ' RamWrite
    Public Const FXP_RAMREAD As Byte = &H7F        ' RamRead

    'DXP DATA FRAMES

    Public Const DXP_INQUIRE As Byte = &H80
    Public Const DXP_TXWOACK As Byte = &H81
    Public Const DXP_TXWACK As Byte = &H82
    Public Const DXP_BUSSPY As Byte = &H83
    Public Const DXP_TXWRFLASH As Byte = &H84
    Public Const DXP_TXBOOTDFRS As Byte = &H85    'For DFRS / DRAGONFLY

    Public Const DXPP_TXWOACK As Byte = &H91
    Public Const DXPP_TXWACK As Byte = &H92
    Public Const DXPP_TXWRFLASH As Byte = &H94

    Public Const DXPP_BOOT As Byte = &H95
    Public Const DXPP_RDMEM As Byte = &H98
    Public Const DXPP_WRMEM As Byte = &H99
    Public Const DXPP_RESET As Byte = &H9F

    '  ' Easier DXP Data Field Positions
    Public Const DXP_CMD As Int32 = &H1
    Public Const DXP_DATA As Int32 = &H2
    Public Const DXPP_DATA As Int32 = &H3

    ' Maximum DXP Queue Length
    Public Const Q_LEN = &HF

    Public Const MUTEX_ID As String = "$$MCPXT"
    Public LockingHandle As IntPtr
    Public IPAddress As String = ""   'Address of HOST for TCPClient
    Public IPPort As Integer = 0    'Port of HOST for TCPClient
    Public HostName As String = ""
    Public HostPort As Integer
    Public IPProtocol As String = "TCP"
    Public BaseURIType As String
    Public WebconOnLine As Boolean
    Public TxBuffer64 As String     'Base 64 Buffer

    ' Transceiver EXCHANGE BUFFERS for VB (Window Driver calls)
    Public TxBuffer(261) As Byte

    Public TxLen As Integer

    Public RxBuffer(2047) As Byte
    Public RxLen As Integer

    ' Receive Ring Buffer pointers
    Public WrPointer As Integer          ' Write Pointer
    Public RdPointer As Integer          ' Read Pointer

    ' Working buffers

    Public DXPData As Integer = DXP_DATA 'Ptr of DXP Data (abbreviation)

    ' Functional Program States

    Public WaitForAnswer As Boolean      ' Command transmit send, waiting for answer
    Public AnswerReady As Boolean        ' Answer Received, check RxBuffer
    Public DataReady As Boolean          ' Data Present in RxBuffer , Wait for Break Detect

    Public OnLine As Boolean             ' Transceiver Online = TRUE 

    Public SearchingCom As Boolean       ' Whois in progress 

    ' DXP Protocol
    ' 
    ' Each 'Command' is transmitted from the PC to the DXP
    ' Each transfer is initiated by the PC, one command at a 'WHOIS' state
    ' and terminated for acknowledge failure or succsess.
    '    
    Public Structure VPWMTBEFrame
        Dim Code As Byte    'Byte 3
        Dim Address As Byte 'Byte 4
        Dim DataH As Byte   'Byte 5
        Dim DataL As Byte   'Byte 6
    End Structure

    ''' <summary>
    ''' One queued command. DXP bus commands fill only Code and BusFrame; DXPP and FXP commands fill
    ''' Address, Code, Length and Data. Slots are reused, so fields a routine does not set keep
    ''' their earlier values. Checksum is never set here; the Tx routines compute it into TxBuffer.
    ''' </summary>
    Public Structure DXPMessage       ' a new 'DXP Message Structure'
        Dim Address As Byte           ' Target ECU Address
        Dim Code As Byte              ' DXP Command
        ''' <summary>
        ''' 0 stands for 256 data bytes in TxDXPP and TxFXP.
        ''' </summary>
        Dim Length As Byte            ' Byte Length of Message
        Dim Data() As Byte            ' Data Array for nonphantom Messages
        Dim Checksum As Byte          ' Added to the end of message
        Dim BusFrame As VPWMTBEFrame
    End Structure

    ''' <summary>
    ''' Fixed ring of Q_LEN + 1 = 16 slots. Every Q routine writes at WrPointer and wraps it from 15
    ''' to 0. Nothing here compares WrPointer with RdPointer, so a 17th entry queued before any is
    ''' read reuses slot 0.
    ''' </summary>
    Public DXPQueue(Q_LEN) As DXPMessage  ' Transmit Command Fifo

    ''' <summary>
    ''' Validates a DXP answer. The plain sum of all RxLen bytes, checksum included, must have
    ''' &amp;HFF as its low byte. Example: 55 80 00 00 00 00 2A sums to &amp;HFF.
    ''' </summary>
    Public Function DXPRxChecksum() As Boolean
        Dim CS As Integer = 0
        For I As Integer = 0 To (RxLen - 1)
            CS += RxBuffer(I)
        Next
        ' Is the checksum equal &HFF
        If (CS And &HFF) = &HFF Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Validates an FXP answer. All RxLen bytes, checksum bytes included, are summed with
    ''' end-around carry, and the result must end in &amp;HFF.
    ''' </summary>
    Public Function FXPRxChecksum() As Boolean
        Dim CS As Integer = 0
        For I As Integer = 0 To (RxLen - 1)
            CS += RxBuffer(I)
        Next
        ' Reduce and Add
        Do While (CS > 256)
            ' Folds the carries above bit 7 back into the low byte until the sum fits. So &H1FE
            ' becomes 1 + &HFE = &HFF, and &H2FD becomes 2 + &HFD = &HFF.
            CS = ((CS \ 256) And &HFF) + (CS And &HFF)
        Loop
        ' Is the checksum equal &HFF
        If (CS And &HFF) = &HFF Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sums TxBuffer(0) through TxBuffer(n) inclusive, so n is the index of the last data byte, not
    ''' a count. The inverted low byte makes the whole frame sum to &amp;HFF. Example: 55 80 00 00
    ''' 00 00 sums to &amp;HD5, so the checksum is &amp;H2A.
    ''' </summary>
    Public Function DXPTxChecksum(ByVal n As Integer) As Byte
        Dim CS As Integer = 0
        For I As Integer = 0 To n
            CS += TxBuffer(I)
        Next

        Return CByte((CS And &HFF) Xor &HFF)

    End Function

    ''' <summary>
    ''' Returns the inverted sum as an Integer. Sums above &amp;HFFFF keep their upper bits here, so
    ''' callers must mask down to two bytes, high byte first.
    ''' </summary>
    Public Function FXPTxChecksum(ByVal n As Integer) As Integer
        Dim CS As Integer = 0
        For I As Integer = 0 To n
            CS += TxBuffer(I)
        Next
        Return CS Xor &HFFFF
    End Function

    Public Function DXPHeader() As Boolean

        ' Only these models frame answers with an &H55 header. For any other model this returns
        ' False whatever the buffer holds.
        If (IsDFRS = True) Or (IsDFUSB = True) Or (IsDFAPP = True) Or (IsDFH = True) Or (IsWEBCON = True) Then
            If RxBuffer(0) = &H55 Then
                Return True
            End If
        End If
        Return False
    End Function

    ' Answer "interpreter" should read the RxBuffer and RAM it
    ' Check the RxBuffer
    Public Function GetAck(Optional ByVal m As Boolean = False) As Boolean
        Dim TxCode As Byte
        Dim RxCode As Byte

        If (IsDFH = True) Or (IsWEBCON = True) Then
            If FXPRxChecksum() Then ' If OK ?

                If RxBuffer(1) = FXP_DXP Then

                    ' Shift remove the FXP Data Frame
                    RxBuffer(0) = &H55
                    RxBuffer(1) = RxBuffer(3)
                    RxBuffer(2) = RxBuffer(4)
                    RxBuffer(3) = RxBuffer(5)
                    RxBuffer(4) = RxBuffer(6)
                    RxBuffer(5) = RxBuffer(7)

                    ' Recalculate Checksum
                    RxBuffer(6) = CByte(((&H55 + RxBuffer(1) + RxBuffer(2) + RxBuffer(3) + RxBuffer(4) + RxBuffer(5)) And &HFF) Xor &HFF)

                    ' New FXP Drop Data length
                    RxLen = 7

                    ' The request's bus frame moves to the same DXP offsets, where the NAK
                    ' message below reads the module number
                    TxBuffer(2) = TxBuffer(4)
                    TxBuffer(3) = TxBuffer(5)
                    TxBuffer(4) = TxBuffer(6)
                Else
                    ' Any other valid FXP frame is not an acknowledgement and counts as an answer.
                    ' If the FXP checksum fails, the raw buffer still falls through to the DXP
                    ' check.
                    Return True
                End If
            End If
        End If

        If DXPRxChecksum() Then ' DXP Checksum of RxBuffer OK
            Dim CheckAnswer As Boolean = False

            If DXPHeader() = True Then
                ' check if we have an DXP transfer ack (due to old drivers)
                If RxBuffer(1) <> DXP_TXWACK Then
                    Return True

                End If
                CheckAnswer = True
            Else
                ' Only models without the &H55 header reach this check. They acknowledge with the
                ' DXPP transfer codes &H91 or &H92.
                If IsDFRS = False And IsDFUSB = False And IsDFAPP = False Then
                    ' check if we have an DXPP transfer ack
                    If (RxBuffer(1) = DXPP_TXWACK) Or (RxBuffer(1) = DXPP_TXWOACK) Then
                        CheckAnswer = True
                    Else
                        Return True
                    End If
                End If
            End If

            If CheckAnswer Then
                ' Phantom / Slave not available at this address, 
                ' If answer is 00 00 00 XX => NO ANSWER / Invalid Slave 
                If (RxBuffer(DXPData + 0) Or RxBuffer(DXPData + 1) Or RxBuffer(DXPData + 2)) = &H0 Then

                    RxCode = RxBuffer(DXPData + 3)

                    If RxCode = &HF0 Then ' Positive Ack if RxBuffer(3)= &HF0

                        ' TxCode is the bus code of the frame last sent, read at the same DXPData
                        ' offset of TxBuffer. The number in the message comes from the byte after
                        ' it.
                        TxCode = TxBuffer(DXPData)

                        If TxCode = &HF0 Then
                            If m = True Then
                                AckErrorMessage = LMsg(6)
                            Else
                                ' With m False the message carries the byte two past DXPData, in
                                ' decimal.
                                AckErrorMessage = LMsg(5) & Format((TxBuffer(DXPData + 2)), "")
                            End If
                        Else
                            Select Case TxCode
                                ' Old FTS
                                ' &H62, &H65: First Bytes of answer for (6x /1x for old FTS)
                                ' &H42, &H45: 4x for old FTS (Aux. Function ON/Off byte 1 for PRO/ADR)
                                ' &H52, &H55: 5x for PRO/ADR functions
                                Case &H62, &H65, &H42, &H45, &H52, &H55
                                    ' Example: a sent byte of &H35 gives 3 - 2 = 1.
                                    AckErrorMessage = LMsg(5) & Format((TxBuffer(DXPData + 1) \ &H10 - 2), "")
                                ' &H63, &H64: Second Bytes of answer for (Tx,Sx,Cx) (6x for old FTS)
                                ' &H53: 63 = Code Reading
                                ' &H54: 64 = Code Delete
                                Case &H63, &H64, &H53, &H54
                                    ' Example: a sent byte of &H65 gives 6 - 4 = 2.
                                    AckErrorMessage = LMsg(5) & Format((TxBuffer(DXPData + 1) \ &H10 - 4), "")

                                ' Old and New FTS
                                ' &H6C, &H6D: First and Second Bytes of answer for all addressing commands and DXP ADR
                                ' &H4C, &H4D: Address Commands for PRO and ADR
                                ' &H5C, &H5D: 5x for PRO/ADR functions
                                Case &H6C, &H6D, &H4C, &H4D, &H5C, &H5D
                                    ' The high nibble is used as is; &H35 gives 3.
                                    AckErrorMessage = LMsg(5) & Format((TxBuffer(DXPData + 1) \ &H10), "")
                                Case Else
                                    ' Unlisted codes show the whole byte in decimal; &H35 shows
                                    ' 53.
                                    AckErrorMessage = LMsg(5) & Format((TxBuffer(DXPData + 1)), "")
                                    Exit Select
                            End Select
                        End If
                    ElseIf RxCode = &HFF Then
                        AckErrorMessage = LMsg(7)
                    Else
                        ' Any other status is appended in hexadecimal; &H0A shows as "A".
                        AckErrorMessage = LMsg(8) & Hex(RxBuffer(DXPData + 3)) & " !"
                    End If
                Else
                    Return True
                End If
            End If
        End If
        Return False

    End Function

    'Code = DXP_INQUIRE
    Sub QWhois()
        ' Resets DXPData to DXP_DATA so GetAck reads the acknowledgement at the DXP offsets.
        DXPQueue(WrPointer).Code = DXP_INQUIRE
        ' Any Bus Command
        DXPData = DXP_DATA
        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0
    End Sub

    'Code=DXP_TXWOACK (129) or DXPP_TXWOack(145)
    Sub QSend(ByVal c As Byte, ByVal a As Byte, ByVal dh As Byte, ByVal dl As Byte)
        ' This model test must match the one in the Tx routines. These four models get the DXPP
        ' code, framed with an explicit length byte; all others get the DXP code.
        If (IsDFTS = True) Or (IsDFCP = True) Or (IsDFPRO = True) Or (IsDFWEB = True) Then
            DXPQueue(WrPointer).Code = DXPP_TXWOACK
        Else
            DXPQueue(WrPointer).Code = DXP_TXWOACK
        End If
        DXPQueue(WrPointer).BusFrame.Code = c
        DXPQueue(WrPointer).BusFrame.Address = a
        DXPQueue(WrPointer).BusFrame.DataH = dh
        DXPQueue(WrPointer).BusFrame.DataL = dl
        WrPointer += 1

        If (WrPointer > (Q_LEN)) Then WrPointer = 0

    End Sub

    Sub QSendGeneric(ByVal dxp As Byte, ByVal c As Byte, ByVal a As Byte, ByVal dh As Byte, ByVal dl As Byte)
        DXPQueue(WrPointer).Code = dxp
        DXPQueue(WrPointer).BusFrame.Code = c
        DXPQueue(WrPointer).BusFrame.Address = a
        DXPQueue(WrPointer).BusFrame.DataH = dh
        DXPQueue(WrPointer).BusFrame.DataL = dl
        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0

    End Sub
    Sub QSendAndReceive(ByVal c As Byte, ByVal a As Byte, ByVal dh As Byte, ByVal dl As Byte)
        If (IsDFTS = True) Or (IsDFCP = True) Or (IsDFPRO = True) Or (IsDFWEB = True) Then
            DXPQueue(WrPointer).Code = DXPP_TXWACK
        Else
            DXPQueue(WrPointer).Code = DXP_TXWACK
        End If
        DXPQueue(WrPointer).BusFrame.Code = c
        DXPQueue(WrPointer).BusFrame.Address = a
        DXPQueue(WrPointer).BusFrame.DataH = dh
        DXPQueue(WrPointer).BusFrame.DataL = dl
        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0
    End Sub

    ' Code = DXP_BUSSPY
    Sub QSpy(ByVal start As Boolean)
        DXPQueue(WrPointer).Code = DXP_BUSSPY

        If start = True Then
            ' Start and stop differ only by pattern: AA AA 55 55 for start, 55 55 AA AA for stop.
            DXPQueue(WrPointer).BusFrame.Code = &HAA
            DXPQueue(WrPointer).BusFrame.Address = &HAA
            DXPQueue(WrPointer).BusFrame.DataH = &H55
            DXPQueue(WrPointer).BusFrame.DataL = &H55
        Else
            DXPQueue(WrPointer).BusFrame.Code = &H55
            DXPQueue(WrPointer).BusFrame.Address = &H55
            DXPQueue(WrPointer).BusFrame.DataH = &HAA
            DXPQueue(WrPointer).BusFrame.DataL = &HAA
        End If
        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0

    End Sub

    'Boot DFRS
    Sub QBootDFRS(ByVal c As Byte, ByVal a As Byte, ByVal dh As Byte, ByVal dl As Byte)
        DXPQueue(WrPointer).Code = DXP_TXBOOTDFRS
        DXPQueue(WrPointer).BusFrame.Code = c
        DXPQueue(WrPointer).BusFrame.Address = a
        DXPQueue(WrPointer).BusFrame.DataH = dh
        DXPQueue(WrPointer).BusFrame.DataL = dl
        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0
    End Sub


    ' DXP Q Methods

    ' Code = DXP_TXWRFLASH

    Sub QProgramFlash(ByVal a As Integer, ByVal d As Integer)
        If (IsDFTS = True) Or (IsDFCP = True) Or (IsDFPRO = True) Or (IsDFWEB = True) Then
            DXPQueue(WrPointer).Code = DXPP_TXWRFLASH
        Else
            DXPQueue(WrPointer).Code = DXP_TXWRFLASH
        End If
        ' The 16-bit flash address goes into Code (high) and Address (low), and the data word into
        ' DataH and DataL. Example: a = &H1234, d = &HABCD gives 12 34 AB CD. Bits above 16 are
        ' dropped.
        DXPQueue(WrPointer).BusFrame.Code = CType((a And &HFF00) \ &H100 And &HFF, Byte)
        DXPQueue(WrPointer).BusFrame.Address = CByte(a And &HFF)
        DXPQueue(WrPointer).BusFrame.DataH = CType((d And &HFF00) \ &H100 And &HFF, Byte)
        DXPQueue(WrPointer).BusFrame.DataL = CByte(d And &HFF)

        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0
    End Sub

    ' DXPP.Data Methods

    ' Code = DXPP_RDMEM
    Sub QReadMemory(ByVal a As Byte, ByVal madd As Long, ByVal n As Byte)
        DXPQueue(WrPointer).Data = New Byte(3) {}
        DXPQueue(WrPointer).Address = a
        DXPQueue(WrPointer).Code = DXPP_RDMEM
        DXPQueue(WrPointer).Length = 4

        DXPQueue(WrPointer).Data(0) = CByte((madd \ &H10000) And &HFF)       ' Address High
        DXPQueue(WrPointer).Data(1) = CByte((madd \ &H100) And &HFF)         ' Address Med
        DXPQueue(WrPointer).Data(2) = CByte(madd And &HFF)                  ' Address Low
        If (n = 256) Then
            DXPQueue(WrPointer).Data(3) = 0  ' Data Length (0 = 256 Bytes)
        Else
            DXPQueue(WrPointer).Data(3) = n
        End If
        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0
    End Sub

    ' Code = DXPP_WRMEM
    Sub QWriteMemory(ByVal a As Byte, ByVal madd As Long, ByVal n As Byte, ByVal d() As Byte)
        Dim I As Integer
        ' Data holds three address bytes, the count and n data bytes. Length wraps at 256: n = 252
        ' stores 0, which TxDXPP reads as 256 and which matches the 256-byte Data. Any n above 252
        ' gives a Length smaller than Data. d must hold at least n bytes; n = 0 sends only the
        ' address and count.
        DXPQueue(WrPointer).Data = New Byte(3 + n) {}
        DXPQueue(WrPointer).Address = a
        DXPQueue(WrPointer).Code = DXPP_WRMEM
        DXPQueue(WrPointer).Length = CByte((4 + n) And &HFF)

        ' Address is sent high byte first in three bytes, and bits above 24 are dropped. Example:
        ' &H012345 gives 01 23 45.
        DXPQueue(WrPointer).Data(0) = CByte((madd \ &H10000) And &HFF)       ' Address High
        DXPQueue(WrPointer).Data(1) = CByte((madd \ &H100) And &HFF)         ' Address Med
        DXPQueue(WrPointer).Data(2) = CByte(madd And &HFF)                  ' Address Low
        DXPQueue(WrPointer).Data(3) = n                        ' Data Length

        For I = 0 To n - 1
            DXPQueue(WrPointer).Data(4 + I) = d(I)             ' Data Array
        Next
        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0
    End Sub

    ' Code = DXPP_RESET
    Sub QResetDXPP(ByVal a As Byte)
        DXPQueue(WrPointer).Data = New Byte(1) {}
        DXPQueue(WrPointer).Address = a
        DXPQueue(WrPointer).Code = DXPP_RESET
        DXPQueue(WrPointer).Length = 2
        DXPQueue(WrPointer).Data(0) = &HAA
        DXPQueue(WrPointer).Data(1) = &H55

        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0
    End Sub


    ' Code = DXPP_BOOT
    Sub QBootDXPP(ByVal a As Byte, ByVal madd As Long, ByVal n As Byte, ByVal d() As Byte)
        Dim I As Integer
        DXPQueue(WrPointer).Data = New Byte(3 + n) {}
        DXPQueue(WrPointer).Address = a
        DXPQueue(WrPointer).Code = DXPP_BOOT
        ' Same Length wrap as QWriteMemory: n may be at most 252.
        DXPQueue(WrPointer).Length = CByte((4 + n) And &HFF)
        ' Unlike the read and write commands, the boot address is four bytes, low byte first.
        ' Example: &H01020304 gives 04 03 02 01.
        DXPQueue(WrPointer).Data(0) = CByte(madd And &HFF)                  ' Address Low
        DXPQueue(WrPointer).Data(1) = CByte((madd \ &H100) And &HFF)         ' Address Med
        DXPQueue(WrPointer).Data(2) = CByte((madd \ &H10000) And &HFF)       ' Address High
        DXPQueue(WrPointer).Data(3) = CByte((madd \ &H1000000) And &HFF)     ' Address Up
        For I = 0 To n - 1
            DXPQueue(WrPointer).Data(4 + I) = d(I)             ' Data Array
        Next
        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0
    End Sub


    ' Code = FXP_SETVIRTUAL (Obsolete)
    Sub QSetV(ByVal a As Byte, ByVal n As Integer, ByVal v As Byte)
        DXPQueue(WrPointer).Data = New Byte(2) {}
        DXPQueue(WrPointer).Address = a
        DXPQueue(WrPointer).Code = FXP_SETVIRTUAL
        DXPQueue(WrPointer).Length = 3
        ' In VB, \ binds tighter than And, so this is the high byte of n. Example: n = &H0123
        ' gives 01 and 23.
        DXPQueue(WrPointer).Data(0) = n \ &H100 And &HFF
        DXPQueue(WrPointer).Data(1) = n And &HFF
        DXPQueue(WrPointer).Data(2) = v
        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0
    End Sub

    ' Code = FXP_HSYCO
    Sub QHSYCO(ByVal v As Byte)
        DXPQueue(WrPointer).Data = New Byte(0) {}
        DXPQueue(WrPointer).Address = 0
        DXPQueue(WrPointer).Code = FXP_HSYCO
        DXPQueue(WrPointer).Length = 1
        DXPQueue(WrPointer).Data(0) = v

        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0
    End Sub


    ' Code = FXP_RAMWRITE
    Sub QFXPRamWrite(ByVal madd As Long, ByVal n As Byte, ByVal d() As Byte)
        Dim I As Integer
        DXPQueue(WrPointer).Data = New Byte(3 + n) {}
        DXPQueue(WrPointer).Address = 0
        DXPQueue(WrPointer).Code = FXP_RAMWRITE
        DXPQueue(WrPointer).Length = CByte((4 + n) And &HFF)

        DXPQueue(WrPointer).Data(0) = CByte((madd \ &H10000) And &HFF)       ' Address High
        DXPQueue(WrPointer).Data(1) = CByte((madd \ &H100) And &HFF)         ' Address Med
        DXPQueue(WrPointer).Data(2) = CByte(madd And &HFF)                  ' Address Low
        DXPQueue(WrPointer).Data(3) = n                        ' Data Length

        For I = 0 To n - 1
            DXPQueue(WrPointer).Data(4 + I) = d(I)             ' Data Array
        Next
        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0
    End Sub


    ' Code = FXP_RAMREAD
    Sub QFXPRamRead(ByVal a As Long, ByVal n As Integer)
        ' Data has five slots but Length is 4, so only the first four are sent. n = 256 is sent as
        ' 0; n outside 0 to 256 makes CByte throw an OverflowException.
        DXPQueue(WrPointer).Data = New Byte(4) {}
        DXPQueue(WrPointer).Address = 0
        DXPQueue(WrPointer).Code = FXP_RAMREAD
        DXPQueue(WrPointer).Length = 4
        DXPQueue(WrPointer).Data(0) = CByte((a \ &H10000) And &HFF)          ' Address High
        DXPQueue(WrPointer).Data(1) = CByte((a \ &H100) And &HFF)            ' Address Med
        DXPQueue(WrPointer).Data(2) = CByte(a And &HFF)                   ' Address Low
        If (n = 256) Then DXPQueue(WrPointer).Data(3) = 0 _
                        Else DXPQueue(WrPointer).Data(3) = CByte(n)    ' Data Length
        WrPointer += 1
        If (WrPointer > (Q_LEN)) Then WrPointer = 0
    End Sub

    ' DXP Queue Dump Routines
    ' 
    ' Function to Dump the next DXPQueue element Ptr.RDxxxCode

    Function TxWhois() As Integer
        ' The simpliest and smalest FXP packet defined

        If (IsDFH = True) Or (IsWEBCON = True) Then
            ' FXP framing: target 0, the FXP_DXP tag, length 5 (command plus four bytes), then a
            ' 16-bit checksum over bytes 0 to 7, high byte first.
            TxBuffer(0) = 0                      ' Target Address 0 to PC 
            TxBuffer(1) = FXP_DXP                ' DXP Tag
            TxBuffer(2) = 5                      ' Frame Length
            TxBuffer(3) = DXP_INQUIRE            ' Command = DXP_INQUIRE
            TxBuffer(4) = &H0                    ' Unused / Sub Code
            TxBuffer(5) = &H0                    ' Unused / Sub Code
            TxBuffer(6) = &H0                    ' Unused / Sub Code
            TxBuffer(7) = &H0                    ' Unused / Sub Code
            ' Example: 0 + &H41 + 5 + &H80 = &HC6, inverted to &HFF39, so the bytes sent are &HFF
            ' and &H39.
            TxBuffer(8) = (FXPTxChecksum(7) \ &H100) And &HFF 'MSByte
            TxBuffer(9) = FXPTxChecksum(7) And &HFF ' LSBytE
            clsDriver.TX(10) ' TX(Length needed 10 Bytes (9 to checksum)
            Return 10 ' FXP Data Frame

        Else
            ' DXP framing: &H55 header, command, four bytes, then a one-byte checksum over bytes 0
            ' to 5. The return value is the byte count sent.
            TxBuffer(0) = &H55                  ' Header PAL (Targed PAL)
            TxBuffer(1) = DXP_INQUIRE           ' Command = DXP_INQUIRE
            TxBuffer(2) = &H0                   ' Unused / Sub Code
            TxBuffer(3) = &H0                   ' Unused / Sub Code
            TxBuffer(4) = &H0                   ' Unused / Sub Code
            TxBuffer(5) = &H0                   ' Unused / Sub Code
            TxBuffer(6) = DXPTxChecksum(5)
            clsDriver.TX(7) ' TX(Length needed 7 Bytes (6 to checksum)
            Return 7 ' DXP Data Frame
        End If
    End Function

    'Code = DXP_TXWOACK (129)
    Function TxWoACK() As Integer

        ' DXPP framing: SlaveAddress, command, length 4, the four BusFrame bytes, then a checksum
        ' over bytes 0 to 6, 8 bytes in all. All Tx routines read DXPQueue(RdPointer) and leave
        ' RdPointer unchanged.
        If (IsDFTS = True) Or (IsDFCP = True) Or (IsDFPRO = True) Or (IsDFWEB = True) Then
            TxBuffer(0) = SlaveAddress          'Target Address
            TxBuffer(1) = DXPP_TXWOACK          ' Command = DXPP_TXWOACK
            TxBuffer(2) = 4                     ' Message byte Length
            TxBuffer(3) = DXPQueue(RdPointer).BusFrame.Code
            TxBuffer(4) = DXPQueue(RdPointer).BusFrame.Address
            TxBuffer(5) = DXPQueue(RdPointer).BusFrame.DataH
            TxBuffer(6) = DXPQueue(RdPointer).BusFrame.DataL
            TxBuffer(7) = DXPTxChecksum(6)
            clsDriver.TX(8) ' TX(Length needed 8 Bytes (7 to Checksum)
            Return 8

        Else
            If (IsDFH = True) Or (IsWEBCON = True) Then

                TxBuffer(0) = 0                     ' Target DXP 
                TxBuffer(1) = FXP_DXP               ' Command = FXP_DXP
                TxBuffer(2) = 5                     ' Frame Length 
                ' The FXP wrapper always carries the plain DXP code, never the DXPP one.
                TxBuffer(3) = DXP_TXWOACK           ' Immitate the DXPP_(0x91) from new Tools DXP
                TxBuffer(4) = DXPQueue(RdPointer).BusFrame.Code
                TxBuffer(5) = DXPQueue(RdPointer).BusFrame.Address
                TxBuffer(6) = DXPQueue(RdPointer).BusFrame.DataH
                TxBuffer(7) = DXPQueue(RdPointer).BusFrame.DataL
                TxBuffer(8) = (FXPTxChecksum(7) \ &H100) And &HFF
                TxBuffer(9) = FXPTxChecksum(7) And &HFF
                clsDriver.TX(10) ' TX(Length needed 10 Bytes (9 to checksum)
                Return 10

            Else
                TxBuffer(0) = &H55                  ' Targed PAL (95=PAL Send 15)
                TxBuffer(1) = DXP_TXWOACK           ' Command = DXP_TXWOACK
                TxBuffer(2) = DXPQueue(RdPointer).BusFrame.Code
                TxBuffer(3) = DXPQueue(RdPointer).BusFrame.Address
                TxBuffer(4) = DXPQueue(RdPointer).BusFrame.DataH
                TxBuffer(5) = DXPQueue(RdPointer).BusFrame.DataL
                TxBuffer(6) = DXPTxChecksum(5)
                clsDriver.TX(7) ' TX(Length needed 7 Bytes (6 to Checksum)
                Return 7 ' DXP Data Frame (one is the DXP Code)
            End If
        End If
    End Function

    'Code = DXP_TXWACK (130)
    Function TxWACK() As Integer

        If (IsDFTS = True) Or (IsDFCP = True) Or (IsDFPRO = True) Or (IsDFWEB = True) Then
            TxBuffer(0) = SlaveAddress          'Target Address
            TxBuffer(1) = DXPP_TXWACK                  ' Command = DXPP_TXWACK
            TxBuffer(2) = &H4                   ' Message byte Length
            TxBuffer(3) = DXPQueue(RdPointer).BusFrame.Code
            TxBuffer(4) = DXPQueue(RdPointer).BusFrame.Address
            TxBuffer(5) = DXPQueue(RdPointer).BusFrame.DataH
            TxBuffer(6) = DXPQueue(RdPointer).BusFrame.DataL
            TxBuffer(7) = DXPTxChecksum(6)
            clsDriver.TX(8) ' TX(Length needed 8 Bytes (7 to Checksum)
            Return 8
        Else
            If (IsDFH = True) Or (IsWEBCON = True) Then

                TxBuffer(0) = 0        ' Target DXP
                TxBuffer(1) = FXP_DXP               ' Command = FXP_DXP
                TxBuffer(2) = 5                     ' Frame Length
                TxBuffer(3) = DXP_TXWACK            ' Immitate the DXPP_(0x92) from new Tools DXP
                TxBuffer(4) = DXPQueue(RdPointer).BusFrame.Code
                TxBuffer(5) = DXPQueue(RdPointer).BusFrame.Address
                TxBuffer(6) = DXPQueue(RdPointer).BusFrame.DataH
                TxBuffer(7) = DXPQueue(RdPointer).BusFrame.DataL
                TxBuffer(8) = (FXPTxChecksum(7) \ &H100) And &HFF
                TxBuffer(9) = FXPTxChecksum(7) And &HFF
                clsDriver.TX(10) ' TX(Length needed 10 Bytes (9 to Checksum)
                Return 10
            Else
                TxBuffer(0) = &H55                  ' Targed DXP (PAL 95)
                TxBuffer(1) = DXP_TXWACK            ' Command = DXP_TXWACK
                TxBuffer(2) = DXPQueue(RdPointer).BusFrame.Code
                TxBuffer(3) = DXPQueue(RdPointer).BusFrame.Address ' Bus Address
                TxBuffer(4) = DXPQueue(RdPointer).BusFrame.DataH ' High Data Data of Answer
                TxBuffer(5) = DXPQueue(RdPointer).BusFrame.DataL ' Low Data of Answer
                TxBuffer(6) = DXPTxChecksum(5)
                clsDriver.TX(7) ' TX(Length needed 7 Bytes (6 to Checksum)
                Return 7 ' DXP Data Frame (one is the DXP Code)
            End If
        End If
    End Function

    'Code = DXP_TXWRFLASH
    Function TxWRFlash() As Integer

        If (IsDFTS = True) Or (IsDFCP = True) Or (IsDFPRO = True) Or (IsDFWEB = True) Then
            TxBuffer(0) = SlaveAddress          'Target Address
            TxBuffer(1) = DXPP_TXWRFLASH        ' Command = DXPP_TXWRFLASH
            TxBuffer(2) = &H4                   ' Message byte Length
            TxBuffer(3) = DXPQueue(RdPointer).BusFrame.Code
            TxBuffer(4) = DXPQueue(RdPointer).BusFrame.Address ' Bus Address
            TxBuffer(5) = DXPQueue(RdPointer).BusFrame.DataH ' High Data Data of Answer
            TxBuffer(6) = DXPQueue(RdPointer).BusFrame.DataL ' Low Data of Answer
            TxBuffer(7) = DXPTxChecksum(6)
            clsDriver.TX(8) ' TX(Length needed 8 Bytes (7 to Checksum)
            Return 8 ' DXP Data Frame (one is the DXP Code)
        Else
            If (IsDFH = True) Or (IsWEBCON = True) Then
                TxBuffer(0) = &H0                    ' Target DXP 
                TxBuffer(1) = FXP_DXP                'DXP Message
                TxBuffer(2) = &H5                    ' Frame Length
                TxBuffer(3) = DXP_TXWRFLASH          ' Immitate the DXPP_(0x94) from new Tools DXP
                TxBuffer(4) = DXPQueue(RdPointer).BusFrame.Code
                TxBuffer(5) = DXPQueue(RdPointer).BusFrame.Address
                TxBuffer(6) = DXPQueue(RdPointer).BusFrame.DataH
                TxBuffer(7) = DXPQueue(RdPointer).BusFrame.DataL
                TxBuffer(8) = (FXPTxChecksum(7) \ &H100) And &HFF
                TxBuffer(9) = FXPTxChecksum(7) And &HFF
                clsDriver.TX(10) ' TX(Length needed 10 Bytes (9 to Checksum)
                Return 10
            Else
                TxBuffer(0) = &H55                  ' Targed PAL(95 to PAL to send OK)
                TxBuffer(1) = DXP_TXWRFLASH         ' Command = DXP_TXWRFLASH
                TxBuffer(2) = DXPQueue(RdPointer).BusFrame.Code
                TxBuffer(3) = DXPQueue(RdPointer).BusFrame.Address ' Bus Address
                TxBuffer(4) = DXPQueue(RdPointer).BusFrame.DataH ' High Data Data of Answer
                TxBuffer(5) = DXPQueue(RdPointer).BusFrame.DataL ' Low Data of Answer
                TxBuffer(6) = DXPTxChecksum(5)
                clsDriver.TX(7) ' TX(Length needed 7 Bytes (6 to Checksum)
                Return 7 ' DXP Data Frame (one is the DXP Code)
            End If
        End If
    End Function

    'Code=DXP_BUSSPY
    Function TxSpy() As Integer
        If (IsDFH = True) Or (IsWEBCON = True) Then
            TxBuffer(0) = &H0
            TxBuffer(1) = FXP_DXP               'DXP Message
            TxBuffer(2) = &H5                   ' Frame Length
            TxBuffer(3) = DXP_BUSSPY            ' Immitate the DXPP_(0x93) from new Tools DXP
            TxBuffer(4) = DXPQueue(RdPointer).BusFrame.Code
            TxBuffer(5) = DXPQueue(RdPointer).BusFrame.Address
            TxBuffer(6) = DXPQueue(RdPointer).BusFrame.DataH
            TxBuffer(7) = DXPQueue(RdPointer).BusFrame.DataL
            TxBuffer(8) = (FXPTxChecksum(7) \ &H100) And &HFF
            TxBuffer(9) = FXPTxChecksum(7) And &HFF
            clsDriver.TX(10) ' TX(Length needed 10 Bytes (9 to Checksum)
            Return 10
        Else

            TxBuffer(0) = &H55                  ' Targed PAL (95 corrected FC)
            TxBuffer(1) = DXP_BUSSPY            ' Command = DXP_BUSSPY
            TxBuffer(2) = DXPQueue(RdPointer).BusFrame.Code
            TxBuffer(3) = DXPQueue(RdPointer).BusFrame.Address
            TxBuffer(4) = DXPQueue(RdPointer).BusFrame.DataH
            TxBuffer(5) = DXPQueue(RdPointer).BusFrame.DataL
            TxBuffer(6) = DXPTxChecksum(5)
            clsDriver.TX(7) ' TX(Length needed 7 Bytes (6 to Checksum)
            Return 7 ' DXP Data Frame (one is the DXP Code)
        End If

    End Function

    'Boot Command
    Function TxBoot() As Integer
        ' DFTS and DFPRO send nothing and return 0. Models outside the DFH/WEBCON and
        ' DFRS/DFUSB/DFAPP groups also return 0 without sending.
        If (IsDFTS = True) Or (IsDFPRO = True) Then
            Exit Function
        Else
            If (IsDFH = True) Or (IsWEBCON = True) Then
                TxBuffer(0) = &H0                    ' Target DXP 
                TxBuffer(1) = FXP_DXP                'DXP Message
                TxBuffer(2) = &H5                    ' Frame Length
                TxBuffer(3) = DXP_TXBOOTDFRS          ' Immitate the Model Command from new Tools DXP
                TxBuffer(4) = DXPQueue(RdPointer).BusFrame.Code
                TxBuffer(5) = DXPQueue(RdPointer).BusFrame.Address
                TxBuffer(6) = DXPQueue(RdPointer).BusFrame.DataH
                TxBuffer(7) = DXPQueue(RdPointer).BusFrame.DataL
                TxBuffer(8) = (FXPTxChecksum(7) \ &H100) And &HFF
                TxBuffer(9) = FXPTxChecksum(7) And &HFF
                clsDriver.TX(10) ' TX(Length needed 10 Bytes (9 to Checksum)
                Return 10
            Else
                If (IsDFRS = True) Or (IsDFUSB = True) Or (IsDFAPP = True) Then

                    TxBuffer(0) = &H55                  ' Targed PAL (95 corrected FC)
                    TxBuffer(1) = DXP_TXBOOTDFRS       ' Command = DXP_TXBOOTDFRS
                    TxBuffer(2) = DXPQueue(RdPointer).BusFrame.Code
                    TxBuffer(3) = DXPQueue(RdPointer).BusFrame.Address
                    TxBuffer(4) = DXPQueue(RdPointer).BusFrame.DataH
                    TxBuffer(5) = DXPQueue(RdPointer).BusFrame.DataL
                    TxBuffer(6) = DXPTxChecksum(5)
                    clsDriver.TX(7) ' TX(Length needed 7 Bytes (6 to Checksum)
                    Return 7 ' DXP Data Frame (one is the DXP Code)
                Else
                    Return 0
                End If
            End If
        End If
    End Function


    'TxDXPMessage
    Function TxDXPP() As Integer
        Dim I, LN As Integer

        If (IsDFTS = True) Or (IsDFCP = True) Or (IsDFPRO = True) Or (IsDFWEB = True) Then
            TxBuffer(0) = DXPQueue(RdPointer).Address

            TxBuffer(1) = DXPQueue(RdPointer).Code

            TxBuffer(2) = DXPQueue(RdPointer).Length
            ' Length 0 stands for 256 data bytes. The checksum covers bytes 0 to LN + 2 and goes
            ' at LN + 3, so Length 4 sends 8 bytes. Other models send nothing and return 0.
            If (DXPQueue(RdPointer).Length = 0) Then
                LN = 256
            Else
                LN = DXPQueue(RdPointer).Length
            End If
            For I = 0 To LN - 1
                TxBuffer(3 + I) = DXPQueue(RdPointer).Data(I)
            Next
            TxBuffer(LN + 3) = DXPTxChecksum(LN + 2)
            clsDriver.TX(LN + 4)
            Return LN + 4
        Else
            Return 0
        End If
    End Function

    ' TxFXPMessage
    Function TxFXP() As Integer
        Dim I, LN As Integer
        If (IsDFCP = True) Or (IsDFWEB = True) Or (IsDFH = True) Or (IsWEBCON = True) Then
            TxBuffer(0) = DXPQueue(RdPointer).Address

            TxBuffer(1) = DXPQueue(RdPointer).Code

            TxBuffer(2) = DXPQueue(RdPointer).Length
            ' Same layout as TxDXPP but with a two-byte checksum, high byte first. Length 4 sends
            ' 9 bytes, and Length 0 (256) sends 261, which still fits TxBuffer.
            If (DXPQueue(RdPointer).Length = 0) Then
                LN = 256
            Else
                LN = DXPQueue(RdPointer).Length
            End If
            For I = 0 To LN - 1
                TxBuffer(3 + I) = DXPQueue(RdPointer).Data(I)
            Next
            TxBuffer(LN + 3) = (FXPTxChecksum(LN + 2) \ &H100) And &HFF
            TxBuffer(LN + 4) = FXPTxChecksum(LN + 2) And &HFF
            clsDriver.TX(LN + 5)
            Return LN + 5
        Else
            Return 0
        End If
    End Function

End Module
