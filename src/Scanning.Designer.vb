<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Scanning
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Scanning))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pnlEdit = New System.Windows.Forms.Panel()
        Me.lbImages = New System.Windows.Forms.ListBox()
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnTwain = New System.Windows.Forms.Button()
        Me.btnWIA = New System.Windows.Forms.Button()
        Me.btnScan = New System.Windows.Forms.Button()
        Me.btnAddPage = New System.Windows.Forms.Button()
        Me.btnRedoScan = New System.Windows.Forms.Button()
        Me.toolstripSave = New System.Windows.Forms.ToolStrip()
        Me.tsCancel = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsTwain = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tsDPI = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbPreview = New System.Windows.Forms.ToolStripButton()
        Me.pccAdjust = New Syncfusion.Windows.Forms.PopupControlContainer(Me.components)
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblcontrast = New System.Windows.Forms.Label()
        Me.lblBrightness = New System.Windows.Forms.Label()
        Me.AutoLabel4 = New Syncfusion.Windows.Forms.Tools.AutoLabel()
        Me.tbContrast = New Syncfusion.Windows.Forms.Tools.TrackBarEx(-100, 100)
        Me.AutoLabel3 = New Syncfusion.Windows.Forms.Tools.AutoLabel()
        Me.tbBrightness = New Syncfusion.Windows.Forms.Tools.TrackBarEx(-100, 100)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnApply = New System.Windows.Forms.ToolStripButton()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlEdit.SuspendLayout()
        Me.toolStripAdjust.SuspendLayout()
        Me.toolstripEdit.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.toolstripSave.SuspendLayout()
        Me.pccAdjust.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 26)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlEdit)
        Me.SplitContainer1.Size = New System.Drawing.Size(799, 505)
        Me.SplitContainer1.SplitterDistance = 334
        Me.SplitContainer1.SplitterWidth = 20
        Me.SplitContainer1.TabIndex = 0
        '
        'pnlEdit
        '
        Me.pnlEdit.AutoScroll = True
        Me.pnlEdit.Controls.Add(Me.lbImages)
        Me.pnlEdit.Controls.Add(Me.toolStripAdjust)
        Me.pnlEdit.Controls.Add(Me.toolstripEdit)
        Me.pnlEdit.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEdit.Location = New System.Drawing.Point(0, 0)
        Me.pnlEdit.Name = "pnlEdit"
        Me.pnlEdit.Size = New System.Drawing.Size(334, 505)
        Me.pnlEdit.TabIndex = 22
        '
        'lbImages
        '
        Me.lbImages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbImages.FormattingEnabled = True
        Me.lbImages.Location = New System.Drawing.Point(0, 372)
        Me.lbImages.Name = "lbImages"
        Me.lbImages.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lbImages.Size = New System.Drawing.Size(334, 133)
        Me.lbImages.TabIndex = 3
        Me.lbImages.TabStop = False
        '
        'toolStripAdjust
        '
        Me.toolStripAdjust.BackColor = System.Drawing.Color.Transparent
        Me.toolStripAdjust.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStripAdjust.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.toolStripAdjust.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsRotate, Me.tsCrop, Me.tsAutoDeskew, Me.tsAdjust, Me.tsZoom})
        Me.toolStripAdjust.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.toolStripAdjust.Location = New System.Drawing.Point(0, 252)
        Me.toolStripAdjust.Name = "toolStripAdjust"
        Me.toolStripAdjust.Size = New System.Drawing.Size(334, 120)
        Me.toolStripAdjust.TabIndex = 1
        Me.toolStripAdjust.Text = "ToolStrip1"
        '
        'tsRotate
        '
        Me.tsRotate.AutoToolTip = False
        Me.tsRotate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsRotate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRotate.Name = "tsRotate"
        Me.tsRotate.Size = New System.Drawing.Size(332, 19)
        Me.tsRotate.Text = "Rotate"
        Me.tsRotate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsCrop
        '
        Me.tsCrop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsCrop.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsCrop.Name = "tsCrop"
        Me.tsCrop.Size = New System.Drawing.Size(332, 19)
        Me.tsCrop.Text = "Crop"
        Me.tsCrop.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsAutoDeskew
        '
        Me.tsAutoDeskew.AutoToolTip = False
        Me.tsAutoDeskew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsAutoDeskew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAutoDeskew.Name = "tsAutoDeskew"
        Me.tsAutoDeskew.Size = New System.Drawing.Size(332, 19)
        Me.tsAutoDeskew.Text = "Auto Deskew"
        Me.tsAutoDeskew.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsAdjust
        '
        Me.tsAdjust.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsAdjust.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAdjust.Name = "tsAdjust"
        Me.tsAdjust.Size = New System.Drawing.Size(332, 19)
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
        Me.tsZoom.Size = New System.Drawing.Size(332, 19)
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
        Me.toolstripEdit.Location = New System.Drawing.Point(0, 230)
        Me.toolstripEdit.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.toolstripEdit.Name = "toolstripEdit"
        Me.toolstripEdit.Padding = New System.Windows.Forms.Padding(0)
        Me.toolstripEdit.Size = New System.Drawing.Size(334, 22)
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
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel4, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnScan, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAddPage, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnRedoScan, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(334, 230)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.AutoSize = True
        Me.FlowLayoutPanel4.Controls.Add(Me.btnTwain)
        Me.FlowLayoutPanel4.Controls.Add(Me.btnWIA)
        Me.FlowLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(328, 125)
        Me.FlowLayoutPanel4.TabIndex = 7
        '
        'btnTwain
        '
        Me.btnTwain.AutoSize = True
        Me.btnTwain.Image = My.Resources.rbchecked
        Me.btnTwain.Location = New System.Drawing.Point(3, 3)
        Me.btnTwain.Name = "btnTwain"
        Me.btnTwain.Size = New System.Drawing.Size(158, 119)
        Me.btnTwain.TabIndex = 2
        Me.btnTwain.Text = "TWAIN"
        Me.btnTwain.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTwain.UseVisualStyleBackColor = True
        '
        'btnWIA
        '
        Me.btnWIA.AutoSize = True
        Me.btnWIA.Image = My.Resources.rbunchecked
        Me.btnWIA.Location = New System.Drawing.Point(167, 3)
        Me.btnWIA.Name = "btnWIA"
        Me.btnWIA.Size = New System.Drawing.Size(158, 119)
        Me.btnWIA.TabIndex = 3
        Me.btnWIA.Text = "WIA"
        Me.btnWIA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnWIA.UseVisualStyleBackColor = True
        '
        'btnScan
        '
        Me.btnScan.AutoSize = True
        Me.btnScan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnScan.Location = New System.Drawing.Point(3, 134)
        Me.btnScan.Name = "btnScan"
        Me.btnScan.Size = New System.Drawing.Size(328, 26)
        Me.btnScan.TabIndex = 4
        Me.btnScan.Text = "Scan"
        Me.btnScan.UseVisualStyleBackColor = True
        '
        'btnAddPage
        '
        Me.btnAddPage.AutoSize = True
        Me.btnAddPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAddPage.Location = New System.Drawing.Point(3, 166)
        Me.btnAddPage.Name = "btnAddPage"
        Me.btnAddPage.Size = New System.Drawing.Size(328, 23)
        Me.btnAddPage.TabIndex = 5
        Me.btnAddPage.Text = "Add as page"
        Me.btnAddPage.UseVisualStyleBackColor = True
        '
        'btnRedoScan
        '
        Me.btnRedoScan.AutoSize = True
        Me.btnRedoScan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnRedoScan.Location = New System.Drawing.Point(3, 195)
        Me.btnRedoScan.Name = "btnRedoScan"
        Me.btnRedoScan.Size = New System.Drawing.Size(328, 32)
        Me.btnRedoScan.TabIndex = 6
        Me.btnRedoScan.Text = "Redo scan and add"
        Me.btnRedoScan.UseVisualStyleBackColor = True
        '
        'toolstripSave
        '
        Me.toolstripSave.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripSave.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.toolstripSave.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsCancel, Me.tsbSave, Me.tsTwain, Me.ToolStripLabel1, Me.tsDPI, Me.tsbPreview})
        Me.toolstripSave.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.toolstripSave.Location = New System.Drawing.Point(0, 0)
        Me.toolstripSave.Margin = New System.Windows.Forms.Padding(10)
        Me.toolstripSave.Name = "toolstripSave"
        Me.toolstripSave.Size = New System.Drawing.Size(799, 26)
        Me.toolstripSave.TabIndex = 3
        Me.toolstripSave.Text = "toolstripSave"
        '
        'tsCancel
        '
        Me.tsCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsCancel.Image = CType(resources.GetObject("tsCancel.Image"), System.Drawing.Image)
        Me.tsCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCancel.Name = "tsCancel"
        Me.tsCancel.Size = New System.Drawing.Size(47, 23)
        Me.tsCancel.Text = "Cancel"
        '
        'tsbSave
        '
        Me.tsbSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbSave.Margin = New System.Windows.Forms.Padding(0, 1, 2, 2)
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(46, 23)
        Me.tsbSave.Text = "Return"
        Me.tsbSave.ToolTipText = "Return to editor"
        '
        'tsTwain
        '
        Me.tsTwain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsTwain.DropDownWidth = 600
        Me.tsTwain.Margin = New System.Windows.Forms.Padding(0, 1, 0, 2)
        Me.tsTwain.Name = "tsTwain"
        Me.tsTwain.Size = New System.Drawing.Size(300, 23)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(28, 23)
        Me.ToolStripLabel1.Text = "DPI:"
        '
        'tsDPI
        '
        Me.tsDPI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsDPI.Items.AddRange(New Object() {"150", "200", "300"})
        Me.tsDPI.Name = "tsDPI"
        Me.tsDPI.Size = New System.Drawing.Size(121, 26)
        '
        'tsbPreview
        '
        Me.tsbPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPreview.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.tsbPreview.Name = "tsbPreview"
        Me.tsbPreview.Size = New System.Drawing.Size(75, 23)
        Me.tsbPreview.Text = "Preview (F5)"
        '
        'pccAdjust
        '
        Me.pccAdjust.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pccAdjust.Controls.Add(Me.SplitContainer3)
        Me.pccAdjust.Location = New System.Drawing.Point(90, 440)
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
        Me.SplitContainer3.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.ToolStrip1)
        Me.SplitContainer3.Size = New System.Drawing.Size(617, 441)
        Me.SplitContainer3.SplitterDistance = 277
        Me.SplitContainer3.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblcontrast)
        Me.Panel1.Controls.Add(Me.lblBrightness)
        Me.Panel1.Controls.Add(Me.AutoLabel4)
        Me.Panel1.Controls.Add(Me.AutoLabel3)
        Me.Panel1.Controls.Add(Me.tbContrast)
        Me.Panel1.Controls.Add(Me.tbBrightness)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(275, 414)
        Me.Panel1.TabIndex = 42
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
        Me.AutoLabel4.Position = Syncfusion.Windows.Forms.Tools.AutoLabelPosition.Custom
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
        Me.tbContrast.Style = Syncfusion.Windows.Forms.Tools.TrackBarEx.Theme.Flat
        Me.tbContrast.TabIndex = 1
        Me.tbContrast.Text = "Contrast"
        Me.tbContrast.ThemeName = "Metro"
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
        Me.AutoLabel3.Position = Syncfusion.Windows.Forms.Tools.AutoLabelPosition.Custom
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
        Me.tbBrightness.Style = Syncfusion.Windows.Forms.Tools.TrackBarEx.Theme.Flat
        Me.tbBrightness.TabIndex = 0
        Me.tbBrightness.Text = "TrackBarEx1"
        Me.tbBrightness.ThemeName = "Metro"
        Me.tbBrightness.TimerInterval = 100
        Me.tbBrightness.Value = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnApply, Me.tsbCancel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(275, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnApply
        '
        Me.btnApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.btnApply.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnApply.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnApply.Margin = New System.Windows.Forms.Padding(0, 1, 10, 2)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(47, 22)
        Me.btnApply.Text = "Apply"
        '
        'tsbCancel
        '
        Me.tsbCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.tsbCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCancel.Name = "tsbCancel"
        Me.tsbCancel.Size = New System.Drawing.Size(54, 22)
        Me.tsbCancel.Text = "Cancel"
        '
        'Scanning
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(799, 531)
        Me.Controls.Add(Me.pccAdjust)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.toolstripSave)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Scanning"
        Me.ShowInTaskbar = False
        Me.Text = "Scan"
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
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.toolstripSave.ResumeLayout(False)
        Me.toolstripSave.PerformLayout()
        Me.pccAdjust.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents pnlEdit As Panel
    Friend WithEvents toolStripAdjust As ToolStrip
    Friend WithEvents tsRotate As ToolStripButton
    Friend WithEvents tsCrop As ToolStripButton
    Friend WithEvents tsAutoDeskew As ToolStripButton
    Friend WithEvents tsAdjust As ToolStripButton
    Friend WithEvents tsZoom As ToolStripDropDownButton
    Friend WithEvents tsFitScreen As ToolStripMenuItem
    Friend WithEvents tsActual As ToolStripMenuItem
    Friend WithEvents tsZoomIn As ToolStripMenuItem
    Friend WithEvents tsZoomOut As ToolStripMenuItem
    Friend WithEvents toolstripEdit As ToolStrip
    Friend WithEvents tsUndo As ToolStripButton
    Friend WithEvents tsRedo As ToolStripButton
    Friend WithEvents toolstripSave As ToolStrip
    Friend WithEvents tsCancel As ToolStripButton
    Friend WithEvents pccAdjust As Syncfusion.Windows.Forms.PopupControlContainer
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnApply As ToolStripButton
    Friend WithEvents tsbCancel As ToolStripButton
    Friend WithEvents lblcontrast As Label
    Friend WithEvents lblBrightness As Label
    Friend WithEvents AutoLabel4 As Syncfusion.Windows.Forms.Tools.AutoLabel
    Friend WithEvents tbContrast As Syncfusion.Windows.Forms.Tools.TrackBarEx
    Friend WithEvents AutoLabel3 As Syncfusion.Windows.Forms.Tools.AutoLabel
    Friend WithEvents tbBrightness As Syncfusion.Windows.Forms.Tools.TrackBarEx
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnScan As Button
    Friend WithEvents btnAddPage As Button
    Friend WithEvents btnRedoScan As Button
    Friend WithEvents lbImages As ListBox
    Friend WithEvents tsbSave As ToolStripButton
    Friend WithEvents tsbPreview As ToolStripButton
    Friend WithEvents tsTwain As ToolStripComboBox
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents tsDPI As ToolStripComboBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Friend WithEvents btnTwain As Button
    Friend WithEvents btnWIA As Button
End Class
