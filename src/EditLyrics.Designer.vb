<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditLyrics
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditLyrics))
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.tsOpen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbChords = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrFont = New System.Windows.Forms.ToolStripButton()
        Me.tbrBold = New System.Windows.Forms.ToolStripButton()
        Me.tbrItalic = New System.Windows.Forms.ToolStripButton()
        Me.tbrUnderline = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rtbLyrics = New MibeVel.RichTextBoxPrintCtrl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.csmItalics = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmFindReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmSelAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.ToolStrip3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip3
        '
        Me.ToolStrip3.AllowMerge = False
        Me.ToolStrip3.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsOpen, Me.ToolStripSeparator18, Me.tsbChords, Me.ToolStripSeparator8, Me.tbrFont, Me.tbrBold, Me.tbrItalic, Me.tbrUnderline})
        resources.ApplyResources(Me.ToolStrip3, "ToolStrip3")
        Me.ToolStrip3.Name = "ToolStrip3"
        '
        'tsOpen
        '
        resources.ApplyResources(Me.tsOpen, "tsOpen")
        Me.tsOpen.Name = "tsOpen"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        resources.ApplyResources(Me.ToolStripSeparator18, "ToolStripSeparator18")
        '
        'tsbChords
        '
        Me.tsbChords.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbChords, "tsbChords")
        Me.tsbChords.Name = "tsbChords"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'tbrFont
        '
        Me.tbrFont.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tbrFont, "tbrFont")
        Me.tbrFont.Name = "tbrFont"
        '
        'tbrBold
        '
        Me.tbrBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tbrBold, "tbrBold")
        Me.tbrBold.Name = "tbrBold"
        '
        'tbrItalic
        '
        Me.tbrItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tbrItalic, "tbrItalic")
        Me.tbrItalic.Name = "tbrItalic"
        '
        'tbrUnderline
        '
        Me.tbrUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tbrUnderline, "tbrUnderline")
        Me.tbrUnderline.Name = "tbrUnderline"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rtbLyrics)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'rtbLyrics
        '
        Me.rtbLyrics.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbLyrics.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.rtbLyrics, "rtbLyrics")
        Me.rtbLyrics.Name = "rtbLyrics"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmUndo, Me.cmRedo, Me.ToolStripSeparator4, Me.csmItalics, Me.ToolStripSeparator22, Me.cmFind, Me.cmFindReplace, Me.ToolStripSeparator5, Me.cmSelAll, Me.ToolStripSeparator7, Me.cmCopy, Me.cmCut, Me.cmPaste})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'cmUndo
        '
        resources.ApplyResources(Me.cmUndo, "cmUndo")
        Me.cmUndo.Name = "cmUndo"
        '
        'cmRedo
        '
        resources.ApplyResources(Me.cmRedo, "cmRedo")
        Me.cmRedo.Name = "cmRedo"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'csmItalics
        '
        resources.ApplyResources(Me.csmItalics, "csmItalics")
        Me.csmItalics.Name = "csmItalics"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        resources.ApplyResources(Me.ToolStripSeparator22, "ToolStripSeparator22")
        '
        'cmFind
        '
        resources.ApplyResources(Me.cmFind, "cmFind")
        Me.cmFind.Name = "cmFind"
        '
        'cmFindReplace
        '
        resources.ApplyResources(Me.cmFindReplace, "cmFindReplace")
        Me.cmFindReplace.Name = "cmFindReplace"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'cmSelAll
        '
        Me.cmSelAll.Name = "cmSelAll"
        resources.ApplyResources(Me.cmSelAll, "cmSelAll")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'cmCopy
        '
        resources.ApplyResources(Me.cmCopy, "cmCopy")
        Me.cmCopy.Name = "cmCopy"
        '
        'cmCut
        '
        resources.ApplyResources(Me.cmCut, "cmCut")
        Me.cmCut.Name = "cmCut"
        '
        'cmPaste
        '
        resources.ApplyResources(Me.cmPaste, "cmPaste")
        Me.cmPaste.Name = "cmPaste"
        '
        'EditLyrics
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Name = "EditLyrics"
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbChords As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrFont As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrBold As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrItalic As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrUnderline As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rtbLyrics As MibeVel.RichTextBoxPrintCtrl
    Friend WithEvents tsOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents csmItalics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmFindReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmSelAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
End Class
