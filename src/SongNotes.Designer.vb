<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SongNotes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SongNotes))
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.rtbNotes = New MibeVel.RichTextBoxPrintCtrl()
        Me.tsMenu = New System.Windows.Forms.ToolStrip()
        Me.tsEditNotes = New System.Windows.Forms.ToolStripButton()
        Me.tsSave = New System.Windows.Forms.ToolStripButton()
        Me.tsHide = New System.Windows.Forms.ToolStripButton()
        Me.tsCancelEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblNotes
        '
        resources.ApplyResources(Me.lblNotes, "lblNotes")
        Me.lblNotes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HelpProvider1.SetHelpKeyword(Me.lblNotes, resources.GetString("lblNotes.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblNotes, CType(resources.GetObject("lblNotes.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblNotes, resources.GetString("lblNotes.HelpString"))
        Me.lblNotes.Name = "lblNotes"
        Me.HelpProvider1.SetShowHelp(Me.lblNotes, CType(resources.GetObject("lblNotes.ShowHelp"), Boolean))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'rtbNotes
        '
        resources.ApplyResources(Me.rtbNotes, "rtbNotes")
        Me.HelpProvider1.SetHelpKeyword(Me.rtbNotes, resources.GetString("rtbNotes.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rtbNotes, CType(resources.GetObject("rtbNotes.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rtbNotes, resources.GetString("rtbNotes.HelpString"))
        Me.rtbNotes.Name = "rtbNotes"
        Me.HelpProvider1.SetShowHelp(Me.rtbNotes, CType(resources.GetObject("rtbNotes.ShowHelp"), Boolean))
        Me.rtbNotes.TabStop = False
        '
        'tsMenu
        '
        resources.ApplyResources(Me.tsMenu, "tsMenu")
        Me.HelpProvider1.SetHelpKeyword(Me.tsMenu, resources.GetString("tsMenu.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tsMenu, CType(resources.GetObject("tsMenu.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tsMenu, resources.GetString("tsMenu.HelpString"))
        Me.tsMenu.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsEditNotes, Me.tsSave, Me.tsHide, Me.tsCancelEdit})
        Me.tsMenu.Name = "tsMenu"
        Me.HelpProvider1.SetShowHelp(Me.tsMenu, CType(resources.GetObject("tsMenu.ShowHelp"), Boolean))
        '
        'tsEditNotes
        '
        resources.ApplyResources(Me.tsEditNotes, "tsEditNotes")
        Me.tsEditNotes.Image = My.Resources.Resources.EditInformation
        Me.tsEditNotes.Name = "tsEditNotes"
        '
        'tsSave
        '
        resources.ApplyResources(Me.tsSave, "tsSave")
        Me.tsSave.Image = My.Resources.Resources.save2_32
        Me.tsSave.Name = "tsSave"
        '
        'tsHide
        '
        resources.ApplyResources(Me.tsHide, "tsHide")
        Me.tsHide.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsHide.BackColor = System.Drawing.Color.LightSteelBlue
        Me.tsHide.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsHide.Name = "tsHide"
        '
        'tsCancelEdit
        '
        resources.ApplyResources(Me.tsCancelEdit, "tsCancelEdit")
        Me.tsCancelEdit.Margin = New System.Windows.Forms.Padding(0, 1, 2, 2)
        Me.tsCancelEdit.Name = "tsCancelEdit"
        '
        'SongNotes
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Controls.Add(Me.tsMenu)
        Me.Controls.Add(Me.rtbNotes)
        Me.Controls.Add(Me.lblNotes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SongNotes"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.tsMenu.ResumeLayout(False)
        Me.tsMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents rtbNotes As MibeVel.RichTextBoxPrintCtrl
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents tsMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents tsEditNotes As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsHide As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCancelEdit As System.Windows.Forms.ToolStripButton
End Class
