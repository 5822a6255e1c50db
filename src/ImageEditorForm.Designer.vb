Partial Class ImageEditorForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageEditorForm))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonCopyAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonEmail = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonPrint = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabelImageSize = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelLocation = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelGap = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelZoom = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PanelSide = New System.Windows.Forms.Panel()
        Me.ColorChooserControl1 = New ColorPicker()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonToolSelect = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonToolZoom = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonToolDraw = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonToolEyedrop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonToolLine = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonToolFill = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonToolText = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonToolShape = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonToolErase = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonPixelate = New System.Windows.Forms.ToolStripButton()
        Me.MenuItemFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFileCopyAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFileEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFilePrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemFileCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemEditUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemEditRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemEditCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemEditCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemEditPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemEditDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemEditSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemImageCropToSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemImageResize = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemImageCanvasSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemEffectsBlackWhite = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemImageFlipHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemImageFlipVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemImageRotate90 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemImageRotate270 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemImageRotate180 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemHelpLicence = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MenuItemView = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemViewZoomIn = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemViewZoomOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemViewZoomToSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemViewActualSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemViewPixelGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageEditControl1 = New ImageEditor()
        Me.GuiManager1 = New AeroGlassExtender()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.PanelSide.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.GuiManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonCancel, Me.ToolStripSeparator1, Me.ToolStripButtonSave, Me.ToolStripButtonCopyAll, Me.ToolStripButtonEmail, Me.ToolStripButtonPrint})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripButtonCancel
        '
        Me.ToolStripButtonCancel.Image = ResourceStrings.GetBitmapResource34()
        resources.ApplyResources(Me.ToolStripButtonCancel, "ToolStripButtonCancel")
        Me.ToolStripButtonCancel.Name = "ToolStripButtonCancel"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripButtonSave
        '
        Me.ToolStripButtonSave.Image = ResourceStrings.GetBitmapResource38()
        resources.ApplyResources(Me.ToolStripButtonSave, "ToolStripButtonSave")
        Me.ToolStripButtonSave.Name = "ToolStripButtonSave"
        '
        'ToolStripButtonCopyAll
        '
        Me.ToolStripButtonCopyAll.Image = ResourceStrings.GetBitmapResource35()
        resources.ApplyResources(Me.ToolStripButtonCopyAll, "ToolStripButtonCopyAll")
        Me.ToolStripButtonCopyAll.Name = "ToolStripButtonCopyAll"
        '
        'ToolStripButtonEmail
        '
        Me.ToolStripButtonEmail.Image = ResourceStrings.GetBitmapResource36()
        resources.ApplyResources(Me.ToolStripButtonEmail, "ToolStripButtonEmail")
        Me.ToolStripButtonEmail.Name = "ToolStripButtonEmail"
        '
        'ToolStripButtonPrint
        '
        Me.ToolStripButtonPrint.Image = ResourceStrings.GetBitmapResource37()
        resources.ApplyResources(Me.ToolStripButtonPrint, "ToolStripButtonPrint")
        Me.ToolStripButtonPrint.Name = "ToolStripButtonPrint"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabelImageSize, Me.ToolStripStatusLabelLocation, Me.ToolStripStatusLabelGap, Me.ToolStripStatusLabelZoom})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        '
        'ToolStripStatusLabelImageSize
        '
        resources.ApplyResources(Me.ToolStripStatusLabelImageSize, "ToolStripStatusLabelImageSize")
        Me.ToolStripStatusLabelImageSize.Image = ResourceStrings.GetBitmapResource29()
        Me.ToolStripStatusLabelImageSize.Name = "ToolStripStatusLabelImageSize"
        '
        'ToolStripStatusLabelLocation
        '
        resources.ApplyResources(Me.ToolStripStatusLabelLocation, "ToolStripStatusLabelLocation")
        Me.ToolStripStatusLabelLocation.Image = ResourceStrings.GetBitmapResource30()
        Me.ToolStripStatusLabelLocation.Name = "ToolStripStatusLabelLocation"
        '
        'ToolStripStatusLabelGap
        '
        Me.ToolStripStatusLabelGap.Name = "ToolStripStatusLabelGap"
        resources.ApplyResources(Me.ToolStripStatusLabelGap, "ToolStripStatusLabelGap")
        Me.ToolStripStatusLabelGap.Spring = True
        '
        'ToolStripStatusLabelZoom
        '
        Me.ToolStripStatusLabelZoom.Name = "ToolStripStatusLabelZoom"
        resources.ApplyResources(Me.ToolStripStatusLabelZoom, "ToolStripStatusLabelZoom")
        '
        'PanelSide
        '
        Me.PanelSide.Controls.Add(Me.ColorChooserControl1)
        Me.PanelSide.Controls.Add(Me.ToolStrip2)
        resources.ApplyResources(Me.PanelSide, "PanelSide")
        Me.PanelSide.Name = "PanelSide"
        '
        'ColorChooserControl1
        '
        Me.ColorChooserControl1.SetForeColor(System.Drawing.Color.Black)
        Me.ColorChooserControl1.SetBackColor(System.Drawing.Color.White)
        resources.ApplyResources(Me.ColorChooserControl1, "ColorChooserControl1")
        Me.ColorChooserControl1.MaximumSize = New System.Drawing.Size(45, 45)
        Me.ColorChooserControl1.MinimumSize = New System.Drawing.Size(45, 45)
        Me.ColorChooserControl1.Name = "ColorChooserControl1"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.AllowMerge = False
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.CanOverflow = False
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonToolSelect, Me.ToolStripButtonToolZoom, Me.ToolStripButtonToolDraw, Me.ToolStripButtonToolEyedrop, Me.ToolStripButtonToolLine, Me.ToolStripButtonToolFill, Me.ToolStripButtonToolText, Me.ToolStripButtonToolShape, Me.ToolStripButtonToolErase, Me.ToolStripButtonPixelate})
        Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip2.Name = "ToolStrip2"
        '
        'ToolStripButtonToolSelect
        '
        resources.ApplyResources(Me.ToolStripButtonToolSelect, "ToolStripButtonToolSelect")
        Me.ToolStripButtonToolSelect.Checked = True
        Me.ToolStripButtonToolSelect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButtonToolSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonToolSelect.Image = ResourceStrings.GetBitmapResource45()
        Me.ToolStripButtonToolSelect.Name = "ToolStripButtonToolSelect"
        '
        'ToolStripButtonToolZoom
        '
        resources.ApplyResources(Me.ToolStripButtonToolZoom, "ToolStripButtonToolZoom")
        Me.ToolStripButtonToolZoom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonToolZoom.Image = ResourceStrings.GetBitmapResource48()
        Me.ToolStripButtonToolZoom.Name = "ToolStripButtonToolZoom"
        '
        'ToolStripButtonToolDraw
        '
        resources.ApplyResources(Me.ToolStripButtonToolDraw, "ToolStripButtonToolDraw")
        Me.ToolStripButtonToolDraw.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonToolDraw.Image = ResourceStrings.GetBitmapResource39()
        Me.ToolStripButtonToolDraw.Name = "ToolStripButtonToolDraw"
        '
        'ToolStripButtonToolEyedrop
        '
        resources.ApplyResources(Me.ToolStripButtonToolEyedrop, "ToolStripButtonToolEyedrop")
        Me.ToolStripButtonToolEyedrop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonToolEyedrop.Image = ResourceStrings.GetBitmapResource41()
        Me.ToolStripButtonToolEyedrop.Name = "ToolStripButtonToolEyedrop"
        '
        'ToolStripButtonToolLine
        '
        resources.ApplyResources(Me.ToolStripButtonToolLine, "ToolStripButtonToolLine")
        Me.ToolStripButtonToolLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonToolLine.Image = ResourceStrings.GetBitmapResource43()
        Me.ToolStripButtonToolLine.Name = "ToolStripButtonToolLine"
        '
        'ToolStripButtonToolFill
        '
        resources.ApplyResources(Me.ToolStripButtonToolFill, "ToolStripButtonToolFill")
        Me.ToolStripButtonToolFill.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonToolFill.Image = ResourceStrings.GetBitmapResource42()
        Me.ToolStripButtonToolFill.Name = "ToolStripButtonToolFill"
        '
        'ToolStripButtonToolText
        '
        resources.ApplyResources(Me.ToolStripButtonToolText, "ToolStripButtonToolText")
        Me.ToolStripButtonToolText.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonToolText.Image = ResourceStrings.GetBitmapResource47()
        Me.ToolStripButtonToolText.Name = "ToolStripButtonToolText"
        '
        'ToolStripButtonToolShape
        '
        resources.ApplyResources(Me.ToolStripButtonToolShape, "ToolStripButtonToolShape")
        Me.ToolStripButtonToolShape.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonToolShape.Image = ResourceStrings.GetBitmapResource46()
        Me.ToolStripButtonToolShape.Name = "ToolStripButtonToolShape"
        '
        'ToolStripButtonToolErase
        '
        resources.ApplyResources(Me.ToolStripButtonToolErase, "ToolStripButtonToolErase")
        Me.ToolStripButtonToolErase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonToolErase.Image = ResourceStrings.GetBitmapResource40()
        Me.ToolStripButtonToolErase.Name = "ToolStripButtonToolErase"
        '
        'ToolStripButtonPixelate
        '
        resources.ApplyResources(Me.ToolStripButtonPixelate, "ToolStripButtonPixelate")
        Me.ToolStripButtonPixelate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPixelate.Image = ResourceStrings.GetBitmapResource44()
        Me.ToolStripButtonPixelate.Name = "ToolStripButtonPixelate"
        '
        'MenuItemFile
        '
        Me.MenuItemFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemFileSave, Me.MenuItemFileCopyAll, Me.MenuItemFileEmail, Me.MenuItemFilePrint, Me.ToolStripMenuItem5, Me.MenuItemFileCancel})
        Me.MenuItemFile.Name = "MenuItemFile"
        resources.ApplyResources(Me.MenuItemFile, "MenuItemFile")
        '
        'MenuItemFileSave
        '
        Me.MenuItemFileSave.Name = "MenuItemFileSave"
        resources.ApplyResources(Me.MenuItemFileSave, "MenuItemFileSave")
        '
        'MenuItemFileCopyAll
        '
        Me.MenuItemFileCopyAll.Name = "MenuItemFileCopyAll"
        resources.ApplyResources(Me.MenuItemFileCopyAll, "MenuItemFileCopyAll")
        '
        'MenuItemFileEmail
        '
        Me.MenuItemFileEmail.Name = "MenuItemFileEmail"
        resources.ApplyResources(Me.MenuItemFileEmail, "MenuItemFileEmail")
        '
        'MenuItemFilePrint
        '
        Me.MenuItemFilePrint.Name = "MenuItemFilePrint"
        resources.ApplyResources(Me.MenuItemFilePrint, "MenuItemFilePrint")
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        'MenuItemFileCancel
        '
        Me.MenuItemFileCancel.Name = "MenuItemFileCancel"
        resources.ApplyResources(Me.MenuItemFileCancel, "MenuItemFileCancel")
        '
        'MenuItemEdit
        '
        Me.MenuItemEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemEditUndo, Me.MenuItemEditRedo, Me.ToolStripMenuItem1, Me.MenuItemEditCut, Me.MenuItemEditCopy, Me.MenuItemEditPaste, Me.MenuItemEditDelete, Me.ToolStripMenuItem2, Me.MenuItemEditSelectAll})
        Me.MenuItemEdit.Name = "MenuItemEdit"
        resources.ApplyResources(Me.MenuItemEdit, "MenuItemEdit")
        '
        'MenuItemEditUndo
        '
        Me.MenuItemEditUndo.Name = "MenuItemEditUndo"
        resources.ApplyResources(Me.MenuItemEditUndo, "MenuItemEditUndo")
        '
        'MenuItemEditRedo
        '
        Me.MenuItemEditRedo.Name = "MenuItemEditRedo"
        resources.ApplyResources(Me.MenuItemEditRedo, "MenuItemEditRedo")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'MenuItemEditCut
        '
        Me.MenuItemEditCut.Name = "MenuItemEditCut"
        resources.ApplyResources(Me.MenuItemEditCut, "MenuItemEditCut")
        '
        'MenuItemEditCopy
        '
        Me.MenuItemEditCopy.Name = "MenuItemEditCopy"
        resources.ApplyResources(Me.MenuItemEditCopy, "MenuItemEditCopy")
        '
        'MenuItemEditPaste
        '
        Me.MenuItemEditPaste.Name = "MenuItemEditPaste"
        resources.ApplyResources(Me.MenuItemEditPaste, "MenuItemEditPaste")
        '
        'MenuItemEditDelete
        '
        Me.MenuItemEditDelete.Name = "MenuItemEditDelete"
        resources.ApplyResources(Me.MenuItemEditDelete, "MenuItemEditDelete")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'MenuItemEditSelectAll
        '
        Me.MenuItemEditSelectAll.Name = "MenuItemEditSelectAll"
        resources.ApplyResources(Me.MenuItemEditSelectAll, "MenuItemEditSelectAll")
        '
        'MenuItemImage
        '
        Me.MenuItemImage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemImageCropToSelection, Me.ToolStripMenuItem6, Me.MenuItemImageResize, Me.MenuItemImageCanvasSize, Me.MenuItemEffectsBlackWhite, Me.ToolStripMenuItem4, Me.MenuItemImageFlipHorizontal, Me.MenuItemImageFlipVertical, Me.ToolStripMenuItem3, Me.MenuItemImageRotate90, Me.MenuItemImageRotate270, Me.MenuItemImageRotate180})
        Me.MenuItemImage.Name = "MenuItemImage"
        resources.ApplyResources(Me.MenuItemImage, "MenuItemImage")
        '
        'MenuItemImageCropToSelection
        '
        Me.MenuItemImageCropToSelection.Name = "MenuItemImageCropToSelection"
        resources.ApplyResources(Me.MenuItemImageCropToSelection, "MenuItemImageCropToSelection")
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        '
        'MenuItemImageResize
        '
        Me.MenuItemImageResize.Name = "MenuItemImageResize"
        resources.ApplyResources(Me.MenuItemImageResize, "MenuItemImageResize")
        '
        'MenuItemImageCanvasSize
        '
        Me.MenuItemImageCanvasSize.Name = "MenuItemImageCanvasSize"
        resources.ApplyResources(Me.MenuItemImageCanvasSize, "MenuItemImageCanvasSize")
        '
        'MenuItemEffectsBlackWhite
        '
        Me.MenuItemEffectsBlackWhite.Name = "MenuItemEffectsBlackWhite"
        resources.ApplyResources(Me.MenuItemEffectsBlackWhite, "MenuItemEffectsBlackWhite")
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'MenuItemImageFlipHorizontal
        '
        Me.MenuItemImageFlipHorizontal.Name = "MenuItemImageFlipHorizontal"
        resources.ApplyResources(Me.MenuItemImageFlipHorizontal, "MenuItemImageFlipHorizontal")
        '
        'MenuItemImageFlipVertical
        '
        Me.MenuItemImageFlipVertical.Name = "MenuItemImageFlipVertical"
        resources.ApplyResources(Me.MenuItemImageFlipVertical, "MenuItemImageFlipVertical")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'MenuItemImageRotate90
        '
        Me.MenuItemImageRotate90.Name = "MenuItemImageRotate90"
        resources.ApplyResources(Me.MenuItemImageRotate90, "MenuItemImageRotate90")
        '
        'MenuItemImageRotate270
        '
        Me.MenuItemImageRotate270.Name = "MenuItemImageRotate270"
        resources.ApplyResources(Me.MenuItemImageRotate270, "MenuItemImageRotate270")
        '
        'MenuItemImageRotate180
        '
        Me.MenuItemImageRotate180.Name = "MenuItemImageRotate180"
        resources.ApplyResources(Me.MenuItemImageRotate180, "MenuItemImageRotate180")
        '
        'MenuItemHelp
        '
        Me.MenuItemHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemHelpLicence, Me.ToolStripMenuItem7, Me.MenuItemHelpAbout})
        Me.MenuItemHelp.Name = "MenuItemHelp"
        resources.ApplyResources(Me.MenuItemHelp, "MenuItemHelp")
        '
        'MenuItemHelpLicence
        '
        Me.MenuItemHelpLicence.Name = "MenuItemHelpLicence"
        resources.ApplyResources(Me.MenuItemHelpLicence, "MenuItemHelpLicence")
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        resources.ApplyResources(Me.ToolStripMenuItem7, "ToolStripMenuItem7")
        '
        'MenuItemHelpAbout
        '
        Me.MenuItemHelpAbout.Name = "MenuItemHelpAbout"
        resources.ApplyResources(Me.MenuItemHelpAbout, "MenuItemHelpAbout")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemFile, Me.MenuItemEdit, Me.MenuItemView, Me.MenuItemImage, Me.MenuItemHelp})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'MenuItemView
        '
        Me.MenuItemView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemViewZoomIn, Me.MenuItemViewZoomOut, Me.MenuItemViewZoomToSelection, Me.MenuItemViewActualSize, Me.ToolStripMenuItem8, Me.MenuItemViewPixelGrid})
        Me.MenuItemView.Name = "MenuItemView"
        resources.ApplyResources(Me.MenuItemView, "MenuItemView")
        '
        'MenuItemViewZoomIn
        '
        Me.MenuItemViewZoomIn.Name = "MenuItemViewZoomIn"
        resources.ApplyResources(Me.MenuItemViewZoomIn, "MenuItemViewZoomIn")
        '
        'MenuItemViewZoomOut
        '
        Me.MenuItemViewZoomOut.Name = "MenuItemViewZoomOut"
        resources.ApplyResources(Me.MenuItemViewZoomOut, "MenuItemViewZoomOut")
        '
        'MenuItemViewZoomToSelection
        '
        Me.MenuItemViewZoomToSelection.Name = "MenuItemViewZoomToSelection"
        resources.ApplyResources(Me.MenuItemViewZoomToSelection, "MenuItemViewZoomToSelection")
        '
        'MenuItemViewActualSize
        '
        Me.MenuItemViewActualSize.Name = "MenuItemViewActualSize"
        resources.ApplyResources(Me.MenuItemViewActualSize, "MenuItemViewActualSize")
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        resources.ApplyResources(Me.ToolStripMenuItem8, "ToolStripMenuItem8")
        '
        'MenuItemViewPixelGrid
        '
        Me.MenuItemViewPixelGrid.Name = "MenuItemViewPixelGrid"
        resources.ApplyResources(Me.MenuItemViewPixelGrid, "MenuItemViewPixelGrid")
        '
        'ImageEditControl1
        '
        Me.ImageEditControl1.AntiAlias = True
        Me.ImageEditControl1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ImageEditControl1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImageEditControl1.ColorPrimary = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ImageEditControl1.ColorSecondary = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.ImageEditControl1, "ImageEditControl1")
        Me.ImageEditControl1.DropShadow = False
        Me.ImageEditControl1.FillTolerance = 0.1R
        Me.ImageEditControl1.CanvasImage = Nothing
        Me.ImageEditControl1.ToolMode = ImageEditor.EditorTool.Select
        Me.ImageEditControl1.Name = "ImageEditControl1"
        Me.ImageEditControl1.BorderWidth = 1
        Me.ImageEditControl1.ShowPixelGrid = False
        Me.ImageEditControl1.ShapeType = ImageEditor.ShapeKind.Rectangle
        Me.ImageEditControl1.Zoom = 1.0R
        '
        'GuiManager1
        '
        Me.GuiManager1.SetHostForm(Me)
        '
        'ImageEditorForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ImageEditControl1)
        Me.Controls.Add(Me.PanelSide)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "ImageEditorForm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.PanelSide.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.GuiManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonCopyAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonEmail As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents PanelSide As System.Windows.Forms.Panel
    Friend WithEvents ImageEditControl1 As ImageEditor
    Friend WithEvents ToolStripButtonPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripStatusLabelImageSize As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabelLocation As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonToolZoom As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonToolSelect As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonToolDraw As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonToolLine As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonToolFill As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonToolErase As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonToolText As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonToolEyedrop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColorChooserControl1 As ColorPicker
    Friend WithEvents ToolStripButtonToolShape As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripStatusLabelGap As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuItemFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFileCopyAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFileEmail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFilePrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemFileCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEditUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEditRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemEditCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEditCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEditPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemEditSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemImageCropToSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemImageResize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemImageCanvasSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEffectsBlackWhite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemImageFlipHorizontal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemImageFlipVertical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemImageRotate90 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemImageRotate270 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemImageRotate180 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemHelpLicence As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents GuiManager1 As AeroGlassExtender
    Friend WithEvents MenuItemEditDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabelZoom As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripButtonPixelate As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuItemView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemViewZoomIn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemViewZoomOut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemViewActualSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItemViewPixelGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemViewZoomToSelection As System.Windows.Forms.ToolStripMenuItem
End Class
