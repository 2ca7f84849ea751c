<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputBox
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
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel
        Me.cmdOKBtn = New System.Windows.Forms.Button
        Me.cmdCnclBtn = New System.Windows.Forms.Button
        Me.inptxtbox = New System.Windows.Forms.TextBox
        Me.lblDsc = New System.Windows.Forms.Label
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.AutoSize = True
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.Controls.Add(Me.cmdOKBtn, 0, 2)
        Me.tlpMain.Controls.Add(Me.cmdCnclBtn, 1, 2)
        Me.tlpMain.Controls.Add(Me.inptxtbox, 0, 1)
        Me.tlpMain.Controls.Add(Me.lblDsc, 0, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.Padding = New System.Windows.Forms.Padding(6)
        Me.tlpMain.RowCount = 3
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.Size = New System.Drawing.Size(386, 85)
        Me.tlpMain.TabIndex = 0
        '
        'cmdOKBtn
        '
        Me.cmdOKBtn.AutoSize = True
        Me.cmdOKBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdOKBtn.Location = New System.Drawing.Point(9, 48)
        Me.cmdOKBtn.Name = "cmdOKBtn"
        Me.cmdOKBtn.Size = New System.Drawing.Size(181, 28)
        Me.cmdOKBtn.TabIndex = 0
        Me.cmdOKBtn.Text = "OK"
        '
        'cmdCnclBtn
        '
        Me.cmdCnclBtn.AutoSize = True
        Me.cmdCnclBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCnclBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdCnclBtn.Location = New System.Drawing.Point(196, 48)
        Me.cmdCnclBtn.Name = "cmdCnclBtn"
        Me.cmdCnclBtn.Size = New System.Drawing.Size(181, 28)
        Me.cmdCnclBtn.TabIndex = 1
        Me.cmdCnclBtn.Text = "Cancel"
        '
        'inptxtbox
        '
        Me.inptxtbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpMain.SetColumnSpan(Me.inptxtbox, 2)
        Me.inptxtbox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.inptxtbox.Location = New System.Drawing.Point(9, 22)
        Me.inptxtbox.Name = "inptxtbox"
        Me.inptxtbox.Size = New System.Drawing.Size(368, 20)
        Me.inptxtbox.TabIndex = 2
        '
        'lblDsc
        '
        Me.lblDsc.AutoSize = True
        Me.tlpMain.SetColumnSpan(Me.lblDsc, 2)
        Me.lblDsc.Location = New System.Drawing.Point(9, 6)
        Me.lblDsc.Name = "lblDsc"
        Me.lblDsc.Size = New System.Drawing.Size(39, 13)
        Me.lblDsc.TabIndex = 3
        Me.lblDsc.Text = "Label1"
        '
        'frmInputBox
        '
        Me.AcceptButton = Me.cmdOKBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.cmdCnclBtn
        Me.ClientSize = New System.Drawing.Size(386, 85)
        Me.Controls.Add(Me.tlpMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInputBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmInputBox"
        Me.TopMost = True
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdOKBtn As System.Windows.Forms.Button
    Friend WithEvents cmdCnclBtn As System.Windows.Forms.Button
    Friend WithEvents inptxtbox As System.Windows.Forms.TextBox
    Friend WithEvents lblDsc As System.Windows.Forms.Label
End Class
