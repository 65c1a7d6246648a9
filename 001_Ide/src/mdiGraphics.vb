' Declares the designer-managed part of a Windows Forms main window: menu items, toolbar buttons,
' status-bar labels, two timers, file and folder dialogs, and picture boxes, all as WithEvents
' fields so handlers can attach to them through Handles clauses. The constructor builds the
' controls through InitializeComponent, and Dispose releases the component container before the
' base form tears itself down. Option Strict Off allows late binding and implicit narrowing
' conversions anywhere in this class, so type mismatches surface at run time rather than at
' compile time.
Option Strict Off
Option Explicit On 

Imports sys
Imports sys.io
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class mdiGraphics
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code"

    ''' <summary>
    ''' MyBase.New runs first so the underlying Form exists before InitializeComponent creates the
    ''' child controls and assigns them to the WithEvents fields below.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call'

    End Sub
    ''' <summary>
    ''' Assigning a control to a WithEvents field connects every method that names it in a Handles
    ''' clause. Assigning a different control disconnects the old one, so these fields should only
    ''' be replaced deliberately.
    ''' </summary>
    Friend WithEvents smnuWindowsCloseAll As ToolStripMenuItem
    Friend WithEvents mnuWindows As ToolStripMenuItem
    Friend WithEvents smnuWindowsCascade As ToolStripMenuItem
    Friend WithEvents smnuWindowsTileVertical As ToolStripMenuItem
    Friend WithEvents smnuWindowsTileHorizontal As ToolStripMenuItem
    Friend WithEvents tltGraphics As ToolTip
    Friend WithEvents sbStatus As StatusStrip
    Friend WithEvents tsbFileNew As ToolStripButton
    Friend WithEvents tbGraphics As ToolStrip
    Friend WithEvents tsbFileOpen As ToolStripButton
    Friend WithEvents tsbFileSave As ToolStripButton
    Friend WithEvents tsbSeparator1 As ToolStripSeparator
    Friend WithEvents smnuFileSeparator2 As ToolStripSeparator
    Friend WithEvents smnuFileExit As ToolStripMenuItem
    Friend WithEvents smnuFileSeparator4 As ToolStripSeparator
    Friend WithEvents smnuFileSaveAs As ToolStripMenuItem
    Friend WithEvents smnuFileNew As ToolStripMenuItem
    Friend WithEvents mnuFile As ToolStripMenuItem
    Friend WithEvents smnuFileOpen As ToolStripMenuItem
    Friend WithEvents smnuFileSeparator1 As ToolStripSeparator
    Friend WithEvents smnuFileSave As ToolStripMenuItem
    Friend WithEvents mnuGraphics As MenuStrip
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can update controls
    ''' without Invoke. A long-running handler will, however, freeze the window while it runs.
    ''' </summary>
    Friend WithEvents tmrPoll As System.Windows.Forms.Timer
    ''' <summary>
    ''' The open and save dialogs choose files, while dlgBrowse picks a folder. All three are modal
    ''' and return a DialogResult that callers must check before reading the chosen path.
    ''' </summary>
    Friend WithEvents dlgOpen As OpenFileDialog
    Friend WithEvents dlgSave As SaveFileDialog
    Friend WithEvents smnuFileExportHTML As ToolStripMenuItem
    Friend WithEvents smnuFileBuildWEBSite As ToolStripMenuItem
    Friend WithEvents tsbWindowsCascade As ToolStripButton
    Friend WithEvents tsbWindowsTileVertical As ToolStripButton
    Friend WithEvents tsbWindowsTileHorizontal As ToolStripButton
    Friend WithEvents tsbFileExportHTML As ToolStripButton
    Friend WithEvents tsbFileBuildWEBSite As ToolStripButton
    Friend WithEvents tsbSeparator3 As ToolStripSeparator
    Friend WithEvents smnuFileCreateEmptyProject As ToolStripMenuItem
    Friend WithEvents tsbFileCreateEmptyProject As ToolStripButton
    Friend WithEvents dlgBrowse As FolderBrowserDialog
    Friend WithEvents tsbSeparator4 As ToolStripSeparator
    Friend WithEvents tsbCommEnable As ToolStripButton
    Friend WithEvents tsbCommDisable As ToolStripButton
    Friend WithEvents mnuComm As ToolStripMenuItem
    Friend WithEvents smnuCommEnable As ToolStripMenuItem
    Friend WithEvents smnuCommDisable As ToolStripMenuItem
    Friend WithEvents tsbLanguage As ToolStripButton
    Friend WithEvents tsbSeparator5 As ToolStripSeparator
    Friend WithEvents mnuOptions As ToolStripMenuItem
    Friend WithEvents smnuOptionsLanguage As ToolStripMenuItem
    Friend WithEvents sbCom As ToolStripStatusLabel
    ''' <summary>
    ''' This is a second UI-thread timer, separate from tmrPoll, so status refreshes can run at
    ''' their own interval or be stopped without affecting polling.
    ''' </summary>
    Friend WithEvents tmrStatus As System.Windows.Forms.Timer
    Friend WithEvents mnuHelp As ToolStripMenuItem
    Friend WithEvents smnuHelpAbout As ToolStripMenuItem
    Friend WithEvents mnuTest As ToolStripMenuItem
    Friend WithEvents smnuTestLogger As ToolStripMenuItem
    Friend WithEvents sbProject As ToolStripStatusLabel
    Friend WithEvents smnuCommSeparator1 As ToolStripSeparator
    Friend WithEvents smnuCommProgramDFTouch2 As ToolStripMenuItem
    Friend WithEvents tsbProgramDFTouch2 As ToolStripButton
    Friend WithEvents smnuConfigurationDFTouch2 As ToolStripMenuItem
    Friend WithEvents smnuConfigurationScheduler As ToolStripMenuItem
    Friend WithEvents smnuConfigurationClima As ToolStripMenuItem
    Friend WithEvents tsbScheduler As ToolStripButton
    Friend WithEvents tsbDFTouch2 As ToolStripButton
    Friend WithEvents tsbClima As ToolStripButton
    Friend WithEvents smnuOptionSeparator1 As ToolStripSeparator
    Friend WithEvents smnuOptionSystemBackgroundImage As ToolStripMenuItem
    Friend WithEvents smnuHelpGuide As ToolStripMenuItem
    Friend WithEvents smnuTestCreatePPFFile As ToolStripMenuItem
    Friend WithEvents smnuOptionDFTouch2Skin As ToolStripMenuItem
    Friend WithEvents smnuOptionsPageFrame As ToolStripMenuItem
    Friend WithEvents smnuOptionsPageWidth As ToolStripMenuItem
    Friend WithEvents smnuOptionsProjectWEBS As ToolStripMenuItem
    Friend WithEvents smnuOptionsProjectDFTouch2 As ToolStripMenuItem
    Friend WithEvents smnuOptionsProjectDFAPP As ToolStripMenuItem
    Friend WithEvents pctTargetDFAPP As PictureBox
    Friend WithEvents pctTargetDFTouch2 As PictureBox
    Friend WithEvents pctTargetWEBS As PictureBox
    Friend WithEvents sbUsb As ToolStripStatusLabel
    Friend WithEvents smnuHelpApp As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsbApp As ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents smnuOptionsProjectDFCP4 As ToolStripMenuItem
    Friend WithEvents pctTargetDFCP4 As PictureBox
    Friend WithEvents smnuTestImportDFCPSite As ToolStripMenuItem

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base Form's Dispose still runs even if releasing the
        ' component container throws.
        Try
            ' Managed components are released only on an explicit Dispose (disposing True), not
            ' from the finalizer. AndAlso skips the call when no component was ever added to the
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

    ''' <summary>
    ''' PollAddress is public and starts at zero until some caller assigns it.
    ''' </summary>
    Public PollAddress As Integer
    ''' <summary>
    ''' MapTitle is initialized at declaration so it is never Nothing before its first assignment.
    ''' </summary>
    Private MapTitle As String = ""


    'listen for WM_DEVICECHANGE message
    Private WM_DEVICECHANGE As Integer = &H219
End Class
