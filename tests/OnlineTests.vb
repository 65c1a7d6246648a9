Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports NUnit.Framework
Imports DXPDriver
Imports DeviceStandIn
Imports Ide
Imports Ide.modPublic

''' <summary>
''' The online jobs of the main window against the device stand-in on free loopback ports: a map
''' open in mdiGraphics is read by its poll timer's handler and its elements, clicked, send their
''' commands; then the rules of the poll scan, of each module type's command and of a silent
''' interface.
''' </summary>
<TestFixture(), Apartment(ApartmentState.STA)> _
Public Class OnlineTests
    Private S As DeviceServer
    Private Main As mdiGraphics
    Private M As frmMap
    Private Dir As String

    <SetUp()> _
    Public Sub Connect()
        S = New DeviceServer(0, 0, TestCertificate())
        S.Log = False
        S.Start()
        clsDriver.Initialize()
        clsDriver.ComTimeout = 500
        clsDriver.InterfaceAddress = 0
        clsDriver.RemoteIP = "127.0.0.1"
        clsDriver.RemotePort = S.Port
        clsDriver.DFInterface = "DFCP"
        clsDriver.RemoteIPEnabled = True
        ' Elements' pictures: off 8 pixels wide, on 16.
        Dir = Path.Combine(Path.GetTempPath(), "online" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Dir, "img"))
        For Each w As Integer In {8, 16}
            Using b As New Drawing.Bitmap(w, w)
                b.Save(Path.Combine(Dir, "img", If(w = 8, "off.png", "on.png")))
            End Using
        Next
        Main = Ide.My.MyProject.Forms.mdiGraphics
        M = New frmMap With {.MdiParent = Main, .FilePathName = Dir}
        M.Show()
        Main.PollAddress = 0
        ' Maps of other fixtures may have left modules on the polling list.
        ReDim Map(255) : ReDim DFCK(8) : ReDim DFCC(9) : VirtualPoll = False : ReDim RegisterPoll(7) : ReDim MemoryPoll(511)
    End Sub

    <TearDown()> _
    Public Sub Disconnect()
        Locking = False
        If Not M.IsDisposed Then CloseMap()
        Ide.My.MyProject.Forms.mdiGraphics = Nothing
        clsDriver.RemoteIPEnabled = False
        S.Stop()
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>
    ''' Adds an element with pictures and texts "OFF"/"ON" (a "&lt;&gt;" text shows the value), scaled
    ''' 0..100 from 0..1000.
    ''' </summary>
    Private Sub Add(ByVal id As Byte, ByVal add As Byte, ByVal pt As Byte, ByVal cmd As UShort, Optional ByVal value As Single = 0, Optional ByVal mask As UShort = &HFFFF, Optional ByVal text As String = "OFF")
        NewAnimation = Blank()
        With NewAnimation
            .ModuleID = id : .ModuleAdd = add : .ModulePoint = pt : .Command = cmd : .Value = value
            .Flag = 3 : .FullScaleValue = 100 : .FieldFullScaleValue = 1000 : .Mask = mask
            .TextFontSize = 10
            StringToByteArray("off.png", .IconOffName) : StringToByteArray("on.png", .IconOnName)
            StringToByteArray(text, .IconOffText) : StringToByteArray(If(text = "OFF", "ON", text), .IconOnText)
        End With
        M.AddAnimation()
    End Sub

    Private Function Pct(ByVal i As Integer) As PictureBox
        Return CType(Field(M, "pctAnimation"), PictureBox())(i)
    End Function

    Private Function Lbl(ByVal i As Integer) As Label
        Return CType(Field(M, "lblAnimation"), Label())(i)
    End Function

    ' A left click on element i: press and release.
    Private Sub Click(ByVal i As Integer)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)
        Run(M, "pct_MouseDown", Pct(i), e)
        Run(M, "pct_MouseUp", Pct(i), e)
    End Sub

    ' The map's closing (the main window stays hidden, so Close would not raise it).
    Private Sub CloseMap()
        Run(M, "frmMap_FormClosing", M, New FormClosingEventArgs(CloseReason.UserClosing, False))
    End Sub

    ' n ticks of the main window's poll timer, one exchange each.
    Private Sub Poll(ByVal n As Integer)
        For i As Integer = 1 To n
            Run(Main, "tmrPoll_Tick", Main, EventArgs.Empty)
        Next
    End Sub

    <Test()> _
    Public Sub ClickedOutputAndChangedInputShowOnTheMap()
        S.Device.Command("add out 6")
        S.Device.Command("add in 5")
        Add(32, 6, 2, 1)
        Add(16, 5, 1, 0)
        Poll(3)
        Click(0)
        Assert.AreEqual(2, S.Device.Outputs(6))
        Poll(1)
        Assert.AreEqual(2, Map(6).Out.Status)
        Assert.AreEqual("ON", Lbl(0).Text)
        Assert.AreEqual(16, Pct(0).Image.Width)
        S.Device.Command("in 5 1")
        Poll(3)
        Assert.AreEqual(1, Map(5).Inp.Status)
        Assert.AreEqual("ON", Lbl(1).Text)
    End Sub

    <Test()> _
    Public Sub StatusBarShowsTheLinkUntilDisabled()
        Run(Main, "tmrStatus_Tick", Main, EventArgs.Empty)
        Assert.AreEqual("DFCP - 127.0.0.1:" & S.Port & " - " & modLanguage.LMsg(51), Main.sbCom.Text)
        Run(Main, "smnuCommDisable_Click", Main, EventArgs.Empty)
        Run(Main, "tmrStatus_Tick", Main, EventArgs.Empty)
        Assert.AreEqual("DFCP - ", Main.sbCom.Text)
        Assert.IsFalse(clsDriver.Enabled)
    End Sub

    <Test()> _
    Public Sub LoggerShowsFramesSentAndReceived()
        S.Device.Command("in 5 1")
        Run(Main, "smnuTestLogger_Click", Main, EventArgs.Empty)
        Run(clsDriver.frmLOG, "btnStart_Click", Nothing, EventArgs.Empty)
        Try
            clsDriver.Transmit(&H30, 5, &H33, &H33)
        Finally
            Run(clsDriver.frmLOG, "btnStart_Click", Nothing, EventArgs.Empty)
            clsDriver.frmLOG.Hide()
        End Try
        Dim log As String = clsDriver.frmLOG.Controls.Find("rtbLogger", True)(0).Text
        StringAssert.Contains("TX: 00 92 04 30 05 33 33 CE", log)
        StringAssert.Contains("RX: 00 92 04 B0 05 00 01 B3", log)
    End Sub

    <Test()> _
    Public Sub LockedMapSendsCommandsButOffersNoEditing()
        S.Device.Command("add out 6")
        Add(32, 6, 1, 1)
        Poll(2)
        Locking = True
        Click(0)
        Assert.AreEqual(1, S.Device.Outputs(6))
        Assert.IsNull(Pct(0).ContextMenuStrip)
    End Sub

    ''' <summary>
    ''' The scan reads inputs/outputs, the DFCC fields, the clock block at &amp;HF00, the virtual
    ''' block at &amp;H900, register blocks at &amp;H1000 + 256b and memory blocks at 256b of the
    ''' modules on the map; once the map is closed none of them is read.
    ''' </summary>
    <Test()> _
    Public Sub PollScanReadsEachTableFromItsAddressRange()
        Dim d As Device = S.Device
        d.Command("add clock 1") : d.Command("cc 1 1 4321")
        d.ClockOffset(1) = Date.Today.AddHours(10.5) - Date.Now      ' 10:30, away from an hour's turn
        d.SetVirtual(0, 20, 1)
        d.Write(0, &H1000 + 2 * 17, {1, 44})
        d.Write(0, &H1000 + 2 * 145, {0, 45})
        d.Write(0, 2 * 266, {0, 46})
        d.Write(0, 2 * 456, {0, 47})
        Add(15, 1, 1, 0)
        Add(95, 1, 1, 0)
        Add(112, 2, 4, 0)
        Add(128, 1, 1, 0)
        Add(128, 9, 1, 0)
        Add(176, 1, 10, 0)
        Add(176, 1, 200, 0)
        Poll(20)
        Assert.AreEqual(10, DFCK(1).Hours)
        Assert.AreEqual(4321, DFCC(1).PPower)
        Assert.AreEqual(8, VirtualMap(2))
        Assert.AreEqual({300, 45, 46, 47}, {RegisterMap(17), RegisterMap(145), MemoryMap(266), MemoryMap(456)})
        CloseMap()
        Assert.AreEqual({0, 0}, {DFCK(1).ID, DFCC(1).ID})
        Assert.AreEqual({False, False, False, False, False}, {VirtualPoll, RegisterPoll(0), RegisterPoll(1), MemoryPoll(2), MemoryPoll(3)})
    End Sub

    ''' <summary>
    ''' Each module type's command as the bus gets it: 4-bit outputs with their write-enable nibble,
    ''' channel pairs, masked low/high bytes, digital bit 7 over the analog bits, virtual points, and
    ''' values scaled from the element's range onto its field range and shifted onto the mask.
    ''' </summary>
    <Test()> _
    Public Sub EachModuleTypeSendsItsCommand()
        Dim d As Device = S.Device
        d.Command("out 7 15") : d.Command("add out 7 word") : d.Command("out 11 5") : d.Command("add out 11 byte")
        For Each a As Integer In {9, 10, 12, 13}
            d.Command("add out " & a)
        Next
        d.Write(0, &H1000 + 2 * 17, {1, 44})
        d.Write(0, 2 * 266, {0, 80})
        Add(64, 7, 1, 12, 25, &HFF0)  ' 25 of 0..100 = 250 of 0..1000, on mask &HFF0: 4000
        Add(36, 9, 2, 6)          ' channel 2, second bit
        Add(10, 12, 3, 1)         ' toggle bit 2 of the low byte
        Add(175, 10, 10, 1)       ' toggle bit 1 of the high byte
        Add(243, 11, 2, 1)        ' toggle the digital bit 7
        Add(52, 13, 2, 1)         ' points after the first: bit 2
        Add(112, 2, 4, 1)         ' virtual point 16 * (2 - 1) + 4
        Add(128, 1, 1, 10, 5)     ' register 17 + 50
        Add(176, 1, 10, 11, 5)    ' memory word 266 - 50
        Poll(20)
        For i As Integer = 0 To 8
            Click(i)
        Next
        Assert.AreEqual({&HFAF, 8, 4, &H200, 133, 4}, {d.Outputs(7), d.Outputs(9), d.Outputs(12), d.Outputs(10), d.Outputs(11), d.Outputs(13)})
        Assert.AreEqual({0, 8}, d.Read(0, &H904, 2))
        Assert.AreEqual({1, 94}, d.Read(0, &H1000 + 2 * 17, 2))
        Assert.AreEqual({0, 30}, d.Read(0, 2 * 266, 2))
    End Sub

    ''' <summary>
    ''' Over HTTPS (WEBCON) an output is read at the right offset and an absent module's message
    ''' names its bus address; with the device gone the poll tick ends with the driver's no-answer
    ''' message, moving nothing.
    ''' </summary>
    <Test()> _
    Public Sub AbsentModuleAndSilentDeviceEndInTheDriversMessages()
        clsDriver.ChangeLanguage(modLanguage.L_ENGLISH)
        clsDriver.RemotePort = S.HttpsPort
        clsDriver.DFInterface = "WEBCON"
        S.Device.Command("out 6 3")
        Add(32, 6, 1, 0)
        Add(32, 9, 1, 1)
        Poll(1)
        Assert.AreEqual(3, Map(6).Out.Status)
        Click(1)
        Assert.AreEqual("No answer from module 9", clsDriver.AckErrorDescription)
        S.Stop()
        Main.PollAddress = 0
        Poll(1)
        Assert.AreEqual(0, Main.PollAddress)
        Assert.AreEqual(IntPtr.Zero, clsDriver.Locked)
        Assert.IsFalse(clsDriver.DataAvailable Or clsDriver.ComOnLine)
        Assert.AreEqual("No answer from the interface.", clsDriver.AckErrorDescription)
    End Sub
End Class
