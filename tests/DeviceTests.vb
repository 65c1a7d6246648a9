Imports NUnit.Framework
Imports DXPDriver
Imports DeviceStandIn

''' <summary>
''' The driver against the device stand-in (stubs/DeviceStandIn) on free loopback ports, set up as
''' the IDE does it: what is written is read back from the device's state.
''' </summary>
<TestFixture()> _
Public Class DeviceTests
    Private S As DeviceServer

    <OneTimeSetUp()> _
    Public Sub StartDriver()
        clsDriver.Initialize()
        clsDriver.ComTimeout = 500
        clsDriver.InterfaceAddress = 0
    End Sub

    <TearDown()> _
    Public Sub Disconnect()
        clsDriver.RemoteIPEnabled = False
        S.Stop()
    End Sub

    Private Sub Connect(ByVal Interf As String, Optional ByVal Https As Boolean = False)
        S = New DeviceServer(0, 0, If(Https, TestCertificate(), Nothing))
        S.Start()
        S.Device.Command("add out 5")
        clsDriver.DFInterface = Interf
        clsDriver.RemoteIP = "127.0.0.1"
        clsDriver.RemotePort = If(Https, S.HttpsPort, S.Port)
        clsDriver.RemoteIPEnabled = True
    End Sub

    ' As the IDE takes a reply: DataAvailable, Process, Ack
    Private Shared Function Acked() As Boolean
        If Not clsDriver.DataAvailable Then Return False
        clsDriver.Process()
        Return clsDriver.Ack
    End Function

    ' Output 5: SETOUT enables and sets bit 1 (toggle of point 2), then reads it back
    Private Shared Sub WriteAndReadOutput()
        clsDriver.Transmit(&H10, 5, 0, &H22)
        Assert.IsTrue(Acked())
        clsDriver.Transmit(&H31, 5, &H33, &H33)
        Assert.IsTrue(Acked())
        Assert.AreEqual({&HB1, 5, 0, 2}, {clsDriver.RxData(0), clsDriver.RxData(1), clsDriver.RxData(2), clsDriver.RxData(3)})
    End Sub

    <Test()> _
    Public Sub DFRS_OutputWrittenIsReadBack_AbsentModuleNaks()
        Connect("DFRS")
        WriteAndReadOutput()
        clsDriver.Transmit(&H30, 9, &H33, &H33)                     ' no input module 9
        Assert.IsFalse(Acked())
        StringAssert.EndsWith("9", clsDriver.AckErrorDescription)
    End Sub

    <Test()> _
    Public Sub DFCP_RegisterAndVirtualPointAreReadBack()
        Connect("DFCP")
        clsDriver.DXPPWrite(0, &H1000 + 2 * 17, 2, {1, &H2C})       ' register 17 = 300
        Assert.IsTrue(Acked())
        clsDriver.FXPSetVirtual(0, 20, 1)                           ' word 2, bit 3
        Assert.IsTrue(Acked())
        clsDriver.DXPPRead(0, &H900, 0)                             ' virtual block, 256 bytes
        Assert.IsTrue(Acked())
        Assert.AreEqual(&H98, clsDriver.RxMessage(1))
        Assert.AreEqual(8, clsDriver.RxData(5))
        clsDriver.DXPPRead(0, &H1022, 2)
        Assert.IsTrue(Acked())
        Assert.AreEqual(300, clsDriver.RxData(0) * 256 + clsDriver.RxData(1))
    End Sub

    <Test()> _
    Public Sub DFH_OutputWrittenOverHttpsIsReadBack()
        Connect("DFH", True)
        WriteAndReadOutput()
        clsDriver.FXPSetVirtual(0, 20, 1)
        Assert.IsTrue(Acked())
    End Sub
End Class
