Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports NUnit.Framework
Imports Ide

''' <summary>
''' The program's start (My.MyApplication shows the splash, then mdiGraphics) and its end.
''' </summary>
<TestFixture(), Apartment(ApartmentState.STA)> _
Public Class StartTests

    Private Shared Function XDo(ByVal args As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Dim s As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return s.Trim()
    End Function

    ''' <summary>
    ''' Ide.exe runs as the user starts it; File, Exit closes the main window, which saves
    ''' BDGraph.ini and ends the program. mdiGraphics' closing ends the process, so it runs apart.
    ''' </summary>
    <Test()> _
    Public Sub MainWindowOpensAndCloses()
        Dim exe As String = GetType(mdiGraphics).Assembly.Location
        Dim ini As String = Path.Combine(Path.GetDirectoryName(exe), "BDGraph.ini")
        Dim win As String = ""
        If File.Exists(ini) Then File.Delete(ini)

        Dim ide As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False, .WorkingDirectory = Path.GetDirectoryName(exe)})
        Try
            ' The splash may share the title for a moment; a message box would stay.
            For i As Integer = 1 To 120
                Thread.Sleep(500)
                win = XDo("search --name ""^BDGraph$""")
                If (win <> "" AndAlso Not win.Contains(ControlChars.Lf)) OrElse ide.HasExited Then Exit For
            Next
            Assert.IsFalse(ide.HasExited, "the program ended at start")
            Assert.IsFalse(win = "" OrElse win.Contains(ControlChars.Lf), "one main window and no message box: " & win)
            Assert.AreEqual("", XDo("search --name ""BDGRAPH ERROR"""), "error dialog")

            ' File, Exit; again if the menu was not open yet when x came.
            XDo("mousemove --window " & win & " 400 300 click 1")
            For i As Integer = 1 To 6
                XDo("key Escape alt+f")
                Thread.Sleep(500)
                XDo("key x")
                If ide.WaitForExit(5000) Then Exit For
            Next
            Assert.IsTrue(ide.HasExited, "the program did not end")
            Assert.AreEqual(0, ide.ExitCode)
            StringAssert.Contains("ProjectTarget=0", File.ReadAllText(ini))
        Finally
            If Not ide.HasExited Then ide.Kill()
            File.Delete(ini)
        End Try
    End Sub

    ''' <summary>
    ''' File, Exit with a changed map asks to save it; Cancel keeps the program and the map open and
    ''' writes no BDGraph.ini.
    ''' </summary>
    <Test()> _
    Public Sub CancelInTheSavePromptOfExitKeepsTheProgram()
        Dim ini As String = Path.Combine(My.MyProject.Application.Info.DirectoryPath, "BDGraph.ini")
        ' The message boxes: the start's (the runner's arguments are taken for a map) and the prompt.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               Dim m As Form = OpenMessageBox()
                               If m IsNot Nothing Then m.DialogResult = DialogResult.Cancel
                           End Sub
        t.Start()
        Dim main As mdiGraphics = Ide.My.MyProject.Forms.mdiGraphics
        main.Show()
        Dim map As New frmMap With {.MdiParent = main}
        map.Show()
        modPublic.NewAnimation = Blank()
        map.AddAnimation()
        map.SetVisible(0, &H1F0000)                                  ' a change (element list)
        File.Delete(ini)
        main.smnuFileExit.PerformClick()
        t.Dispose()
        Assert.IsFalse(main.IsDisposed Or map.IsDisposed, "closed")
        Assert.IsFalse(File.Exists(ini))
        map.Dispose()
        Ide.My.MyProject.Forms.mdiGraphics = Nothing
        Application.DoEvents()                                       ' its window leaves the display
    End Sub

End Class
