' Keeps the MDI frame's status bar and font toolbar wired up, and reacts to Windows device-change
' notifications. A timer rebuilds the text of every status panel from shared flags: connection
' mode, lock, cache, full screen, snap and USB. Clicking a panel only flips its flag, and the new
' text appears on the next tick. WndProc watches WM_DEVICECHANGE and rescans ports when devices
' arrive or leave, passing along the USB flag that the USB panel toggles.
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports DXPDriver.clsDriver
Partial Public Class mdiGraphics
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Rebuilds all panel texts on each tick from the current flags rather than tracking changes.
    ''' In IP mode the host name replaces IP:port when DNS is on, and a status text from LMsg is
    ''' always appended. In serial mode a state text is appended only while the port is open.
    ''' </summary>
    Private Sub tmrStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStatus.Tick
        If RemoteIPEnabled Then
            If RemoteDNSEnabled Then
                sbCom.Text = DFInterface & " - " & RemoteHost & " - "
            Else
                sbCom.Text = DFInterface & " - " & RemoteIP & ":" & RemotePort & " - "
            End If
            If IPStatus Then
                sbCom.Text = sbCom.Text & LMsg(51)
            Else
                sbCom.Text = sbCom.Text & LMsg(53)
            End If
        Else
            sbCom.Text = DFInterface & " - " & ComSettings
            If PortOpen Then
                If ComOnLine Then
                    sbCom.Text = sbCom.Text & " - " & LMsg(51)
                Else
                    sbCom.Text = sbCom.Text & " - " & LMsg(102)
                End If
            End If
        End If
        If Locking Then
            sbLocked.Text = LMsg(90)
        Else
            sbLocked.Text = LMsg(91)
        End If
        If UserCache Then
            sbCache.Text = LMsg(94)
        Else
            sbCache.Text = LMsg(95)
        End If
        If FullScreen Then
            sbFullScreen.Text = LMsg(109)
        Else
            sbFullScreen.Text = LMsg(110)
        End If
        If UserSnap Then
            ' For example, UserSnapX = 10 and UserSnapY = 5 give the snap text followed by ":
            ' 10;5".
            sbSnap.Text = LMsg(104) & ": " & Format(UserSnapX) & ";" & Format(UserSnapY)
        Else
            sbSnap.Text = LMsg(105)
        End If
        If UserUSBEnabled Then
            sbUsb.Text = "USB " & LMsg(162)
        Else
            sbUsb.Text = "USB " & LMsg(163)
        End If
    End Sub
#End Region
#Region " Font Manipulation "
    ''' <summary>
    ''' Shared by the name and size lists, the bold and italic buttons and the set button, so any
    ''' one change rereads the whole selection from the toolbar.
    ''' </summary>
    Private Sub tsbSetFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFontName.SelectedIndexChanged, tsbFontSize.SelectedIndexChanged, _
    tsbFontBold.Click, tsbFontItalic.Click, tsbSetFont.Click
        Dim fname As String
        Dim size As Double
        Dim bold, italic As Boolean
        fname = tsbFontName.Items(tsbFontName.SelectedIndex).ToString
        ' Val reads the leading number of the typed size, so "12pt" gives 12 and non-numeric text
        ' gives 0.
        size = Val(tsbFontSize.Text)
        bold = tsbFontBold.Checked
        italic = tsbFontItalic.Checked
        Dim TargetForm As frmMap = ActiveMdiChild
    End Sub
    Private Sub tsbFontColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFontColor.Click
    End Sub
    Private Sub tsbSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tsbFontSize.KeyPress
    End Sub
    Private Sub tsbFontSize_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tsbFontSize.KeyUp
    End Sub
#End Region
    ''' <summary>
    ''' Only flips the flag; the status text follows on the next tmrStatus tick.
    ''' </summary>
    Private Sub sbSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbSnap.Click
        UserSnap = Not UserSnap
    End Sub
    ''' <summary>
    ''' Besides the status text, this flag decides whether a device arrival in WndProc rescans ports
    ''' with USB included, and SaveINIFile stores it.
    ''' </summary>
    Private Sub sbUSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbUsb.Click
        UserUSBEnabled = Not UserUSBEnabled
    End Sub

    ''' <summary>
    ''' Standard Windows DBT_ codes carried in the WParam of WM_DEVICECHANGE; WndProc acts only on
    ''' arrival, remove-complete and node-change.
    ''' </summary>
    Public Enum WM_DEVICECHANGE_WPPARAMS
        DBT_CONFIGCHANGECANCELED = 25
        DBT_CONFIGCHANGED = 24
        DBT_CUSTOMEVENT = 32774
        DBT_DEVICEARRIVAL = 32768
        DBT_DEVICEQUERYREMOVE = 32769
        DBT_DEVICEQUERYREMOVEFAILED = 32770
        DBT_DEVICEREMOVECOMPLETE = 32772
        DBT_DEVICEREMOVEPENDING = 32771
        DBT_DEVICETYPESPECIFIC = 32773
        DBT_DEVNODES_CHANGED = 7
        DBT_QUERYCHANGECONFIG = 23
        DBT_USERDEFINED = 65535
    End Enum

    Protected Overrides Sub WndProc(ByRef m As Message)
        Try
            If m.Msg = WM_DEVICECHANGE Then
                Dim param As IntPtr = m.WParam
                Dim value As Int32 = param.ToInt32
                If value = WM_DEVICECHANGE_WPPARAMS.DBT_DEVICEARRIVAL Then
                    ' A new device triggers a rescan only when there is no live serial link, so an
                    ' open, online connection is left alone; the argument passes the USB setting
                    ' through.
                    If (PortOpen = False) Or (ComOnLine = False) Then
                        If UserUSBEnabled Then
                            UpdatePorts(True)
                        Else
                            UpdatePorts(False)
                        End If
                    End If
                End If
                If value = WM_DEVICECHANGE_WPPARAMS.DBT_DEVICEREMOVECOMPLETE Then
                    ' Removal always rescans without the USB flag, whatever the connection state.
                    UpdatePorts(False)
                End If
                If value = WM_DEVICECHANGE_WPPARAMS.DBT_DEVNODES_CHANGED Then
                    ' Node changes only refresh the COM list of the touch-program form, and only
                    ' while that form is shown.
                    If frmDFTouchProgram.Visible Then frmDFTouchProgram.UpdateCOM()
                End If
            End If
            ' Every message, device changes included, is passed on to the base form so normal
            ' window handling continues.
            MyBase.WndProc(m)
        Catch
        End Try
    End Sub

End Class
