<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SavedPLs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SavedPLs))
        Me.tsPL = New System.Windows.Forms.ToolStrip()
        Me.tsbOpenSelPL = New System.Windows.Forms.ToolStripButton()
        Me.tsbPreviewPL = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeleteSelPL = New System.Windows.Forms.ToolStripButton()
        Me.tsbExportPL = New System.Windows.Forms.ToolStripButton()
        Me.lbPL = New System.Windows.Forms.ListBox()
        Me.tsPL.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsPL
        '
        Me.tsPL.BackColor = System.Drawing.SystemColors.Control
        Me.tsPL.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.tsPL.ForeColor = System.Drawing.Color.Black
        Me.tsPL.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsPL.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOpenSelPL, Me.tsbPreviewPL, Me.tsbDeleteSelPL, Me.tsbExportPL})
        Me.tsPL.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.tsPL.Location = New System.Drawing.Point(0, 0)
        Me.tsPL.Name = "tsPL"
        Me.tsPL.Size = New System.Drawing.Size(711, 62)
        Me.tsPL.TabIndex = 3
        Me.tsPL.Text = "ToolStrip3"
        '
        'tsbOpenSelPL
        '
        Me.tsbOpenSelPL.AutoToolTip = False
        Me.tsbOpenSelPL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbOpenSelPL.Image = CType(resources.GetObject("tsbOpenSelPL.Image"), System.Drawing.Image)
        Me.tsbOpenSelPL.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbOpenSelPL.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbOpenSelPL.Name = "tsbOpenSelPL"
        Me.tsbOpenSelPL.Size = New System.Drawing.Size(146, 59)
        Me.tsbOpenSelPL.Text = "Open"
        Me.tsbOpenSelPL.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbOpenSelPL.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbPreviewPL
        '
        Me.tsbPreviewPL.AutoToolTip = False
        Me.tsbPreviewPL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPreviewPL.Image = CType(resources.GetObject("tsbPreviewPL.Image"), System.Drawing.Image)
        Me.tsbPreviewPL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPreviewPL.Name = "tsbPreviewPL"
        Me.tsbPreviewPL.Size = New System.Drawing.Size(199, 59)
        Me.tsbPreviewPL.Text = "Preview"
        Me.tsbPreviewPL.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbDeleteSelPL
        '
        Me.tsbDeleteSelPL.AutoToolTip = False
        Me.tsbDeleteSelPL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbDeleteSelPL.Image = My.Resources.Resources.delete
        Me.tsbDeleteSelPL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteSelPL.Name = "tsbDeleteSelPL"
        Me.tsbDeleteSelPL.Size = New System.Drawing.Size(167, 59)
        Me.tsbDeleteSelPL.Text = "Delete"
        Me.tsbDeleteSelPL.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbDeleteSelPL.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbExportPL
        '
        Me.tsbExportPL.AutoToolTip = False
        Me.tsbExportPL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbExportPL.Name = "tsbExportPL"
        Me.tsbExportPL.Size = New System.Drawing.Size(167, 59)
        Me.tsbExportPL.Text = "Export"
        '
        'lbPL
        '
        Me.lbPL.BackColor = My.MySettings.Default.Backcolour
        Me.lbPL.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "Backcolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.lbPL.DataBindings.Add(New System.Windows.Forms.Binding("ForeColor", My.MySettings.Default, "Forecolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.lbPL.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.lbPL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbPL.Font = My.MySettings.Default.fontctl
        Me.lbPL.ForeColor = My.MySettings.Default.Forecolour
        Me.lbPL.FormattingEnabled = True
        Me.lbPL.ItemHeight = 55
        Me.lbPL.Location = New System.Drawing.Point(0, 62)
        Me.lbPL.Name = "lbPL"
        Me.lbPL.Size = New System.Drawing.Size(711, 465)
        Me.lbPL.TabIndex = 4
        '
        'SavedPLs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbPL)
        Me.Controls.Add(Me.tsPL)
        Me.Name = "SavedPLs"
        Me.Size = New System.Drawing.Size(711, 527)
        Me.tsPL.ResumeLayout(False)
        Me.tsPL.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsPL As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbOpenSelPL As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPreviewPL As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeleteSelPL As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbExportPL As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbPL As System.Windows.Forms.ListBox
End Class
