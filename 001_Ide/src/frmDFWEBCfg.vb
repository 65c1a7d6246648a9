' Designer-generated part of a Windows Forms dialog that holds its control fields, disposes its
' component container and keeps four private fields for configuration state. The byte, string and
' index fields each cover 256 slots, so a Byte index in 0–255 always lands inside them.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDFWEBCfg
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose (disposing True), and
            ' only when the container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, the base Form teardown still runs if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers on this form bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents lblDFDALI As System.Windows.Forms.Label
    Friend WithEvents lblDFANA As System.Windows.Forms.Label
    Friend WithEvents lblDFIGlass As System.Windows.Forms.Label
    Friend WithEvents lblDFDT As System.Windows.Forms.Label
    Friend WithEvents lblDFRHT As System.Windows.Forms.Label
    Friend WithEvents grpEnergy As System.Windows.Forms.GroupBox
    Friend WithEvents txtAddressW As System.Windows.Forms.TextBox
    Friend WithEvents txtAddressKw As System.Windows.Forms.TextBox
    Friend WithEvents lblAddressW As System.Windows.Forms.Label
    Friend WithEvents lblAddresskW As System.Windows.Forms.Label
    Friend WithEvents chkEnergy As System.Windows.Forms.CheckBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents lblDFTZ As System.Windows.Forms.Label
    Friend WithEvents chkAlarm As System.Windows.Forms.CheckBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblCommon As System.Windows.Forms.Label
    Friend WithEvents txtPoint As System.Windows.Forms.TextBox
    Friend WithEvents lblDF4DV As System.Windows.Forms.Label
    Friend WithEvents lblDF8RIT As System.Windows.Forms.Label
    Friend WithEvents lblDFCC2 As System.Windows.Forms.Label
    Friend WithEvents lblDF8RITT As System.Windows.Forms.Label
    Friend WithEvents lblDF8RITS As System.Windows.Forms.Label
    Friend WithEvents optSlave As System.Windows.Forms.RadioButton
    Friend WithEvents optMaster As System.Windows.Forms.RadioButton
    Friend WithEvents lblDF4RIS As System.Windows.Forms.Label
    Friend WithEvents lblDF4RI As System.Windows.Forms.Label
    Friend WithEvents lblDFLS As System.Windows.Forms.Label
    Friend WithEvents lblDF8ITT As System.Windows.Forms.Label
    Friend WithEvents lblDF8IT As System.Windows.Forms.Label
    Friend WithEvents lblDFDIM As System.Windows.Forms.Label

    ''' <summary>
    ''' An upper bound of 255 gives 256 bytes, indices 0 through 255.
    ''' </summary>
    Private ConfInp(255) As Byte
    Private ConfOut(255) As Byte
    ''' <summary>
    ''' Holds 256 entries; each is Nothing until assigned.
    ''' </summary>
    Private DFName(255) As String
    ''' <summary>
    ''' A Byte holds 0–255, which matches the valid indices of the three arrays above, so it can
    ''' never index past them.
    ''' </summary>
    Private DFSelected As Byte = 0

End Class
