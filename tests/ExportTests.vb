Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports NUnit.Framework
Imports Ide

''' <summary>
''' Project folders, exports and the project tree through the program's own code, on a small
''' project whose maps frmMap writes: the web page of a map, the site image read back, the panel
''' page, the tree of linked pages; then the rules they rest on (project folder of a path, pages in
''' user folders, panel names and fonts). Paths are in the program's backslash form (MONO_IOMAP).
''' </summary>
<TestFixture(), Apartment(ApartmentState.STA)> _
Public Class ExportTests
    Private Root As String
    Private ReadOnly Messages As New List(Of String)
    Private WithEvents Closer As New System.Windows.Forms.Timer With {.Interval = 100}

    <SetUp()> _
    Public Sub MakeProject()
        Root = Path.Combine(Path.GetTempPath(), "exptest" & Guid.NewGuid().ToString("N")).Replace("/", "\")
        For Each d As String In {"Maps\img", "Maps\usera", "Webs\img", "Webs\xml", "Webs\bdm\usera", "Webs\usera", "DFTouch2", "Bin"}
            Directory.CreateDirectory(Root & "\" & d)
        Next
        For Each p As String In {"back.png", "homebg.png", "lampoff.png", "lampon.png"}
            Using b As New Drawing.Bitmap(If(p.Contains("bg") Or p.StartsWith("back"), 200, 32), 32, Drawing.Imaging.PixelFormat.Format32bppArgb)
                b.Save((Root & "\Maps\img\" & p).Replace("\", "/"), Drawing.Imaging.ImageFormat.Png)
            End Using
        Next
        UserMAPDir = Root & "\Maps"
        modLanguage.SetLanguage("BDGraph", Nothing)
        Messages.Clear()
        Closer.Start()
    End Sub

    <TearDown()> _
    Public Sub RemoveProject()
        Closer.Stop()
        Ide.My.MyProject.Forms.mdiGraphics = Nothing
        ProjectTarget = 0
        UserMAPDir = ""
        For Each d As String In {Root, Root & "_site"}
            If Directory.Exists(d.Replace("\", "/")) Then Directory.Delete(d.Replace("\", "/"), True)
        Next
    End Sub

    ' Message boxes are read and answered Yes, as a user confirming.
    Private Sub Closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Closer.Tick
        Dim text As String = Nothing
        Dim m As Form = OpenMessageBox(text)
        If m IsNot Nothing Then
            Messages.Add(text)
            m.DialogResult = DialogResult.Yes
        End If
    End Sub

    ' An element as frmIconCfg fills it: visible and enabled for every user, icons from the project.
    Private Shared Function El(ByVal id As Byte, ByVal add As Byte, ByVal pt As Byte, ByVal cmd As Integer, ByVal flag As Integer, ByVal desc As String, Optional ByVal off As String = "", Optional ByVal [on] As String = "", Optional ByVal text As String = "") As t_ANIMATION
        Dim a As t_ANIMATION = Blank()
        a.ModuleID = id : a.ModuleAdd = add : a.ModuleChannel = 1 : a.ModulePoint = pt : a.Command = cmd
        a.Flag = flag Or &H1F1F0000 : a.TextFontSize = 12 : a.ImageX1 = 32 : a.ImageY1 = 32
        a.FullScaleValue = 100 : a.FieldFullScaleValue = 4095 : a.Mask = &HFFFF : a.Value = 50
        a.IconOffPtr = 6 : a.IconOnPtr = 6 : a.IconAltPtr = 6
        StringToByteArray("Arial", a.TextFontName)
        StringToByteArray(off, a.IconOffName) : StringToByteArray([on], a.IconOnName)
        StringToByteArray(text, a.IconOffText) : StringToByteArray(text, a.IconOnText)
        SetDescription(desc, a)
        Return a
    End Function

    ' A map as the editor saves it in Maps (file relative to Maps).
    Private Function NewMap(ByVal file As String, ByVal bg As String, ByVal ParamArray els() As t_ANIMATION) As frmMap
        Dim map As New frmMap
        map.Show()
        SetField(map, "BackGroundPicture", bg)
        For Each a As t_ANIMATION In els
            NewAnimation = a
            map.AddAnimation()
        Next
        map.SaveMAPFile(Root & "\Maps\" & file)
        Return map
    End Function

    Private Function Read(ByVal file As String) As String
        Return IO.File.ReadAllText((Root & "\" & file).Replace("\", "/"))
    End Function

    Private Function Exists(ByVal file As String) As Boolean
        Return IO.File.Exists((Root & "\" & file).Replace("\", "/"))
    End Function

    ''' <summary>
    ''' The page of a map holds each element with its command URL, names the site template's
    ''' scripts, polls its status file; the status file holds each point's token; the pictures go to
    ''' Webs\img and the map to Webs\bdm. The polling time option goes into the page. A switch's
    ''' text that takes its click from the auxiliary command keeps its text.
    ''' </summary>
    <Test()> _
    Public Sub ExportedPageHoldsElementsCommandsAndStatus()
        UserPollingTime = 1500
        Dim map As frmMap = NewMap("index.bdm", "back.png",
            El(32, 3, 2, 1, 1, "Light", "lampoff.png", "lampon.png"),
            El(16, 5, 1, 0, 3, "Door", "lampoff.png", "lampon.png", "closed"),
            El(64, 6, 1, 12, 1, "Dimmer", "lampoff.png", "lampon.png"),
            El(96, 0, 0, 0, 2, "room", text:="Room"),
            El(144, 2, 1, 0, 2, "", text:="Scene"))
        map.SaveHTMFile(Root & "\Webs\index.htm")
        map.Dispose()

        Dim page As String = Read("Webs\index.htm")
        StringAssert.Contains("ProcessOnClick(1,520093696,'/DO_Toggle.cgi?DO=a3c1p2');", page)
        StringAssert.Contains("ProcessOnClick(3,520093696,2047.5,'AO=a6c1p1',65535);", page)
        StringAssert.Contains("ProcessOnClick(9,520093696,'room.htm');", page)
        StringAssert.Contains("ProcessOnClick(8,520093696,'./'+ SceneDir() + '/SCEN2.XML');", page)
        StringAssert.Contains("newAJAXCommand('xml/status_' + document.title + '.xml', updateStatus, true);", page)
        StringAssert.Contains("pollAJAX(1500)", page)
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(page, "'\./((js|topup)/[^'?]+)")
            Assert.IsTrue(IO.File.Exists(Path.Combine(Path.GetDirectoryName(GetType(frmMap).Assembly.Location), "Site", m.Groups(1).Value)), m.Value)
        Next
        Assert.AreEqual("<response>|<DOa3c1p2>~DO(3,1,2)~</DOa3c1p2>|<DIa5c1p1>~DI(5,1,1)~</DIa5c1p1>|<AOa6c1p1>~AO(6,1,1)~</AOa6c1p1>|</response>|",
                        Read("Webs\xml\status_index.xml").Replace(vbCrLf, "|"))
        For Each f As String In {"Webs\img\back.png", "Webs\img\lampoff.png", "Webs\img\lampon.png", "Webs\bdm\index.bdm"}
            Assert.IsTrue(Exists(f), f)
        Next

        ' A switch's text whose click comes from its auxiliary command keeps its text and closes.
        Dim sw As t_ANIMATION = El(36, 4, 1, 15, 2, "Switch", text:="Sw")
        sw.ModuleIDAux = 32 : sw.ModuleAddAux = 7 : sw.ModuleChannelAux = 1 : sw.ModulePointAux = 1 : sw.CommandAux = 1
        map = NewMap("switch.bdm", "back.png", sw)
        map.SaveHTMFile(Root & "\Webs\switch.htm")
        map.Dispose()
        StringAssert.Contains("onclick = ""ProcessOnClick(1,520093696,'/DO_Toggle.cgi?DO=a7c1p1');"">Sw</span>", Read("Webs\switch.htm"))
    End Sub

    ''' <summary>
    ''' frmWEB packs Webs (with the site template) into the image in Bin; frmReverseSite reads that
    ''' image back and extracts the same files.
    ''' </summary>
    <Test()> _
    Public Sub SiteImageReadsBackTheSameFiles()
        FileIO.FileSystem.CopyDirectory(Path.Combine(Path.GetDirectoryName(GetType(frmMap).Assembly.Location), "Site"), (Root & "\Webs").Replace("\", "/"), True)
        Dim map As frmMap = NewMap("index.bdm", "back.png", El(32, 3, 2, 1, 1, "Light", "lampoff.png", "lampon.png"))
        map.SaveHTMFile(Root & "\Webs\index.htm")
        map.Dispose()

        Using web As New frmWEB
            web.Show()
            Assert.IsTrue(web.BuildSite(Root & "\Bin\site.bin"))
        End Using
        Using rev As New frmReverseSite
            rev.Show()
            Assert.IsTrue(CBool(Run(rev, "LoadFile", Root & "\Bin\site.bin")))
            Run(rev, "Reverse", Root & "\Bin\site.bin", Root & "_site")
        End Using
        Dim src As String = (Root & "\Webs").Replace("\", "/")
        Dim files() As String = Directory.GetFiles(src, "*", SearchOption.AllDirectories)
        Assert.Greater(files.Length, 15)
        For Each f As String In files
            CollectionAssert.AreEqual(IO.File.ReadAllBytes(f), IO.File.ReadAllBytes((Root & "_site/Webs" & f.Substring(src.Length)).Replace("\", "/")), f)
        Next
        Assert.AreEqual(files.Length, Directory.GetFiles((Root & "_site\Webs").Replace("\", "/"), "*", SearchOption.AllDirectories).Length)
        Assert.IsTrue(IO.File.Exists((Root & "_site\Maps\index.bdm").Replace("\", "/")))
    End Sub

    ''' <summary>
    ''' Without the Webs folder frmWEB's Build says so in its status line through LMsg.
    ''' </summary>
    <Test()> _
    Public Sub SiteImageNeedsTheWebsFolder()
        Directory.Delete((Root & "\Webs").Replace("\", "/"), True)
        modLanguage.Language = modLanguage.L_ITALIAN
        modLanguage.SetLanguage("BDGraph", Nothing)
        Using web As New frmWEB
            web.Show()
            web.btnBuild.PerformClick()
            Assert.AreEqual(LMsg(164) & web.txtSource.Text, web.lblStatus.Text)
        End Using
    End Sub

    ''' <summary>
    ''' The panel page of a map, its pictures as .bmp and the three user files; the text font is
    ''' forced to Arial at a panel size, with the two messages. A picture's older LIB line is replaced.
    ''' A whole-number text with a digit count shows the value in its on-text too.
    ''' </summary>
    <Test()> _
    Public Sub PanelPageAndItsFiles()
        ProjectTarget = 1
        Dim txt As t_ANIMATION = El(80, 0, 0, 0, 2, "", text:="Hello")
        StringToByteArray("Verdana", txt.TextFontName)
        txt.TextFontSize = 14
        Dim temp As t_ANIMATION = El(48, 5, 1, 0, 2, "", text:="In <> C")
        StringToByteArray("Out <> C", temp.IconOnText) : temp.Decimals = 1
        Dim count As t_ANIMATION = El(48, 7, 1, 0, 2, "", text:="N <>")
        StringToByteArray("M <>", count.IconOnText) : count.Digits = 3
        Dim map As frmMap = NewMap("index.bdm", "homebg.png", El(32, 3, 2, 1, 1, "Light", "lampoff.png", "lampon.png"), txt, temp, count)
        IO.File.WriteAllText((Root & "\DFTouch2\usrimage.mnu").Replace("\", "/"), "LIB(lampon,""NAND/lampon.png"");" & vbCrLf)
        map.SaveMNUFile(Root & "\DFTouch2\index.mnu")
        map.Dispose()

        Dim page As String = Read("DFTouch2\index.mnu")
        StringAssert.Contains("IMG(indexImg0,lampoff,styI); KEY(indexKey0D,indexFnc0D,32,32,styTD);", page)
        StringAssert.Contains("RUN(Toggle);", page)
        StringAssert.Contains("TEXT(indexTxt1,""Hello"",styT", page)
        StringAssert.Contains("""Out "",%f1%fVal", page)
        StringAssert.IsMatch("CALC\(txtOn(\w+),txtOff\1,sVal\1,""DEL""\);\r\n    LOAD\(txtOff\1,""N "",txtOn\1,""""\);\r\n    CALC\(sVal\1,fVal\1,0\.0,""\+""\);\r\n    IF\(sVal\1 >= 0", page)
        StringAssert.Contains("LIB(lampon,""NAND/lampon.bmp?back=\\FF00FF"");", Read("DFTouch2\usrimage.mnu"))
        StringAssert.DoesNotContain("lampon.png", Read("DFTouch2\usrimage.mnu"))
        StringAssert.Contains("INC(""NAND/index.mnu"");", Read("DFTouch2\usrpages.mnu"))
        StringAssert.Contains("STYLE(styT", Read("DFTouch2\usrstyle.mnu"))
        Assert.IsTrue(Exists("DFTouch2\lampoff.bmp") And Exists("DFTouch2\homebg.bmp"))
        CollectionAssert.AreEqual({LMsg(130), LMsg(131)}, Messages)
    End Sub

    ''' <summary>A .png background is written as .bmp; usrimage.mnu loads and names that .bmp.</summary>
    <Test()> _
    Public Sub PanelBackgroundIsLoadedAsTheBmpWritten()
        ProjectTarget = 1
        Dim map As frmMap = NewMap("index.bdm", "homebg.png")
        map.SaveMNUFile(Root & "\DFTouch2\index.mnu")
        map.Dispose()
        Assert.IsTrue(Exists("DFTouch2\homebg.bmp"))
        StringAssert.Contains("""NAND/homebg.bmp""); IF( FileCheck == 0 ? [LOAD(FileName,""homebg.bmp""); RUN(Recovery);] );" & vbCrLf & "LIB(homebg,""NAND/homebg.bmp"");", Read("DFTouch2\usrimage.mnu"))
    End Sub

    ''' <summary>
    ''' The tree of a small project: index links its pages, a missing page is red, a page linked
    ''' twice, or linked back to from below, is blue the second time; an unlinked map is listed unused and Delete removes it.
    ''' </summary>
    <Test()> _
    Public Sub ProjectTreeLinksIndexToItsPages()
        NewMap("index.bdm", "back.png", El(96, 0, 0, 0, 2, "room", text:="Room"), El(96, 0, 0, 0, 2, "garage", text:="Garage"), El(96, 0, 0, 0, 2, "popup", text:="Help")).Dispose()
        NewMap("room.bdm", "back.png", El(96, 0, 0, 0, 2, "popup", text:="Help")).Dispose()
        NewMap("popup.bdm", "back.png").Dispose()
        NewMap("old.bdm", "back.png").Dispose()

        Using tree As New frmTree
            tree.Show()
            SetField(tree, "RootDir", Root & "\Maps\")
            Run(tree, "btnBuildTree_Click", Nothing, EventArgs.Empty)
            Dim index As TreeNode = tree.treProject.Nodes(0)
            Assert.AreEqual("index", index.Text)
            Assert.AreEqual({"room", "garage", "popup"}, (From n As TreeNode In index.Nodes Select n.Text).ToArray())
            Assert.AreEqual({Drawing.Color.Black, Drawing.Color.Red}, {index.Nodes(0).ForeColor, index.Nodes(1).ForeColor})
            Assert.AreEqual("popup", index.Nodes(0).Nodes(0).Text)
            Assert.AreEqual(Drawing.Color.Blue, index.Nodes(2).ForeColor, "the second link to popup is a repeat")
            Assert.AreEqual({"index", "popup", "room"}, (From o As Object In tree.lstFileIn.Items Select CStr(o)).ToArray())
            Assert.AreEqual({"old"}, (From o As Object In tree.lstFileOut.Items Select CStr(o)).ToArray())
            tree.lstFileOut.SelectedIndex = 0
            Run(tree, "btnClear_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.IsFalse(Exists("Maps\old.bdm"))
        Assert.IsTrue(Exists("Maps\popup.bdm"))

        NewMap("popup.bdm", "back.png", El(96, 0, 0, 0, 2, "cellar", text:="Cellar")).Dispose()
        NewMap("cellar.bdm", "back.png", El(96, 0, 0, 0, 2, "room", text:="Room")).Dispose()
        Using tree As New frmTree
            tree.Show()
            SetField(tree, "RootDir", Root & "\Maps\")
            Run(tree, "btnBuildTree_Click", Nothing, EventArgs.Empty)
            Assert.AreEqual(Drawing.Color.Blue, tree.treProject.Nodes(0).Nodes(0).Nodes(0).Nodes(0).Nodes(0).ForeColor, "room, linked back from below, is a repeat")
        End Using
    End Sub

    ''' <summary>
    ''' The project folder of a path drops a user folder and what lies below it (also from a "/"
    ''' path), but not a longer name; ChangeDir swaps the last Maps for Webs.
    ''' </summary>
    <Test()> _
    Public Sub ProjectFolderOfUserFolders()
        Assert.AreEqual("C:\P\Maps", GetProjectDir("C:\P\Maps\user1\sub"))
        Assert.AreEqual("C:\P\Maps", GetProjectDir("C:\P\Maps\usera"))
        Assert.AreEqual("C:\P\Maps\user12", GetProjectDir("C:\P\Maps\user12\"))
        Assert.AreEqual("\p\Maps", GetProjectDir("/p/Maps/user4"))
        Assert.AreEqual("C:\Maps\P\Webs\user2", ChangeDir("C:\Maps\P\Maps\user2", "\Maps", "\Webs"))
        Assert.AreEqual("C:\P\Mapsx", ChangeDir("C:\P\Mapsx", "\Maps\", "\Webs\"))
    End Sub

    ''' <summary>
    ''' A page in a user folder reaches the shared scripts, pictures and status files one level up,
    ''' and its status file and map copy carry the user's name.
    ''' </summary>
    <Test()> _
    Public Sub UserPagesReachSharedFilesOneLevelUp()
        Dim map As frmMap = NewMap("usera\lights.bdm", "back.png", El(32, 3, 2, 1, 1, "Light", "lampoff.png", "lampon.png"))
        map.SaveHTMFile(Root & "\Webs\usera\lights.htm")
        Assert.AreEqual("..", RelativePath)
        map.SaveHTMFile(Root & "\Webs\lights.htm")
        Assert.AreEqual(".", RelativePath)
        map.Dispose()
        Dim page As String = Read("Webs\usera\lights.htm")
        StringAssert.Contains("'../js/commands.js'", page)
        StringAssert.Contains("'../img/lampoff.png'", page)
        StringAssert.Contains("newAJAXCommand('../xml/status_' + document.title + '_a.xml', updateStatus, true);", page)
        Assert.IsTrue(Exists("Webs\xml\status_lights_a.xml") And Exists("Webs\bdm\usera\lights.bdm"))
    End Sub

    ''' <summary>
    ''' Panel names (pictures and the page): at most 8 characters, not a script word or function
    ''' name, not a variable of the shipped sysvars.mnu; texts are snapped to Arial 12, 16 or 24.
    ''' </summary>
    <Test()> _
    Public Sub PanelNameAndFontChecks()
        ProjectTarget = 1
        For Each n As String In {"lampoffXY", "set", "Goto", "SceneAct"}
            IO.File.Copy((Root & "\Maps\img\lampon.png").Replace("\", "/"), (Root & "\Maps\img\" & n & ".png").Replace("\", "/"))
        Next
        Dim map As frmMap = NewMap("long.bdm", "homebg.png", El(32, 3, 2, 1, 1, "Light", "lampoffXY.png", "lampon.png"))
        map.SaveMNUFile(Root & "\DFTouch2\long.mnu")
        map.Dispose()
        Assert.IsFalse(Exists("DFTouch2\long.mnu"))
        CollectionAssert.AreEqual({LMsg(129) & "lampoffXY.png"}, Messages)
        map = NewMap("mainpage1.bdm", "homebg.png")
        map.SaveMNUFile(Root & "\DFTouch2\mainpage1.mnu")
        map.Dispose()
        Assert.IsFalse(Exists("DFTouch2\mainpage1.mnu"))
        Assert.AreEqual(LMsg(129) & "mainpage1", Messages.Last)

        Dim t As Type = GetType(frmMap).Assembly.GetType("Ide.modMNU")
        RunShared(t, "SetMNUEnvironment", Root & "\Maps", "", "homebg.png", CShort(0), New t_INFO, New t_ANIMATION(99) {})
        For Each n As String In {"set", "Goto", "SceneAct"}
            Assert.IsFalse(CBool(RunShared(t, "CopyMNUImage", n & ".png", Root & "\DFTouch2\", 6)), n)
        Next
        Assert.IsTrue(CBool(RunShared(t, "CheckVars", "lampon")))

        Dim a(99) As t_ANIMATION
        For i As Integer = 0 To 4
            a(i) = El(80, 0, 0, 0, 2, "", text:="x")
            a(i).TextFontSize = {9, 12, 14, 20, 30}(i)
        Next
        StringToByteArray("Verdana", a(0).TextFontName)
        RunShared(t, "SetMNUEnvironment", Root & "\Maps", "", "homebg.png", CShort(5), New t_INFO, a)
        For i As Integer = 0 To 4
            modMNU.CheckDFTouchFont(i)
        Next
        Assert.AreEqual({12.0F, 12.0F, 16.0F, 24.0F, 24.0F}, (From x In a.Take(5) Select x.TextFontSize).ToArray())
        Assert.AreEqual("Arial", ByteArrayToString(a(0).TextFontName))
    End Sub

End Class
