<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHome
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.btnAllSongs = New System.Windows.Forms.Button()
        Me.btnNewSong = New System.Windows.Forms.Button()
        Me.btnBox = New System.Windows.Forms.Button()
        Me.btnVoucher = New System.Windows.Forms.Button()
        Me.btnPreferences = New System.Windows.Forms.Button()
        Me.btnManagement = New System.Windows.Forms.Button()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton()
        Me.tsbExit = New System.Windows.Forms.ToolStripButton()
        Me.tlpMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 3
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33!))
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.Controls.Add(Me.btnAllSongs, 0, 0)
        Me.tlpMain.Controls.Add(Me.btnNewSong, 1, 0)
        Me.tlpMain.Controls.Add(Me.btnBox, 2, 0)
        Me.tlpMain.Controls.Add(Me.btnVoucher, 0, 1)
        Me.tlpMain.Controls.Add(Me.btnPreferences, 1, 1)
        Me.tlpMain.Controls.Add(Me.btnManagement, 2, 1)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.Padding = New System.Windows.Forms.Padding(20)
        '
        'btnAllSongs
        '
        Me.btnAllSongs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAllSongs.Image = Global.MibeVel.My.Resources.Resources.all_song2_blue1_32
        Me.btnAllSongs.Name = "btnAllSongs"
        Me.btnAllSongs.Text = "All Songs"
        Me.btnAllSongs.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnNewSong
        '
        Me.btnNewSong.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNewSong.Image = Global.MibeVel.My.Resources.Resources.add_song_blue1_32
        Me.btnNewSong.Name = "btnNewSong"
        Me.btnNewSong.Text = "New Song"
        Me.btnNewSong.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnBox
        '
        Me.btnBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnBox.Image = Global.MibeVel.My.Resources.Resources.box
        Me.btnBox.Name = "btnBox"
        Me.btnBox.Text = "VeldaRa Box"
        Me.btnBox.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnVoucher
        '
        Me.btnVoucher.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnVoucher.Name = "btnVoucher"
        Me.btnVoucher.Text = "Redeem Voucher"
        '
        'btnPreferences
        '
        Me.btnPreferences.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPreferences.Name = "btnPreferences"
        Me.btnPreferences.Text = "Preferences"
        '
        'btnManagement
        '
        Me.btnManagement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnManagement.Name = "btnManagement"
        Me.btnManagement.Text = "Management"
        '
        'tsMain
        '
        Me.tsMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(16, 16)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbHelp, Me.tsbExit})
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(1100, 62)
        '
        'tsbHelp
        '
        Me.tsbHelp.Image = Global.MibeVel.My.Resources.Resources.help3_16
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Text = "Help"
        '
        'tsbExit
        '
        Me.tsbExit.Name = "tsbExit"
        Me.tsbExit.Text = "Exit"
        '
        'frmHome
        '
        Me.ClientSize = New System.Drawing.Size(1100, 640)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.tsMain)
        Me.Name = "frmHome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VeldaRa"
        Me.tlpMain.ResumeLayout(False)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnAllSongs As System.Windows.Forms.Button
    Friend WithEvents btnNewSong As System.Windows.Forms.Button
    Friend WithEvents btnBox As System.Windows.Forms.Button
    Friend WithEvents btnVoucher As System.Windows.Forms.Button
    Friend WithEvents btnPreferences As System.Windows.Forms.Button
    Friend WithEvents btnManagement As System.Windows.Forms.Button
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbExit As System.Windows.Forms.ToolStripButton
End Class
