Imports System.IO
Imports System.IO.Ports
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Threading
Imports System.Windows.Forms
Imports NUnit.Framework
Imports Ide

''' <summary>
''' The DFTouch2 panel jobs through the forms' own handlers against the panel stand-in
''' (stubs/PanelStandIn) on a socat pseudo-terminal pair. The form lists only COMn ports, so its
''' port is opened here on the stand-in's device path; message boxes get the answer set in Answer.
''' </summary>
<TestFixture(), SingleThreaded(), Apartment(ApartmentState.STA)> _
Public Class PanelTests
    Private Root As String
    Private Mem As String
    Private Socat As Process
    Private Prog As frmDFTouchProgram
    Private Answer As MsgBoxResult
    Private Asked As Integer
    Private CancelWhen As String = ""
    Private WithEvents Answerer As New Windows.Forms.Timer With {.Interval = 200}
    Private ReadOnly T0 As New Date(2024, 3, 5, 10, 20, 30)

    <OneTimeSetUp()> _
    Public Sub StartPanel()
        Root = Path.Combine(Path.GetTempPath(), "PanelTests" & Process.GetCurrentProcess.Id)
        Mem = Path.Combine(Root, "panel")
        Directory.CreateDirectory(Root)
        Socat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & Root & "/pty-panel pty,raw,echo=0,link=" & Root & "/pty-ide") With {.UseShellExecute = False})
        For i As Integer = 1 To 50
            If File.Exists(Root & "/pty-panel") And File.Exists(Root & "/pty-ide") Then Exit For
            Thread.Sleep(100)
        Next
        Call New PanelStandIn.TouchPanel(Root & "/pty-panel", Mem).Start()
        modPublic.Testing = True
        SetLanguage("BDGraph", Nothing)
        Prog = Ide.My.MyProject.Forms.frmDFTouchProgram
        Prog.Show()
        Answerer.Start()
    End Sub

    <OneTimeTearDown()> _
    Public Sub StopPanel()
        Socat.Kill()
        Answerer.Stop()
        Prog.spCom.Close()
        Prog.Hide()
        Directory.Delete(Root, True)
    End Sub

    ''' <summary>An empty panel, the port open on the stand-in, every message box answered Yes.</summary>
    <SetUp()> _
    Public Sub OpenPort()
        For Each old As String In Directory.GetFiles(Mem, "*", SearchOption.AllDirectories)
            File.Delete(old)
        Next
        Answer = MsgBoxResult.Yes
        Asked = 0
        ' Mono's SerialPort.Open clears DTR, which a pseudo-terminal refuses; this opens its stream
        ' as Open does, without that.
        If Prog.spCom.IsOpen Then Return
        Const F As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
        Dim st As Type = GetType(SerialPort).Assembly.GetType("System.IO.Ports.SerialPortStream")
        Dim s As Object = FormatterServices.GetUninitializedObject(st)
        Dim fd As Integer = st.GetMethod("open_serial", F).Invoke(Nothing, {Root & "/pty-ide"})
        st.GetMethod("set_attributes", F).Invoke(Nothing, {fd, 115200, Parity.None, 8, StopBits.One, Handshake.None})
        st.GetField("fd", F).SetValue(s, fd)
        st.GetField("read_timeout", F).SetValue(s, -1)
        st.GetField("write_timeout", F).SetValue(s, 1000)
        GetType(SerialPort).GetField("stream", F).SetValue(Prog.spCom, s)
        GetType(SerialPort).GetField("is_open", F).SetValue(Prog.spCom, True)
    End Sub

    Private Sub Answerer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Answerer.Tick
        Dim f As Form = OpenMessageBox()
        If f IsNot Nothing Then
            Asked += 1
            f.DialogResult = CType(Answer, DialogResult)
        End If
        If CancelWhen <> "" AndAlso File.Exists(CancelWhen) Then
            CancelWhen = ""
            Run(Prog, "btnCancel_Click", Nothing, EventArgs.Empty)
        End If
    End Sub

    Private Shared Function Put(ByVal dir As String, ByVal name As String, ByVal data() As Byte, ByVal t As Date) As String
        Directory.CreateDirectory(dir)
        Dim f As String = Path.Combine(dir, name)
        File.WriteAllBytes(f, data)
        File.SetLastWriteTime(f, t)
        Return f
    End Function

    Private Shared Function Bytes(ByVal s As String) As Byte()
        Return Text.Encoding.ASCII.GetBytes(s)
    End Function

    ''' <summary>A project folder Maps + DFTouch2 as the IDE keeps it; txtDir is its DFTouch2,
    ''' written with backslashes as the form's code expects.</summary>
    Private Function Project(ByVal name As String) As String
        Dim dir As String = Path.Combine(Root, name)
        Prog.txtDir.Text = Path.Combine(dir, "DFTouch2").Replace("/", "\")
        Directory.CreateDirectory(Path.Combine(dir, "Maps"))
        Return dir
    End Function

    <Test()> _
    Public Sub Program_WritesChangedFilesNotUnchangedOnes_ThenResets()
        Dim dir As String = Project("Prog")
        Put(Path.Combine(dir, "DFTouch2"), "page1.mnu", Bytes("PAGE(1);"), T0)
        Put(Path.Combine(dir, "DFTouch2"), "logo.bmp", Bytes("BM logo"), T0)
        Put(Path.Combine(dir, "Maps"), "index.bdm", New Byte(999) {}, T0)
        Put(Path.Combine(Mem, "NANDLIB"), "page1.mnu", Bytes("old"), T0)

        Prog.btnProgram_Click(Nothing, Nothing)

        Assert.AreEqual(LMsg(121), Prog.lblStatus.Text)
        Assert.AreEqual("old", File.ReadAllText(Path.Combine(Mem, "NANDLIB", "page1.mnu")))
        Assert.AreEqual("BM logo", File.ReadAllText(Path.Combine(Mem, "NANDLIB", "logo.bmp")))
        Assert.AreEqual(1000, New FileInfo(Path.Combine(Mem, "NANDLIB", "index.bdm")).Length)
        Assert.AreEqual(T0, File.GetLastWriteTime(Path.Combine(Mem, "NANDLIB", "index.bdm")))
        Assert.AreEqual(0, Asked)
        Assert.IsFalse(Prog.spCom.IsOpen)                       ' Reset System closed it
    End Sub

    ''' <summary>Cancel after the first file: the run stops without a reset and says so; the next run
    ''' writes the rest.</summary>
    <Test()> _
    Public Sub Program_CancelledStopsWithoutReset()
        Dim dir As String = Project("Cancel")
        Put(Path.Combine(dir, "DFTouch2"), "a.mnu", Bytes("PAGE(1);"), T0)
        Put(Path.Combine(dir, "DFTouch2"), "b.mnu", Bytes("PAGE(2);"), T0)
        CancelWhen = Path.Combine(Mem, "NANDLIB", "a.mnu")
        Prog.btnProgram_Click(Nothing, Nothing)
        Assert.AreEqual(LMsg(122), Prog.lblStatus.Text)
        Assert.IsFalse(File.Exists(Path.Combine(Mem, "NANDLIB", "b.mnu")))
        Assert.IsTrue(Prog.spCom.IsOpen)
        Prog.btnProgram_Click(Nothing, Nothing)
        Assert.AreEqual(LMsg(121), Prog.lblStatus.Text)
        Assert.IsTrue(File.Exists(Path.Combine(Mem, "NANDLIB", "b.mnu")))
    End Sub

    <Test()> _
    Public Sub Upload_BringsPanelFilesBackWithTheirTimes()
        Dim page(4999) As Byte
        Call New Random(5).NextBytes(page)
        Put(Path.Combine(Mem, "NANDLIB"), "page1.mnu", page, T0)
        Put(Path.Combine(Mem, "NANDLIB"), "logo.bmp", Bytes("BM logo"), T0.AddDays(1))
        Put(Path.Combine(Mem, "NANDLIB"), "index.bdm", Bytes("map"), T0)
        Put(Path.Combine(Mem, "NANDLIB"), "empty.mnu", {}, T0)
        Put(Path.Combine(Mem, "NANDMNU"), "sysvars.mnu", Bytes("VAR(a,0,U8);"), T0)
        Prog.txtDir.Text = Path.Combine(Root, "Up").Replace("/", "\")

        Run(Prog, "btnUpload_Click", Nothing, EventArgs.Empty)

        Dim up As String = Path.Combine(Root, "Up")
        Assert.AreEqual(page, File.ReadAllBytes(Path.Combine(up, "DFTouch2", "page1.mnu")))
        Assert.AreEqual(T0, File.GetLastWriteTime(Path.Combine(up, "DFTouch2", "page1.mnu")))
        Assert.AreEqual("BM logo", File.ReadAllText(Path.Combine(up, "Maps", "img", "logo.bmp")))
        Assert.AreEqual(T0.AddDays(1), File.GetLastWriteTime(Path.Combine(up, "DFTouch2", "logo.bmp")))
        Assert.AreEqual("map", File.ReadAllText(Path.Combine(up, "Maps", "index.bdm")))
        Assert.IsFalse(File.Exists(Path.Combine(up, "DFTouch2", "sysvars.mnu")))
        Assert.AreEqual(0, New FileInfo(Path.Combine(up, "DFTouch2", "empty.mnu")).Length)   ' no answer: its time-out ends it
        Assert.IsEmpty(Directory.GetFiles(Path.Combine(Mem, "SDHC")))
    End Sub

    ''' <summary>Upload over older, longer PC copies (page and its picture in Maps\img), Yes to
    ''' overwrite: the files are the panel's.</summary>
    <Test()> _
    Public Sub Upload_OverLongerCopiesGivesThePanelFiles()
        Dim page(8999) As Byte
        Call New Random(7).NextBytes(page)
        Put(Path.Combine(Mem, "NANDLIB"), "page1.mnu", page, T0)
        Put(Path.Combine(Root, "Over", "DFTouch2"), "page1.mnu", New Byte(11999) {}, T0.AddDays(-1))
        Put(Path.Combine(Mem, "NANDLIB"), "logo.bmp", Bytes("BM new"), T0)
        Put(Path.Combine(Root, "Over", "Maps", "img"), "logo.bmp", Bytes("BM old logo"), T0.AddDays(-1))
        Prog.txtDir.Text = Path.Combine(Root, "Over").Replace("/", "\")

        Run(Prog, "btnUpload_Click", Nothing, EventArgs.Empty)

        Assert.AreEqual(page, File.ReadAllBytes(Path.Combine(Root, "Over", "DFTouch2", "page1.mnu")))
        Assert.AreEqual("BM new", File.ReadAllText(Path.Combine(Root, "Over", "Maps", "img", "logo.bmp")))
    End Sub

    <Test()> _
    Public Sub Debug_ListsSDAndReadsVariable()
        Put(Path.Combine(Mem, "NANDMNU"), "sysvars.mnu", Bytes("VAR(SceneAct,255,U8);" & vbCrLf), T0)
        Put(Path.Combine(Mem, "SDHC"), "a.mnu", Bytes("PAGE(1);"), T0)
        Put(Path.Combine(Mem, "SDHC", "logs"), "b.txt", Bytes("x"), T0)
        Dim dbg As frmDFTouchDebug = Ide.My.MyProject.Forms.frmDFTouchDebug
        dbg.Show()

        Run(dbg, "btnDir_Click", Nothing, EventArgs.Empty)
        Assert.AreEqual({"a.mnu", "logs/"}, dbg.treDir.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        dbg.cmbVar.Text = "SceneAct"
        Run(dbg, "btnValue_Click", Nothing, EventArgs.Empty)
        Assert.AreEqual("255", dbg.rtbValue.Text)
        dbg.Hide()
    End Sub

    ''' <summary>frmDFTouchPPF packs a folder; the update dialog takes DFT.ppf as an engine package
    ''' and TFT.ppf as a firmware package, refuses another file, and loads the package.</summary>
    <Test()> _
    Public Sub Firmware_PackageFromPPFIsCheckedAndLoaded()
        Dim pkg As String = Path.Combine(Root, "Pkg").Replace("/", "\")
        Put(pkg, "tu480a.mnu", Bytes("// V01.02.03 engine" & vbCrLf), T0)
        Put(pkg, "font1.fnt", New Byte(299) {}, T0)
        Dim ppf As frmDFTouchPPF = Ide.My.MyProject.Forms.frmDFTouchPPF
        ppf.Show()
        SetField(ppf, "MNUDir", pkg)
        For Each dest As Integer In {0, 1}
            ppf.cmbDest.SelectedIndex = dest
            Run(ppf, "UpdateLists")
            Run(ppf, "btnWrite_Click", Nothing, EventArgs.Empty)
        Next
        ppf.Hide()
        Put(pkg, "other.ppf", Bytes(New String("x"c, 100)), T0)

        Dim fw As frmDFTouchFW = Ide.My.MyProject.Forms.frmDFTouchFW
        fw.Show()
        fw.txtDir.Text = pkg & "\DFT.ppf"
        Assert.IsTrue(fw.CheckPPFEngine())
        fw.txtDir.Text = pkg & "\TFT.ppf"
        Assert.IsFalse(fw.CheckPPFEngine())
        Assert.IsTrue(fw.CheckPPFFirmware())
        fw.txtDir.Text = pkg & "\other.ppf"
        Assert.IsFalse(fw.CheckPPFEngine() Or fw.CheckPPFFirmware())

        Put(Path.Combine(Mem, "NANDMNU"), "tu480a.mnu", Bytes("old engine"), T0)
        fw.txtDir.Text = pkg & "\DFT.ppf"
        Run(fw, "btnWrite_Click", Nothing, EventArgs.Empty)
        Assert.AreEqual(LMsg(121), fw.lblStatus.Text)
        Assert.AreEqual(File.ReadAllBytes(pkg & "\DFT.ppf"), File.ReadAllBytes(Path.Combine(Mem, "NAND", "DFT.ppf")))
        Assert.IsEmpty(Directory.GetFiles(Path.Combine(Mem, "NANDMNU")))
        fw.Hide()
    End Sub

    ''' <summary>Data + 16-bit byte sum, high byte first: 2047 bytes of FF sum to &amp;H7F701, sent
    ''' as F7 01, and 2049 bytes in all are one past a 2048-byte block.</summary>
    <Test()> _
    Public Sub Write_ChecksumAndLastByteReachThePanel()
        Dim dir As String = Project("Sum")
        Dim data(2046) As Byte
        For i As Integer = 0 To data.Length - 1
            data(i) = &HFF
        Next
        Put(Path.Combine(dir, "DFTouch2"), "full.bmp", data, T0)
        Prog.UpdateLists()
        Prog.lstProject.SetSelected(0, True)
        Run(Prog, "btnWrite_Click", Nothing, EventArgs.Empty)
        Assert.AreEqual("OK" & vbCr, Prog.sBuffer)
        Assert.AreEqual(data, File.ReadAllBytes(Path.Combine(Mem, "NANDLIB", "full.bmp")))
    End Sub

    ''' <summary>The listing ends at a reply whose fifth byte from the end is E, or one that starts
    ''' "No"; a long listing is taken whole.</summary>
    <Test()> _
    Public Sub Listing_EndsAtENDOrNo()
        Prog.btnRead_Click(Nothing, Nothing)
        While Prog.WaitForAnswer
            Application.DoEvents()
        End While
        Assert.IsTrue(Prog.DataReady)
        Assert.AreEqual(0, Prog.lstNAND.Items.Count)
        For i As Integer = 1 To 150
            Put(Path.Combine(Mem, "NANDLIB"), "pic" & i & ".bmp", Bytes("E"), T0)
        Next
        Prog.btnRead_Click(Nothing, Nothing)
        While Prog.WaitForAnswer
            Application.DoEvents()
        End While
        Assert.IsTrue(Prog.DataReady)
        Assert.AreEqual(150, Prog.lstNAND.Items.Count)
    End Sub

    ''' <summary>Check marks a file the panel holds with the same time or one second older as
    ''' unchanged; two seconds older asks (Yes keeps it marked), a newer panel copy stays marked.</summary>
    <Test()> _
    Public Sub Check_SameTimeOrOneSecondOlderIsUnchanged()
        Dim dir As String = Project("Check")
        Dim panelTime() As Date = {T0, T0.AddSeconds(-1), T0.AddSeconds(-2), T0.AddHours(1)}
        For i As Integer = 0 To 3
            Put(Path.Combine(dir, "DFTouch2"), "f" & i & ".mnu", Bytes("x"), T0)
            Put(Path.Combine(Mem, "NANDLIB"), "f" & i & ".mnu", Bytes("x"), panelTime(i))
        Next
        Prog.btnRead_Click(Nothing, Nothing)
        While Prog.WaitForAnswer
            Application.DoEvents()
        End While
        Run(Prog, "btnCheck_Click", Nothing, EventArgs.Empty)
        Assert.AreEqual({2, 3}, Prog.lstProject.SelectedIndices.Cast(Of Integer).ToArray)
        Assert.AreEqual(1, Asked)
    End Sub
End Class
