<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class InsertMark
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InsertMark))
        Me.scMain = New System.Windows.Forms.SplitContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cbFont = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.flpChords = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.gdV = New GdPicture14.GdViewer()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkPrimary = New System.Windows.Forms.CheckBox()
        Me.btnPlus = New System.Windows.Forms.Button()
        Me.btnminus = New System.Windows.Forms.Button()
        Me.btnColour = New System.Windows.Forms.Button()
        Me.tbar = New System.Windows.Forms.TrackBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.tsbBar = New System.Windows.Forms.ToolStripButton()
        Me.tsMark = New System.Windows.Forms.ToolStripButton()
        Me.tsbCustom = New System.Windows.Forms.ToolStripButton()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scMain.Panel1.SuspendLayout()
        Me.scMain.Panel2.SuspendLayout()
        Me.scMain.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.flpChords.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.tbar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'scMain
        '
        Me.scMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMain.Location = New System.Drawing.Point(130, 0)
        Me.scMain.Name = "scMain"
        Me.scMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scMain.Panel1
        '
        Me.scMain.Panel1.Controls.Add(Me.Panel2)
        Me.scMain.Panel1.Controls.Add(Me.Panel1)
        '
        'scMain.Panel2
        '
        Me.scMain.Panel2.Controls.Add(Me.Panel3)
        Me.scMain.Panel2.Controls.Add(Me.Label3)
        Me.scMain.Panel2.Controls.Add(Me.chkPrimary)
        Me.scMain.Panel2.Controls.Add(Me.btnPlus)
        Me.scMain.Panel2.Controls.Add(Me.btnminus)
        Me.scMain.Panel2.Controls.Add(Me.btnColour)
        Me.scMain.Panel2.Controls.Add(Me.tbar)
        Me.scMain.Size = New System.Drawing.Size(307, 453)
        Me.scMain.SplitterDistance = 288
        Me.scMain.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cbFont)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 255)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(307, 33)
        Me.Panel2.TabIndex = 2
        '
        'cbFont
        '
        Me.cbFont.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.cbFont.FormattingEnabled = True
        Me.cbFont.Location = New System.Drawing.Point(50, 6)
        Me.cbFont.Name = "cbFont"
        Me.cbFont.Size = New System.Drawing.Size(254, 24)
        Me.cbFont.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Font:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.flpChords)
        Me.Panel1.Location = New System.Drawing.Point(0, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(304, 249)
        Me.Panel1.TabIndex = 1
        '
        'flpChords
        '
        Me.flpChords.AutoScroll = True
        Me.flpChords.BackColor = System.Drawing.Color.White
        Me.flpChords.Controls.Add(Me.Label1)
        Me.flpChords.Controls.Add(Me.Label2)
        Me.flpChords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpChords.Location = New System.Drawing.Point(0, 0)
        Me.flpChords.Name = "flpChords"
        Me.flpChords.Size = New System.Drawing.Size(304, 249)
        Me.flpChords.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Rehearsal marks"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label2.Location = New System.Drawing.Point(3, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(294, 112)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.gdV)
        Me.Panel3.Location = New System.Drawing.Point(117, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(110, 110)
        Me.Panel3.TabIndex = 6
        '
        'gdV
        '
        Me.gdV.AllowDropFile = False
        Me.gdV.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gdV.AnimateGIF = False
        Me.gdV.AnnotationDropShadow = False
        Me.gdV.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.gdV.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.gdV.BackColor = System.Drawing.Color.White
        Me.gdV.BackgroundImage = Nothing
        Me.gdV.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.gdV.ContinuousViewMode = True
        Me.gdV.Cursor = System.Windows.Forms.Cursors.Default
        Me.gdV.DisplayQuality = CType(4, GdPicture14.DisplayQuality)
        Me.gdV.DisplayQualityAuto = False
        Me.gdV.DocumentAlignment = CType(2, GdPicture14.ViewerDocumentAlignment)
        Me.gdV.DocumentPosition = CType(2, GdPicture14.ViewerDocumentPosition)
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
        Me.gdV.Location = New System.Drawing.Point(13, 30)
        Me.gdV.LockViewer = False
        Me.gdV.MagnifierHeight = 90
        Me.gdV.MagnifierWidth = 160
        Me.gdV.MagnifierZoomX = 2.0!
        Me.gdV.MagnifierZoomY = 2.0!
        Me.gdV.MouseButtonForMouseMode = CType(1, GdPicture14.MouseButton)
        Me.gdV.MouseMode = CType(0, GdPicture14.ViewerMouseMode)
        Me.gdV.MouseWheelMode = CType(0, GdPicture14.ViewerMouseWheelMode)
        Me.gdV.Name = "gdV"
        Me.gdV.PdfDisplayFormField = True
        Me.gdV.PdfEnableFileLinks = True
        Me.gdV.PdfEnableLinks = True
        Me.gdV.PdfIncreaseTextContrast = False
        Me.gdV.PdfShowDialogForPassword = True
        Me.gdV.PdfShowOpenFileDialogForDecryption = True
        Me.gdV.PdfVerifyDigitalCertificates = False
        Me.gdV.RectBorderColor = System.Drawing.Color.Black
        Me.gdV.RectBorderSize = 1
        Me.gdV.RectIsEditable = True
        Me.gdV.RegionsAreEditable = True
        Me.gdV.ScrollBars = True
        Me.gdV.ScrollLargeChange = CType(50, Short)
        Me.gdV.ScrollSmallChange = CType(1, Short)
        Me.gdV.SilentMode = True
        Me.gdV.Size = New System.Drawing.Size(58, 53)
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
        Me.Label3.Location = New System.Drawing.Point(4, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Colour:"
        '
        'chkPrimary
        '
        Me.chkPrimary.AutoSize = True
        Me.chkPrimary.Checked = True
        Me.chkPrimary.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPrimary.Location = New System.Drawing.Point(7, 80)
        Me.chkPrimary.Name = "chkPrimary"
        Me.chkPrimary.Size = New System.Drawing.Size(86, 30)
        Me.chkPrimary.TabIndex = 4
        Me.chkPrimary.Text = "Primary mark" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for page"
        Me.ToolTip1.SetToolTip(Me.chkPrimary, "If primary, this will be the marker displayed in the page navigator.")
        Me.chkPrimary.UseVisualStyleBackColor = True
        '
        'btnPlus
        '
        Me.btnPlus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold)
        Me.btnPlus.Location = New System.Drawing.Point(274, 114)
        Me.btnPlus.Name = "btnPlus"
        Me.btnPlus.Size = New System.Drawing.Size(33, 46)
        Me.btnPlus.TabIndex = 3
        Me.btnPlus.Text = "+"
        Me.btnPlus.UseVisualStyleBackColor = True
        '
        'btnminus
        '
        Me.btnminus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnminus.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold)
        Me.btnminus.Location = New System.Drawing.Point(1, 114)
        Me.btnminus.Name = "btnminus"
        Me.btnminus.Size = New System.Drawing.Size(33, 46)
        Me.btnminus.TabIndex = 2
        Me.btnminus.Text = "-"
        Me.btnminus.UseVisualStyleBackColor = True
        '
        'btnColour
        '
        Me.btnColour.BackColor = System.Drawing.Color.Black
        Me.btnColour.Location = New System.Drawing.Point(3, 26)
        Me.btnColour.Name = "btnColour"
        Me.btnColour.Size = New System.Drawing.Size(44, 44)
        Me.btnColour.TabIndex = 1
        Me.btnColour.UseVisualStyleBackColor = False
        '
        'tbar
        '
        Me.tbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbar.Location = New System.Drawing.Point(34, 116)
        Me.tbar.Maximum = 20
        Me.tbar.Minimum = 1
        Me.tbar.Name = "tbar"
        Me.tbar.Size = New System.Drawing.Size(240, 45)
        Me.tbar.TabIndex = 0
        Me.tbar.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.tbar.Value = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose, Me.tsbBar, Me.tsMark, Me.tsbCustom})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.ToolStrip1.Size = New System.Drawing.Size(130, 453)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbClose
        '
        Me.tsbClose.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbClose.Image = CType(resources.GetObject("tsbClose.Image"), System.Drawing.Image)
        Me.tsbClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(109, 36)
        Me.tsbClose.Text = "Close"
        '
        'tsbBar
        '
        Me.tsbBar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!)
        Me.tsbBar.Image = CType(resources.GetObject("tsbBar.Image"), System.Drawing.Image)
        Me.tsbBar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBar.Name = "tsbBar"
        Me.tsbBar.Size = New System.Drawing.Size(109, 37)
        Me.tsbBar.Text = "1,2,3.."
        Me.tsbBar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsMark
        '
        Me.tsMark.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsMark.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!)
        Me.tsMark.Image = CType(resources.GetObject("tsMark.Image"), System.Drawing.Image)
        Me.tsMark.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsMark.Name = "tsMark"
        Me.tsMark.Size = New System.Drawing.Size(109, 37)
        Me.tsMark.Text = "A,B,C.."
        Me.tsMark.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsbCustom
        '
        Me.tsbCustom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbCustom.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!)
        Me.tsbCustom.Image = CType(resources.GetObject("tsbCustom.Image"), System.Drawing.Image)
        Me.tsbCustom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCustom.Name = "tsbCustom"
        Me.tsbCustom.Size = New System.Drawing.Size(109, 37)
        Me.tsbCustom.Text = "Custom"
        '
        'InsertMark
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(437, 453)
        Me.Controls.Add(Me.scMain)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InsertMark"
        Me.ShowIcon = False
        Me.Text = "Insert Rehearsal mark"
        Me.scMain.Panel1.ResumeLayout(False)
        Me.scMain.Panel2.ResumeLayout(False)
        Me.scMain.Panel2.PerformLayout()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scMain.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.flpChords.ResumeLayout(False)
        Me.flpChords.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.tbar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents flpChords As FlowLayoutPanel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents scMain As SplitContainer
    Friend WithEvents gdV As GdPicture14.GdViewer
    Friend WithEvents tbar As TrackBar
    Friend WithEvents tsbClose As ToolStripButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnPlus As Button
    Friend WithEvents btnminus As Button
    Friend WithEvents btnColour As Button
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents tsbBar As ToolStripButton
    Friend WithEvents tsMark As ToolStripButton
    Friend WithEvents chkPrimary As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents cbFont As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents tsbCustom As ToolStripButton
End Class
