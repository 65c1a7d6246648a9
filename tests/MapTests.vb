Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports NUnit.Framework
Imports Ide
Imports Ide.modPublic

''' <summary>
''' The map editor through the program's own forms, as its popup menus open them: elements added
''' in frmIconCfg (pictures from frmLibrary, a bar from frmBuiltIn) saved and opened again; copy,
''' paste and delete across two maps; the property grid's change; bars and sliders showing a
''' polled value. Then the rules they rest on: frmIconCfg's checks, the address encodings of the
''' module types and the Flag bits. Modal dialogs are worked by a timer, as a user would.
''' </summary>
<TestFixture(), Apartment(ApartmentState.STA)> _
Public Class MapTests
    Private Root As String
    Private ReadOnly Messages As New List(Of String)
    Private ReadOnly Steps As New Queue(Of Action)
    Private ReadOnly Maps As New List(Of frmMap)
    Private Failure As Exception
    Private Posted As Boolean
    Private ReadOnly Poster As New Control
    Private WithEvents Clock As New System.Windows.Forms.Timer With {.Interval = 50}

    <SetUp()> _
    Public Sub MakeProject()
        Root = Path.Combine(Path.GetTempPath(), "maptest" & Guid.NewGuid().ToString("N")).Replace("/", "\")
        Directory.CreateDirectory(Root & "\Maps\img")
        For Each p As String In {"lamp.png", "lamp2.png"}
            Using b As New Drawing.Bitmap(24, 16)
                b.Save((Root & "\Maps\img\" & p).Replace("\", "/"), Drawing.Imaging.ImageFormat.Png)
            End Using
        Next
        UserMAPDir = Root & "\Maps"
        ProjectTarget = 0
        modLanguage.SetLanguage("BDGraph", Nothing)
        Messages.Clear()
        Steps.Clear()
        Poster.CreateControl()
        Clock.Start()
    End Sub

    <TearDown()> _
    Public Sub RemoveProject()
        Clock.Stop()
        For Each m As frmMap In Maps
            m.Dispose()
        Next
        Maps.Clear()
        ProjectTarget = 0
        UserMAPDir = ""
        Ide.My.MyProject.Forms.mdiGraphics = Nothing
        Directory.Delete(Root.Replace("\", "/"), True)
    End Sub

    ' A message box is read and closed; else the next step runs in the dialog that is open.
    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        Dim text As String = Nothing
        Dim m As Form = OpenMessageBox(text)
        If m IsNot Nothing Then
            Messages.Add(text)
            m.DialogResult = DialogResult.OK
            Exit Sub
        End If
        ' The step is posted: a dialog it opens runs its own loop, where this timer (not while in
        ' its Tick) goes on with the next step.
        If Steps.Count = 0 Or Posted Then Exit Sub
        Posted = True
        Poster.BeginInvoke(New Action(AddressOf RunStep))
    End Sub

    Private Sub RunStep()
        Posted = False
        Try
            Steps.Dequeue()()
        Catch ex As Exception
            ' A failed step closes the dialogs it was in, so the test can report it.
            Failure = If(Failure, ex)
            Steps.Clear()
            For Each m As Form In Application.OpenForms
                If m.Modal Then m.DialogResult = DialogResult.Cancel
            Next
        End Try
    End Sub

    ' Opens a modal dialog as the menu does and works it with the steps.
    Private Sub Dialog(ByVal open As Action, ByVal ParamArray acts() As Action)
        For Each a As Action In acts
            Steps.Enqueue(a)
        Next
        Failure = Nothing
        open()
        If Failure IsNot Nothing Then Throw New Exception("step failed", Failure)
        Assert.AreEqual(0, Steps.Count, "steps left")
    End Sub

    Private Shared Function Recs(ByVal m As frmMap) As t_ANIMATION()
        Dim a() As t_ANIMATION = CType(Field(m, "Animation"), t_ANIMATION())
        ReDim Preserve a(CShort(Field(m, "AnimationNum")) - 1)
        Return a
    End Function

    Private Shared Function Pct(ByVal m As frmMap, ByVal i As Integer) As PictureBox
        Return CType(Field(m, "pctAnimation"), PictureBox())(i)
    End Function

    ' An element as frmIconCfg fills it, text only, at x, y.
    Private Shared Function El(ByVal desc As String, Optional ByVal x As Short = 0, Optional ByVal y As Short = 0) As t_ANIMATION
        Dim a As t_ANIMATION = Blank()
        a.ModuleID = 32 : a.ModuleAdd = 1 : a.ModuleChannel = 1 : a.ModulePoint = 1 : a.Flag = &H1F1F0002
        a.ImageX0 = x : a.ImageY0 = y : a.ImageX1 = x + 20 : a.ImageY1 = y + 10 : a.TextX0 = x : a.TextY0 = y
        a.TextFontSize = 10 : a.Mask = &HFFFF
        StringToByteArray("Arial", a.TextFontName)
        StringToByteArray(desc, a.IconOffText) : StringToByteArray(desc, a.IconOnText)
        SetDescription(desc, a)
        Return a
    End Function

    Private Function NewMap(ByVal ParamArray els() As t_ANIMATION) As frmMap
        Dim m As New frmMap
        Maps.Add(m)
        m.Show()
        m.pnlBackground.Size = New Drawing.Size(640, 480)
        For Each a As t_ANIMATION In els
            NewAnimation = a
            m.AddAnimation()
        Next
        Return m
    End Function

    ' frmLibrary: a click on the picture of the user row.
    Private Sub Pick(ByVal name As String)
        For Each p As Control In Ide.My.MyProject.Forms.frmLibrary.pctGroupUser.Controls
            If p.AccessibleName = name Then GetType(Control).GetMethod("OnClick", NP).Invoke(p, {EventArgs.Empty}) : Exit Sub
        Next
        Assert.Fail(name & " not in the library")
    End Sub

    ''' <summary>
    ''' Added through the map's popup and frmIconCfg: a lamp with two library pictures, a text
    ''' element, a page link and a bar from frmBuiltIn. Saved, opened by the main window and saved
    ''' again, the file is the same; the records hold what the dialogs set.
    ''' </summary>
    <Test()> _
    Public Sub ElementsOfSeveralKindsSavedAndOpenedAgainGiveTheSameRecords()
        Dim cfg As frmIconCfg = Ide.My.MyProject.Forms.frmIconCfg
        Ide.My.MyProject.Forms.frmLibrary.BuildLibrary()
        Dim m As frmMap = NewMap()
        Dialog(AddressOf m.smnuMapPopupAddAnimation.PerformClick,
            Sub()
                cfg.optDO.PerformClick() : cfg.txtAddress.Text = "3" : cfg.txtPoint.Text = "2" : cfg.optToggle.PerformClick()
                cfg.txtDescription.Text = "Lamp" : cfg.btnLibraryOFF.PerformClick()
            End Sub,
            Sub() Pick("lamp.png"),
            Sub() cfg.btnLibraryON.PerformClick(),
            Sub() Pick("lamp2.png"),
            Sub() cfg.btnOK.PerformClick())
        Dialog(AddressOf m.smnuMapPopupAddAnimation.PerformClick,
            Sub()
                cfg.optDI.PerformClick() : cfg.txtAddress.Text = "5" : cfg.chkImage.Checked = False : cfg.chkText.Checked = True
                cfg.txtOFF.Text = "closed" : cfg.txtON.Text = "open" : cfg.chkBlinkText.Checked = True : cfg.txtDescription.Text = "Door"
                cfg.btnOK.PerformClick()
            End Sub)
        Dialog(AddressOf m.smnuMapPopupAddAnimation.PerformClick,
            Sub()
                cfg.optOpenMap.PerformClick() : cfg.txtOFF.Text = "Rooms" : cfg.chkBlinkText.Checked = False : cfg.chkCloseMap.Checked = True : cfg.chkPopup.Checked = True
                cfg.txtDescription.Text = "rooms" : cfg.btnOK.PerformClick()
            End Sub)
        Dialog(AddressOf m.smnuMapPopupAddAnimation.PerformClick,
            Sub()
                cfg.optAO.PerformClick() : cfg.txtAddress.Text = "6" : cfg.chkText.Checked = False : cfg.txtFullScale.Text = "100"
                cfg.txtFieldFullScale.Text = "1000" : cfg.btnBuiltIn.PerformClick()
            End Sub,
            Sub()
                Dim b As frmBuiltIn = Ide.My.MyProject.Forms.frmBuiltIn
                b.cmbBuiltin.SelectedIndex = 1 : b.txtVBX.Text = "20" : b.txtVBY.Text = "120" : b.btnOK.PerformClick()
            End Sub,
            Sub()
                cfg.txtDescription.Text = "Level" : cfg.btnOK.PerformClick()
            End Sub)
        m.SaveMAPFile(Root & "\Maps\page.bdm")
        Assert.AreEqual(256 + 4 * 512, New FileInfo((Root & "\Maps\page.bdm").Replace("\", "/")).Length)  ' header and a record each

        Dim again As frmMap = Ide.My.MyProject.Forms.mdiGraphics.LoadMap(Root & "\Maps\page.bdm")
        Maps.Add(again)
        Assert.AreEqual("page.bdm", again.Text)
        ' Saved under a name with another extension: that file stays, an older longer map is replaced.
        File.WriteAllBytes((Root & "\Maps\again.bdm").Replace("\", "/"), New Byte(9999) {})
        File.WriteAllText((Root & "\Maps\again.htm").Replace("\", "/"), "page")
        again.SaveMAPFile(Root & "\Maps\again.htm")
        Assert.IsTrue(File.Exists((Root & "\Maps\again.htm").Replace("\", "/")))
        CollectionAssert.AreEqual(File.ReadAllBytes((Root & "\Maps\page.bdm").Replace("\", "/")), File.ReadAllBytes((Root & "\Maps\again.bdm").Replace("\", "/")))
        Dim r() As t_ANIMATION = Recs(again)
        Assert.AreEqual(4, r.Length)
        Assert.AreEqual({32, 3, 2, 1, &H1F1F0001}, {r(0).ModuleID, r(0).ModuleAdd, r(0).ModulePoint, r(0).Command, r(0).Flag})
        Assert.AreEqual({"lamp.png", "lamp2.png", "Lamp"}, {ByteArrayToString(r(0).IconOffName), ByteArrayToString(r(0).IconOnName), GetDescription(r(0))})
        Assert.AreEqual({6, 6, 24, 16}, {r(0).IconOffPtr, r(0).IconOnPtr, r(0).ImageX1 - r(0).ImageX0, r(0).ImageY1 - r(0).ImageY0})
        Assert.AreEqual({16, 5, &H1F1F0022}, {r(1).ModuleID, r(1).ModuleAdd, r(1).Flag})
        Assert.AreEqual({"closed", "open"}, {ByteArrayToString(r(1).IconOffText), ByteArrayToString(r(1).IconOnText)})
        Assert.AreEqual({96, &H1F1F0046}, {r(2).ModuleID, r(2).Flag})
        Assert.AreEqual({64, 6, 1, 20, 120}, {r(3).ModuleID, r(3).ModuleAdd, r(3).BuiltInID, r(3).ImageX1 - r(3).ImageX0, r(3).ImageY1 - r(3).ImageY0})
        Assert.AreEqual({100.0F, 1000.0F}, {r(3).FullScaleValue, r(3).FieldFullScaleValue})
    End Sub

    ''' <summary>
    ''' Copy takes the selected elements and the one under the menu; Paste in another map puts that
    ''' one at the right-clicked point and the others at their distance from it; Paste at the same
    ''' position keeps the places; Delete removes the element and shifts the rest down.
    ''' </summary>
    <Test()> _
    Public Sub PastePutsTheCopiedElementsAtThePointAndDeleteShiftsTheRest()
        Dim a As frmMap = NewMap(El("A", 10, 20), El("B", 100, 50), El("C", 200, 80))
        Dim b As frmMap = NewMap()
        a.EditIndex = 0 : a.smnuAnimationPopupSelect.PerformClick()
        a.EditIndex = 2 : a.smnuAnimationPopupCopy.PerformClick()
        Run(b, "pnlBackground_MouseDown", b.pnlBackground, New MouseEventArgs(MouseButtons.Right, 1, 300, 300, 0))
        b.smnuMapPopupPasteAnimation.PerformClick()
        b.smnuMapPopupPasteAnimationSamePosition.PerformClick()
        Dim r() As t_ANIMATION = Recs(b)
        Assert.AreEqual({"A", "C", "A", "C"}, Array.ConvertAll(r, Function(x) GetDescription(x)))
        Assert.AreEqual({110, 240, 300, 300, 10, 20, 200, 80}, {r(0).ImageX0, r(0).ImageY0, r(1).ImageX0, r(1).ImageY0, r(2).ImageX0, r(2).ImageY0, r(3).ImageX0, r(3).ImageY0})
        Assert.AreEqual(New Drawing.Point(300, 300), Pct(b, 1).Location)

        a.smnuAnimationPopupDeselectAll.PerformClick()
        a.EditIndex = 1 : a.smnuAnimationPopupDelete.PerformClick()
        Assert.AreEqual({"A", "C"}, Array.ConvertAll(Recs(a), Function(x) GetDescription(x)))
        Dim l As Label = CType(Field(a, "lblAnimation"), Label())(1)
        Assert.AreEqual({"1", "C"}, {l.AccessibleName, l.Text})
        Assert.AreEqual(New Drawing.Point(200, 80), l.Location)
    End Sub

    ''' <summary>
    ''' A file too short for a map's header opens nothing, and leaves no map whose blink timer
    ''' (every half second) runs over records that were never read. A map cut short in its second
    ''' record opens with the first.
    ''' </summary>
    <Test()> _
    Public Sub AFileThatIsNoMapOpensNothingAndLeavesNoMapRunning()
        File.WriteAllText((Root & "\Maps\note.bdm").Replace("\", "/"), "A text file of forty bytes, not a map.." & vbCrLf)
        Assert.IsNull(Ide.My.MyProject.Forms.mdiGraphics.LoadMap(Root & "\Maps\note.bdm"))
        Dim t As Date = Now.AddSeconds(1.2)
        Do While Now < t
            Application.DoEvents()
        Loop

        NewMap(El("Alpha"), El("Bravo", 40, 40)).SaveMAPFile(Root & "\Maps\cut.bdm")
        Dim b() As Byte = File.ReadAllBytes((Root & "\Maps\cut.bdm").Replace("\", "/"))
        ReDim Preserve b(256 + 512 + 99)
        File.WriteAllBytes((Root & "\Maps\cut.bdm").Replace("\", "/"), b)
        Dim cut As frmMap = Ide.My.MyProject.Forms.mdiGraphics.LoadMap(Root & "\Maps\cut.bdm")
        Maps.Add(cut)
        Assert.AreEqual({"Alpha"}, (From a As t_ANIMATION In Recs(cut) Select GetDescription(a)).ToArray())
    End Sub

    ''' <summary>
    ''' In the element list only element rows move: Move Up on the background row and Move Down on
    ''' the last element above the rotation map's row change nothing; Move Down on the first works.
    ''' </summary>
    <Test()> _
    Public Sub ElementListMovesOnlyElementRows()
        Dim m As frmMap = NewMap(El("A"), El("B"))
        StringToByteArray("land.bdm", CType(Field(Field(m, "Info"), "RotationMap"), Byte()))
        Dialog(AddressOf m.smnuMapPopupAnimationList.PerformClick,
            Sub()
                Dim f As frmList = Application.OpenForms.OfType(Of frmList)().First()
                For Each r As Integer In {3, 1, 0}                   ' background, last element, first
                    Run(f, "dgvProperties_CellEnter", f.dgvProperties, New DataGridViewCellEventArgs(1, r))
                    If r = 3 Then f.smnuEditMoveUp.PerformClick() Else f.smnuEditMoveDown.PerformClick()
                Next
                f.btnOK.PerformClick()
            End Sub)
        Assert.AreEqual({"B", "A"}, Array.ConvertAll(Recs(m), Function(x) GetDescription(x)))
    End Sub

    ''' <summary>
    ''' Locked (status bar), a press on the map takes its popup away; unlocked, the next press
    ''' gives it back, also with no element on the map.
    ''' </summary>
    <Test()> _
    Public Sub UnlockedMapOffersItsPopupAgain()
        Dim m As frmMap = NewMap()
        Dim main As mdiGraphics = Ide.My.MyProject.Forms.mdiGraphics
        For Each popup As ContextMenuStrip In {Nothing, m.mnuMapPopup}
            main.sbLocked.PerformClick()
            Run(m, "pnlBackground_MouseDown", m.pnlBackground, New MouseEventArgs(MouseButtons.Right, 1, 50, 50, 0))
            Assert.AreSame(popup, m.pnlBackground.ContextMenuStrip)
        Next
    End Sub

    ''' <summary>
    ''' A text element framed by the popup's Select or HighLight keeps its text's height inside
    ''' the frame: with less the label draws no text.
    ''' </summary>
    <Test()> _
    Public Sub FramedTextKeepsRoomForItsText()
        Dim m As frmMap = NewMap(El("A", 10, 20), El("B", 10, 80))
        Dim lbl As Label() = CType(Field(m, "lblAnimation"), Label())
        For i As Integer = 0 To 1 ' sized as with the program's application framework's rendering
            lbl(i).UseCompatibleTextRendering = False : lbl(i).AutoSize = False : lbl(i).AutoSize = True
        Next
        m.EditIndex = 0 : m.smnuAnimationPopupSelect.PerformClick()
        m.EditIndex = 1 : m.smnuAnimationPopupHighLight.PerformClick()
        For i As Integer = 0 To 1
            Assert.AreEqual(BorderStyle.Fixed3D, lbl(i).BorderStyle)
            Assert.GreaterOrEqual(lbl(i).ClientSize.Height, TextRenderer.MeasureText(lbl(i).Text, lbl(i).Font).Height)
        Next
    End Sub

    ' The grid's changed item, as the grid hands it to its PropertyValueChanged handler.
    Private Class Item
        Inherits GridItem
        Private ReadOnly P As PropertyDescriptor, V As Object
        Public Sub New(ByVal o As Object, ByVal name As String, ByVal value As Object)
            P = TypeDescriptor.GetProperties(o)(name) : V = value
        End Sub
        Public Overrides ReadOnly Property GridItems() As GridItemCollection
            Get
                Return GridItemCollection.Empty
            End Get
        End Property
        Public Overrides ReadOnly Property GridItemType() As GridItemType
            Get
                Return GridItemType.Property
            End Get
        End Property
        Public Overrides ReadOnly Property Label() As String
            Get
                Return P.DisplayName
            End Get
        End Property
        Public Overrides ReadOnly Property Parent() As GridItem
            Get
                Return Nothing
            End Get
        End Property
        Public Overrides ReadOnly Property PropertyDescriptor() As PropertyDescriptor
            Get
                Return P
            End Get
        End Property
        Public Overrides ReadOnly Property Value() As Object
            Get
                Return V
            End Get
        End Property
        Public Overrides Function [Select]() As Boolean
            Return True
        End Function
    End Class

    ''' <summary>
    ''' A change in the property grid (popup, Properties) reaches the element under the menu and
    ''' every selected one, and no other.
    ''' </summary>
    <Test()> _
    Public Sub PropertyGridChangeReachesEverySelectedElement()
        Dim m As frmMap = NewMap(El("A"), El("B"), El("C"))
        m.EditIndex = 2 : m.smnuAnimationPopupSelect.PerformClick()
        m.EditIndex = 0
        Dialog(AddressOf m.smnuAnimationPopupProperties.PerformClick,
            Sub()
                Dim f As frmProperties = Application.OpenForms.OfType(Of frmProperties)().First()
                Assert.AreEqual("A", TypeDescriptor.GetProperties(f.prpProperty.SelectedObject)("Description").GetValue(f.prpProperty.SelectedObject))
                Run(f, "prpProperty_PropertyValueChanged", f.prpProperty, New PropertyValueChangedEventArgs(New Item(f.prpProperty.SelectedObject, "ModuleAdd", CByte(33)), CByte(1)))
                f.btnOK.PerformClick()
            End Sub)
        Assert.AreEqual({33, 1, 33}, Array.ConvertAll(Recs(m), Function(x) CInt(x.ModuleAdd)))
    End Sub

    ''' <summary>
    ''' A polled output value moves a bar and a slider on the map: 250 of 0..1000 is 25 percent. A
    ''' valve's blinking text, its state read through the auxiliary command, hides while its pair is on.
    ''' </summary>
    <Test()> _
    Public Sub BarsAndSlidersDrawTheirValue()
        Dim bar As t_ANIMATION = El("bar"), slider As t_ANIMATION = El("slider", 0, 200)
        bar.ModuleID = 64 : bar.ModuleAdd = 6 : bar.Flag = &H1F1F0000 : bar.FullScaleValue = 100 : bar.FieldFullScaleValue = 1000
        bar.BuiltInID = 1 : bar.ImageX1 = 20 : bar.ImageY1 = 101
        slider.ModuleID = 64 : slider.ModuleAdd = 6 : slider.Flag = &H1F1F0000 : slider.FullScaleValue = 100 : slider.FieldFullScaleValue = 1000
        slider.BuiltInID = 3 : slider.ImageX1 = 272 : slider.ImageY1 = 232
        Dim valve As t_ANIMATION = El("valve", 0, 300)
        valve.ModuleID = 10 : valve.ModuleAdd = 9 : valve.Command = 15 : valve.CommandAux = 5 : valve.Flag = &H1F1F0022
        Dim m As frmMap = NewMap(bar, slider, valve)
        Map(9).Out.Status = 1
        Dim lbl As Label = CType(Field(m, "lblAnimation"), Label())(2)
        Assert.IsTrue(lbl.Visible)
        SetField(m, "Blinking", False)
        Run(m, "tmrBlink_Tick", Nothing, EventArgs.Empty)
        Assert.IsFalse(lbl.Visible)
        Map(9).Out.Status = 0
        Map(6).Out.Status = 250
        m.UpdateMap(6, 0, 1)
        Dim v As ucVBarGraph = CType(Pct(m, 0).Controls(0), ucVBarGraph)
        Assert.AreEqual(v.shpBackground.Height * 25 \ 100, v.shpForeground.Height)
        Dim h As ucHSlider = CType(Pct(m, 1).Controls(0), ucHSlider)
        Assert.AreEqual({"25", "50"}, {h.lblValue.Text, CStr(h.pctKnob.Left)})
        Map(6).Out.Status = 0
    End Sub

    ' A new dialog as the map's Add opens it; OK clicked, the message shown (or "").
    Private Function Cfg() As frmIconCfg
        NewAnimation = El("")
        NewAnimation.Flag = &H1F1F0000
        Dim f As New frmIconCfg
        f.Show()
        Return f
    End Function

    Private Function Ok(ByVal f As frmIconCfg) As String
        Messages.Clear()
        f.Show()
        f.btnOK.PerformClick()
        Return String.Join("|", Messages)
    End Function

    Private Shared Sub Picture(ByVal p As PictureBox, ByVal name As String)
        p.Image = New Drawing.Bitmap(8, 8) : p.AccessibleName = name : p.AccessibleDescription = "6"
    End Sub

    <Test()> _
    Public Sub IconCfgRefusesZeroSpanMissingPictureWrongBuiltInAndBadBitComplement()
        Dim f As frmIconCfg = Cfg()
        ' A valve element opened with its Open command.
        NewAnimation.Command = 5
        f.optDF8RIT.PerformClick() : f.optOpen.PerformClick() : f.chkText.Checked = True : f.txtOFF.Text = "a" : f.txtON.Text = "b"
        Assert.AreEqual(LMsg(9), Ok(f), "ALT text of a valve missing")
        Assert.AreEqual(DialogResult.None, f.DialogResult)
        f.optAO.PerformClick()
        f.txtZero.Text = "5" : f.txtFullScale.Text = "5"
        Assert.AreEqual(LMsg(26), Ok(f), "zero span")
        f.txtZero.Text = "0" : f.txtFullScale.Text = "65535" : f.chkImage.Checked = True : Picture(f.pctOFF, "lamp.png")
        Assert.AreEqual(LMsg(8), Ok(f), "ON picture missing")
        f.chkImage.Checked = False
        f.optBitToggle.PerformClick()
        Assert.AreEqual(LMsg(169), Ok(f), "bit complement on a scaled range")
        f.txtFullScale.Text = "1" : f.txtFieldFullScale.Text = "1" : f.txtMask.Text = "0"
        Assert.AreEqual(LMsg(169), Ok(f), "bit complement without a mask")
        f.txtMask.Text = "FF"
        Assert.AreEqual("", Ok(f))
        Assert.AreEqual({16, &HFF}, {NewAnimation.Command, NewAnimation.Mask})

        NewAnimation.BuiltInID = 3
        f.optDFDV.PerformClick() : f.optNoComm.PerformClick() : f.txtPoint.Text = "2"
        Assert.AreEqual(LMsg(54), Ok(f), "slider on a DV second point")
        NewAnimation.BuiltInID = 3
        f.txtPoint.Text = "1"
        Assert.AreEqual("", Ok(f))
        NewAnimation.BuiltInID = 5
        f.optDO.PerformClick()
        Assert.AreEqual(LMsg(54), Ok(f), "colour picker on a digital output")
        f.Dispose()
    End Sub

    <Test()> _
    Public Sub AddressEncodingsOfEachModuleType()
        Dim f As frmIconCfg = Cfg()
        f.chkText.Checked = True : f.txtOFF.Text = "a" : f.txtON.Text = "b" : f.txtALT.Text = "c"
        ' Type, address, point: the record's address and point, or the message.
        For Each c As Object() In {
                New Object() {"optVirtual", "17", "", "2.1"}, New Object() {"optVirtual", "2032", "", "127.16"}, New Object() {"optVirtual", "2033", "", LMsg(22)},
                New Object() {"optRegister", "37", "", "2.5"}, New Object() {"optRegister", "1024", "", LMsg(22)},
                New Object() {"optMemory", "4660", "", "18.52"}, New Object() {"optMemory", "65535", "", "255.255"},
                New Object() {"optClock", "8", "7", "8.7"}, New Object() {"optClock", "9", "1", LMsg(22)}, New Object() {"optClock", "1", "8", LMsg(24)},
                New Object() {"optDFCC", "9", "8", "9.8"}, New Object() {"optDFCC", "10", "1", LMsg(22)},
                New Object() {"optDO", "255", "16", "255.16"}, New Object() {"optDO", "0", "1", LMsg(22)}, New Object() {"optDO", "1", "17", LMsg(24)}}
            CType(f.Controls.Find(CStr(c(0)), True)(0), RadioButton).PerformClick()
            f.txtAddress.Text = CStr(c(1))
            If CStr(c(2)) <> "" Then f.txtPoint.Text = CStr(c(2))
            f.txtZero.Text = "0" : f.txtFullScale.Text = "1" : f.txtFieldZero.Text = "0" : f.txtFieldFullScale.Text = "1"
            Dim msg As String = Ok(f)
            Assert.AreEqual(CStr(c(3)), If(msg = "", NewAnimation.ModuleAdd & "." & NewAnimation.ModulePoint, msg), String.Join(" ", c))
        Next
        f.Dispose()
    End Sub

    <Test()> _
    Public Sub FlagBitsOfTheElement()
        Dim f As frmIconCfg = Cfg()
        f.optDO.PerformClick() : f.chkImage.Checked = True : Picture(f.pctOFF, "lamp.png") : Picture(f.pctON, "lamp2.png")
        f.chkText.Checked = True : f.txtOFF.Text = "a" : f.txtON.Text = "b" : f.chkBlinkImage.Checked = True : f.chkBlinkText.Checked = True
        f.chkVisibleUser2.Checked = False : f.chkEnabledUser3.Checked = False
        Assert.AreEqual("", Ok(f))
        Assert.AreEqual(&H171B0033, NewAnimation.Flag)

        ' A page link that first runs a digital output's toggle, closes this map, opens as popup.
        f.chkImage.Checked = False : f.chkBlinkText.Checked = False
        f.optOpenMap.PerformClick() : f.chkExecute.Checked = True : f.optDO.PerformClick() : f.optToggle.PerformClick()
        f.txtAddress.Text = "4" : f.chkCloseMap.Checked = True : f.chkPopup.Checked = True
        Assert.AreEqual("", Ok(f))
        Assert.AreEqual({96, &H2001, &H171B004E}, {NewAnimation.ModuleID, NewAnimation.Command, NewAnimation.Flag})

        ' The panel's restricted access: users 1 and 3.
        ProjectTarget = 1
        f.optDI.PerformClick() : f.optRestricted.Checked = True : f.chkUser1.Checked = True : f.chkUser3.Checked = True
        Assert.AreEqual("", Ok(f))
        Assert.AreEqual(&H502, NewAnimation.Flag And &HFFFF)
        f.Dispose()
    End Sub

End Class
