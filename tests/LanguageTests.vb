Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports NUnit.Framework
Imports Ide

''' <summary>
''' The shipped language file, the language kept in BDGraph.ini and the error report.
''' </summary>
<TestFixture(), Apartment(ApartmentState.STA)> _
Public Class LanguageTests

    ''' <summary>
    ''' At the first start Language is 0 (Italian), which has no file, so SetLanguage loads the
    ''' English one; every N="text" line of it must then be LMsg(N) (a number out of order would
    ''' cut the entries above it).
    ''' </summary>
    <Test()> _
    Public Sub ShippedMessagesAreWhatLMsgReturns()
        Dim lines() As String = File.ReadAllLines(Path.Combine(My.MyProject.Application.Info.DirectoryPath, "Language", "BDGraph-UK.txt"))
        Dim n As Integer = 0

        modLanguage.Language = modLanguage.L_ITALIAN
        modLanguage.SetLanguage("BDGraph", Nothing)
        For Each l As String In lines
            If l.Contains("=""") AndAlso Not l.StartsWith(";") Then
                Assert.AreEqual(l.Split(""""c)(1), modLanguage.LMsg(CInt(Val(l))), l)
                n += 1
            End If
        Next
        Assert.Greater(n, 100)
        Assert.AreEqual("New Map", modLanguage.LMsg(1))
    End Sub

    <Test()> _
    Public Sub LanguageIsSavedAndReadBack()
        Dim ini As String = Path.Combine(My.MyProject.Application.Info.DirectoryPath, "BDGraph.ini")
        Try
            modLanguage.Language = modLanguage.L_GERMAN
            modFiles.SaveINIFile()
            modLanguage.Language = modLanguage.L_ITALIAN
            modFiles.LoadINIFile()
            Assert.AreEqual(modLanguage.L_GERMAN, modLanguage.Language)
        Finally
            File.Delete(ini)
        End Try
    End Sub

    ''' <summary>
    ''' The handler shows frmErrorHandler with the error; Continue returns to the caller.
    ''' </summary>
    <Test()> _
    Public Sub ErrorHandlerShowsTheError()
        Dim seen As String = Nothing
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If TypeOf f Is frmErrorHandler Then
                                       t.Stop()
                                       seen = DirectCast(f, frmErrorHandler).rtbError.Text
                                       DirectCast(f, frmErrorHandler).btnContinue.PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Call New ThreadExceptionHandler().Application_ThreadException(Nothing, New ThreadExceptionEventArgs(New InvalidOperationException("probe 42")))
        t.Dispose()
        StringAssert.Contains("probe 42", seen)
    End Sub

End Class
