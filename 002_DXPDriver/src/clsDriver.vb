''' <summary>
''' Routes all control of one driver form (frmDRV) and one logger form (frmLOG) through shared
''' members, so every caller sees the same controls, timers and module-level state. TX sends the
''' first n bytes of TxBuffer in one of three ways, chosen by form checkboxes and options: over a
''' TCP client, as Base64 in the query of an HTTPS request, or over the serial port. The properties
''' mirror shared values such as IPAddress, IPPort, Timeout, SlaveAddress and DXPData into form
''' controls. Most command methods run in the same order: frmDRV.WaitRx, then a Q-prefixed helper
''' with the arguments, then SendAndReceive. The flags WaitForAnswer, DataReady, RxLen and OnLine
''' carry the state of an exchange from TX to the Busy, DataAvailable, RxLength and ComOnLine
''' properties.
''' </summary>
Public Class clsDriver
  ''' <summary>
  ''' The form is created when the class is first used; its controls double as the driver's
  ''' configuration store, so the properties below read and write them directly.
  ''' </summary>
  Public Shared WithEvents frmDRV As New frmDriver
  Public Shared frmLOG As New frmLogger
  Public Shared Sub WriteLog(ByVal s As String)
    frmLOG.WriteLog(s)
  End Sub
  ''' <summary>
  ''' n is the number of leading TxBuffer bytes to send. The receive state is reset first, and the
  ''' timeout timer is stopped, so an interval started by an earlier send cannot expire during this
  ''' one.
  ''' </summary>
  Public Shared Sub TX(ByVal n As Integer)
    Dim l As Integer
    Dim b() As Byte
    Dim e As Exception
    Dim HostURI As String
    Dim s As String

    TxLen = n
    RxLen = 0
    WaitForAnswer = True
    DataReady = False
    frmDRV.tmrTimeout.Stop()

    If frmDRV.chkIP.Checked Then
      ' Only the first TxLen bytes are copied because TxBuffer can be longer than the message;
      ' with n = 0 the array is empty.
      ReDim b(0 To TxLen - 1)
      For l = 0 To TxLen - 1
        b(l) = TxBuffer(l)
      Next
      ' With the DFH and WEBCON options the bytes go out as an HTTPS request; every other
      ' interface writes them raw to the TCP client.
      If Not (frmDRV.optDFH.Checked Or frmDRV.optWEBCON.Checked) Then
        If IPStatus Then
          ' Write errors are swallowed: WaitForAnswer stays True and the timeout timer is already
          ' enabled.
          Try
            frmDRV.tmrTimeout.Enabled = True
            frmDRV.tmrIPRx.Start()
            frmDRV.tmrIPRx.Enabled = True
            frmDRV.IPTcpClient.GetStream().Write(b, 0, b.Length)
          Catch e
          End Try
          If Logging Then WriteLog("TX: ")
        Else
          ' With no connection nothing is sent, and Busy and ComOnLine read False right away.
          WaitForAnswer = False
          OnLine = False
        End If
        WebconOnLine = False
      Else
        ' On the HTTPS path tmrIPRx starts but tmrTimeout, stopped above, is not re-enabled.
        frmDRV.tmrIPRx.Start()
        frmDRV.tmrIPRx.Enabled = True

        ' The Base64 text becomes the third '&'-separated query field after the password and the
        ' IO server text; the bytes 01 02 03, for example, encode as "AQID".
        TxBuffer64 = Convert.ToBase64String(b, 0, b.Length)
        If frmDRV.chkServerName.Checked Then
          ' InStr returns 0 when there is no colon, and 0 equals Nothing for an Integer, so this
          ' branch runs only when a colon is present. For "host:8443" the colon is at 5, so
          ' LeftStr gets 4 and RightStr gets 9 - 5 = 4.
          If InStr(frmDRV.txtServerName.Text, ":") <> Nothing Then
            HostName = LeftStr(frmDRV.txtServerName.Text, InStr(frmDRV.txtServerName.Text, ":") - 1)
            HostPort = CInt(Val(RightStr(frmDRV.txtServerName.Text, Len(frmDRV.txtServerName.Text) - InStr(frmDRV.txtServerName.Text, ":"))))
          Else
            HostName = frmDRV.txtServerName.Text
            ' With no port given, the standard HTTPS port is used.
            HostPort = 443
          End If
          HostURI = "https://" & HostName & ":" & HostPort & BaseURIType & "?" & frmDRV.mtbPassword.Text & "&" & frmDRV.txtIOServer.Text & "&" & TxBuffer64
          ' TX only builds the request and stores it in frmDRV.oRequest; it sends nothing itself
          ' here.
          frmDRV.oRequest = CType(System.Net.WebRequest.Create(HostURI), System.Net.HttpWebRequest)
        Else
          ' Without a server name the request goes to the shared IPAddress and IPPort, as set
          ' through RemoteIP and RemotePort.
          s = "https://" & IPAddress & ":" & IPPort & BaseURIType & "?" & frmDRV.mtbPassword.Text & "&" & frmDRV.txtIOServer.Text & "&" & TxBuffer64
          frmDRV.oRequest = CType(System.Net.WebRequest.Create(s), System.Net.HttpWebRequest)
        End If
        If Logging Then frmLOG.WriteLog("TX: ")
      End If
    Else
      If frmDRV.spCOM.IsOpen Then
        Try
          frmDRV.tmrTimeout.Enabled = True
          ' Pending input is discarded before writing, so earlier leftover bytes are not read as
          ' part of this reply.
          frmDRV.spCOM.DiscardInBuffer()
          frmDRV.spCOM.Write(TxBuffer, 0, n)
        Catch e
        End Try
        If Logging Then WriteLog("TX: ")
      Else
        If Logging Then WriteLog("TX: COM CLOSED")
        ' A closed port clears the waiting and online flags, just as a lost TCP connection does.
        WaitForAnswer = False
        OnLine = False
        WebconOnLine = False
      End If
    End If

    Exit Sub
  End Sub
#Region "Debugging"
  ''' <summary>
  ''' Calls the form's tick handler directly with tmrDXP as the sender, waits through WaitRx, then
  ''' ticks again. Every command method below calls this after its helper.
  ''' </summary>
  Public Shared Function SendAndReceive() As Boolean
    frmDRV.tmrDXP_Tick(frmDRV.tmrDXP, Nothing)
    frmDRV.WaitRx()
    frmDRV.tmrDXP_Tick(frmDRV.tmrDXP, Nothing)
  End Function

#End Region
#Region "Properties and Methods"
  Public Shared ReadOnly Property Version() As String
    Get
      Dim CurrentAssembly As System.Reflection.Assembly
      Dim CurrentName As system.Reflection.AssemblyName
      ' Loads the assembly by its name "DXPDriver" and returns its AssemblyName version as text.
      CurrentAssembly = System.Reflection.Assembly.Load("DXPDriver")
      currentname = currentassembly.getname
      Return (currentname.version).tostring
    End Get
  End Property
  Public Shared Property Port() As String
    Get
      Return PortName
    End Get
    Set(ByVal value As String)
      PortName = value
    End Set
  End Property
  Public Shared ReadOnly Property PortOpen() As Boolean
    Get
      ' Reflects only whether PortNumber is nonzero; spCOM.IsOpen is not queried.
      If PortNumber <> 0 Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property
  Public Shared ReadOnly Property Busy() As Boolean
    Get
      Return WaitForAnswer
    End Get
  End Property

  Public Shared ReadOnly Property DataAvailable() As Boolean
    Get
      Return DataReady
    End Get
  End Property

  Public Shared ReadOnly Property Ack(Optional ByVal m As Boolean = False) As Boolean
    Get
      Return GetAck(m)
    End Get
  End Property

  Public Shared ReadOnly Property AckErrorDescription() As String
    Get
      Return AckErrorMessage
    End Get
  End Property

  ''' <summary>
  ''' n counts from DXPData, which DFInterface sets to 2 or 3. With DFTS, RxData(0) is RxBuffer(3).
  ''' An n past the array end raises IndexOutOfRangeException.
  ''' </summary>
  Public Shared ReadOnly Property RxData(ByVal n As Integer) As Byte
    Get
      Return RxBuffer(DXPData + n)
    End Get
  End Property

  Public Shared ReadOnly Property RxMessage() As Byte()
    Get
      ' Returns the shared array itself, not a copy, so changes made by the caller reach the
      ' driver's buffer. Only the first RxLength bytes apply to the last exchange.
      Return RxBuffer
    End Get
  End Property

  Public Shared ReadOnly Property RxLength() As Integer
    Get
      Return RxLen
    End Get
  End Property

  Public Shared ReadOnly Property SerialInterface() As Byte
    Get
      ' The flags are tested in a fixed order and the first True one wins. DFCP and WEBCON both
      ' give &H7F, and no flag at all gives 0. SetRetry branches on these codes.
      If IsDFRS Then
        Return &H1F
      ElseIf IsDFUSB Then
        Return &HEF
      ElseIf IsDFAPP Then
        Return &HF0
      ElseIf IsDFTS Then
        Return &H2F
      ElseIf IsDFCP Then
        Return &H7F
      ElseIf IsDFPRO Then
        Return &H8F
      ElseIf IsDFWEB Then
        Return &HDF
      ElseIf IsDFH Then
        Return &HE0
      ElseIf IsWEBCON Then
        Return &H7F
      Else
        Return 0
      End If
    End Get
  End Property

  Public Shared ReadOnly Property IPStatus() As Boolean
    Get
      ' For DFH and WEBCON there is no socket, so the status is the WebconOnLine flag instead of
      ' TcpClient.Connected.
      If Not (frmDRV.optDFH.Checked Or frmDRV.optWEBCON.Checked) Then
        If frmDRV.IPTcpClient IsNot Nothing Then
          Return frmDRV.IPTcpClient.Connected
        Else
          Return False
        End If
      Else
        Return WebconOnLine
      End If
    End Get
  End Property

  Public Shared ReadOnly Property WebconStatus() As Boolean
    Get
      Return WebconOnLine
    End Get
  End Property

  Public Shared ReadOnly Property QueueEmpty() As Boolean
    Get
      ' Equal read and write pointers mean empty.
      If RdPointer = WrPointer Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  Public Shared Property Enabled() As Boolean
    Get
      ' Enabling or disabling tmrDXP starts or stops the driver's periodic tick.
      Return frmDRV.tmrDXP.Enabled
    End Get
    Set(ByVal Value As Boolean)
      frmDRV.tmrDXP.Enabled = Value
    End Set
  End Property

  Public Shared Property Locked() As IntPtr
    Get
      Return LockingHandle
    End Get
    Set(ByVal Value As IntPtr)
      LockingHandle = Value
    End Set
  End Property

  Public Shared Property RemoteIPEnabled() As Boolean
    Get
      Return frmDRV.chkIP.Checked
    End Get
    Set(ByVal Value As Boolean)
      If Value Then
        frmDRV.chkIP.CheckState = CheckState.Checked
      Else
        frmDRV.chkIP.CheckState = CheckState.Unchecked
      End If
    End Set
  End Property

  Public Shared Property RemoteDNSEnabled() As Boolean
    Get
      Return frmDRV.chkServerName.Checked
    End Get
    Set(ByVal Value As Boolean)
      If Value Then
        frmDRV.chkServerName.CheckState = CheckState.Checked
      Else
        frmDRV.chkServerName.CheckState = CheckState.Unchecked
      End If
    End Set
  End Property

  Public Shared Property RemoteIP() As String
    Get
      Return IPAddress
    End Get
    Set(ByVal value As String)
      Dim n0 As Integer
      Dim n1 As Integer

      ' IPAddress is stored as given, and each dot-separated part is then copied into its box. For
      ' "aa.b.ccc.dd", MidStr is called with start and length 1,2 / 4,1 / 6,3 / 10,2. With no dot,
      ' or a leading dot, n0 is not above 1 and no box changes. With fewer than three dots the
      ' later boxes keep their old text.
      IPAddress = value
      n0 = InStr(IPAddress, ".")
      If n0 > 1 Then
        frmDRV.txtIP0.Text = MidStr(IPAddress, 1, n0 - 1)
        n1 = InStr(n0 + 1, IPAddress, ".")
        If n1 > 1 Then
          frmDRV.txtIP1.Text = MidStr(IPAddress, n0 + 1, n1 - n0 - 1)
          n0 = n1
          n1 = InStr(n0 + 1, IPAddress, ".")
          If n1 > 1 Then
            frmDRV.txtIP2.Text = MidStr(IPAddress, n0 + 1, n1 - n0 - 1)
            n0 = n1
            ' The last part runs to the end of the string, so n1 is set past the last character
            ' and the test below always passes.
            n1 = Len(IPAddress) + 1
            If n1 > 1 Then
              frmDRV.txtIP3.Text = MidStr(IPAddress, n0 + 1, n1 - n0 - 1)
            End If
          End If
        End If
      End If
    End Set
  End Property

  Public Shared Property RemoteHost() As String
    Get
      Return frmDRV.txtServerName.Text
    End Get
    Set(ByVal value As String)
      frmDRV.txtServerName.Text = value
    End Set
  End Property

  Public Shared Property RemotePort() As Integer
    Get
      Return IPPort
    End Get
    Set(ByVal value As Integer)
      IPPort = value
      ' Format with an empty pattern gives the plain number text for the box.
      frmDRV.txtIPPort.Text = Format(IPPort, "")
    End Set
  End Property
  Public Shared Property RemoteProtocol() As String
    Get
      ' Only TCP is supported: the getter is fixed, and the setter ignores value.
      Return "TCP"
    End Get
    Set(ByVal value As String)
      IPProtocol = "TCP"
    End Set
  End Property

  Public Shared Property RemoteIOServer() As String
    Get
      Return frmDRV.txtIOServer.Text
    End Get
    Set(ByVal value As String)
      frmDRV.txtIOServer.Text = value
    End Set
  End Property

  Public Shared Property DFInterface() As String
    Get
      ' No flag set reports "DFRS", while SerialInterface reports 0 in the same state.
      If IsDFRS Then
        Return "DFRS"
      ElseIf IsDFUSB Then
        Return "DFUSB"
      ElseIf IsDFAPP Then
        Return "DFAPP"
      ElseIf IsDFTS Then
        Return "DFTS"
      ElseIf IsDFCP Then
        Return "DFCP"
      ElseIf IsDFPRO Then
        Return "DFPRO"
      ElseIf IsDFWEB Then
        Return "DFWEB"
      ElseIf IsDFH Then
        Return "DFH"
      ElseIf IsWEBCON Then
        Return "WEBCON"
      Else
        Return "DFRS"
      End If
    End Get
    Set(ByVal value As String)
      ' All flags are cleared first, so at most one is True after the select.
      IsDFRS = False
      IsDFUSB = False
      IsDFAPP = False
      IsDFTS = False
      IsDFCP = False
      IsDFPRO = False
      IsDFWEB = False
      IsDFH = False
      IsWEBCON = False
      ' Only the first three characters are compared, so "DFRS" and "DFR" both match, and "WEBCON"
      ' matches "WEB". An unknown name leaves every flag False, unchecks every option and sets
      ' DXPData to 2.
      Select Case LeftStr(value, 3)
        Case "DFR"
          frmDRV.optDFRS.Checked = True
          IsDFRS = True
          DXPData = 2
        Case "DFU"
          frmDRV.optDFUSB.Checked = True
          IsDFUSB = True
          DXPData = 2
        Case "DFA"
          frmDRV.optDFAPP.Checked = True
          IsDFAPP = True
          DXPData = 2
        Case "DFT"
          frmDRV.optDFTS.Checked = True
          IsDFTS = True
          DXPData = 3
        Case "DFC"
          frmDRV.optDFCP.Checked = True
          IsDFCP = True
          DXPData = 3
        Case "DFP"
          frmDRV.optDFPRO.Checked = True
          IsDFPRO = True
          DXPData = 3
        Case "DFW"
          frmDRV.optDFWEB.Checked = True
          IsDFWEB = True
          DXPData = 3
        Case "DFH"
          frmDRV.optDFH.Checked = True
          IsDFH = True
          DXPData = 2
        Case "WEB"
          frmDRV.optWEBCON.Checked = True
          IsWEBCON = True
          DXPData = 2
        Case Else
          frmDRV.optDFRS.Checked = False
          frmDRV.optDFUSB.Checked = False
          frmDRV.optDFTS.Checked = False
          frmDRV.optDFCP.Checked = False
          frmDRV.optDFPRO.Checked = False
          frmDRV.optDFWEB.Checked = False
          frmDRV.optDFH.Checked = False
          frmDRV.optWEBCON.Checked = False
          frmDRV.optDFAPP.Checked = False
          DXPData = 2
      End Select
    End Set
  End Property

  Public Shared Property ComSettings() As String
    Get
      ' Reports "port:baud" (for example "COM3:9600") only in serial mode with a nonzero
      ' PortNumber. It is empty otherwise, or when reading spCOM throws.
      If Not frmDRV.chkIP.Checked And PortNumber <> 0 Then
        Try
          Return frmDRV.spCOM.PortName & ":" & CStr(Format(frmDRV.spCOM.BaudRate))
        Catch
          Return ""
        End Try
      Else
        Return ""
      End If
    End Get
    Set(ByVal value As String)
      Dim p As Integer, b As Integer

      ' value is split at its first colon. The baud part is matched against the cmbBaud items as
      ' text before the port part is matched against cmbPort; a missing match leaves that combo
      ' unchanged. An empty value selects the first port.
      If value <> "" Then
        For b = 0 To frmDRV.cmbBaud.Items.Count - 1
          If frmDRV.cmbBaud.Items.Item(b).ToString = RightStr(value, Len(value) - InStr(value, ":")) Then
            frmDRV.cmbBaud.SelectedIndex = b
            frmDRV.SetCmbBaud()
            Exit For
          End If
        Next
        For p = 0 To frmDRV.cmbPort.Items.Count - 1
          If frmDRV.cmbPort.Items(p).ToString = LeftStr(value, InStr(value, ":") - 1) Then
            frmDRV.cmbPort.SelectedIndex = p
            frmDRV.SetCmbPort()
            Exit For
          End If
        Next
      Else
        frmDRV.cmbPort.SelectedIndex = 0
        frmDRV.SetCmbPort()
      End If
    End Set
  End Property
  Public Shared WriteOnly Property ComBaudRate() As String
    Set(ByVal value As String)
      Dim n As Integer

      If value <> "" Then
        For n = 0 To frmDRV.cmbBaud.Items.Count - 1
          ' Only the text after the colon is compared. The rate goes straight to spCOM; the combo
          ' selection is not changed.
          If frmDRV.cmbBaud.Items.Item(n).ToString = RightStr(value, Len(value) - InStr(value, ":")) Then
            Try
              frmDRV.spCOM.BaudRate = CInt(Val(frmDRV.cmbBaud.Items.Item(n).ToString))
              ' Integer division: 9600 baud gives 2610000 \ 9600 = 271, and 115200 gives 22. A
              ' failed assignment leaves both values as they were.
              BaudRateTimeout = 2610000 \ frmDRV.spCOM.BaudRate
            Catch
            End Try
            Exit For
          End If
        Next
      End If
    End Set
  End Property
  Public Shared Property ComTimeout() As Integer
    Get
      Return Timeout
    End Get
    Set(ByVal value As Integer)
      ' The same value goes to the shared Timeout, the text box and the timeout timer interval.
      Timeout = value
      frmDRV.txtTimeout.Text = Format(Timeout, "")
      frmDRV.tmrTimeout.Interval = Timeout
    End Set
  End Property
  Public Shared ReadOnly Property ComOnLine() As Boolean
    Get
      Return OnLine
    End Get
  End Property

  Public Shared Property URIType() As String
    Get
      Return BaseURIType
    End Get
    Set(ByVal value As String)
      BaseURIType = value
    End Set
  End Property

  Public Shared Property InterfaceAddress() As Byte
    Get
      Return SlaveAddress
    End Get
    Set(ByVal value As Byte)
      SlaveAddress = value
      frmDRV.txtAddress.Text = Format(SlaveAddress, "")
    End Set
  End Property
  Public Shared Sub ChangeLanguage(ByVal l As Byte)
    Language = l
    ' SetLanguage is called twice, first with the driver form and then with no form.
    SetLanguage("DXPDriver", frmDRV, Nothing, Nothing, Nothing, Nothing, Nothing)
    SetLanguage("DXPDriver", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
  End Sub
  Public Shared Sub Transmit(ByVal c As Byte, ByVal a As Byte, ByVal dh As Byte, ByVal dl As Byte)
    ' Waiting for any pending reply first keeps the new helper call from running during an
    ' exchange still in progress. The methods below follow the same wait, helper, SendAndReceive
    ' order.
    frmDRV.WaitRx()
    QSendAndReceive(c, a, dh, dl)
    SendAndReceive()
  End Sub
  Public Shared Sub SendGeneric(ByVal dxp As Byte, ByVal c As Byte, ByVal a As Byte, ByVal dh As Byte, ByVal dl As Byte)
    frmDRV.WaitRx()
    QSendGeneric(dxp, c, a, dh, dl)
    SendAndReceive()
  End Sub
  Public Shared Sub TransmitNoAck(ByVal c As Byte, ByVal a As Byte, ByVal dh As Byte, ByVal dl As Byte)
    frmDRV.WaitRx()
    QSend(c, a, dh, dl)
    SendAndReceive()
  End Sub

  Public Shared Sub DXPBoot(ByVal c As Byte, ByVal a As Byte, ByVal dh As Byte, ByVal dl As Byte)
    frmDRV.WaitRx()
    QBootDFRS(c, a, dh, dl)
    SendAndReceive()
  End Sub
  Public Shared Sub DXPWhois()
    frmDRV.WaitRx()
    QWhois()
    SendAndReceive()
  End Sub
  Public Shared Sub ProgramFlash(ByVal a As Integer, ByVal d As Integer)
    frmDRV.WaitRx()
    QProgramFlash(a, d)
    SendAndReceive()
  End Sub

  Public Shared Sub DXPPRead(ByVal a As Byte, ByVal madd As Integer, ByVal n As Byte)
    frmDRV.WaitRx()
    QReadMemory(a, madd, n)
    SendAndReceive()
  End Sub
  Public Shared Sub DXPPWrite(ByVal a As Byte, ByVal madd As Integer, ByVal n As Byte, ByVal d() As Byte)
    frmDRV.WaitRx()
    QWriteMemory(a, madd, n, d)
    SendAndReceive()
  End Sub
  Public Shared Sub DXPPReset(ByVal a As Byte)
    frmDRV.WaitRx()
    QResetDXPP(a)
    SendAndReceive()
  End Sub

  Public Shared Sub DXPPBoot(ByVal a As Byte, ByVal madd As Long, ByVal n As Byte, ByVal d() As Byte)
    frmDRV.WaitRx()
    QBootDXPP(a:=a, madd:=madd, n:=n, d:=d)
    SendAndReceive()
  End Sub
  Public Shared Sub FXPSetVirtual(ByVal a As Byte, ByVal n As Integer, ByVal v As Byte)
    frmDRV.WaitRx()
    QSetV(a:=a, n:=n, v:=v)
    SendAndReceive()
  End Sub
  Public Shared Sub FXPRamRead(ByVal madd As Integer, ByVal n As Integer)
    frmDRV.WaitRx()
    QFXPRamRead(a:=madd, n:=n)
    SendAndReceive()
  End Sub

  Public Shared Sub FXPRamWrite(ByVal madd As Integer, ByVal n As Byte, ByVal d() As Byte)
    frmDRV.WaitRx()
    QFXPRamWrite(madd:=madd, n:=n, d:=d)
    SendAndReceive()
  End Sub
  Public Shared Sub QueueMessage(ByVal c As Byte, ByVal a As Byte, ByVal dh As Byte, ByVal dl As Byte, ByVal rx As Boolean)
    ' Unlike Transmit, there is no WaitRx and no SendAndReceive. The helper is chosen by rx, and
    ' nothing is ticked here.
    If rx Then
      QSendAndReceive(c, a, dh, dl)
    Else
      QSend(c, a, dh, dl)
    End If
  End Sub

  Public Shared Sub QueueSpy(ByVal start As Boolean)
    QSpy(start)
  End Sub

  Public Shared Sub FlushRxBuffer()
    If frmDRV.chkIP.Checked Then
      If frmDRV.IPTcpClient IsNot Nothing Then
        ' Whatever the socket holds is read into a scratch array and dropped.
        If frmDRV.IPTcpClient.Available > 0 Then
          Dim b(0 To frmDRV.IPTcpClient.Available - 1) As Byte
          frmDRV.IPTcpClient.GetStream().Read(b, 0, b.Length)
        End If
      End If
    Else
      Try
        ' A closed or missing serial port throws here, and the error is ignored.
        frmDRV.spCOM.DiscardInBuffer()
      Catch
      End Try
    End If
    ' RxLen is reset on both paths, so RxLength reads 0 afterwards.
    RxLen = 0
  End Sub

  Public Shared Function AllocRxBuffer(ByVal n As Integer) As Integer
    Dim l As Integer

    ' Returns the old upper bound. ReDim without Preserve drops the old contents, and the new
    ' array holds n + 1 bytes; n = 255 gives 256.
    l = UBound(RxBuffer)
    ReDim RxBuffer(0 To n)
    Return l
  End Function

  Public Shared Function Process() As Boolean
    frmDRV.tmrDXP_Tick(frmDRV.tmrDXP, Nothing)
    ' Runs one tick; the result is the Logging flag, not a success status.
    Return Logging
  End Function

  Public Shared Sub ShowDriver()
    frmDRV.UpdateCOM()
    ShowDialogForm(frmDRV, "")
  End Sub

  Public Shared Sub CloseDriver()
    frmDRV.ClosePort()
  End Sub

  Public Shared Sub ShowLogger()
    ShowForm(frmLOG, "DXPDriver")
    frmLOG.BringToFront()
  End Sub

  Public Shared Sub Initialize()
    frmDRV.InitForm()
  End Sub

  Public Shared Sub DebugMessage(ByVal s As String)
    ' The text is inserted at the current selection; the caret is then moved to the end and
    ' scrolled into view.
    frmLOG.rtbLogger.SelectedText = s
    frmLOG.rtbLogger.SelectionStart = frmLOG.rtbLogger.TextLength
    frmLOG.rtbLogger.ScrollToCaret()
  End Sub

  Public Shared Sub AutoConnection()
    ' The form is shown while FindComm runs, with SearchingCom set and the button text taken from
    ' LMsg(3), then hidden again.
    ShowForm(frmDRV, "")
    SearchingCom = True
    frmDRV.btnAuto.Text = LMsg(3)
    frmDRV.FindComm()
    frmDRV.Hide()
  End Sub

  Public Shared Sub UpdatePorts(ByVal Search As Boolean)
    frmDRV.UpdateCOM()
    If Search Then
      AutoConnection()
    End If
  End Sub

  Public Shared Sub WaitPendingRx()
    frmDRV.WaitRx()
    frmDRV.tmrDXP_Tick(frmDRV.tmrDXP, Nothing)
  End Sub

  Public Shared Function SetRetry() As Integer
    ' Only the codes &H1F and &HEF get 3 retries; every other code, including 0, gets 1.
    Select Case SerialInterface
      Case &H1F
        Return 3
      Case &HEF
        Return 3
      Case &HF0
        Return 1
      Case &H2F
        Return 1
      Case &H7F
        Return 1
      Case &H8F
        Return 1
      Case &HDF
        Return 1
      Case &HE0
        Return 1
        'DFH
      Case Else
        Return 1
    End Select
  End Function

  Public Shared Sub StartHSYCO()
    frmDRV.WaitRx()
    ' QHSYCO receives 2 here, 1 for stop and 3 for restart, with the same wait-then-SendAndReceive
    ' order.
    QHSYCO(2)
    SendAndReceive()
  End Sub
  Public Shared Sub StopHSYCO()
    frmDRV.WaitRx()
    QHSYCO(1)
    SendAndReceive()
  End Sub
  Public Shared Sub RestartHSYCO()
    frmDRV.WaitRx()
    QHSYCO(3)
    SendAndReceive()
  End Sub
#End Region

End Class
