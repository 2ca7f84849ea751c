<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class InsertSymbol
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
        Me.scMain = New System.Windows.Forms.SplitContainer()
        Me.flpSymbols = New System.Windows.Forms.FlowLayoutPanel()
        Me.pbSymbol = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnPlus = New System.Windows.Forms.Button()
        Me.btnminus = New System.Windows.Forms.Button()
        Me.btnColour = New System.Windows.Forms.Button()
        Me.tbar = New System.Windows.Forms.TrackBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scMain.Panel1.SuspendLayout()
        Me.scMain.Panel2.SuspendLayout()
        Me.scMain.SuspendLayout()
        CType(Me.pbSymbol, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.scMain.Panel1.Controls.Add(Me.flpSymbols)
        '
        'scMain.Panel2
        '
        Me.scMain.Panel2.Controls.Add(Me.pbSymbol)
        Me.scMain.Panel2.Controls.Add(Me.Label3)
        Me.scMain.Panel2.Controls.Add(Me.btnPlus)
        Me.scMain.Panel2.Controls.Add(Me.btnminus)
        Me.scMain.Panel2.Controls.Add(Me.btnColour)
        Me.scMain.Panel2.Controls.Add(Me.tbar)
        Me.scMain.Size = New System.Drawing.Size(307, 453)
        Me.scMain.SplitterDistance = 288
        Me.scMain.TabIndex = 1
        '
        'flpSymbols
        '
        Me.flpSymbols.AutoScroll = True
        Me.flpSymbols.BackColor = System.Drawing.Color.White
        Me.flpSymbols.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpSymbols.Location = New System.Drawing.Point(0, 0)
        Me.flpSymbols.Name = "flpSymbols"
        Me.flpSymbols.Size = New System.Drawing.Size(307, 288)
        Me.flpSymbols.TabIndex = 0
        '
        'pbSymbol
        '
        Me.pbSymbol.BackColor = System.Drawing.Color.White
        Me.pbSymbol.Location = New System.Drawing.Point(117, 0)
        Me.pbSymbol.Name = "pbSymbol"
        Me.pbSymbol.Size = New System.Drawing.Size(110, 110)
        Me.pbSymbol.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbSymbol.TabIndex = 6
        Me.pbSymbol.TabStop = False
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
        Me.tbar.Value = 10
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbClose})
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
        Me.tsbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(109, 36)
        Me.tsbClose.Text = "Close"
        '
        'InsertSymbol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(437, 453)
        Me.Controls.Add(Me.scMain)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InsertSymbol"
        Me.ShowIcon = False
        Me.Text = "Insert music symbol"
        Me.scMain.Panel1.ResumeLayout(False)
        Me.scMain.Panel2.ResumeLayout(False)
        Me.scMain.Panel2.PerformLayout()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scMain.ResumeLayout(False)
        CType(Me.pbSymbol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents flpSymbols As FlowLayoutPanel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents scMain As SplitContainer
    Friend WithEvents pbSymbol As PictureBox
    Friend WithEvents tbar As TrackBar
    Friend WithEvents tsbClose As ToolStripButton
    Friend WithEvents btnPlus As Button
    Friend WithEvents btnminus As Button
    Friend WithEvents btnColour As Button
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents Label3 As Label
End Class
