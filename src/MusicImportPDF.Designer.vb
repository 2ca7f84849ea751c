<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MusicImportPDF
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MusicImportPDF))
        Me.PnlDisplay = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.lvPage = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbImages = New System.Windows.Forms.ListBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.tsSel = New System.Windows.Forms.ToolStrip()
        Me.tsbSelAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbClearAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbSelCurrent = New System.Windows.Forms.ToolStripButton()
        Me.tsbBookmarks = New System.Windows.Forms.ToolStripButton()
        Me.BookmarksTree1 = New GdPicture14.BookmarksTree()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tsmain = New System.Windows.Forms.ToolStrip()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrev = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tsDPI = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbPreview = New System.Windows.Forms.ToolStripButton()
        Me.PopUpBookmarks = New Syncfusion.Windows.Forms.PopupControlContainer()
        CType(Me.PnlDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlDisplay.Panel1.SuspendLayout()
        Me.PnlDisplay.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.tsSel.SuspendLayout()
        Me.tsmain.SuspendLayout()
        Me.PopUpBookmarks.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlDisplay
        '
        resources.ApplyResources(Me.PnlDisplay, "PnlDisplay")
        Me.PnlDisplay.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.PnlDisplay.Name = "PnlDisplay"
        '
        'PnlDisplay.Panel1
        '
        Me.PnlDisplay.Panel1.Controls.Add(Me.SplitContainer2)
        Me.PnlDisplay.Panel1.Controls.Add(Me.tsSel)
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.lvPage)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.lbImages)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnSave)
        '
        'lvPage
        '
        Me.lvPage.CheckBoxes = True
        Me.lvPage.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        resources.ApplyResources(Me.lvPage, "lvPage")
        Me.lvPage.HideSelection = False
        Me.lvPage.Name = "lvPage"
        Me.lvPage.StateImageList = Me.ImageList1
        Me.lvPage.TileSize = New System.Drawing.Size(30, 30)
        Me.lvPage.UseCompatibleStateImageBehavior = False
        Me.lvPage.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'lbImages
        '
        resources.ApplyResources(Me.lbImages, "lbImages")
        Me.lbImages.FormattingEnabled = True
        Me.lbImages.Name = "lbImages"
        Me.lbImages.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lbImages.TabStop = False
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'tsSel
        '
        Me.tsSel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSelAll, Me.tsbClearAll, Me.tsbSelCurrent, Me.tsbBookmarks})
        Me.tsSel.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        resources.ApplyResources(Me.tsSel, "tsSel")
        Me.tsSel.Name = "tsSel"
        '
        'tsbSelAll
        '
        Me.tsbSelAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbSelAll, "tsbSelAll")
        Me.tsbSelAll.Name = "tsbSelAll"
        '
        'tsbClearAll
        '
        Me.tsbClearAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbClearAll, "tsbClearAll")
        Me.tsbClearAll.Name = "tsbClearAll"
        '
        'tsbSelCurrent
        '
        Me.tsbSelCurrent.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbSelCurrent, "tsbSelCurrent")
        Me.tsbSelCurrent.Name = "tsbSelCurrent"
        '
        'tsbBookmarks
        '
        Me.tsbBookmarks.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbBookmarks, "tsbBookmarks")
        Me.tsbBookmarks.Name = "tsbBookmarks"
        '
        'BookmarksTree1
        '
        Me.BookmarksTree1.BackColor = System.Drawing.SystemColors.Control
        Me.BookmarksTree1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BookmarksTree1.DisableZoomDestination = False
        resources.ApplyResources(Me.BookmarksTree1, "BookmarksTree1")
        Me.BookmarksTree1.FontName = "Helvetica"
        Me.BookmarksTree1.FontSize = 9.0!
        Me.BookmarksTree1.GdViewer = Nothing
        Me.BookmarksTree1.ItemHeight = 20
        Me.BookmarksTree1.Name = "BookmarksTree1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "1428400168_unchecked_checkbox.png")
        Me.ImageList1.Images.SetKeyName(1, "1428400148_checked_checkbox.png")
        '
        'tsmain
        '
        Me.tsmain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbCancel, Me.tsbSave, Me.tsbPrev, Me.tsbNext, Me.ToolStripLabel1, Me.tsDPI, Me.tsbPreview})
        Me.tsmain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.tsmain, "tsmain")
        Me.tsmain.Name = "tsmain"
        '
        'tsbCancel
        '
        Me.tsbCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbCancel, "tsbCancel")
        Me.tsbCancel.Margin = New System.Windows.Forms.Padding(0, 1, 2, 2)
        Me.tsbCancel.Name = "tsbCancel"
        '
        'tsbSave
        '
        Me.tsbSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbSave, "tsbSave")
        Me.tsbSave.Margin = New System.Windows.Forms.Padding(0, 1, 2, 2)
        Me.tsbSave.Name = "tsbSave"
        '
        'tsbPrev
        '
        Me.tsbPrev.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbPrev, "tsbPrev")
        Me.tsbPrev.Name = "tsbPrev"
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbNext, "tsbNext")
        Me.tsbNext.Name = "tsbNext"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        '
        'tsDPI
        '
        Me.tsDPI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsDPI.Items.AddRange(New Object() {resources.GetString("tsDPI.Items"), resources.GetString("tsDPI.Items1"), resources.GetString("tsDPI.Items2")})
        Me.tsDPI.Name = "tsDPI"
        resources.ApplyResources(Me.tsDPI, "tsDPI")
        '
        'tsbPreview
        '
        Me.tsbPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbPreview, "tsbPreview")
        Me.tsbPreview.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.tsbPreview.Name = "tsbPreview"
        '
        'PopUpBookmarks
        '
        Me.PopUpBookmarks.Controls.Add(Me.BookmarksTree1)
        resources.ApplyResources(Me.PopUpBookmarks, "PopUpBookmarks")
        Me.PopUpBookmarks.Name = "PopUpBookmarks"
        '
        'MusicImportPDF
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PopUpBookmarks)
        Me.Controls.Add(Me.PnlDisplay)
        Me.Controls.Add(Me.tsmain)
        Me.KeyPreview = True
        Me.Name = "MusicImportPDF"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PnlDisplay.Panel1.ResumeLayout(False)
        Me.PnlDisplay.Panel1.PerformLayout()
        CType(Me.PnlDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlDisplay.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.tsSel.ResumeLayout(False)
        Me.tsSel.PerformLayout()
        Me.tsmain.ResumeLayout(False)
        Me.tsmain.PerformLayout()
        Me.PopUpBookmarks.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents PnlDisplay As SplitContainer
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents tsmain As ToolStrip
    Friend WithEvents tsbCancel As ToolStripButton
    Friend WithEvents tsbPrev As ToolStripButton
    Friend WithEvents tsbNext As ToolStripButton
    Friend WithEvents BookmarksTree1 As GdPicture14.BookmarksTree
    Friend WithEvents tsbPreview As ToolStripButton
    Friend WithEvents lvPage As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents lbImages As ListBox
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents btnSave As Button
    Friend WithEvents tsbSave As ToolStripButton
    Friend WithEvents tsSel As ToolStrip
    Friend WithEvents PopUpBookmarks As Syncfusion.Windows.Forms.PopupControlContainer
    Friend WithEvents tsbSelAll As ToolStripButton
    Friend WithEvents tsbClearAll As ToolStripButton
    Friend WithEvents tsbSelCurrent As ToolStripButton
    Friend WithEvents tsbBookmarks As ToolStripButton
    Friend WithEvents tsDPI As ToolStripComboBox
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
End Class
