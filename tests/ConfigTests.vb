Imports System.IO
Imports System.Linq
Imports System.Threading
Imports System.Windows.Forms
Imports NUnit.Framework
Imports Ide

''' <summary>
''' The configuration editors through their own forms' code: what is entered is saved, and loading
''' the file gives the same table; then the module-map occupancy rules, the event encoding, the
''' names' length limits and the PPF record layout.
''' </summary>
<TestFixture(), Apartment(ApartmentState.STA)> _
Public Class ConfigTests
    ''' <summary>
    ''' Each test gets its own project folder under the temp directory, built in MakeProject and
    ''' deleted with all its contents in RemoveProject.
    ''' </summary>
    Private Dir As String

    <SetUp()> _
    Public Sub MakeProject()
        ' The GUID in "N" format is 32 hex digits without hyphens, so every run gets a folder name
        ' of its own.
        Dir = Path.Combine(Path.GetTempPath(), "cfgtest" & Guid.NewGuid().ToString("N"))
        For Each d As String In {"Maps", "Webs\scene", "DFTouch2", "Skin"}
            ' The backslash becomes a forward slash, so "Webs\scene" is created as a scene folder
            ' nested in Webs on Windows and on Unix alike; on Unix a backslash would be an
            ' ordinary character of one folder name.
            Directory.CreateDirectory(Path.Combine(Dir, d.Replace("\", "/")))
        Next
        ' UserMAPDir is a shared setting; RemoveProject empties it again, so no test sees another
        ' test's Maps folder.
        UserMAPDir = Dir & "\Maps"
        modLanguage.SetLanguage("BDGraph", Nothing)
    End Sub

    <TearDown()> _
    Public Sub RemoveProject()
        ' The main window that frmDFTouchPPF and the event table use goes with the test.
        Ide.My.MyProject.Forms.mdiGraphics = Nothing
        ' ProjectTarget is shared as well: the tests set 1 for the panel's .mnu files and 0 for
        ' the web project's XML files, and it goes back to 0 afterwards.
        ProjectTarget = 0
        UserMAPDir = ""
        Directory.Delete(Dir, True)
    End Sub

    ' A palette label clicked, then a grid cell clicked with the left (or right) button.
    Private Shared Sub Place(ByVal f As frmDFWEBCfg, ByVal lbl As Label, ByVal row As Integer, ByVal col As Integer, Optional ByVal b As MouseButtons = MouseButtons.Left)
        ' A Nothing label skips the palette click, so the cell click uses whichever module was
        ' picked last. ModuleMapOccupancyRules relies on this, both to place a second module of
        ' the same kind and to clear a cell with the right button.
        If lbl IsNot Nothing Then Run(f, "lblDFXXX_Click", lbl, EventArgs.Empty)
        ' DataGridViewCellMouseEventArgs takes the column before the row, the reverse of Place's
        ' own parameters. The inner MouseEventArgs carries the button and a single click.
        Run(f, "dgvConf_CellMouseUp", f.dgvConf, New DataGridViewCellMouseEventArgs(col, row, 0, 0, New MouseEventArgs(b, 1, 0, 0, 0)))
    End Sub

    Private Shared Function Cells(ByVal g As DataGridView) As String
        Dim s As New System.Text.StringBuilder
        For r As Integer = 0 To g.RowCount - 1
            For c As Integer = 0 To g.ColumnCount - 1
                ' A "#" marks a LightGray cell, so two snapshots are equal only when both the
                ' values and the grey cells agree. The "|" after each cell keeps the values "1"
                ' and "23" from matching "12" and "3".
                s.Append(g(c, r).Value).Append(If(g(c, r).Style.BackColor = Drawing.Color.LightGray, "#", "")).Append("|")
            Next
        Next
        Return s.ToString
    End Function

    ''' <summary>
    ''' Fills one row of the shared EventItem table directly, without the grid. The arguments, in
    ''' order, are module ID, address, channel, point, edge and action. The expected files show edge
    ''' 1 as rising, 2 as falling and 3 as both, and action 1 as a map and 2 as a scene.
    ''' </summary>
    Private Shared Sub SetEvent(ByVal i As Integer, ByVal id As Byte, ByVal add As Byte, ByVal ch As Byte, ByVal pt As Byte, ByVal edge As Byte, ByVal action As Byte, ByVal dest As String, Optional ByVal audio As String = "")
        EventItem(i).ModuleID = id : EventItem(i).ModuleAdd = add : EventItem(i).ModuleChannel = ch : EventItem(i).ModulePoint = pt
        EventItem(i).Edge = edge : EventItem(i).Action = action
        StringToByteArray(dest, EventItem(i).Destination)
        StringToByteArray(audio, EventItem(i).Audio)
    End Sub

    <Test()> _
    Public Sub ModuleMapIsSavedAndLoadedBack()
        For Each target As Integer In {0, 1}
            ProjectTarget = target
            Using f As New frmDFWEBCfg
                f.Show()
                ' Rows are saved from slot 1 upward. DF4I on row 0 becomes slot 1, DF4I/V on row 4
                ' becomes DFIN5, and DF4R on row 9 of column 1 (the outputs) becomes DFOUT10.
                Place(f, f.lblDF4I, 0, 0)
                Place(f, f.lblDF4IV, 4, 0)
                Place(f, f.lblDF4R, 9, 1)
                f.optMaster.Checked = True
                f.chkDFCC2.Checked = True
                f.chkEnergy.Checked = True : f.txtAddressKw.Text = "5" : f.txtAddressW.Text = "6"
                f.chkAlarm.Checked = True : f.txtAddress.Text = "7" : f.txtPoint.Text = "3"
                Dim before As String = Cells(f.dgvConf)
                Dim file As String = Path.Combine(Dir, If(target = 0, "DFWebCfg.xml", "sysmap.mnu"))

                Run(f, If(target = 0, "SaveDFWEBConfiguration", "SaveDFTouch2Configuration"), file)
                ' The grid is cleared and checked to differ before loading. That way the equality
                ' after loading shows the file really restored the grid.
                Run(f, "btnClearAll_Click", Nothing, Nothing)
                Assert.AreNotEqual(before, Cells(f.dgvConf))
                Run(f, If(target = 0, "LoadDFWEBConfiguration", "LoadDFTouch2Configuration"), file)

                Assert.AreEqual(before, Cells(f.dgvConf))
                Assert.IsTrue(f.optMaster.Checked And f.chkDFCC2.Checked And Not f.chkDFCC1.Checked)
                Dim text As String = IO.File.ReadAllText(file)
                If target = 0 Then
                    ' In both formats a module is stored as its code: 69 for DF4I/V and 66 for
                    ' DF4R. The XML adds the module's name after a comma.
                    StringAssert.Contains("<DFIN5>69,DF4I/V</DFIN5>", text)
                    StringAssert.Contains("<DFOUT10>66,DF4R</DFOUT10>", text)
                Else
                    Assert.IsTrue(f.chkEnergy.Checked And f.chkAlarm.Checked)
                    Assert.AreEqual("5 6 7 3", f.txtAddressKw.Text & " " & f.txtAddressW.Text & " " & f.txtAddress.Text & " " & f.txtPoint.Text)
                    StringAssert.Contains("LOAD(ICfg.1,65);", text)
                    StringAssert.Contains("LOAD(OAlarmPoint,3);", text)
                End If
                ' A 4-slot input/output module leaves its head output out of the file.
                StringAssert.DoesNotContain(If(target = 0, "<DFOUT5>", "OCfg.5,"), text)
                ' The DF4I/V occupies slots 5 to 8 of both columns. From slot 6 on, its outputs
                ' are written with code 69.
                StringAssert.Contains(If(target = 0, "<DFOUT6>69,", "LOAD(OCfg.6,69);"), text)
            End Using
        Next
    End Sub

    ''' <summary>The module placed on the grid's current cell is saved under its name.</summary>
    <Test()> _
    Public Sub ModuleOnCurrentCellIsSavedByName()
        ProjectTarget = 0
        Using f As New frmDFWEBCfg
            f.Show()
            ' A click on the current cell as the grid gets it: Mono's grid edits that cell, and the
            ' focus moving to Save ends the edit with the text the cell showed before.
            Run(f, "lblDFXXX_Click", f.lblDF4I, EventArgs.Empty)
            ' GetCellDisplayRectangle gives the first cell's area in the grid's own coordinates,
            ' and 5 pixels in from its corner lands inside that cell.
            Dim c As Drawing.Rectangle = f.dgvConf.GetCellDisplayRectangle(0, 0, False)
            Dim m As New MouseEventArgs(MouseButtons.Left, 1, c.X + 5, c.Y + 5, 0)
            ' The grid's protected mouse handlers are called with the same arguments, as a real
            ' click on that spot would call them.
            Run(f.dgvConf, "OnMouseDown", m) : Run(f.dgvConf, "OnMouseUp", m)
            f.btnSave.Focus()
            Dim file As String = Path.Combine(Dir, "DFWebCfg.xml")
            Run(f, "SaveDFWEBConfiguration", file)
            ' DF4I on row 0 must appear as slot 1 with code 65. This holds even though the grid
            ' was editing that cell when the save ran.
            StringAssert.Contains("<DFIN1>65,DF4I</DFIN1>", IO.File.ReadAllText(file))
        End Using
    End Sub

    <Test()> _
    Public Sub ModuleMapOccupancyRules()
        ProjectTarget = 1
        Using f As New frmDFWEBCfg
            f.Show()
            ' Index n of each array is grid row n - 1. The DF4I/V placed on row 4 below fills
            ' inp(5) to inp(8) and out(5) to out(8).
            Dim inp() As Byte = Field(f, "ConfInp")
            Dim out() As Byte = Field(f, "ConfOut")

            ' DF4I/V starts only on slots 1, 5, 9 ... and takes four slots of both columns.
            Place(f, f.lblDF4IV, 1, 0)
            ' Row 1 is slot 2, which is not a start slot, so the placement is refused and inp(2)
            ' stays 0.
            Assert.AreEqual(0, inp(2))
            Place(f, f.lblDF4IV, 4, 0)
            Assert.AreEqual({69, 69, 69, 69, 69, 69, 69, 69}, {inp(5), inp(6), inp(7), inp(8), out(5), out(6), out(7), out(8)})
            ' CanSetCell takes the row, then the column. Row 5 is slot 6, inside the module that
            ' starts at slot 5.
            Assert.IsFalse(f.CanSetCell(5, 0), "follow-on slot is grey")

            ' DF8RIT (TP) only within four slots after a DF8RIT; clearing the DF8RIT clears it.
            Run(f, "lblDFXXX_Click", f.lblDF8RITS, EventArgs.Empty)
            ' No DF8RIT has been placed yet, so a DF8RIT (TP) is refused on row 19.
            Assert.IsFalse(f.CanSetCell(19, 0))
            Place(f, f.lblDF8RIT, 17, 0)
            Run(f, "lblDFXXX_Click", f.lblDF8RITS, EventArgs.Empty)
            ' The DF8RIT sits on row 17, which is slot 18. Its four following slots are 19 to 22,
            ' so row 22 (slot 23) is refused.
            Assert.IsFalse(f.CanSetCell(22, 0))
            ' Without a label the DF8RIT (TP) chosen above is reused. Row 19 is slot 20, which
            ' then holds code 26.
            Place(f, Nothing, 19, 0)
            Assert.AreEqual(26, inp(20))
            ' The right button clears the DF8RIT on row 17. Both its own slot 18 and the dependent
            ' slot 20 are emptied in both columns.
            Place(f, Nothing, 17, 0, MouseButtons.Right)
            Assert.AreEqual({0, 0, 0, 0}, {inp(18), out(18), inp(20), out(20)})

            ' DF8IT (CT) only right after a DF8IT; a 4-slot DFRHT does not pass slot 255.
            Run(f, "lblDFXXX_Click", f.lblDF8ITT, EventArgs.Empty)
            ' Before the DF8IT exists, row 30 is refused. Once the DF8IT is on row 29 (slot 30),
            ' row 30 (slot 31) is allowed because it comes right after it.
            Assert.IsFalse(f.CanSetCell(30, 0))
            Place(f, f.lblDF8IT, 29, 0)
            Run(f, "lblDFXXX_Click", f.lblDF8ITT, EventArgs.Empty)
            Assert.IsTrue(f.CanSetCell(30, 0))
            Run(f, "lblDFXXX_Click", f.lblDFRHT, EventArgs.Empty)
            ' A DFRHT on row 250 takes slots 251 to 254. On row 252 it would need slots 253 to
            ' 256.
            Assert.IsTrue(f.CanSetCell(250, 0))
            Assert.IsFalse(f.CanSetCell(252, 0))
        End Using
    End Sub

    ''' <summary>
    ''' Events.xml and status_Events.xml of a web project, read back by mdiGraphics.LoadEvents,
    ''' then a row deleted.
    ''' </summary>
    <Test()> _
    Public Sub EventTableIsSavedAndLoadedBack()
        ProjectTarget = 0
        Using f As New frmEventCfg
            f.Show()
            Run(f, "btnNew_Click", Nothing, Nothing)
            SetEvent(0, 16, 3, 1, 5, 1, 1, "plan.htm", "bell.wav")
            SetEvent(1, 112, 3, 1, 3, 3, 2, "2")
            ' Row 63 is the last row of the table; in the status file below it shows as event 64.
            SetEvent(63, 16, 9, 2, 1, 2, 1, "/user1/last.htm")
            Dim file As String = Path.Combine(Dir, "Events.xml")
            Run(f, "SaveEvents", file)
            Run(f, "SaveEventsXML", Path.Combine(Dir, "status_Events.xml"))

            ' Rows are written in table order, one line each. The tag is DI for module 16 or VP
            ' for 112, followed by a<address>c<channel>p<point>. The body holds the edge word, the
            ' action word, the destination and the audio; an empty audio leaves a trailing comma.
            ' The ZIP line comes first.
            Assert.AreEqual("<response>" & vbCrLf & "<ZIP>~No~</ZIP>" & vbCrLf & _
                            "<DIa3c1p5>Rising,Map,plan.htm,bell.wav</DIa3c1p5>" & vbCrLf & _
                            "<VPa3c1p3>Both,Scene,2,</VPa3c1p3>" & vbCrLf & _
                            "<DIa9c2p1>Falling,Map,/user1/last.htm,</DIa9c2p1>" & vbCrLf & "</response>" & vbCrLf, IO.File.ReadAllText(file))
            ' Only rows 0 and 63, the two with module ID 16, get a status line, numbered from 1 as
            ' a1 and a64. The VP row has none.
            Assert.AreEqual("<response>" & vbCrLf & "<EVa1c1p1>~EV(1,1,1)~</EVa1c1p1>" & vbCrLf & "<EVa64c1p1>~EV(64,1,1)~</EVa64c1p1>" & vbCrLf & "</response>" & vbCrLf, _
                            IO.File.ReadAllText(Path.Combine(Dir, "status_Events.xml")))

            ' The table is emptied before LoadEvents, so the rows read back come from the file
            ' alone.
            Run(f, "btnNew_Click", Nothing, Nothing)
            Ide.My.MyProject.Forms.mdiGraphics.LoadEvents(file)
            ' A DI row shows address:channel.point, and edge 1 as 0->1, 2 as 1->0 and 3 as 0<->1.
            ' The VP row shows a single number in that column instead.
            Assert.AreEqual("DI 3:1.5 0->1 plan.htm bell.wav", RowText(f, 0))
            Assert.AreEqual("VP 35 0<->1 2 ", RowText(f, 1))
            Assert.AreEqual("DI 9:2.1 1->0 /user1/last.htm ", RowText(f, 2))

            ' Deleting row 1 moves the others up; the last row comes back empty, and the row
            ' moved from it keeps its destination.
            SetEvent(63, 16, 7, 1, 7, 1, 1, "end.htm")
            ' The assertions show that the first row is removed: the old row 1 (ID 112) is now at
            ' index 0 and the old row 63 is at 62.
            Run(f, "smnuPopupDeleteRow_Click", Nothing, Nothing)
            Assert.AreEqual("end.htm", ByteArrayToString(EventItem(62).Destination))
            Assert.AreEqual(112, EventItem(0).ModuleID)
            Assert.AreEqual(0, EventItem(63).ModuleID)
            Assert.AreEqual("", ByteArrayToString(EventItem(63).Destination))
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the row's cells from EventItem first, then joins columns 0, 1, 2, 4 and 5; column 3
    ''' is left out.
    ''' </summary>
    Private Shared Function RowText(ByVal f As frmEventCfg, ByVal r As Integer) As String
        Run(f, "RefreshRow", r)
        Return f.dgvItems(0, r).Value & " " & f.dgvItems(1, r).Value & " " & f.dgvItems(2, r).Value & " " & f.dgvItems(4, r).Value & " " & f.dgvItems(5, r).Value
    End Function

    ''' <summary>
    ''' sysevent.mnu: the mode keeps the edge in bits 0-1 and adds 16 for a map, 32 for a scene; the
    ''' point becomes a bit of the module's EventMap; only digital inputs are written.
    ''' </summary>
    <Test()> _
    Public Sub PanelEventEncoding()
        ProjectTarget = 1
        Using f As New frmEventCfg
            f.Show()
            Run(f, "btnNew_Click", Nothing, Nothing)
            ' Row 0 has edge 1 and action 1 (map), so its mode is 1 + 16 = 17. Its page is written
            ' as "plan" without ".mnu", and it is also loaded back as "plan". Address 3 selects
            ' EventMap.3.
            SetEvent(0, 16, 3, 1, 5, 1, 1, "plan.mnu")
            SetEvent(1, 16, 4, 1, 16, 3, 2, "2")
            SetEvent(2, 16, 9, 1, 1, 2, 1, "alarm")
            SetEvent(3, 112, 1, 1, 1, 1, 1, "vp")
            Dim file As String = Path.Combine(Dir, "sysevent.mnu")
            Run(f, "SaveEvents", file)
            Dim text As String = IO.File.ReadAllText(file)

            ' Read as hexadecimal, 0010 is bit 4 for point 5 and 8000 is bit 15 for point 16, so
            ' point p sets bit p - 1. All of row 0's statements share one line ended by CRLF.
            StringAssert.StartsWith("LOAD(EventAddress.0,3); LOAD(EventPoint.0,5); LOAD(EventMode.0,17); LOAD(EventPage0,""plan""); CALC(EventMap.3,EventMap.3,\\0010,""|"");" & vbCrLf, text)
            ' Row 1 has edge 3 and action 2 (scene), giving 3 + 32 = 35. Row 2 has edge 2 and a
            ' map, giving 2 + 16 = 18.
            StringAssert.Contains("LOAD(EventMode.1,35); LOAD(EventPage1,""2""); CALC(EventMap.4,EventMap.4,\\8000,""|"");", text)
            StringAssert.Contains("LOAD(EventMode.2,18);", text)
            ' Row 3 has module 112, not a digital input, so nothing of it is written.
            StringAssert.DoesNotContain("EventAddress.3", text)

            Run(f, "btnNew_Click", Nothing, Nothing)
            Ide.My.MyProject.Forms.mdiGraphics.LoadEvents(file)
            ' Each array holds row, address, point, edge and action. The LOAD statements above
            ' carry no channel, yet the rows come back with module ID 16 and channel 1.
            For Each e As Integer() In {New Integer() {0, 3, 5, 1, 1}, New Integer() {1, 4, 16, 3, 2}, New Integer() {2, 9, 1, 2, 1}}
                Assert.AreEqual({16, e(1), 1, e(2), e(3), e(4)}, {EventItem(e(0)).ModuleID, EventItem(e(0)).ModuleAdd, EventItem(e(0)).ModuleChannel, EventItem(e(0)).ModulePoint, EventItem(e(0)).Edge, EventItem(e(0)).Action})
            Next
            Assert.AreEqual("plan", ByteArrayToString(EventItem(0).Destination))
            ' Row 3 was never written, so it comes back empty.
            Assert.AreEqual(0, EventItem(3).ModuleID)
        End Using
    End Sub

    ''' <summary>Panel events after an empty row come back in their own rows, event 10 too (not as
    ''' event 1).</summary>
    <Test()> _
    Public Sub PanelEventsAfterAnEmptyRowComeBack()
        ProjectTarget = 1
        Using f As New frmEventCfg
            f.Show()
            Run(f, "btnNew_Click", Nothing, Nothing)
            SetEvent(0, 16, 3, 1, 5, 1, 1, "plan")
            SetEvent(2, 16, 4, 1, 6, 2, 1, "room")
            SetEvent(10, 16, 7, 1, 8, 3, 2, "3")
            Dim file As String = Path.Combine(Dir, "sysevent.mnu")
            Run(f, "SaveEvents", file)
            Run(f, "btnNew_Click", Nothing, Nothing)
            Ide.My.MyProject.Forms.mdiGraphics.LoadEvents(file)
            Assert.AreEqual({"plan", "", "room", "3"}, (From i In {0, 1, 2, 10} Select ByteArrayToString(EventItem(i).Destination)).ToArray())
            ' Row 10's mode, 3 + 32 = 35, splits back into edge 3 and action 2.
            Assert.AreEqual({16, 0, 16, 7, 8, 3, 2}, {EventItem(2).ModuleID, EventItem(1).ModuleID, EventItem(10).ModuleID, EventItem(10).ModuleAdd, EventItem(10).ModulePoint, EventItem(10).Edge, EventItem(10).Action})
        End Using
    End Sub

    <Test()> _
    Public Sub SchedulerZonesAreSavedAndLoadedBack()
        ProjectTarget = 1
        Using f As New frmSchedulerCfg
            f.Show()
            For i As Integer = 0 To 14
                f.dgvItems(0, i).Value = "Zone " & i
            Next
            f.txtAddress.Text = "12"
            Dim file As String = Path.Combine(Dir, "syssched.mnu")
            ' MNUPage returns the text, and the test writes it to the file itself.
            IO.File.WriteAllText(file, Run(f, "MNUPage", file))
            Run(f, "smnuFileNew_Click", Nothing, Nothing)
            ' smnuFileNew_Click empties the grid first, so the values checked below can only come
            ' from the file. LoadMNUScheduler reports success as True.
            Assert.IsTrue(Run(f, "LoadMNUScheduler", file))

            Assert.AreEqual("Zone 14", f.dgvItems(0, 14).Value)
            Assert.AreEqual("Zone 1", f.dgvItems(0, 1).Value)
            Assert.AreEqual("12", f.txtAddress.Text)
            ' The last zone's line comes first, then the address, then the Day0 line with the text
            ' of LMsg(11), each ended by CRLF.
            StringAssert.Contains("LOAD(DFCKZone14,""Zone 14"");" & vbCrLf & "LOAD(DFCKAddress,12);" & vbCrLf & "LOAD(Day0,""" & LMsg(11) & """);", IO.File.ReadAllText(file))
        End Using
    End Sub

    <Test()> _
    Public Sub ClimaZonesAreSavedAndLoadedBack()
        ProjectTarget = 1
        Using f As New frmClimaCfg
            f.Show()
            f.dgvItems(0, 0).Value = "Kitchen" : f.dgvItems(1, 0).Value = "21"
            ' Column 1 holds the zone's address; for row 31 it is written as DFCTAddress.31 on the
            ' same line as the zone name.
            f.dgvItems(0, 31).Value = "Attic" : f.dgvItems(1, 31).Value = "200"
            Dim before As String = Cells(f.dgvItems)
            Dim file As String = Path.Combine(Dir, "syszones.mnu")
            IO.File.WriteAllText(file, Run(f, "MNUPage", file))
            Run(f, "smnuFileNew_Click", Nothing, Nothing)
            Assert.IsTrue(Run(f, "LoadMNUScheduler", file))

            Assert.AreEqual(before, Cells(f.dgvItems))
            StringAssert.Contains("LOAD(DFCTZone31,""Attic""); LOAD(DFCTAddress.31,200);" & vbCrLf & "LOAD(Day0,", IO.File.ReadAllText(file))
        End Using
    End Sub

    ''' <summary>
    ''' Scene files of a web project are read into the dialog and written back the same, under the
    ''' names target 0 pages ask for.
    ''' </summary>
    <Test()> _
    Public Sub ScenesAreLoadedAndSavedBack()
        ProjectTarget = 0
        Dim scene As String = Path.Combine(Dir, "Webs", "scene")
        ' The saved SCEN1.XML must equal this text exactly, including the &amp; escape and the
        ' CRLFs.
        Dim scen1 As String = "<response>" & vbCrLf & "<DOa5c1p3>None,Lamp &amp; fan</DOa5c1p3>" & vbCrLf & "<AOa6c1p2>RGB,Strip</AOa6c1p2>" & vbCrLf & "</response>" & vbCrLf
        IO.File.WriteAllText(Path.Combine(scene, "NAMES.XML"), "<response>" & vbCrLf & "<sn_1>Evening</sn_1>" & vbCrLf & "</response>" & vbCrLf)
        IO.File.WriteAllText(Path.Combine(scene, "SCEN1.XML"), scen1)
        Using f As New frmSceneCfg
            f.Show()
            Assert.AreEqual("Evening", f.txtName.Text)
            ' Row 1 shows the AO line of SCEN1.XML as 6:1.2, its address, channel and point,
            ' followed by its name.
            Assert.AreEqual("6:1.2 Strip", f.dgvItems(1, 1).Value & " " & f.dgvItems(2, 1).Value)
            ' All scene files are deleted while the dialog is open, so everything present after
            ' SaveScenes was written from the dialog's own state.
            For Each s As String In Directory.GetFiles(scene)
                IO.File.Delete(s)
            Next
            Run(f, "SaveScenes")
        End Using
        Assert.AreEqual(scen1, IO.File.ReadAllText(Path.Combine(scene, "SCEN1.XML")))
        StringAssert.Contains("<sn_1>Evening</sn_1>", IO.File.ReadAllText(Path.Combine(scene, "NAMES.XML")))
        Dim names As List(Of String) = Directory.GetFiles(scene).Select(Function(s) Path.GetFileName(s)).ToList()
        ' NAMES.XML and one file per scene are expected; empty scenes get a file as well, as
        ' SCEN100.XML shows alongside SCEN1.XML.
        Assert.AreEqual(1 + ScenesNumber, names.Count)
        Assert.Contains("NAMES.XML", names)
        Assert.Contains("SCEN100.XML", names)
    End Sub

    <Test()> _
    Public Sub SkinBecomesThePanelBackground()
        ProjectTarget = 1
        Using b As New Drawing.Bitmap(48, 27)
            b.SetPixel(1, 1, Drawing.Color.Red)
            b.Save(Path.Combine(Dir, "Skin", "night.bmp"), Drawing.Imaging.ImageFormat.Bmp)
        End Using
        Using f As New frmDFTouchSkin
            f.Show()
            Assert.AreEqual("night.bmp", f.lstSkin.Text)
            Run(f, "btnApply_Click", Nothing, Nothing)
        End Using
        ' After Apply, DFTouch2\sysbkgr.bmp must hold the same bytes as the chosen skin file.
        Assert.AreEqual(IO.File.ReadAllBytes(Path.Combine(Dir, "Skin", "night.bmp")), IO.File.ReadAllBytes(Path.Combine(Dir, "DFTouch2", "sysbkgr.bmp")))
    End Sub

    ''' <summary>Item descriptions are cut at 16 characters for the panel, 31 otherwise.</summary>
    <Test()> _
    Public Sub ItemNameLengthLimit()
        For Each target As Integer In {0, 1}
            ProjectTarget = target
            Using f As New frmItem
                f.Show()
                Assert.AreEqual(If(target = 1, 16, 31), f.txtDescription.MaxLength)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Each record: length (big-endian), "YYYY:MM:DD:hh:mm:ss", raw FF, "NANDMNU" (DFT.ppf) or
    ''' "NAND" (TFT.ppf), raw D0, name, raw FF, data; all else inverted. Files go .bin, .mnu
    ''' (tu480a.mnu first), .bmp, .fnt; a name that is not 8.3 is left out.
    ''' </summary>
    <Test()> _
    Public Sub PPFRecordLayout()
        Dim panel As String = Path.Combine(Dir, "DFTouch2")
        For Each n As String In {"b.mnu", "tu480a.mnu", "c.fnt", "a.bmp", "z.bin", "longname9.mnu"}
            IO.File.WriteAllText(Path.Combine(panel, n), "data of " & n)
        Next
        IO.File.SetLastWriteTime(Path.Combine(panel, "z.bin"), New DateTime(2024, 3, 9, 7, 5, 1))
        ' Writing the PPF files shows message boxes, which would block this thread. Every 200 ms
        ' the timer's Tick runs on the open dialog's message loop and closes any message box it
        ' finds.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               Dim m As Form = OpenMessageBox()
                               If m IsNot Nothing Then m.Close()
                           End Sub
        t.Start()
        Using f As New frmDFTouchPPF
            f.Show()
            ' MNUDir is pointed at the test's panel folder before the lists are filled.
            SetField(f, "MNUDir", panel)
            Run(f, "UpdateLists")
            For Each dest As Integer In {0, 1}
                f.cmbDest.SelectedIndex = dest
                Run(f, "btnWrite_Click", Nothing, Nothing)
                Dim d() As Byte = IO.File.ReadAllBytes(Path.Combine(panel, If(dest = 0, "DFT.ppf", "TFT.ppf")))
                ' Header size is 4 length bytes + 19 date characters + FF + "NANDMNU" (7) + D0 =
                ' 32. For TFT.ppf it is 4 + 19 + 1 + 4 + 1 = 29.
                Dim h As Integer = If(dest = 0, 32, 29)
                Dim p As Integer = 0
                Dim names As New List(Of String)
                Dim Inv As Func(Of Integer, Integer, String) = Function(a, l) New String(Array.ConvertAll(d.Skip(a).Take(l).ToArray(), Function(x) ChrW(x Xor 255)))
                While p < d.Length
                    ' The name runs from the end of the header to the next raw FF.
                    Dim name As String = Inv(p + h, Array.IndexOf(d, CByte(255), p + h) - p - h)
                    ' The first four bytes, each inverted, form the record length with the high
                    ' byte first.
                    Dim rl As Integer = (CInt(d(p) Xor 255) << 24) Or (CInt(d(p + 1) Xor 255) << 16) Or (CInt(d(p + 2) Xor 255) << 8) Or (d(p + 3) Xor 255)
                    Assert.AreEqual({255, &HD0, 255}, {d(p + 23), d(p + h - 1), d(p + h + name.Length)})
                    Assert.AreEqual(If(dest = 0, "NANDMNU", "NAND"), Inv(p + 24, h - 25))
                    ' For example, z.bin in DFT.ppf gives 32 + 5 + 1 + 13 ("data of z.bin") = 51.
                    Assert.AreEqual(h + name.Length + 1 + ("data of " & name).Length, rl)
                    Assert.AreEqual("data of " & name, Inv(p + h + name.Length + 1, rl - h - name.Length - 1))
                    ' The fixed write time set on z.bin above must appear as its
                    ' YYYY:MM:DD:hh:mm:ss text.
                    If name = "z.bin" Then Assert.AreEqual("2024:03:09:07:05:01", Inv(p + 4, 19))
                    names.Add(name)
                    ' The length covers the whole record, its own four bytes included, so stepping
                    ' by it walks the records back to back to the end of the file.
                    p += rl
                End While
                Assert.AreEqual({"z.bin", "tu480a.mnu", "b.mnu", "a.bmp", "c.fnt"}, names.ToArray())
            Next
        End Using
        t.Dispose()
    End Sub

End Class
