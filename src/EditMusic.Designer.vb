<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditMusic
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditMusic))
        Me.scPages = New System.Windows.Forms.SplitContainer()
        Me.ThumbnailEx1 = New GdPicture14.ThumbnailEx()
        Me.PnlDisplayImg = New System.Windows.Forms.Panel()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbAddPage = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeletePage = New System.Windows.Forms.ToolStripButton()
        Me.tsbDuplicatePage = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbMovePage = New System.Windows.Forms.ToolStripButton()
        Me.tsbPreview = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbappsmusic = New System.Windows.Forms.ComboBox()
        Me.AutoLabel1 = New Syncfusion.Windows.Forms.Tools.AutoLabel()
        Me.popupMove = New Syncfusion.Windows.Forms.PopupControlContainer()
        Me.tlpMovePage = New System.Windows.Forms.TableLayoutPanel()
        Me.lblMovePage = New System.Windows.Forms.Label()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnAfter = New System.Windows.Forms.Button()
        Me.btnBefore = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.cbAfter = New System.Windows.Forms.ComboBox()
        Me.cbBefore = New System.Windows.Forms.ComboBox()
        Me.btnCloseMove = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        CType(Me.scPages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scPages.Panel1.SuspendLayout()
        Me.scPages.Panel2.SuspendLayout()
        Me.scPages.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.popupMove.SuspendLayout()
        Me.tlpMovePage.SuspendLayout()
        Me.SuspendLayout()
        '
        'scPages
        '
        Me.scPages.BackColor = System.Drawing.Color.Transparent
        Me.scPages.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.scPages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scPages.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.scPages.Location = New System.Drawing.Point(0, 88)
        Me.scPages.Name = "scPages"
        '
        'scPages.Panel1
        '
        Me.scPages.Panel1.Controls.Add(Me.ThumbnailEx1)
        '
        'scPages.Panel2
        '
        Me.scPages.Panel2.Controls.Add(Me.PnlDisplayImg)
        Me.scPages.Size = New System.Drawing.Size(584, 412)
        Me.scPages.SplitterDistance = 286
        Me.scPages.SplitterWidth = 20
        Me.scPages.TabIndex = 18
        '
        'ThumbnailEx1
        '
        Me.ThumbnailEx1.AllowDrop = True
        Me.ThumbnailEx1.AllowDropFiles = False
        Me.ThumbnailEx1.AllowMoveItems = True
        Me.ThumbnailEx1.AutoScroll = True
        Me.ThumbnailEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ThumbnailEx1.CheckBoxes = False
        Me.ThumbnailEx1.CheckBoxesMarginLeft = 0
        Me.ThumbnailEx1.CheckBoxesMarginTop = 0
        Me.ThumbnailEx1.DisplayAnnotations = True
        Me.ThumbnailEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThumbnailEx1.HorizontalTextAlignment = CType(1, GdPicture14.TextAlignment)
        Me.ThumbnailEx1.HotTracking = False
        Me.ThumbnailEx1.Location = New System.Drawing.Point(0, 0)
        Me.ThumbnailEx1.LockGdViewerEvents = False
        Me.ThumbnailEx1.MultiSelect = False
        Me.ThumbnailEx1.Name = "ThumbnailEx1"
        Me.ThumbnailEx1.OwnDrop = False
        Me.ThumbnailEx1.PauseThumbsLoading = False
        Me.ThumbnailEx1.PdfIncreaseTextContrast = False
        Me.ThumbnailEx1.PreloadAllItems = True
        Me.ThumbnailEx1.RotateExif = True
        Me.ThumbnailEx1.SelectedThumbnailBackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ThumbnailEx1.ShowText = False
        Me.ThumbnailEx1.Size = New System.Drawing.Size(284, 410)
        Me.ThumbnailEx1.TabIndex = 1
        Me.ThumbnailEx1.TextMarginLeft = 0
        Me.ThumbnailEx1.TextMarginTop = 0
        Me.ThumbnailEx1.ThumbnailAlignment = CType(2, GdPicture14.ThumbnailAlignment)
        Me.ThumbnailEx1.ThumbnailBackColor = System.Drawing.Color.Gray
        Me.ThumbnailEx1.ThumbnailBorder = True
        Me.ThumbnailEx1.ThumbnailForeColor = System.Drawing.Color.Black
        Me.ThumbnailEx1.ThumbnailSize = New System.Drawing.Size(64, 64)
        Me.ThumbnailEx1.ThumbnailSpacing = New System.Drawing.Size(0, 0)
        Me.ThumbnailEx1.VerticalTextAlignment = CType(1, GdPicture14.TextAlignment)
        '
        'PnlDisplayImg
        '
        Me.PnlDisplayImg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlDisplayImg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlDisplayImg.Location = New System.Drawing.Point(0, 0)
        Me.PnlDisplayImg.Margin = New System.Windows.Forms.Padding(0)
        Me.PnlDisplayImg.Name = "PnlDisplayImg"
        Me.PnlDisplayImg.Size = New System.Drawing.Size(276, 410)
        Me.PnlDisplayImg.TabIndex = 76
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddPage, Me.tsbDeletePage, Me.tsbDuplicatePage, Me.tsbEdit, Me.tsbMovePage, Me.tsbPreview})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(584, 25)
        Me.tsMain.Stretch = True
        Me.tsMain.TabIndex = 17
        Me.tsMain.Text = "ToolStrip2"
        '
        'tsbAddPage
        '
        Me.tsbAddPage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbAddPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddPage.Name = "tsbAddPage"
        Me.tsbAddPage.Size = New System.Drawing.Size(33, 22)
        Me.tsbAddPage.Text = "Add"
        '
        'tsbDeletePage
        '
        Me.tsbDeletePage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDeletePage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeletePage.Name = "tsbDeletePage"
        Me.tsbDeletePage.Size = New System.Drawing.Size(44, 22)
        Me.tsbDeletePage.Text = "Delete"
        Me.tsbDeletePage.ToolTipText = "Delete this page"
        '
        'tsbDuplicatePage
        '
        Me.tsbDuplicatePage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbDuplicatePage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDuplicatePage.Name = "tsbDuplicatePage"
        Me.tsbDuplicatePage.Size = New System.Drawing.Size(61, 22)
        Me.tsbDuplicatePage.Text = "Duplicate"
        Me.tsbDuplicatePage.ToolTipText = "Duplicate this page and add to the end"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(31, 22)
        Me.tsbEdit.Text = "Edit"
        '
        'tsbMovePage
        '
        Me.tsbMovePage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbMovePage.Image = CType(resources.GetObject("tsbMovePage.Image"), System.Drawing.Image)
        Me.tsbMovePage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMovePage.Name = "tsbMovePage"
        Me.tsbMovePage.Size = New System.Drawing.Size(41, 22)
        Me.tsbMovePage.Text = "Move"
        Me.tsbMovePage.ToolTipText = "Move page"
        '
        'tsbPreview
        '
        Me.tsbPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPreview.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.tsbPreview.Name = "tsbPreview"
        Me.tsbPreview.Size = New System.Drawing.Size(52, 22)
        Me.tsbPreview.Text = "Preview"
        Me.tsbPreview.Visible = False
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.cbappsmusic)
        Me.Panel1.Controls.Add(Me.AutoLabel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(584, 63)
        Me.Panel1.TabIndex = 19
        Me.Panel1.Visible = False
        '
        'cbappsmusic
        '
        Me.cbappsmusic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbappsmusic.BackColor = Global.MibeVel.My.MySettings.Default.Backcolour
        Me.cbappsmusic.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", Global.MibeVel.My.MySettings.Default, "Backcolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbappsmusic.DataBindings.Add(New System.Windows.Forms.Binding("ForeColor", Global.MibeVel.My.MySettings.Default, "Forecolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbappsmusic.DataBindings.Add(New System.Windows.Forms.Binding("Font", Global.MibeVel.My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbappsmusic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbappsmusic.Font = Global.MibeVel.My.MySettings.Default.fontctl
        Me.cbappsmusic.ForeColor = Global.MibeVel.My.MySettings.Default.Forecolour
        Me.cbappsmusic.FormattingEnabled = True
        Me.cbappsmusic.Location = New System.Drawing.Point(307, 0)
        Me.cbappsmusic.Margin = New System.Windows.Forms.Padding(0)
        Me.cbappsmusic.Name = "cbappsmusic"
        Me.cbappsmusic.Size = New System.Drawing.Size(276, 63)
        Me.cbappsmusic.TabIndex = 43
        '
        'AutoLabel1
        '
        Me.AutoLabel1.BackColor = System.Drawing.Color.Transparent
        Me.AutoLabel1.DX = -97
        Me.AutoLabel1.DY = 25
        Me.AutoLabel1.LabeledControl = Me.cbappsmusic
        Me.AutoLabel1.Location = New System.Drawing.Point(210, 25)
        Me.AutoLabel1.Name = "AutoLabel1"
        Me.AutoLabel1.Size = New System.Drawing.Size(93, 13)
        Me.AutoLabel1.TabIndex = 42
        Me.AutoLabel1.Text = "Pages per screen:"
        '
        'popupMove
        '
        Me.popupMove.AutoSize = True
        Me.popupMove.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.popupMove.Controls.Add(Me.tlpMovePage)
        Me.popupMove.Location = New System.Drawing.Point(0, 50)
        Me.popupMove.Name = "popupMove"
        Me.popupMove.Size = New System.Drawing.Size(452, 282)
        Me.popupMove.TabIndex = 2
        Me.popupMove.Visible = False
        '
        'tlpMovePage
        '
        Me.tlpMovePage.AutoSize = True
        Me.tlpMovePage.ColumnCount = 2
        Me.tlpMovePage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMovePage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMovePage.Controls.Add(Me.lblMovePage, 0, 0)
        Me.tlpMovePage.Controls.Add(Me.btnUp, 0, 2)
        Me.tlpMovePage.Controls.Add(Me.btnDown, 0, 3)
        Me.tlpMovePage.Controls.Add(Me.btnAfter, 0, 4)
        Me.tlpMovePage.Controls.Add(Me.btnBefore, 0, 5)
        Me.tlpMovePage.Controls.Add(Me.btnEnd, 0, 6)
        Me.tlpMovePage.Controls.Add(Me.cbAfter, 1, 4)
        Me.tlpMovePage.Controls.Add(Me.cbBefore, 1, 5)
        Me.tlpMovePage.Controls.Add(Me.btnCloseMove, 0, 7)
        Me.tlpMovePage.Controls.Add(Me.btnStart, 0, 1)
        Me.tlpMovePage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMovePage.Location = New System.Drawing.Point(0, 0)
        Me.tlpMovePage.Name = "tlpMovePage"
        Me.tlpMovePage.RowCount = 8
        Me.tlpMovePage.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMovePage.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMovePage.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMovePage.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMovePage.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMovePage.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMovePage.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMovePage.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMovePage.Size = New System.Drawing.Size(450, 280)
        Me.tlpMovePage.TabIndex = 0
        '
        'lblMovePage
        '
        Me.lblMovePage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMovePage.AutoSize = True
        Me.tlpMovePage.SetColumnSpan(Me.lblMovePage, 2)
        Me.lblMovePage.Location = New System.Drawing.Point(3, 0)
        Me.lblMovePage.Name = "lblMovePage"
        Me.lblMovePage.Size = New System.Drawing.Size(444, 13)
        Me.lblMovePage.TabIndex = 0
        Me.lblMovePage.Text = "Move page"
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.AutoSize = True
        Me.btnUp.Location = New System.Drawing.Point(3, 55)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(218, 32)
        Me.btnUp.TabIndex = 1
        Me.btnUp.Text = "Move up"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.AutoSize = True
        Me.btnDown.Location = New System.Drawing.Point(3, 93)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(218, 34)
        Me.btnDown.TabIndex = 2
        Me.btnDown.Text = "Move down"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnAfter
        '
        Me.btnAfter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAfter.AutoSize = True
        Me.btnAfter.Location = New System.Drawing.Point(3, 133)
        Me.btnAfter.Name = "btnAfter"
        Me.btnAfter.Size = New System.Drawing.Size(218, 35)
        Me.btnAfter.TabIndex = 3
        Me.btnAfter.Text = "Move to after page:"
        Me.btnAfter.UseVisualStyleBackColor = True
        '
        'btnBefore
        '
        Me.btnBefore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBefore.AutoSize = True
        Me.btnBefore.Location = New System.Drawing.Point(3, 174)
        Me.btnBefore.Name = "btnBefore"
        Me.btnBefore.Size = New System.Drawing.Size(218, 34)
        Me.btnBefore.TabIndex = 4
        Me.btnBefore.Text = "Move to before page:"
        Me.btnBefore.UseVisualStyleBackColor = True
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.AutoSize = True
        Me.btnEnd.Location = New System.Drawing.Point(3, 214)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(218, 33)
        Me.btnEnd.TabIndex = 5
        Me.btnEnd.Text = "Move to end"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'cbAfter
        '
        Me.cbAfter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAfter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAfter.FormattingEnabled = True
        Me.cbAfter.Location = New System.Drawing.Point(227, 133)
        Me.cbAfter.Name = "cbAfter"
        Me.cbAfter.Size = New System.Drawing.Size(220, 28)
        Me.cbAfter.TabIndex = 6
        '
        'cbBefore
        '
        Me.cbBefore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbBefore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBefore.FormattingEnabled = True
        Me.cbBefore.Location = New System.Drawing.Point(227, 174)
        Me.cbBefore.Name = "cbBefore"
        Me.cbBefore.Size = New System.Drawing.Size(220, 21)
        Me.cbBefore.TabIndex = 7
        '
        'btnCloseMove
        '
        Me.btnCloseMove.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCloseMove.AutoSize = True
        Me.tlpMovePage.SetColumnSpan(Me.btnCloseMove, 2)
        Me.btnCloseMove.Location = New System.Drawing.Point(3, 253)
        Me.btnCloseMove.Name = "btnCloseMove"
        Me.btnCloseMove.Size = New System.Drawing.Size(444, 24)
        Me.btnCloseMove.TabIndex = 8
        Me.btnCloseMove.Text = "Close"
        Me.btnCloseMove.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStart.AutoSize = True
        Me.btnStart.Location = New System.Drawing.Point(3, 16)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(218, 33)
        Me.btnStart.TabIndex = 9
        Me.btnStart.Text = "Move to start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'EditMusic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.popupMove)
        Me.Controls.Add(Me.scPages)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tsMain)
        Me.Name = "EditMusic"
        Me.Size = New System.Drawing.Size(584, 500)
        Me.scPages.Panel1.ResumeLayout(False)
        Me.scPages.Panel2.ResumeLayout(False)
        CType(Me.scPages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scPages.ResumeLayout(False)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.popupMove.ResumeLayout(False)
        Me.popupMove.PerformLayout()
        Me.tlpMovePage.ResumeLayout(False)
        Me.tlpMovePage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbDeletePage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDuplicatePage As System.Windows.Forms.ToolStripButton
    Friend WithEvents scPages As System.Windows.Forms.SplitContainer
    Friend WithEvents tsbAddPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ThumbnailEx1 As GdPicture14.ThumbnailEx
    Friend WithEvents PnlDisplayImg As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents AutoLabel1 As Syncfusion.Windows.Forms.Tools.AutoLabel
    Friend WithEvents cbappsmusic As System.Windows.Forms.ComboBox
    Friend WithEvents tsbPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMovePage As System.Windows.Forms.ToolStripButton
    Friend WithEvents popupMove As Syncfusion.Windows.Forms.PopupControlContainer
    Friend WithEvents tlpMovePage As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblMovePage As System.Windows.Forms.Label
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnAfter As System.Windows.Forms.Button
    Friend WithEvents btnBefore As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents cbAfter As System.Windows.Forms.ComboBox
    Friend WithEvents cbBefore As System.Windows.Forms.ComboBox
    Friend WithEvents btnCloseMove As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
End Class
