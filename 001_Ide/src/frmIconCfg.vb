' Declares the designer-managed controls and the public state of the frmIconCfg form, and handles
' its construction and disposal. The controls include text boxes for ON and OFF default fonts,
' blink and popup check boxes, access radio buttons with eight user check boxes, visible and
' enabled user groups, and the optMemory, optBitToggle and optDF8RIT options. ModuleType,
' ModuleSubType, CommandType, EditMode and InitMode are plain public fields with no logic here.
Option Strict Off
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmIconCfg
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the partial class bind to these controls' events, and
    ''' Friend exposes them to other code in the assembly.
    ''' </summary>
    Friend WithEvents txtONDefaultFont As System.Windows.Forms.TextBox
    Friend WithEvents txtOFFDefaultFont As System.Windows.Forms.TextBox
    Friend WithEvents chkWYSIWYG As System.Windows.Forms.CheckBox
    Friend WithEvents chkBlinkText As System.Windows.Forms.CheckBox
    Friend WithEvents chkBlinkImage As System.Windows.Forms.CheckBox
    Friend WithEvents grpAccess As System.Windows.Forms.GroupBox
    Friend WithEvents optEveryone As System.Windows.Forms.RadioButton
    Friend WithEvents chkUser8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUser7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUser6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUser5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUser4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUser3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUser2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkUser1 As System.Windows.Forms.CheckBox
    Friend WithEvents optRestricted As System.Windows.Forms.RadioButton
    Friend WithEvents btnPassword As System.Windows.Forms.Button
    Friend WithEvents chkPopup As System.Windows.Forms.CheckBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents grpVisibleUsers As System.Windows.Forms.GroupBox
    Friend WithEvents chkVisibleUser4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkVisibleUser3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkVisibleUser2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkVisibleUser1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkVisibleUsera As System.Windows.Forms.CheckBox
    Friend WithEvents grpEnabledUsers As System.Windows.Forms.GroupBox
    Friend WithEvents chkEnabledUser4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnabledUser3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnabledUser2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnabledUser1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnabledUsera As System.Windows.Forms.CheckBox
    Friend WithEvents optMemory As System.Windows.Forms.RadioButton
    Friend WithEvents optBitToggle As System.Windows.Forms.RadioButton
    Friend WithEvents optDF8RIT As System.Windows.Forms.RadioButton

    Public ModuleType As Byte
    Public ModuleSubType As Byte
    Public CommandType As UInt16
    ''' <summary>
    ''' Both flags start False, so a new form is in neither mode until some code sets them.
    ''' </summary>
    Public EditMode As Boolean = False
    Public InitMode As Boolean = False
    ''' <summary>
    ''' Shared, so one value is common to every instance of the form and survives from one instance
    ''' to the next.
    ''' </summary>
    Public Shared pctPtr As Integer

    ''' <summary>
    ''' The controls are created in InitializeComponent, so any code added here should follow that
    ''' call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base Dispose still runs if disposing the components
        ' throws.
        Try
            ' The components container is released only on explicit disposal, not from the
            ' finalizer, and is skipped when it was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
