<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsertGoTo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InsertGoTo))
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.gdV = New GdPicture14.GdViewer()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnColour = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbFont = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnPlus = New System.Windows.Forms.Button()
        Me.btnminus = New System.Windows.Forms.Button()
        Me.tbar = New System.Windows.Forms.TrackBar()
        Me.cbPages = New System.Windows.Forms.ComboBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.tbar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.gdV, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnColour, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbFont, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cbPages, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 44)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 61.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(661, 377)
        Me.TableLayoutPanel1.TabIndex = 8
        '
        'gdV
        '
        Me.gdV.AllowDropFile = False
        Me.gdV.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.gdV.AnimateGIF = False
        Me.gdV.AnnotationDropShadow = False
        Me.gdV.AnnotationEnableMultiSelect = True
        Me.gdV.AnnotationResizeRotateHandlesColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.gdV.AnnotationResizeRotateHandlesScale = 1.0!
        Me.gdV.AnnotationSelectionLineColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gdV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.gdV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.gdV.BackColor = System.Drawing.Color.White
        Me.gdV.BackgroundImage = Nothing
        Me.gdV.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.gdV.ClipAnnotsToPageBounds = True
        Me.gdV.ClipRegionsToPageBounds = True
        Me.gdV.ContinuousViewMode = True
        Me.gdV.Cursor = System.Windows.Forms.Cursors.Default
        Me.gdV.DisplayQuality = CType(4, GdPicture14.DisplayQuality)
        Me.gdV.DisplayQualityAuto = False
        Me.gdV.DocumentAlignment = CType(2, GdPicture14.ViewerDocumentAlignment)
        Me.gdV.DocumentPosition = CType(2, GdPicture14.ViewerDocumentPosition)
        Me.gdV.DrawPageBorders = False
        Me.gdV.EnableDeferredPainting = True
        Me.gdV.EnabledProgressBar = True
        Me.gdV.EnableICM = False
        Me.gdV.EnableMenu = False
        Me.gdV.EnableMouseWheel = False
        Me.gdV.EnableTextSelection = True
        Me.gdV.ForceScrollBars = False
        Me.gdV.ForceTemporaryMode = False
        Me.gdV.ForeColor = System.Drawing.Color.Black
        Me.gdV.Gamma = 1.0!
        Me.gdV.HQAnnotationRendering = True
        Me.gdV.IgnoreDocumentResolution = False
        Me.gdV.KeepDocumentPosition = False
        Me.gdV.Location = New System.Drawing.Point(365, 169)
        Me.gdV.LockViewer = False
        Me.gdV.MagnifierHeight = 90
        Me.gdV.MagnifierWidth = 160
        Me.gdV.MagnifierZoomX = 2.0!
        Me.gdV.MagnifierZoomY = 2.0!
        Me.gdV.MouseButtonForMouseMode = CType(1, GdPicture14.MouseButton)
        Me.gdV.MouseMode = CType(0, GdPicture14.ViewerMouseMode)
        Me.gdV.MouseWheelMode = CType(0, GdPicture14.ViewerMouseWheelMode)
        Me.gdV.Name = "gdV"
        Me.gdV.PageBordersColor = System.Drawing.Color.Black
        Me.gdV.PageBordersPenSize = 1
        Me.gdV.PageDisplayMode = CType(1, GdPicture14.PageDisplayMode)
        Me.gdV.PdfDisplayFormField = True
        Me.gdV.PdfEnableFileLinks = True
        Me.gdV.PdfEnableLinks = True
        Me.gdV.PdfIncreaseTextContrast = True
        Me.gdV.PdfShowDialogForPassword = True
        Me.gdV.PdfShowOpenFileDialogForDecryption = True
        Me.gdV.PdfVerifyDigitalCertificates = False
        Me.gdV.PreserveViewRotation = True
        Me.gdV.RectBorderColor = System.Drawing.Color.Black
        Me.gdV.RectBorderSize = 1
        Me.gdV.RectIsEditable = True
        Me.gdV.RegionsAreEditable = True
        Me.gdV.RenderGdPictureAnnots = True
        Me.gdV.ScrollBars = True
        Me.gdV.ScrollLargeChange = CType(50, Short)
        Me.gdV.ScrollSmallChange = CType(1, Short)
        Me.gdV.SilentMode = True
        Me.gdV.Size = New System.Drawing.Size(55, 55)
        Me.gdV.TabIndex = 0
        Me.gdV.ViewRotation = System.Drawing.RotateFlipType.RotateNoneFlipNone
        Me.gdV.Zoom = 0.001R
        Me.gdV.ZoomCenterAtMousePosition = False
        Me.gdV.ZoomMode = CType(2, GdPicture14.ViewerZoomMode)
        Me.gdV.ZoomStep = 25
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(3, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Colour:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(3, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Font:"
        '
        'btnColour
        '
        Me.btnColour.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnColour.BackColor = System.Drawing.Color.Black
        Me.btnColour.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnColour.Location = New System.Drawing.Point(40, 174)
        Me.btnColour.Name = "btnColour"
        Me.btnColour.Size = New System.Drawing.Size(44, 44)
        Me.btnColour.TabIndex = 1
        Me.btnColour.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Go to page #"
        '
        'cbFont
        '
        Me.cbFont.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbFont.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbFont.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.cbFont.FormattingEnabled = True
        Me.cbFont.Location = New System.Drawing.Point(127, 37)
        Me.cbFont.Name = "cbFont"
        Me.cbFont.Size = New System.Drawing.Size(531, 24)
        Me.cbFont.TabIndex = 7
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.btnPlus, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnminus, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.tbar, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 319)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(655, 55)
        Me.TableLayoutPanel2.TabIndex = 8
        '
        'btnPlus
        '
        Me.btnPlus.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold)
        Me.btnPlus.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPlus.Location = New System.Drawing.Point(619, 4)
        Me.btnPlus.Name = "btnPlus"
        Me.btnPlus.Size = New System.Drawing.Size(33, 46)
        Me.btnPlus.TabIndex = 3
        Me.btnPlus.Text = "+"
        Me.btnPlus.UseVisualStyleBackColor = True
        '
        'btnminus
        '
        Me.btnminus.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnminus.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold)
        Me.btnminus.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnminus.Location = New System.Drawing.Point(3, 4)
        Me.btnminus.Name = "btnminus"
        Me.btnminus.Size = New System.Drawing.Size(33, 46)
        Me.btnminus.TabIndex = 2
        Me.btnminus.Text = "-"
        Me.btnminus.UseVisualStyleBackColor = True
        '
        'tbar
        '
        Me.tbar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tbar.Location = New System.Drawing.Point(42, 5)
        Me.tbar.Maximum = 20
        Me.tbar.Minimum = 1
        Me.tbar.Name = "tbar"
        Me.tbar.Size = New System.Drawing.Size(571, 45)
        Me.tbar.TabIndex = 0
        Me.tbar.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.tbar.Value = 1
        '
        'cbPages
        '
        Me.cbPages.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbPages.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbPages.BackColor = System.Drawing.Color.White
        Me.cbPages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPages.FormattingEnabled = True
        Me.cbPages.Location = New System.Drawing.Point(127, 3)
        Me.cbPages.Name = "cbPages"
        Me.cbPages.Size = New System.Drawing.Size(107, 21)
        Me.cbPages.TabIndex = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbHelp, Me.tsbClose})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.ToolStrip1.Size = New System.Drawing.Size(661, 44)
        Me.ToolStrip1.TabIndex = 9
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbHelp
        '
        Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Size = New System.Drawing.Size(36, 36)
        Me.tsbHelp.Text = "Help"
        '
        'tsbClose
        '
        Me.tsbClose.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbClose.Image = CType(resources.GetObject("tsbClose.Image"), System.Drawing.Image)
        Me.tsbClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(72, 36)
        Me.tsbClose.Text = "Close"
        '
        'InsertGoTo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(661, 421)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "InsertGoTo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Insert Page Jump"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.tbar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents gdV As GdPicture14.GdViewer
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents btnColour As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents cbFont As ComboBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents btnPlus As Button
    Friend WithEvents btnminus As Button
    Friend WithEvents tbar As TrackBar
    Friend WithEvents cbPages As ComboBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents tsbHelp As ToolStripButton
    Friend WithEvents tsbClose As ToolStripButton
End Class
