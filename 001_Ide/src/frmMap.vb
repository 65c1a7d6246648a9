' Declares a Windows Forms window that holds its own designer-built context menus, panel, label,
' timer and color dialog alongside editing state for up to 100 animation entries. That state is
' kept in parallel fixed-size arrays indexed 0 to 99, with one slot per entry for data, picture
' box, label and two flags. The constructor builds the controls through InitializeComponent.
' Dispose releases the component container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMap
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in this class attach to these controls' events with Handles clauses,
    ''' and that link follows whatever object the field currently holds.
    ''' </summary>
    Friend WithEvents pnlBackground As System.Windows.Forms.Panel
    Friend WithEvents mnuMapPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAnimationPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents smnuMapPopupSetBackgroundImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smnuMapPopupSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smnuMapPopupPasteAnimation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smnuMapPopupAddAnimation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuMapPopupSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smnuMapPopupDrawingAid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupBringToFront As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupSendToBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblCoordinate As System.Windows.Forms.Label
    Friend WithEvents smnuMapPopupAnimationList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuMapPopupSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smnuAnimationPopupDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupDeselect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupDeselectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smnuMapPopupPasteAnimationSamePosition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupCenter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupAlign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smnuAnimationPopupCenterVerticallyLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupAlignTopRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupAlignBottomRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupAlignTopLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupAlignBottomLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupCenterHorizontallyTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupCenterVerticallyRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupCenterHorizontallyBottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupAlignTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupAlignLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupAlignRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupAlignBottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupCenterVertically As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupCenterHorizontally As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuMapPopupSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents smnuMapPopupSetLandscape As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuMapPopupSetPortrait As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuMapPopupResetMap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrBlink As System.Windows.Forms.Timer
    Friend WithEvents smnuMapPopupSetBackgroundColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuMapPopupCenterImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents smnuAnimationPopupHighLight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents smnuAnimationPopupHighLightAll As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' These constants only need to stay distinct from each other within each group: 0 and 1 for
    ''' the mouse pair, and 0, 1 and 2 for the three picture codes.
    ''' </summary>
    Private Const MOUSE_DOWN As Integer = 0
    Private Const MOUSE_UP As Integer = 1
    Private Const PCT_OFF As Integer = 0
    Private Const PCT_ON As Integer = 1
    Private Const PCT_ALT As Integer = 2

    'Form properties
    Private SizingR As Boolean = False
    ''' <summary>
    ''' Both sizing flags start False, so a new form begins with no resize in progress.
    ''' </summary>
    Private SizingB As Boolean = False

    ''' <summary>
    ''' Field initializers run inside Sub New before InitializeComponent, so FileName holds the
    ''' modLanguage.LMsg(1) text before any control exists.
    ''' </summary>
    Public FileName As String = modLanguage.LMsg(1)
    Public FilePathName As String = ""
    Private BackGroundPicturePath As String = ""
    Private BackGroundPicture As String = ""
    ''' <summary>
    ''' AnimationNum is a Short starting at 0, which keeps it well within range of the 100 array
    ''' slots.
    ''' </summary>
    Friend AnimationNum As Short = 0

    Private Info As modPublic.t_INFO
    ''' <summary>
    ''' A VB upper bound of 99 gives 100 elements, indexed 0 to 99. These five arrays are parallel,
    ''' so index i in each one describes the same entry and must be kept in step when entries move.
    ''' </summary>
    Private Animation(99) As modPublic.t_ANIMATION
    Private pctAnimation(99) As System.Windows.Forms.PictureBox
    Private lblAnimation(99) As System.Windows.Forms.Label
    ''' <summary>
    ''' Boolean array elements default to False, so at first no slot is flagged in either array.
    ''' </summary>
    Private selAnimation(99) As Boolean
    Private ovlAnimation(99) As Boolean

    ''' <summary>
    ''' DragX and DragY default to 0 until they are assigned.
    ''' </summary>
    Private DragX As Integer
    Private DragY As Integer
    ''' <summary>
    ''' EditIndex is public, so code outside this form can read or set which slot it refers to.
    ''' </summary>
    Public EditIndex As Integer

    Private pctInsertX As Integer
    Private pctInsertY As Integer

    ''' <summary>
    ''' Modified starts False, so a freshly created form begins unmodified.
    ''' </summary>
    Private Modified As Boolean = False

    ''' <summary>
    ''' Both fields are declared on one line and hold Nothing until they are assigned, so check them
    ''' before use.
    ''' </summary>
    Private pctToMove As PictureBox, lblToMove As Label
    Private Blinking As Boolean
    ''' <summary>
    ''' Each form instance creates its own clsProperty object when it is constructed.
    ''' </summary>
    Public AnimationProperty As New clsProperty

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because until then every
    ''' WithEvents field is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally ensures MyBase.Dispose still runs even if disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call and only if the designer
            ' created it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
