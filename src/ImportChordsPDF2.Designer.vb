<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportChordsPDF2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportChordsPDF2))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PnlDisplay = New System.Windows.Forms.SplitContainer()
        Me.BookmarksTree1 = New GdPicture14.BookmarksTree()
        Me.pccOCR = New Syncfusion.Windows.Forms.PopupControlContainer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rtbText = New System.Windows.Forms.RichTextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnExtract = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnOCR = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrev = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FlowLayout1 = New Syncfusion.Windows.Forms.Tools.FlowLayout(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PnlDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlDisplay.Panel1.SuspendLayout()
        Me.PnlDisplay.SuspendLayout()
        Me.pccOCR.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.FlowLayout1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.PnlDisplay)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pccOCR)
        Me.SplitContainer1.Panel2.Controls.Add(Me.rtbText)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(784, 533)
        Me.SplitContainer1.SplitterDistance = 501
        Me.SplitContainer1.SplitterWidth = 20
        Me.SplitContainer1.TabIndex = 13
        '
        'PnlDisplay
        '
        Me.PnlDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlDisplay.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.PnlDisplay.Location = New System.Drawing.Point(0, 0)
        Me.PnlDisplay.Name = "PnlDisplay"
        '
        'PnlDisplay.Panel1
        '
        Me.PnlDisplay.Panel1.Controls.Add(Me.BookmarksTree1)
        Me.PnlDisplay.Size = New System.Drawing.Size(501, 533)
        Me.PnlDisplay.SplitterDistance = 232
        Me.PnlDisplay.SplitterWidth = 10
        Me.PnlDisplay.TabIndex = 0
        '
        'BookmarksTree1
        '
        Me.BookmarksTree1.BackColor = System.Drawing.SystemColors.Control
        Me.BookmarksTree1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BookmarksTree1.DisableZoomDestination = False
        Me.BookmarksTree1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BookmarksTree1.FontName = "Helvetica"
        Me.BookmarksTree1.FontSize = 9!
        Me.BookmarksTree1.GdViewer = Nothing
        Me.BookmarksTree1.ItemHeight = 20
        Me.BookmarksTree1.Location = New System.Drawing.Point(0, 0)
        Me.BookmarksTree1.Margin = New System.Windows.Forms.Padding(0)
        Me.BookmarksTree1.Name = "BookmarksTree1"
        Me.BookmarksTree1.Size = New System.Drawing.Size(232, 533)
        Me.BookmarksTree1.TabIndex = 12
        '
        'pccOCR
        '
        Me.pccOCR.AutoSize = True
        Me.pccOCR.BackColor = System.Drawing.SystemColors.Control
        Me.pccOCR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pccOCR.Controls.Add(Me.Label1)
        Me.pccOCR.Location = New System.Drawing.Point(17, 54)
        Me.pccOCR.Name = "pccOCR"
        Me.pccOCR.ParentControl = Me.rtbText
        Me.pccOCR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pccOCR.Size = New System.Drawing.Size(218, 88)
        Me.pccOCR.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(216, 86)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "OCR in progress .."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rtbText
        '
        Me.rtbText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbText.Location = New System.Drawing.Point(0, 51)
        Me.rtbText.Name = "rtbText"
        Me.rtbText.Size = New System.Drawing.Size(263, 482)
        Me.rtbText.TabIndex = 0
        Me.rtbText.Text = ""
        Me.rtbText.WordWrap = False
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Controls.Add(Me.btnExtract)
        Me.Panel2.Controls.Add(Me.btnClear)
        Me.Panel2.Controls.Add(Me.btnOCR)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(263, 51)
        Me.Panel2.TabIndex = 3
        '
        'btnExtract
        '
        Me.btnExtract.AutoSize = True
        Me.btnExtract.Location = New System.Drawing.Point(0, 0)
        Me.btnExtract.Name = "btnExtract"
        Me.btnExtract.Size = New System.Drawing.Size(101, 48)
        Me.btnExtract.TabIndex = 1
        Me.btnExtract.Text = "Extract" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Text"
        Me.ToolTip1.SetToolTip(Me.btnExtract, "Extract the text from the current page" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or from within the rectangle if drawn")
        Me.btnExtract.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.AutoSize = True
        Me.btnClear.Location = New System.Drawing.Point(106, 0)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(84, 48)
        Me.btnClear.TabIndex = 2
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnOCR
        '
        Me.btnOCR.BackgroundImage = CType(resources.GetObject("btnOCR.BackgroundImage"), System.Drawing.Image)
        Me.btnOCR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnOCR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOCR.Location = New System.Drawing.Point(195, 0)
        Me.btnOCR.Name = "btnOCR"
        Me.btnOCR.Size = New System.Drawing.Size(48, 48)
        Me.btnOCR.TabIndex = 3
        Me.btnOCR.UseVisualStyleBackColor = True
        Me.btnOCR.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(120, 120)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolStripButton, Me.tsbCancel, Me.ToolStripSeparator2, Me.tsbFirst, Me.tsbPrev, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator3, Me.ToolStripLabel1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStrip1.Size = New System.Drawing.Size(784, 25)
        Me.ToolStrip1.TabIndex = 16
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.Enabled = False
        Me.SaveToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripButton.Margin = New System.Windows.Forms.Padding(0, 1, 2, 2)
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(167, 22)
        Me.SaveToolStripButton.Text = "Return extracted text to editor"
        Me.SaveToolStripButton.ToolTipText = "Save the text displayed in the textbox"
        '
        'tsbCancel
        '
        Me.tsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCancel.Margin = New System.Windows.Forms.Padding(20, 1, 2, 2)
        Me.tsbCancel.Name = "tsbCancel"
        Me.tsbCancel.Size = New System.Drawing.Size(47, 22)
        Me.tsbCancel.Text = "Cancel"
        Me.tsbCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbCancel.ToolTipText = "Cancel"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(40, 0, 0, 0)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbFirst
        '
        Me.tsbFirst.AutoSize = False
        Me.tsbFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirst.Image = CType(resources.GetObject("tsbFirst.Image"), System.Drawing.Image)
        Me.tsbFirst.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirst.Margin = New System.Windows.Forms.Padding(40, 1, 0, 2)
        Me.tsbFirst.Name = "tsbFirst"
        Me.tsbFirst.Size = New System.Drawing.Size(36, 36)
        Me.tsbFirst.Text = "First Page"
        Me.tsbFirst.Visible = False
        '
        'tsbPrev
        '
        Me.tsbPrev.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPrev.Image = CType(resources.GetObject("tsbPrev.Image"), System.Drawing.Image)
        Me.tsbPrev.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrev.Name = "tsbPrev"
        Me.tsbPrev.Size = New System.Drawing.Size(85, 22)
        Me.tsbPrev.Text = "Previous Page"
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbNext.Image = CType(resources.GetObject("tsbNext.Image"), System.Drawing.Image)
        Me.tsbNext.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Size = New System.Drawing.Size(64, 22)
        Me.tsbNext.Text = "Next Page"
        '
        'tsbLast
        '
        Me.tsbLast.AutoSize = False
        Me.tsbLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLast.Image = CType(resources.GetObject("tsbLast.Image"), System.Drawing.Image)
        Me.tsbLast.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Size = New System.Drawing.Size(36, 36)
        Me.tsbLast.Text = "Last Page"
        Me.tsbLast.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Margin = New System.Windows.Forms.Padding(40, 0, 0, 0)
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(133, 22)
        Me.ToolStripLabel1.Text = "Draw rectangle to select"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SplitContainer1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(784, 533)
        Me.Panel1.TabIndex = 17
        '
        'FlowLayout1
        '
        Me.FlowLayout1.Alignment = Syncfusion.Windows.Forms.Tools.FlowAlignment.Center
        Me.FlowLayout1.ContainerControl = Me.Panel2
        '
        'ImportChordsPDF2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 558)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "ImportChordsPDF2"
        Me.Text = "Import chords/lyrics from pdf"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.PnlDisplay.Panel1.ResumeLayout(False)
        CType(Me.PnlDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlDisplay.ResumeLayout(False)
        Me.pccOCR.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.FlowLayout1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrev As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents BookmarksTree1 As GdPicture14.BookmarksTree
    Friend WithEvents rtbText As System.Windows.Forms.RichTextBox
    Friend WithEvents btnExtract As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PnlDisplay As System.Windows.Forms.SplitContainer
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnOCR As System.Windows.Forms.Button
    Friend WithEvents FlowLayout1 As Syncfusion.Windows.Forms.Tools.FlowLayout
    Friend WithEvents pccOCR As Syncfusion.Windows.Forms.PopupControlContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
End Class
