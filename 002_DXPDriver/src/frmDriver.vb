Option Explicit On

Imports System.IO.Ports
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Connection dialog of the driver. The one Shared instance (clsDriver.frmDRV) also owns the link to
''' the interface: the serial port, the TCP client, the HTTPS request, and the timers that pump the
''' message queue and end each exchange.
''' </summary>
Public Class frmDriver
    ''' <summary>
    ''' Index 0 of cmbPort is the "---" entry, meaning no port.
    ''' </summary>
    Private Const PORT_NONE As Integer = 0

    ''' <summary>
    ''' Socket to the interface while IP is enabled (not for DFH/WEBCON); Nothing otherwise.
    ''' </summary>
    Public IPTcpClient As TcpClient
    ''' <summary>
    ''' Built by clsDriver.TX for DFH/WEBCON; sent on the next receive poll, then set to Nothing.
    ''' </summary>
    Public oRequest As HttpWebRequest

    ''' <summary>
    ''' True once DXPQueue(RdPointer) has been handed to its Tx routine; the next tick retires it.
    ''' </summary>
    Private InFlight As Boolean
    ''' <summary>
    ''' True while WaitRx waits, so the timer does not retire or send behind the caller's back.
    ''' </summary>
    Private Waiting As Boolean
    ''' <summary>
    ''' Host:port of the IP link and whether it is HTTPS (DFH/WEBCON), to reopen it when they change.
    ''' </summary>
    Private IPLink As String = ""
    Private IPWeb As Boolean

#Region "Queue and exchange"
    ''' <summary>
    ''' One step of the queue per call. While a reply is due it only polls for it. Once the reply
    ''' is in (or timed out, or nothing was sent), the next call retires the message; a later call
    ''' sends the next queued one. An idle call leaves DataReady, RxBuffer and RxLen as they are,
    ''' so Process, Ack and RxData still read the last reply.
    ''' </summary>
    Public Sub tmrDXP_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrDXP.Tick
        If e IsNot Nothing And Waiting Then Exit Sub
        If WaitForAnswer Then
            PollRx()
            Exit Sub
        End If
        If InFlight Then
            InFlight = False
            AnswerReady = False
            ' QWhois forces the DXP data offset; the interface's own offset comes back here.
            If DXPQueue(RdPointer).Code = DXP_INQUIRE Then RestoreDXPData()
            RdPointer += 1
            If RdPointer > Q_LEN Then RdPointer = 0
            Exit Sub
        End If
        If RdPointer = WrPointer Then Exit Sub

        clsDriver.FlushRxBuffer()
        DataReady = False
        InFlight = True
        ' Whether a frame went out is told by WaitForAnswer, not by the return values: TxSpy
        ' returns 0 after sending, the others return 0 when the interface has no such frame.
        Select Case DXPQueue(RdPointer).Code
            Case DXP_INQUIRE
                TxWhois()
            Case DXP_TXWOACK, DXPP_TXWOACK
                TxWoACK()
            Case DXP_TXWACK, DXPP_TXWACK
                TxWACK()
            Case DXP_BUSSPY
                TxSpy()
            Case DXP_TXWRFLASH, DXPP_TXWRFLASH
                TxWRFlash()
            Case DXP_TXBOOTDFRS
                TxBoot()
            Case DXPP_BOOT, DXPP_RDMEM, DXPP_WRMEM, DXPP_RESET
                TxDXPP()
            Case FXP_HSYCO, FXP_SETVIRTUAL, FXP_RAMWRITE, FXP_RAMREAD
                TxFXP()
        End Select
    End Sub

    ''' <summary>
    ''' Waits, keeping the window alive, until the pending exchange ends. tmrTimeout ends it at
    ''' the interface timeout; the loop's own deadline is only a safety net.
    ''' </summary>
    Public Sub WaitRx()
        Dim t0 As Integer = TickCount()
        Dim Nested As Boolean = Waiting

        Waiting = True
        Do While WaitForAnswer
            Application.DoEvents()
            PollRx()
            If WaitForAnswer And TickCount() - t0 > tmrTimeout.Interval + 1000 Then EndOfExchange(False)
            Threading.Thread.Sleep(1)
        Loop
        Waiting = Nested
    End Sub

    ''' <summary>
    ''' Moves what has arrived into RxBuffer and ends the exchange once the frame is complete.
    ''' Serial data is polled: under Mono the DataReceived event is never raised.
    ''' </summary>
    Private Sub PollRx()
        Dim n As Integer

        If Not WaitForAnswer Then Exit Sub
        Try
            If chkIP.Checked Then
                If optDFH.Checked Or optWEBCON.Checked Then
                    If oRequest IsNot Nothing Then WebRx()
                    Exit Sub
                End If
                If IPTcpClient Is Nothing Then Exit Sub
                n = IPTcpClient.Available
                If n > 0 Then n = IPTcpClient.GetStream().Read(RxBuffer, RxLen, Math.Min(n, UBound(RxBuffer) + 1 - RxLen))
            Else
                If Not spCOM.IsOpen Then Exit Sub
                n = spCOM.BytesToRead
                If n > 0 Then n = spCOM.Read(RxBuffer, RxLen, Math.Min(n, UBound(RxBuffer) + 1 - RxLen))
            End If
        Catch
            n = 0
        End Try
        If n > 0 Then
            RxLen += n
            DataReady = True
            If RxLen >= FrameLength() Or RxLen > UBound(RxBuffer) Then EndOfExchange(True)
        End If
    End Sub

    ''' <summary>
    ''' Length of the frame being received, from its first bytes: FXP frames (DFH/WEBCON) carry
    ''' length + 5 bytes, &amp;H55 DXP frames 7, DXPP frames length + 4 (length 0 = 256).
    ''' </summary>
    Private Function FrameLength() As Integer
        Dim l As Integer

        If RxLen >= 2 And RxBuffer(0) = DXP_HEADER And RxBuffer(1) >= DXP_INQUIRE And RxBuffer(1) <= DXP_TXBOOTDFRS Then Return 7
        If RxLen < 3 Then Return 3
        l = RxBuffer(2)
        If l = 0 Then l = 256
        If IsDFH Or IsWEBCON Then Return l + 5
        Return l + 4
    End Function

    ''' <summary>
    ''' Sends the HTTPS request of DFH/WEBCON and takes its reply: the body is the reply frame in
    ''' Base64 (raw bytes are taken as they are).
    ''' </summary>
    Private Sub WebRx()
        Dim r As HttpWebResponse
        Dim ms As New IO.MemoryStream
        Dim b() As Byte = Nothing

        tmrIPRx.Stop()
        Try
            oRequest.Timeout = Timeout
            oRequest.ServerCertificateValidationCallback = AddressOf AcceptDevice
            r = CType(oRequest.GetResponse(), HttpWebResponse)
            r.GetResponseStream().CopyTo(ms)
            r.Close()
            b = ms.ToArray()
            Try
                b = Convert.FromBase64String(System.Text.Encoding.ASCII.GetString(b).Trim())
            Catch
            End Try
        Catch
            b = Nothing
        End Try
        oRequest = Nothing
        If b Is Nothing OrElse b.Length = 0 Then
            WebconOnLine = False
            EndOfExchange(False)
        Else
            RxLen = Math.Min(b.Length, UBound(RxBuffer) + 1)
            Array.Copy(b, RxBuffer, RxLen)
            WebconOnLine = True
            EndOfExchange(True)
        End If
    End Sub

    ''' <summary>
    ''' The interface serves HTTPS with its own self-signed certificate.
    ''' </summary>
    Private Function AcceptDevice(ByVal sender As Object, ByVal cert As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal errors As System.Net.Security.SslPolicyErrors) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Ends the pending exchange: with the reply in RxBuffer, or without one (no acknowledge from
    ''' the interface). WaitForAnswer is cleared last.
    ''' </summary>
    Private Sub EndOfExchange(ByVal Received As Boolean)
        tmrTimeout.Stop()
        tmrIPRx.Stop()
        If Received Then
            AnswerReady = True
            DataReady = True
            OnLine = True
            If Logging Then clsDriver.WriteLog("RX: ")
        Else
            DataReady = False
            OnLine = False
            AckErrorMessage = LMsg(LMsgNum.LMSG_NOACKFROMINTERFACE)
            If Logging Then clsDriver.WriteLog("RX: TIMEOUT")
        End If
        WaitForAnswer = False
    End Sub

    Private Sub tmrTimeout_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTimeout.Tick
        tmrTimeout.Stop()
        If Not WaitForAnswer Then Exit Sub
        PollRx()
        If WaitForAnswer Then EndOfExchange(False)
    End Sub

    Private Sub tmrIPRx_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrIPRx.Tick
        If Not WaitForAnswer Then
            tmrIPRx.Stop()
            Exit Sub
        End If
        PollRx()
    End Sub

    ''' <summary>
    ''' DXPData as the interface type sets it (QWhois leaves it at the DXP offset).
    ''' </summary>
    Private Sub RestoreDXPData()
        If IsDFTS Or IsDFCP Or IsDFPRO Or IsDFWEB Then
            DXPData = DXPP_DATA
        Else
            DXPData = DXP_DATA
        End If
    End Sub
#End Region

#Region "Ports"
    ''' <summary>
    ''' Once at start: baud list, serial framing 8N1, port list and the fields.
    ''' </summary>
    Public Sub InitForm()
        cmbBaud.Items.Clear()
        cmbBaud.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200"})
        cmbBaud.SelectedIndex = 0
        With spCOM
            .DataBits = 8
            .Parity = Parity.None
            .StopBits = StopBits.One
            .Handshake = Handshake.None
        End With
        SetCmbBaud()
        UpdateCOM()
        txtTimeout.Text = Format(Timeout, "")
        txtAddress.Text = Format(SlaveAddress, "")
        txtIPPort.Text = Format(IPPort, "")
        tmrDXP.Enabled = False
        btnAuto.Text = LMsg(LMsgNum.LMSG_AUTO)
        lblStatus.Text = ""
        ShowFields()
    End Sub

    ''' <summary>
    ''' Refills cmbPort with "---" and the serial ports present (COM1..COM255 in order, then any
    ''' other names, e.g. /dev/ttyS0). The open port stays open and selected; if it is gone it is
    ''' closed.
    ''' </summary>
    Public Sub UpdateCOM()
        Dim Names() As String = {}
        Dim sp As String
        Dim i As Integer

        Try
            Names = SerialPort.GetPortNames()
        Catch
        End Try
        cmbPort.Items.Clear()
        cmbPort.Items.Add("---")
        cmbPort.SelectedIndex = PORT_NONE
        For i = 1 To 255
            If Array.IndexOf(Names, "COM" & i.ToString) >= 0 Then cmbPort.Items.Add("COM" & i.ToString)
        Next
        For Each sp In Names
            If Not cmbPort.Items.Contains(sp) Then cmbPort.Items.Add(sp)
        Next

        If spCOM.IsOpen Then
            i = cmbPort.Items.IndexOf(spCOM.PortName)
            If i > PORT_NONE Then
                cmbPort.SelectedIndex = i
            Else
                CloseCOM()
                If Not chkIP.Checked Then
                    PortNumber = COM_NONE
                    OnLine = False
                    tmrDXP.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the selected baud rate; BaudRateTimeout is the time of the longest frame (261 bytes
    ''' of 10 bits), added to the reply deadline.
    ''' </summary>
    Public Sub SetCmbBaud()
        Try
            spCOM.BaudRate = CInt(Val(cmbBaud.SelectedItem.ToString))
            BaudRateTimeout = 2610000 \ spCOM.BaudRate
            tmrTimeout.Interval = Timeout + BaudRateTimeout
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected port ("---" closes it). PortNumber is n for "COMn", else the list index
    ''' (as /dev/ttyS0 under Mono). A port that does not open sets the list back to "---".
    ''' </summary>
    Public Sub SetCmbPort()
        CloseCOM()
        If cmbPort.SelectedIndex > PORT_NONE Then
            Try
                spCOM.PortName = cmbPort.SelectedItem.ToString
                spCOM.Open()
            Catch
                cmbPort.SelectedIndex = PORT_NONE
            End Try
        End If
        If chkIP.Checked Then Exit Sub

        If spCOM.IsOpen Then
            If LeftStr(spCOM.PortName, 3) = "COM" Then
                PortNumber = CInt(Val(MidStr(spCOM.PortName, 4)))
            Else
                PortNumber = cmbPort.SelectedIndex
            End If
            tmrDXP.Enabled = True
        Else
            PortNumber = COM_NONE
            OnLine = False
            tmrDXP.Enabled = False
        End If
        PortName = "---"
    End Sub

    ''' <summary>
    ''' Searches the ports and baud rates for an interface that answers the whois. btnAuto (text
    ''' LMsg 3 meanwhile) cancels. If none answers, the previous port and baud rate are set back.
    ''' </summary>
    Public Sub FindComm()
        Dim PrevPort As Integer = Math.Max(cmbPort.SelectedIndex, PORT_NONE)
        Dim PrevBaud As Integer = cmbBaud.SelectedIndex
        Dim Found As Boolean = False
        Dim p As Integer
        Dim b As Integer

        SearchingCom = True
        btnAuto.Text = LMsg(LMsgNum.LMSG_CANCEL)
        lblStatus.Text = LMsg(LMsgNum.LMSG_SEARCHING)
        If Not chkIP.Checked Then
            For p = 1 To cmbPort.Items.Count - 1
                For b = cmbBaud.Items.Count - 1 To 0 Step -1
                    If Not SearchingCom Then Exit For
                    cmbBaud.SelectedIndex = b
                    SetCmbBaud()
                    cmbPort.SelectedIndex = p
                    SetCmbPort()
                    If spCOM.IsOpen Then
                        clsDriver.DXPWhois()
                        If DataReady AndAlso GetAck() Then
                            Found = True
                            Exit For
                        End If
                    End If
                Next
                If Found Or Not SearchingCom Then Exit For
            Next
            If Not Found Then
                cmbBaud.SelectedIndex = PrevBaud
                SetCmbBaud()
                cmbPort.SelectedIndex = PrevPort
                SetCmbPort()
            End If
        End If
        RestoreDXPData()
        SearchingCom = False
        btnAuto.Text = LMsg(LMsgNum.LMSG_AUTO)
        lblStatus.Text = ""
    End Sub

    ''' <summary>
    ''' Closes the serial port and the IP link and stops the queue.
    ''' </summary>
    Public Sub ClosePort()
        CloseCOM()
        CloseIP()
        tmrDXP.Enabled = False
        tmrTimeout.Stop()
        tmrIPRx.Stop()
        InFlight = False
        WaitForAnswer = False
        OnLine = False
        WebconOnLine = False
        PortNumber = COM_NONE
        PortName = "---"
    End Sub

    Private Sub CloseCOM()
        If spCOM.IsOpen Then
            Try
                spCOM.Close()
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the IP link: for DFH/WEBCON nothing to open (each exchange is one HTTPS request),
    ''' else a TCP connection to the IP address (or the host name, "host[:port]") within Timeout.
    ''' With OnlyIfChanged an open link to the same place is kept.
    ''' </summary>
    Private Sub OpenIP(Optional ByVal OnlyIfChanged As Boolean = False)
        Dim Host As String
        Dim Port As Integer
        Dim Web As Boolean = optDFH.Checked Or optWEBCON.Checked
        Dim ar As IAsyncResult

        ApplyFields()
        Host = IPAddress
        Port = IPPort
        If chkServerName.Checked And txtServerName.Text <> "" Then
            If InStr(txtServerName.Text, ":") <> 0 Then
                Host = LeftStr(txtServerName.Text, InStr(txtServerName.Text, ":") - 1)
                Port = CInt(Val(MidStr(txtServerName.Text, InStr(txtServerName.Text, ":") + 1)))
            Else
                Host = txtServerName.Text
            End If
        End If
        If OnlyIfChanged And IPLink = Host & ":" & Port And IPWeb = Web And (Web Or clsDriver.IPStatus) Then Exit Sub

        CloseIP()
        CloseCOM()
        cmbPort.SelectedIndex = PORT_NONE
        PortNumber = COM_IP
        PortName = IPAddress
        IPLink = Host & ":" & Port
        IPWeb = Web
        If Web Then
            tmrDXP.Enabled = True
            Exit Sub
        End If

        lblStatus.Text = LMsg(LMsgNum.LMSG_CONNECTINGTOHOST) & " " & Host
        lblStatus.Refresh()
        Try
            IPTcpClient = New TcpClient
            IPTcpClient.NoDelay = True
            ar = IPTcpClient.BeginConnect(Host, Port, Nothing, Nothing)
            If ar.AsyncWaitHandle.WaitOne(Timeout) Then IPTcpClient.EndConnect(ar)
        Catch
        End Try
        lblStatus.Text = ""
        If IPTcpClient.Connected Then
            tmrDXP.Enabled = True
        Else
            CloseIP()
            tmrDXP.Enabled = False
        End If
    End Sub

    Private Sub CloseIP()
        tmrIPRx.Stop()
        oRequest = Nothing
        If IPTcpClient IsNot Nothing Then
            Try
                IPTcpClient.Close()
            Catch
            End Try
            IPTcpClient = Nothing
        End If
        WebconOnLine = False
        IPLink = ""
    End Sub

    ''' <summary>
    ''' Writes the typed fields back to the driver's settings (read by RemoteIP, RemotePort,
    ''' ComTimeout, InterfaceAddress).
    ''' </summary>
    Private Sub ApplyFields()
        IPAddress = txtIP0.Text & "." & txtIP1.Text & "." & txtIP2.Text & "." & txtIP3.Text
        IPPort = CInt(Val(txtIPPort.Text))
        If Val(txtTimeout.Text) > 0 Then
            Timeout = CInt(Val(txtTimeout.Text))
            tmrTimeout.Interval = Timeout + BaudRateTimeout
        End If
        SlaveAddress = CByte(CInt(Val(txtAddress.Text)) And &HFF)
    End Sub

    ''' <summary>
    ''' Serial fields while IP is off; host name or IP address as chosen (typed before IP is
    ''' turned on, which connects); password and IO server only for the HTTPS interfaces.
    ''' </summary>
    Private Sub ShowFields()
        Dim Web As Boolean = optDFH.Checked Or optWEBCON.Checked

        grpSerial.Enabled = Not chkIP.Checked
        txtIP0.Enabled = Not chkServerName.Checked
        txtIP1.Enabled = txtIP0.Enabled
        txtIP2.Enabled = txtIP0.Enabled
        txtIP3.Enabled = txtIP0.Enabled
        txtIPPort.Enabled = txtIP0.Enabled
        txtServerName.Enabled = chkServerName.Checked
        mtbPassword.Enabled = Web
        txtIOServer.Enabled = Web
    End Sub
#End Region

#Region "Events"
    Private Sub optDF_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDFRS.CheckedChanged, optDFUSB.CheckedChanged, optDFAPP.CheckedChanged, optDFTS.CheckedChanged, optDFCP.CheckedChanged, optDFPRO.CheckedChanged, optDFWEB.CheckedChanged, optDFH.CheckedChanged, optWEBCON.CheckedChanged
        Dim o As RadioButton = CType(sender, RadioButton)

        If Not o.Checked Then Exit Sub
        ' The button name after "opt" is the interface name (the text may be translated).
        clsDriver.DFInterface = MidStr(o.Name, 4)
        ' Going between the socket and the HTTPS interfaces changes the link.
        If chkIP.Checked Then OpenIP(True)
        ShowFields()
    End Sub

    Private Sub chkIP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIP.CheckedChanged
        If chkIP.Checked Then
            OpenIP()
        Else
            CloseIP()
            PortNumber = COM_NONE
            PortName = "---"
            OnLine = False
            tmrDXP.Enabled = False
        End If
        ShowFields()
    End Sub

    Private Sub chkServerName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkServerName.CheckedChanged
        ShowFields()
    End Sub

    Private Sub cmbPort_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPort.SelectionChangeCommitted
        SetCmbPort()
    End Sub

    Private Sub cmbBaud_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBaud.SelectionChangeCommitted
        SetCmbBaud()
    End Sub

    Private Sub btnAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuto.Click
        If SearchingCom Then
            SearchingCom = False
        Else
            FindComm()
        End If
    End Sub

    Private Sub txtNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIP0.KeyPress, txtIP1.KeyPress, txtIP2.KeyPress, txtIP3.KeyPress, txtIPPort.KeyPress, txtTimeout.KeyPress, txtAddress.KeyPress
        If Not InputDigit(Asc(e.KeyChar)) Then e.Handled = True
    End Sub

    Private Sub txtField_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP0.Validated, txtIP1.Validated, txtIP2.Validated, txtIP3.Validated, txtIPPort.Validated, txtTimeout.Validated, txtAddress.Validated
        ApplyFields()
    End Sub

    ''' <summary>
    ''' Keeps the settings; reconnects when IP is on and the link is down or its address changed.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ApplyFields()
        If chkIP.Checked Then OpenIP(True)
        If Modal Then DialogResult = DialogResult.OK Else Hide()
    End Sub

    ''' <summary>
    ''' Changes take effect as they are made, so Cancel only closes the window.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If Modal Then DialogResult = DialogResult.Cancel Else Hide()
    End Sub

    ''' <summary>
    ''' The form is the one Shared instance owning the port, the socket and the timers: closing a
    ''' modeless window only hides it.
    ''' </summary>
    Private Sub frmDriver_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing And Not Modal Then
            e.Cancel = True
            Hide()
        End If
    End Sub
#End Region
End Class
