<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myPreferences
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(myPreferences))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Display")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Chord sheets")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Colours")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Annotations")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tempo")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Page turning")
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Worship music")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Playlist", New System.Windows.Forms.TreeNode() {TreeNode7})
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tvPref = New System.Windows.Forms.TreeView()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbStart = New System.Windows.Forms.ToolStripButton()
        Me.tsbManagement = New System.Windows.Forms.ToolStripButton()
        Me.tslDesc = New System.Windows.Forms.ToolStripLabel()
        Me.tsbReturn = New System.Windows.Forms.ToolStripButton()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = My.MySettings.Default.MainBackcolour
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "MainBackcolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.tvPref)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'tvPref
        '
        Me.tvPref.BackColor = My.MySettings.Default.Backcolour
        Me.tvPref.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tvPref.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "Backcolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tvPref.DataBindings.Add(New System.Windows.Forms.Binding("ForeColor", My.MySettings.Default, "Forecolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tvPref.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.tvPref, "tvPref")
        Me.tvPref.Font = My.MySettings.Default.fontctl
        Me.tvPref.ForeColor = My.MySettings.Default.Forecolour
        Me.tvPref.FullRowSelect = True
        Me.tvPref.HideSelection = False
        Me.tvPref.ItemHeight = 78
        Me.tvPref.Name = "tvPref"
        TreeNode1.Name = "NodeDisplay"
        TreeNode2.Name = "NodeColours"
        TreeNode3.Name = "NodeProgcol"
        TreeNode4.Name = "NodeAnnots"
        TreeNode5.Name = "NodeTempo"
        TreeNode6.Name = "NodePaging"
        TreeNode7.Name = "NodeBible"
        TreeNode8.Name = "NodePL"
        Me.tvPref.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5, TreeNode6, TreeNode8})
        Me.tvPref.ShowLines = False
        '
        'tsMain
        '
        Me.tsMain.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.tsMain, "tsMain")
        Me.tsMain.ForeColor = System.Drawing.Color.Black
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(48, 48)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbStart, Me.tsbManagement, Me.tslDesc, Me.tsbReturn})
        Me.tsMain.Name = "tsMain"
        '
        'tsbStart
        '
        Me.tsbStart.BackColor = System.Drawing.SystemColors.Control
        Me.tsbStart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbStart, "tsbStart")
        Me.tsbStart.ForeColor = System.Drawing.Color.Black
        Me.tsbStart.Name = "tsbStart"
        '
        'tsbManagement
        '
        Me.tsbManagement.BackColor = System.Drawing.SystemColors.Control
        Me.tsbManagement.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbManagement, "tsbManagement")
        Me.tsbManagement.ForeColor = System.Drawing.Color.Black
        Me.tsbManagement.Name = "tsbManagement"
        '
        'tslDesc
        '
        Me.tslDesc.ForeColor = My.MySettings.Default.Forecolour
        Me.tslDesc.Name = "tslDesc"
        resources.ApplyResources(Me.tslDesc, "tslDesc")
        '
        'tsbReturn
        '
        Me.tsbReturn.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbReturn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbReturn, "tsbReturn")
        Me.tsbReturn.Name = "tsbReturn"
        '
        'myPreferences
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tsMain)
        Me.Name = "myPreferences"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tvPref As System.Windows.Forms.TreeView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbManagement As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslDesc As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbReturn As System.Windows.Forms.ToolStripButton
End Class
