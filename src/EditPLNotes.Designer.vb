<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditPLNotes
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSongNotes = New System.Windows.Forms.Label()
        Me.rtbSongNotes = New System.Windows.Forms.RichTextBox()
        Me.lblPLNotes = New System.Windows.Forms.Label()
        Me.rtbPLNotes = New System.Windows.Forms.RichTextBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblSongNotes, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.rtbSongNotes, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPLNotes, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.rtbPLNotes, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(434, 361)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblSongNotes
        '
        Me.lblSongNotes.AutoSize = True
        Me.lblSongNotes.Location = New System.Drawing.Point(3, 3)
        Me.lblSongNotes.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSongNotes.Name = "lblSongNotes"
        Me.lblSongNotes.Size = New System.Drawing.Size(62, 13)
        Me.lblSongNotes.TabIndex = 0
        Me.lblSongNotes.Text = "Song notes:"
        '
        'rtbSongNotes
        '
        Me.rtbSongNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbSongNotes.Location = New System.Drawing.Point(3, 22)
        Me.rtbSongNotes.Name = "rtbSongNotes"
        Me.rtbSongNotes.ReadOnly = True
        Me.rtbSongNotes.Size = New System.Drawing.Size(428, 104)
        Me.rtbSongNotes.TabIndex = 1
        Me.rtbSongNotes.TabStop = False
        Me.rtbSongNotes.Text = ""
        '
        'lblPLNotes
        '
        Me.lblPLNotes.AutoSize = True
        Me.lblPLNotes.Location = New System.Drawing.Point(3, 132)
        Me.lblPLNotes.Margin = New System.Windows.Forms.Padding(3)
        Me.lblPLNotes.Name = "lblPLNotes"
        Me.lblPLNotes.Size = New System.Drawing.Size(75, 13)
        Me.lblPLNotes.TabIndex = 2
        Me.lblPLNotes.Text = "Playlist notes:"
        '
        'rtbPLNotes
        '
        Me.rtbPLNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbPLNotes.Location = New System.Drawing.Point(3, 151)
        Me.rtbPLNotes.Name = "rtbPLNotes"
        Me.rtbPLNotes.Size = New System.Drawing.Size(428, 161)
        Me.rtbPLNotes.TabIndex = 0
        Me.rtbPLNotes.Text = ""
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.Cancel_Button)
        Me.FlowLayoutPanel1.Controls.Add(Me.OK_Button)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 318)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(428, 40)
        Me.FlowLayoutPanel1.TabIndex = 4
        '
        'Cancel_Button
        '
        Me.Cancel_Button.AutoSize = True
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(340, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(85, 34)
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'OK_Button
        '
        Me.OK_Button.AutoSize = True
        Me.OK_Button.Location = New System.Drawing.Point(249, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(85, 34)
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.Text = "Save"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'EditPLNotes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(434, 361)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditPLNotes"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Playlist notes"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblSongNotes As System.Windows.Forms.Label
    Friend WithEvents rtbSongNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents lblPLNotes As System.Windows.Forms.Label
    Friend WithEvents rtbPLNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button

End Class
