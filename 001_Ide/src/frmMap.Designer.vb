Partial Class frmMap
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMap))
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.pnlBackground = New System.Windows.Forms.Panel
        Me.mnuMapPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.smnuMapPopupAddAnimation = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuMapPopupPasteAnimation = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuMapPopupPasteAnimationSamePosition = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuMapPopupSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.smnuMapPopupAnimationList = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuMapPopupSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.smnuMapPopupSetBackgroundImage = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuMapPopupSetBackgroundColor = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuMapPopupCenterImage = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuMapPopupSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.smnuMapPopupSetLandscape = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuMapPopupSetPortrait = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuMapPopupResetMap = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuMapPopupSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.smnuMapPopupDrawingAid = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAnimationPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.smnuAnimationPopupEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.smnuAnimationPopupCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupCut = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.smnuAnimationPopupBringToFront = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupSendToBack = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.smnuAnimationPopupCenter = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupCenterVertically = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupCenterVerticallyLeft = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupCenterVerticallyRight = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupCenterHorizontally = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupCenterHorizontallyTop = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupCenterHorizontallyBottom = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupAlign = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupAlignTop = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupAlignTopRight = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupAlignTopLeft = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupAlignBottom = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupAlignBottomRight = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupAlignBottomLeft = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupAlignLeft = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupAlignRight = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.smnuAnimationPopupSelect = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupDeselect = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupDeselectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.smnuAnimationPopupProperties = New System.Windows.Forms.ToolStripMenuItem
        Me.lblCoordinate = New System.Windows.Forms.Label
        Me.tmrBlink = New System.Windows.Forms.Timer(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.smnuAnimationPopupHighLight = New System.Windows.Forms.ToolStripMenuItem
        Me.smnuAnimationPopupHighLightAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMapPopup.SuspendLayout()
        Me.mnuAnimationPopup.SuspendLayout()
        Me.SuspendLayout()
        '
        'dlgOpen
        '
        Me.dlgOpen.FileName = "OpenFileDialog1"
        '
        'pnlBackground
        '
        Me.pnlBackground.BackColor = System.Drawing.Color.Transparent
        Me.pnlBackground.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlBackground.ContextMenuStrip = Me.mnuMapPopup
        Me.pnlBackground.Location = New System.Drawing.Point(0, 0)
        Me.pnlBackground.Name = "pnlBackground"
        Me.pnlBackground.Size = New System.Drawing.Size(350, 191)
        Me.pnlBackground.TabIndex = 0
        '
        'mnuMapPopup
        '
        Me.mnuMapPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnuMapPopupAddAnimation, Me.smnuMapPopupPasteAnimation, Me.smnuMapPopupPasteAnimationSamePosition, Me.smnuMapPopupSeparator1, Me.smnuMapPopupAnimationList, Me.smnuMapPopupSeparator2, Me.smnuMapPopupSetBackgroundImage, Me.smnuMapPopupSetBackgroundColor, Me.smnuMapPopupCenterImage, Me.smnuMapPopupSeparator3, Me.smnuMapPopupSetLandscape, Me.smnuMapPopupSetPortrait, Me.smnuMapPopupResetMap, Me.smnuMapPopupSeparator4, Me.smnuMapPopupDrawingAid})
        Me.mnuMapPopup.Name = "ContextMenuStrip1"
        Me.mnuMapPopup.Size = New System.Drawing.Size(239, 270)
        '
        'smnuMapPopupAddAnimation
        '
        Me.smnuMapPopupAddAnimation.Name = "smnuMapPopupAddAnimation"
        Me.smnuMapPopupAddAnimation.Size = New System.Drawing.Size(238, 22)
        Me.smnuMapPopupAddAnimation.Text = "Add Animation"
        '
        'smnuMapPopupPasteAnimation
        '
        Me.smnuMapPopupPasteAnimation.Image = CType(resources.GetObject("smnuMapPopupPasteAnimation.Image"), System.Drawing.Image)
        Me.smnuMapPopupPasteAnimation.Name = "smnuMapPopupPasteAnimation"
        Me.smnuMapPopupPasteAnimation.Size = New System.Drawing.Size(238, 22)
        Me.smnuMapPopupPasteAnimation.Text = "Paste Animation"
        '
        'smnuMapPopupPasteAnimationSamePosition
        '
        Me.smnuMapPopupPasteAnimationSamePosition.Name = "smnuMapPopupPasteAnimationSamePosition"
        Me.smnuMapPopupPasteAnimationSamePosition.Size = New System.Drawing.Size(238, 22)
        Me.smnuMapPopupPasteAnimationSamePosition.Text = "Paste at same position"
        '
        'smnuMapPopupSeparator1
        '
        Me.smnuMapPopupSeparator1.Name = "smnuMapPopupSeparator1"
        Me.smnuMapPopupSeparator1.Size = New System.Drawing.Size(235, 6)
        '
        'smnuMapPopupAnimationList
        '
        Me.smnuMapPopupAnimationList.Name = "smnuMapPopupAnimationList"
        Me.smnuMapPopupAnimationList.Size = New System.Drawing.Size(238, 22)
        Me.smnuMapPopupAnimationList.Text = "Animation List"
        '
        'smnuMapPopupSeparator2
        '
        Me.smnuMapPopupSeparator2.Name = "smnuMapPopupSeparator2"
        Me.smnuMapPopupSeparator2.Size = New System.Drawing.Size(235, 6)
        '
        'smnuMapPopupSetBackgroundImage
        '
        Me.smnuMapPopupSetBackgroundImage.Image = CType(resources.GetObject("smnuMapPopupSetBackgroundImage.Image"), System.Drawing.Image)
        Me.smnuMapPopupSetBackgroundImage.Name = "smnuMapPopupSetBackgroundImage"
        Me.smnuMapPopupSetBackgroundImage.Size = New System.Drawing.Size(238, 22)
        Me.smnuMapPopupSetBackgroundImage.Text = "Set Background Image"
        '
        'smnuMapPopupSetBackgroundColor
        '
        Me.smnuMapPopupSetBackgroundColor.Name = "smnuMapPopupSetBackgroundColor"
        Me.smnuMapPopupSetBackgroundColor.Size = New System.Drawing.Size(238, 22)
        Me.smnuMapPopupSetBackgroundColor.Text = "Set Background Color"
        '
        'smnuMapPopupCenterImage
        '
        Me.smnuMapPopupCenterImage.Name = "smnuMapPopupCenterImage"
        Me.smnuMapPopupCenterImage.Size = New System.Drawing.Size(238, 22)
        Me.smnuMapPopupCenterImage.Text = "Center Image"
        '
        'smnuMapPopupSeparator3
        '
        Me.smnuMapPopupSeparator3.Name = "smnuMapPopupSeparator3"
        Me.smnuMapPopupSeparator3.Size = New System.Drawing.Size(235, 6)
        '
        'smnuMapPopupSetLandscape
        '
        Me.smnuMapPopupSetLandscape.Name = "smnuMapPopupSetLandscape"
        Me.smnuMapPopupSetLandscape.Size = New System.Drawing.Size(238, 22)
        Me.smnuMapPopupSetLandscape.Text = "Set Landscape Map"
        '
        'smnuMapPopupSetPortrait
        '
        Me.smnuMapPopupSetPortrait.Name = "smnuMapPopupSetPortrait"
        Me.smnuMapPopupSetPortrait.Size = New System.Drawing.Size(238, 22)
        Me.smnuMapPopupSetPortrait.Text = "Set Portrait Map"
        '
        'smnuMapPopupResetMap
        '
        Me.smnuMapPopupResetMap.Name = "smnuMapPopupResetMap"
        Me.smnuMapPopupResetMap.Size = New System.Drawing.Size(238, 22)
        Me.smnuMapPopupResetMap.Text = "Reset Landscape/Rotation Map"
        '
        'smnuMapPopupSeparator4
        '
        Me.smnuMapPopupSeparator4.Name = "smnuMapPopupSeparator4"
        Me.smnuMapPopupSeparator4.Size = New System.Drawing.Size(235, 6)
        '
        'smnuMapPopupDrawingAid
        '
        Me.smnuMapPopupDrawingAid.Image = CType(resources.GetObject("smnuMapPopupDrawingAid.Image"), System.Drawing.Image)
        Me.smnuMapPopupDrawingAid.Name = "smnuMapPopupDrawingAid"
        Me.smnuMapPopupDrawingAid.Size = New System.Drawing.Size(238, 22)
        Me.smnuMapPopupDrawingAid.Text = "Drawing Aid"
        '
        'mnuAnimationPopup
        '
        Me.mnuAnimationPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnuAnimationPopupEdit, Me.ToolStripMenuItem3, Me.smnuAnimationPopupCopy, Me.smnuAnimationPopupDelete, Me.smnuAnimationPopupCut, Me.ToolStripMenuItem1, Me.smnuAnimationPopupBringToFront, Me.smnuAnimationPopupSendToBack, Me.ToolStripMenuItem7, Me.smnuAnimationPopupCenter, Me.smnuAnimationPopupAlign, Me.ToolStripMenuItem5, Me.smnuAnimationPopupSelect, Me.smnuAnimationPopupDeselect, Me.smnuAnimationPopupHighLight, Me.smnuAnimationPopupSelectAll, Me.smnuAnimationPopupDeselectAll, Me.smnuAnimationPopupHighLightAll, Me.ToolStripMenuItem6, Me.smnuAnimationPopupProperties})
        Me.mnuAnimationPopup.Name = "mnuAnimationPopup"
        Me.mnuAnimationPopup.Size = New System.Drawing.Size(153, 386)
        '
        'smnuAnimationPopupEdit
        '
        Me.smnuAnimationPopupEdit.Image = CType(resources.GetObject("smnuAnimationPopupEdit.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupEdit.Name = "smnuAnimationPopupEdit"
        Me.smnuAnimationPopupEdit.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupEdit.Text = "Edit"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(149, 6)
        '
        'smnuAnimationPopupCopy
        '
        Me.smnuAnimationPopupCopy.Image = CType(resources.GetObject("smnuAnimationPopupCopy.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupCopy.Name = "smnuAnimationPopupCopy"
        Me.smnuAnimationPopupCopy.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupCopy.Text = "Copy"
        '
        'smnuAnimationPopupDelete
        '
        Me.smnuAnimationPopupDelete.Image = CType(resources.GetObject("smnuAnimationPopupDelete.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupDelete.Name = "smnuAnimationPopupDelete"
        Me.smnuAnimationPopupDelete.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupDelete.Text = "Delete"
        '
        'smnuAnimationPopupCut
        '
        Me.smnuAnimationPopupCut.Image = CType(resources.GetObject("smnuAnimationPopupCut.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupCut.Name = "smnuAnimationPopupCut"
        Me.smnuAnimationPopupCut.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupCut.Text = "Cut"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(149, 6)
        '
        'smnuAnimationPopupBringToFront
        '
        Me.smnuAnimationPopupBringToFront.Image = CType(resources.GetObject("smnuAnimationPopupBringToFront.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupBringToFront.Name = "smnuAnimationPopupBringToFront"
        Me.smnuAnimationPopupBringToFront.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupBringToFront.Text = "Bring To Front"
        '
        'smnuAnimationPopupSendToBack
        '
        Me.smnuAnimationPopupSendToBack.Image = CType(resources.GetObject("smnuAnimationPopupSendToBack.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupSendToBack.Name = "smnuAnimationPopupSendToBack"
        Me.smnuAnimationPopupSendToBack.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupSendToBack.Text = "Send To Back"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(149, 6)
        '
        'smnuAnimationPopupCenter
        '
        Me.smnuAnimationPopupCenter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnuAnimationPopupCenterVertically, Me.smnuAnimationPopupCenterVerticallyLeft, Me.smnuAnimationPopupCenterVerticallyRight, Me.smnuAnimationPopupCenterHorizontally, Me.smnuAnimationPopupCenterHorizontallyTop, Me.smnuAnimationPopupCenterHorizontallyBottom})
        Me.smnuAnimationPopupCenter.Name = "smnuAnimationPopupCenter"
        Me.smnuAnimationPopupCenter.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupCenter.Text = "Center"
        '
        'smnuAnimationPopupCenterVertically
        '
        Me.smnuAnimationPopupCenterVertically.Image = CType(resources.GetObject("smnuAnimationPopupCenterVertically.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupCenterVertically.Name = "smnuAnimationPopupCenterVertically"
        Me.smnuAnimationPopupCenterVertically.Size = New System.Drawing.Size(189, 22)
        Me.smnuAnimationPopupCenterVertically.Text = "Vertically"
        '
        'smnuAnimationPopupCenterVerticallyLeft
        '
        Me.smnuAnimationPopupCenterVerticallyLeft.Image = CType(resources.GetObject("smnuAnimationPopupCenterVerticallyLeft.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupCenterVerticallyLeft.Name = "smnuAnimationPopupCenterVerticallyLeft"
        Me.smnuAnimationPopupCenterVerticallyLeft.Size = New System.Drawing.Size(189, 22)
        Me.smnuAnimationPopupCenterVerticallyLeft.Text = "Vertically - Left"
        '
        'smnuAnimationPopupCenterVerticallyRight
        '
        Me.smnuAnimationPopupCenterVerticallyRight.Image = CType(resources.GetObject("smnuAnimationPopupCenterVerticallyRight.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupCenterVerticallyRight.Name = "smnuAnimationPopupCenterVerticallyRight"
        Me.smnuAnimationPopupCenterVerticallyRight.Size = New System.Drawing.Size(189, 22)
        Me.smnuAnimationPopupCenterVerticallyRight.Text = "Vertically - Right"
        '
        'smnuAnimationPopupCenterHorizontally
        '
        Me.smnuAnimationPopupCenterHorizontally.Image = CType(resources.GetObject("smnuAnimationPopupCenterHorizontally.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupCenterHorizontally.Name = "smnuAnimationPopupCenterHorizontally"
        Me.smnuAnimationPopupCenterHorizontally.Size = New System.Drawing.Size(189, 22)
        Me.smnuAnimationPopupCenterHorizontally.Text = "Horizontally"
        '
        'smnuAnimationPopupCenterHorizontallyTop
        '
        Me.smnuAnimationPopupCenterHorizontallyTop.Image = CType(resources.GetObject("smnuAnimationPopupCenterHorizontallyTop.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupCenterHorizontallyTop.Name = "smnuAnimationPopupCenterHorizontallyTop"
        Me.smnuAnimationPopupCenterHorizontallyTop.Size = New System.Drawing.Size(189, 22)
        Me.smnuAnimationPopupCenterHorizontallyTop.Text = "Horizontally - Top"
        '
        'smnuAnimationPopupCenterHorizontallyBottom
        '
        Me.smnuAnimationPopupCenterHorizontallyBottom.Image = CType(resources.GetObject("smnuAnimationPopupCenterHorizontallyBottom.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupCenterHorizontallyBottom.Name = "smnuAnimationPopupCenterHorizontallyBottom"
        Me.smnuAnimationPopupCenterHorizontallyBottom.Size = New System.Drawing.Size(189, 22)
        Me.smnuAnimationPopupCenterHorizontallyBottom.Text = "Horizontally - Bottom"
        '
        'smnuAnimationPopupAlign
        '
        Me.smnuAnimationPopupAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.smnuAnimationPopupAlignTop, Me.smnuAnimationPopupAlignTopRight, Me.smnuAnimationPopupAlignTopLeft, Me.smnuAnimationPopupAlignBottom, Me.smnuAnimationPopupAlignBottomRight, Me.smnuAnimationPopupAlignBottomLeft, Me.smnuAnimationPopupAlignLeft, Me.smnuAnimationPopupAlignRight})
        Me.smnuAnimationPopupAlign.Name = "smnuAnimationPopupAlign"
        Me.smnuAnimationPopupAlign.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupAlign.Text = "Align"
        '
        'smnuAnimationPopupAlignTop
        '
        Me.smnuAnimationPopupAlignTop.Image = CType(resources.GetObject("smnuAnimationPopupAlignTop.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupAlignTop.Name = "smnuAnimationPopupAlignTop"
        Me.smnuAnimationPopupAlignTop.Size = New System.Drawing.Size(153, 22)
        Me.smnuAnimationPopupAlignTop.Text = "Top"
        '
        'smnuAnimationPopupAlignTopRight
        '
        Me.smnuAnimationPopupAlignTopRight.Image = CType(resources.GetObject("smnuAnimationPopupAlignTopRight.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupAlignTopRight.Name = "smnuAnimationPopupAlignTopRight"
        Me.smnuAnimationPopupAlignTopRight.Size = New System.Drawing.Size(153, 22)
        Me.smnuAnimationPopupAlignTopRight.Text = "Top - Right"
        '
        'smnuAnimationPopupAlignTopLeft
        '
        Me.smnuAnimationPopupAlignTopLeft.Image = CType(resources.GetObject("smnuAnimationPopupAlignTopLeft.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupAlignTopLeft.Name = "smnuAnimationPopupAlignTopLeft"
        Me.smnuAnimationPopupAlignTopLeft.Size = New System.Drawing.Size(153, 22)
        Me.smnuAnimationPopupAlignTopLeft.Text = "Top - Left"
        '
        'smnuAnimationPopupAlignBottom
        '
        Me.smnuAnimationPopupAlignBottom.Image = CType(resources.GetObject("smnuAnimationPopupAlignBottom.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupAlignBottom.Name = "smnuAnimationPopupAlignBottom"
        Me.smnuAnimationPopupAlignBottom.Size = New System.Drawing.Size(153, 22)
        Me.smnuAnimationPopupAlignBottom.Text = "Bottom"
        '
        'smnuAnimationPopupAlignBottomRight
        '
        Me.smnuAnimationPopupAlignBottomRight.Image = CType(resources.GetObject("smnuAnimationPopupAlignBottomRight.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupAlignBottomRight.Name = "smnuAnimationPopupAlignBottomRight"
        Me.smnuAnimationPopupAlignBottomRight.Size = New System.Drawing.Size(153, 22)
        Me.smnuAnimationPopupAlignBottomRight.Text = "Bottom - Right"
        '
        'smnuAnimationPopupAlignBottomLeft
        '
        Me.smnuAnimationPopupAlignBottomLeft.Image = CType(resources.GetObject("smnuAnimationPopupAlignBottomLeft.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupAlignBottomLeft.Name = "smnuAnimationPopupAlignBottomLeft"
        Me.smnuAnimationPopupAlignBottomLeft.Size = New System.Drawing.Size(153, 22)
        Me.smnuAnimationPopupAlignBottomLeft.Text = "Bottom - Left"
        '
        'smnuAnimationPopupAlignLeft
        '
        Me.smnuAnimationPopupAlignLeft.Image = CType(resources.GetObject("smnuAnimationPopupAlignLeft.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupAlignLeft.Name = "smnuAnimationPopupAlignLeft"
        Me.smnuAnimationPopupAlignLeft.Size = New System.Drawing.Size(153, 22)
        Me.smnuAnimationPopupAlignLeft.Text = "Left"
        '
        'smnuAnimationPopupAlignRight
        '
        Me.smnuAnimationPopupAlignRight.Image = CType(resources.GetObject("smnuAnimationPopupAlignRight.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupAlignRight.Name = "smnuAnimationPopupAlignRight"
        Me.smnuAnimationPopupAlignRight.Size = New System.Drawing.Size(153, 22)
        Me.smnuAnimationPopupAlignRight.Text = "Right"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(149, 6)
        '
        'smnuAnimationPopupSelect
        '
        Me.smnuAnimationPopupSelect.Name = "smnuAnimationPopupSelect"
        Me.smnuAnimationPopupSelect.ShortcutKeyDisplayString = ""
        Me.smnuAnimationPopupSelect.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupSelect.Text = "Select"
        '
        'smnuAnimationPopupDeselect
        '
        Me.smnuAnimationPopupDeselect.Name = "smnuAnimationPopupDeselect"
        Me.smnuAnimationPopupDeselect.ShortcutKeyDisplayString = ""
        Me.smnuAnimationPopupDeselect.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupDeselect.Text = "Deselect"
        '
        'smnuAnimationPopupSelectAll
        '
        Me.smnuAnimationPopupSelectAll.Name = "smnuAnimationPopupSelectAll"
        Me.smnuAnimationPopupSelectAll.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupSelectAll.Text = "Select All"
        '
        'smnuAnimationPopupDeselectAll
        '
        Me.smnuAnimationPopupDeselectAll.Name = "smnuAnimationPopupDeselectAll"
        Me.smnuAnimationPopupDeselectAll.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupDeselectAll.Text = "Deselect All"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(149, 6)
        '
        'smnuAnimationPopupProperties
        '
        Me.smnuAnimationPopupProperties.Image = CType(resources.GetObject("smnuAnimationPopupProperties.Image"), System.Drawing.Image)
        Me.smnuAnimationPopupProperties.Name = "smnuAnimationPopupProperties"
        Me.smnuAnimationPopupProperties.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupProperties.Text = "Properties"
        '
        'lblCoordinate
        '
        Me.lblCoordinate.AutoSize = True
        Me.lblCoordinate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblCoordinate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCoordinate.Location = New System.Drawing.Point(217, 10)
        Me.lblCoordinate.Name = "lblCoordinate"
        Me.lblCoordinate.Size = New System.Drawing.Size(24, 15)
        Me.lblCoordinate.TabIndex = 1
        Me.lblCoordinate.Text = "0;0"
        Me.lblCoordinate.Visible = False
        '
        'tmrBlink
        '
        Me.tmrBlink.Enabled = True
        Me.tmrBlink.Interval = 500
        '
        'smnuAnimationPopupHighLight
        '
        Me.smnuAnimationPopupHighLight.Name = "smnuAnimationPopupHighLight"
        Me.smnuAnimationPopupHighLight.ShortcutKeyDisplayString = ""
        Me.smnuAnimationPopupHighLight.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupHighLight.Text = "HighLight"
        '
        'smnuAnimationPopupHighLightAll
        '
        Me.smnuAnimationPopupHighLightAll.Name = "smnuAnimationPopupHighLightAll"
        Me.smnuAnimationPopupHighLightAll.Size = New System.Drawing.Size(152, 22)
        Me.smnuAnimationPopupHighLightAll.Text = "HighLight All"
        '
        'frmMap
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(350, 191)
        Me.Controls.Add(Me.lblCoordinate)
        Me.Controls.Add(Me.pnlBackground)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMap"
        Me.Text = "New Map"
        Me.mnuMapPopup.ResumeLayout(False)
        Me.mnuAnimationPopup.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
End Class
