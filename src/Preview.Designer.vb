<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Preview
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
        Me.PnlDisplay = New System.Windows.Forms.SplitContainer()
        Me.lblPreview = New System.Windows.Forms.Label()
        Me.tsPreview = New System.Windows.Forms.ToolStrip()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.tslPreview = New System.Windows.Forms.ToolStripLabel()
        CType(Me.PnlDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlDisplay.Panel2.SuspendLayout()
        Me.PnlDisplay.SuspendLayout()
        Me.tsPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlDisplay
        '
        Me.PnlDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlDisplay.Location = New System.Drawing.Point(0, 39)
        Me.PnlDisplay.Name = "PnlDisplay"
        '
        'PnlDisplay.Panel2
        '
        Me.PnlDisplay.Panel2.Controls.Add(Me.lblPreview)
        Me.PnlDisplay.Size = New System.Drawing.Size(800, 561)
        Me.PnlDisplay.SplitterDistance = 600
        Me.PnlDisplay.TabIndex = 0
        '
        'lblPreview
        '
        Me.lblPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPreview.Location = New System.Drawing.Point(0, 0)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(196, 561)
        Me.lblPreview.TabIndex = 0
        Me.lblPreview.Text = "The page as it will be saved."
        '
        'tsPreview
        '
        Me.tsPreview.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsPreview.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsPreview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose, Me.tslPreview})
        Me.tsPreview.Location = New System.Drawing.Point(0, 0)
        Me.tsPreview.Name = "tsPreview"
        Me.tsPreview.Size = New System.Drawing.Size(800, 39)
        Me.tsPreview.TabIndex = 1
        '
        'tsbClose
        '
        Me.tsbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(40, 36)
        Me.tsbClose.Text = "Close"
        '
        'tslPreview
        '
        Me.tslPreview.Name = "tslPreview"
        Me.tslPreview.Size = New System.Drawing.Size(80, 36)
        Me.tslPreview.Text = "Preview"
        '
        'Preview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.PnlDisplay)
        Me.Controls.Add(Me.tsPreview)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "Preview"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preview"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PnlDisplay.Panel2.ResumeLayout(False)
        CType(Me.PnlDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlDisplay.ResumeLayout(False)
        Me.tsPreview.ResumeLayout(False)
        Me.tsPreview.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PnlDisplay As System.Windows.Forms.SplitContainer
    Friend WithEvents lblPreview As System.Windows.Forms.Label
    Friend WithEvents tsPreview As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslPreview As System.Windows.Forms.ToolStripLabel

End Class
