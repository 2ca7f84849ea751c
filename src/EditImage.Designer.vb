<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditImage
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditImage))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pnlEdit = New System.Windows.Forms.Panel()
        Me.toolStripAdjust = New System.Windows.Forms.ToolStrip()
        Me.tsRotate = New System.Windows.Forms.ToolStripButton()
        Me.tsCrop = New System.Windows.Forms.ToolStripButton()
        Me.tsAutoDeskew = New System.Windows.Forms.ToolStripButton()
        Me.tsAdjust = New System.Windows.Forms.ToolStripButton()
        Me.tsZoom = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsFitScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsActual = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsZoomIn = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsZoomOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripEdit = New System.Windows.Forms.ToolStrip()
        Me.tsUndo = New System.Windows.Forms.ToolStripButton()
        Me.tsRedo = New System.Windows.Forms.ToolStripButton()
        Me.toolstripSave = New System.Windows.Forms.ToolStrip()
        Me.tsUpdatePage = New System.Windows.Forms.ToolStripButton()
        Me.tsAddPage = New System.Windows.Forms.ToolStripButton()
        Me.tsCancel = New System.Windows.Forms.ToolStripButton()
        Me.pccAdjust = New Syncfusion.Windows.Forms.PopupControlContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnApply = New System.Windows.Forms.ToolStripButton()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        Me.lblcontrast = New System.Windows.Forms.Label()
        Me.lblBrightness = New System.Windows.Forms.Label()
        Me.AutoLabel4 = New Syncfusion.Windows.Forms.Tools.AutoLabel()
        Me.tbContrast = New Syncfusion.Windows.Forms.Tools.TrackBarEx(-100, 100)
        Me.AutoLabel3 = New Syncfusion.Windows.Forms.Tools.AutoLabel()
        Me.tbBrightness = New Syncfusion.Windows.Forms.Tools.TrackBarEx(-100, 100)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlEdit.SuspendLayout()
        Me.toolStripAdjust.SuspendLayout()
        Me.toolstripEdit.SuspendLayout()
        Me.toolstripSave.SuspendLayout()
        Me.pccAdjust.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlEdit)
        Me.SplitContainer1.Size = New System.Drawing.Size(799, 506)
        Me.SplitContainer1.SplitterDistance = 323
        Me.SplitContainer1.SplitterWidth = 20
        Me.SplitContainer1.TabIndex = 0
        '
        'pnlEdit
        '
        Me.pnlEdit.AutoScroll = True
        Me.pnlEdit.Controls.Add(Me.toolStripAdjust)
        Me.pnlEdit.Controls.Add(Me.toolstripEdit)
        Me.pnlEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEdit.Location = New System.Drawing.Point(0, 0)
        Me.pnlEdit.Name = "pnlEdit"
        Me.pnlEdit.Size = New System.Drawing.Size(323, 506)
        Me.pnlEdit.TabIndex = 22
        '
        'toolStripAdjust
        '
        Me.toolStripAdjust.BackColor = System.Drawing.Color.Transparent
        Me.toolStripAdjust.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStripAdjust.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.toolStripAdjust.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsRotate, Me.tsCrop, Me.tsAutoDeskew, Me.tsAdjust, Me.tsZoom})
        Me.toolStripAdjust.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.toolStripAdjust.Location = New System.Drawing.Point(0, 22)
        Me.toolStripAdjust.Name = "toolStripAdjust"
        Me.toolStripAdjust.Size = New System.Drawing.Size(323, 120)
        Me.toolStripAdjust.TabIndex = 1
        Me.toolStripAdjust.Text = "ToolStrip1"
        '
        'tsRotate
        '
        Me.tsRotate.AutoToolTip = False
        Me.tsRotate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsRotate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRotate.Name = "tsRotate"
        Me.tsRotate.Size = New System.Drawing.Size(321, 19)
        Me.tsRotate.Text = "Rotate"
        Me.tsRotate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsCrop
        '
        Me.tsCrop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsCrop.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsCrop.Name = "tsCrop"
        Me.tsCrop.Size = New System.Drawing.Size(321, 19)
        Me.tsCrop.Text = "Crop"
        Me.tsCrop.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsAutoDeskew
        '
        Me.tsAutoDeskew.AutoToolTip = False
        Me.tsAutoDeskew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsAutoDeskew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAutoDeskew.Name = "tsAutoDeskew"
        Me.tsAutoDeskew.Size = New System.Drawing.Size(321, 19)
        Me.tsAutoDeskew.Text = "Auto Deskew"
        Me.tsAutoDeskew.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsAdjust
        '
        Me.tsAdjust.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsAdjust.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAdjust.Name = "tsAdjust"
        Me.tsAdjust.Size = New System.Drawing.Size(321, 19)
        Me.tsAdjust.Text = "Adjust"
        Me.tsAdjust.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsZoom
        '
        Me.tsZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsFitScreen, Me.tsActual, Me.tsZoomIn, Me.tsZoomOut})
        Me.tsZoom.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsZoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsZoom.Margin = New System.Windows.Forms.Padding(0, 1, 0, 10)
        Me.tsZoom.Name = "tsZoom"
        Me.tsZoom.Size = New System.Drawing.Size(321, 19)
        Me.tsZoom.Text = "Zoom mode"
        Me.tsZoom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsFitScreen
        '
        Me.tsFitScreen.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.tsFitScreen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsFitScreen.Name = "tsFitScreen"
        Me.tsFitScreen.Size = New System.Drawing.Size(180, 24)
        Me.tsFitScreen.Text = "Fit to screen"
        Me.tsFitScreen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsActual
        '
        Me.tsActual.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.tsActual.Name = "tsActual"
        Me.tsActual.Size = New System.Drawing.Size(180, 24)
        Me.tsActual.Text = "Actual size"
        Me.tsActual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsZoomIn
        '
        Me.tsZoomIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.tsZoomIn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsZoomIn.Name = "tsZoomIn"
        Me.tsZoomIn.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Oemplus), System.Windows.Forms.Keys)
        Me.tsZoomIn.ShowShortcutKeys = False
        Me.tsZoomIn.Size = New System.Drawing.Size(180, 24)
        Me.tsZoomIn.Text = "Zoom in (Ctrl+)"
        Me.tsZoomIn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsZoomOut
        '
        Me.tsZoomOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.tsZoomOut.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsZoomOut.Name = "tsZoomOut"
        Me.tsZoomOut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.OemMinus), System.Windows.Forms.Keys)
        Me.tsZoomOut.ShowShortcutKeys = False
        Me.tsZoomOut.Size = New System.Drawing.Size(180, 24)
        Me.tsZoomOut.Text = "Zoom out (Ctrl-)"
        Me.tsZoomOut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'toolstripEdit
        '
        Me.toolstripEdit.BackColor = System.Drawing.Color.Transparent
        Me.toolstripEdit.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripEdit.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.toolstripEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsUndo, Me.tsRedo})
        Me.toolstripEdit.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.toolstripEdit.Location = New System.Drawing.Point(0, 0)
        Me.toolstripEdit.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.toolstripEdit.Name = "toolstripEdit"
        Me.toolstripEdit.Padding = New System.Windows.Forms.Padding(0)
        Me.toolstripEdit.Size = New System.Drawing.Size(323, 22)
        Me.toolstripEdit.TabIndex = 0
        Me.toolstripEdit.Text = "ToolStrip1"
        '
        'tsUndo
        '
        Me.tsUndo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsUndo.Margin = New System.Windows.Forms.Padding(0, 1, 10, 2)
        Me.tsUndo.Name = "tsUndo"
        Me.tsUndo.Size = New System.Drawing.Size(40, 19)
        Me.tsUndo.Text = "Undo"
        '
        'tsRedo
        '
        Me.tsRedo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRedo.Margin = New System.Windows.Forms.Padding(0, 1, 10, 2)
        Me.tsRedo.Name = "tsRedo"
        Me.tsRedo.Size = New System.Drawing.Size(38, 19)
        Me.tsRedo.Text = "Redo"
        '
        'toolstripSave
        '
        Me.toolstripSave.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripSave.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.toolstripSave.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsUpdatePage, Me.tsAddPage, Me.tsCancel})
        Me.toolstripSave.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.toolstripSave.Location = New System.Drawing.Point(0, 0)
        Me.toolstripSave.Margin = New System.Windows.Forms.Padding(10)
        Me.toolstripSave.Name = "toolstripSave"
        Me.toolstripSave.Size = New System.Drawing.Size(799, 25)
        Me.toolstripSave.TabIndex = 3
        Me.toolstripSave.Text = "toolstripSave"
        '
        'tsUpdatePage
        '
        Me.tsUpdatePage.AutoToolTip = False
        Me.tsUpdatePage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsUpdatePage.Name = "tsUpdatePage"
        Me.tsUpdatePage.Size = New System.Drawing.Size(89, 22)
        Me.tsUpdatePage.Text = "Apply changes"
        '
        'tsAddPage
        '
        Me.tsAddPage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsAddPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAddPage.Name = "tsAddPage"
        Me.tsAddPage.Size = New System.Drawing.Size(101, 22)
        Me.tsAddPage.Text = "Add as new page"
        '
        'tsCancel
        '
        Me.tsCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsCancel.Image = CType(resources.GetObject("tsCancel.Image"), System.Drawing.Image)
        Me.tsCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCancel.Name = "tsCancel"
        Me.tsCancel.Size = New System.Drawing.Size(47, 22)
        Me.tsCancel.Text = "Cancel"
        '
        'pccAdjust
        '
        Me.pccAdjust.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pccAdjust.Controls.Add(Me.SplitContainer3)
        Me.pccAdjust.Location = New System.Drawing.Point(90, 44)
        Me.pccAdjust.Name = "pccAdjust"
        Me.pccAdjust.ParentControl = Me.toolStripAdjust
        Me.pccAdjust.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pccAdjust.Size = New System.Drawing.Size(619, 443)
        Me.pccAdjust.TabIndex = 4
        Me.pccAdjust.Visible = False
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.ToolStrip1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.lblcontrast)
        Me.SplitContainer3.Panel1.Controls.Add(Me.lblBrightness)
        Me.SplitContainer3.Panel1.Controls.Add(Me.AutoLabel4)
        Me.SplitContainer3.Panel1.Controls.Add(Me.AutoLabel3)
        Me.SplitContainer3.Panel1.Controls.Add(Me.tbContrast)
        Me.SplitContainer3.Panel1.Controls.Add(Me.tbBrightness)
        Me.SplitContainer3.Size = New System.Drawing.Size(617, 441)
        Me.SplitContainer3.SplitterDistance = 277
        Me.SplitContainer3.TabIndex = 2
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnApply, Me.tsbCancel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(275, 44)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnApply
        '
        Me.btnApply.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApply.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnApply.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnApply.Margin = New System.Windows.Forms.Padding(0, 1, 10, 2)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(101, 41)
        Me.btnApply.Text = "Apply"
        '
        'tsbCancel
        '
        Me.tsbCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCancel.Name = "tsbCancel"
        Me.tsbCancel.Size = New System.Drawing.Size(120, 41)
        Me.tsbCancel.Text = "Cancel"
        '
        'lblcontrast
        '
        Me.lblcontrast.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblcontrast.AutoSize = True
        Me.lblcontrast.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblcontrast.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblcontrast.Location = New System.Drawing.Point(239, 225)
        Me.lblcontrast.Name = "lblcontrast"
        Me.lblcontrast.Size = New System.Drawing.Size(15, 15)
        Me.lblcontrast.TabIndex = 41
        Me.lblcontrast.Text = "0"
        Me.lblcontrast.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblcontrast.Visible = False
        '
        'lblBrightness
        '
        Me.lblBrightness.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBrightness.AutoSize = True
        Me.lblBrightness.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBrightness.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBrightness.Location = New System.Drawing.Point(239, 46)
        Me.lblBrightness.Name = "lblBrightness"
        Me.lblBrightness.Size = New System.Drawing.Size(15, 15)
        Me.lblBrightness.TabIndex = 40
        Me.lblBrightness.Text = "0"
        Me.lblBrightness.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBrightness.Visible = False
        '
        'AutoLabel4
        '
        Me.AutoLabel4.DY = -17
        Me.AutoLabel4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.AutoLabel4.LabeledControl = Me.tbContrast
        Me.AutoLabel4.Location = New System.Drawing.Point(15, 257)
        Me.AutoLabel4.Name = "AutoLabel4"
        Me.AutoLabel4.Position = Syncfusion.Windows.Forms.Tools.AutoLabelPosition.Top
        Me.AutoLabel4.Size = New System.Drawing.Size(49, 13)
        Me.AutoLabel4.TabIndex = 3
        Me.AutoLabel4.Text = "Contrast:"
        '
        'tbContrast
        '
        Me.tbContrast.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbContrast.BackColor = System.Drawing.Color.White
        Me.tbContrast.BeforeTouchSize = New System.Drawing.Size(200, 24)
        Me.tbContrast.ChannelHeight = 7
        Me.tbContrast.DecreaseButtonSize = New System.Drawing.Size(21, 21)
        Me.tbContrast.EnableTouchMode = True
        Me.tbContrast.IncreaseButtonSize = New System.Drawing.Size(72, 72)
        Me.tbContrast.Location = New System.Drawing.Point(15, 274)
        Me.tbContrast.Name = "tbContrast"
        Me.tbContrast.Size = New System.Drawing.Size(242, 72)
        Me.tbContrast.SliderSize = New System.Drawing.Size(20, 44)
        Me.tbContrast.Style = Syncfusion.Windows.Forms.Tools.TrackBarEx.Theme.Office2007
        Me.tbContrast.TabIndex = 1
        Me.tbContrast.Text = "Contrast"
        Me.tbContrast.TimerInterval = 100
        Me.tbContrast.Value = 0
        '
        'AutoLabel3
        '
        Me.AutoLabel3.DY = -17
        Me.AutoLabel3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.AutoLabel3.LabeledControl = Me.tbBrightness
        Me.AutoLabel3.Location = New System.Drawing.Point(15, 85)
        Me.AutoLabel3.Name = "AutoLabel3"
        Me.AutoLabel3.Position = Syncfusion.Windows.Forms.Tools.AutoLabelPosition.Top
        Me.AutoLabel3.Size = New System.Drawing.Size(59, 13)
        Me.AutoLabel3.TabIndex = 2
        Me.AutoLabel3.Text = "Brightness:"
        '
        'tbBrightness
        '
        Me.tbBrightness.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbBrightness.BackColor = System.Drawing.Color.White
        Me.tbBrightness.BeforeTouchSize = New System.Drawing.Size(200, 24)
        Me.tbBrightness.ChannelHeight = 7
        Me.tbBrightness.DecreaseButtonSize = New System.Drawing.Size(21, 21)
        Me.tbBrightness.EnableTouchMode = True
        Me.tbBrightness.IncreaseButtonSize = New System.Drawing.Size(72, 72)
        Me.tbBrightness.Location = New System.Drawing.Point(15, 102)
        Me.tbBrightness.Name = "tbBrightness"
        Me.tbBrightness.Size = New System.Drawing.Size(242, 72)
        Me.tbBrightness.SliderSize = New System.Drawing.Size(20, 44)
        Me.tbBrightness.Style = Syncfusion.Windows.Forms.Tools.TrackBarEx.Theme.Office2007
        Me.tbBrightness.TabIndex = 0
        Me.tbBrightness.Text = "TrackBarEx1"
        Me.tbBrightness.TimerInterval = 100
        Me.tbBrightness.Value = 0
        '
        'EditImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(799, 531)
        Me.Controls.Add(Me.pccAdjust)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.toolstripSave)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "EditImage"
        Me.ShowInTaskbar = False
        Me.Text = "Edit Page"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlEdit.ResumeLayout(False)
        Me.pnlEdit.PerformLayout()
        Me.toolStripAdjust.ResumeLayout(False)
        Me.toolStripAdjust.PerformLayout()
        Me.toolstripEdit.ResumeLayout(False)
        Me.toolstripEdit.PerformLayout()
        Me.toolstripSave.ResumeLayout(False)
        Me.toolstripSave.PerformLayout()
        Me.pccAdjust.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlEdit As System.Windows.Forms.Panel
    Friend WithEvents toolStripAdjust As System.Windows.Forms.ToolStrip
    Friend WithEvents tsRotate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCrop As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsAutoDeskew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsAdjust As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsZoom As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsFitScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsActual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsZoomIn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsZoomOut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolstripEdit As System.Windows.Forms.ToolStrip
    Friend WithEvents tsUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolstripSave As System.Windows.Forms.ToolStrip
    Friend WithEvents tsUpdatePage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsAddPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents pccAdjust As Syncfusion.Windows.Forms.PopupControlContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnApply As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblcontrast As System.Windows.Forms.Label
    Friend WithEvents lblBrightness As System.Windows.Forms.Label
    Friend WithEvents AutoLabel4 As Syncfusion.Windows.Forms.Tools.AutoLabel
    Friend WithEvents tbContrast As Syncfusion.Windows.Forms.Tools.TrackBarEx
    Friend WithEvents AutoLabel3 As Syncfusion.Windows.Forms.Tools.AutoLabel
    Friend WithEvents tbBrightness As Syncfusion.Windows.Forms.Tools.TrackBarEx
End Class
