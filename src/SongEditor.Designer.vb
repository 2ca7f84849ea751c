<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SongEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SongEditor))
        Me.tsEditor = New System.Windows.Forms.ToolStrip()
        Me.tsbSongEditor = New System.Windows.Forms.ToolStripButton()
        Me.tslDesc = New System.Windows.Forms.ToolStripLabel()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbReturn = New System.Windows.Forms.ToolStripButton()
        Me.pnlSelectEdit = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnChords = New System.Windows.Forms.Button()
        Me.btnMusic = New System.Windows.Forms.Button()
        Me.btnLyrics = New System.Windows.Forms.Button()
        Me.btnTitles = New System.Windows.Forms.Button()
        Me.btnAuthor = New System.Windows.Forms.Button()
        Me.btnCat = New System.Windows.Forms.Button()
        Me.btnLib = New System.Windows.Forms.Button()
        Me.btnDetails = New System.Windows.Forms.Button()
        Me.btnBible = New System.Windows.Forms.Button()
        Me.btnLinks = New System.Windows.Forms.Button()
        Me.tsEditor.SuspendLayout()
        Me.pnlSelectEdit.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsEditor
        '
        Me.tsEditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.tsEditor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSongEditor, Me.tslDesc, Me.tsbCancel, Me.tsbSave, Me.tsbReturn})
        Me.tsEditor.Location = New System.Drawing.Point(0, 0)
        Me.tsEditor.Name = "tsEditor"
        Me.tsEditor.Size = New System.Drawing.Size(964, 62)
        Me.tsEditor.TabIndex = 0
        Me.tsEditor.Text = "ToolStrip1"
        '
        'tsbSongEditor
        '
        Me.tsbSongEditor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSongEditor.Image = CType(resources.GetObject("tsbSongEditor.Image"), System.Drawing.Image)
        Me.tsbSongEditor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSongEditor.Name = "tsbSongEditor"
        Me.tsbSongEditor.Size = New System.Drawing.Size(279, 59)
        Me.tsbSongEditor.Text = "Song Editor"
        '
        'tslDesc
        '
        Me.tslDesc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tslDesc.Name = "tslDesc"
        Me.tslDesc.Size = New System.Drawing.Size(275, 59)
        Me.tslDesc.Text = "Song Editor"
        '
        'tsbCancel
        '
        Me.tsbCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbCancel.Image = CType(resources.GetObject("tsbCancel.Image"), System.Drawing.Image)
        Me.tsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCancel.Name = "tsbCancel"
        Me.tsbCancel.Size = New System.Drawing.Size(178, 59)
        Me.tsbCancel.Text = "Cancel"
        '
        'tsbSave
        '
        Me.tsbSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(138, 59)
        Me.tsbSave.Text = "Save"
        '
        'tsbReturn
        '
        Me.tsbReturn.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbReturn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbReturn.Image = CType(resources.GetObject("tsbReturn.Image"), System.Drawing.Image)
        Me.tsbReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReturn.Name = "tsbReturn"
        Me.tsbReturn.Size = New System.Drawing.Size(173, 59)
        Me.tsbReturn.Text = "Return"
        Me.tsbReturn.Visible = False
        '
        'pnlSelectEdit
        '
        Me.pnlSelectEdit.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlSelectEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSelectEdit.Location = New System.Drawing.Point(0, 62)
        Me.pnlSelectEdit.Name = "pnlSelectEdit"
        Me.pnlSelectEdit.Size = New System.Drawing.Size(964, 510)
        Me.pnlSelectEdit.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnChords, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnMusic, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnLyrics, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnTitles, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAuthor, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCat, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnLib, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDetails, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnBible, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnLinks, 1, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(964, 510)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'btnChords
        '
        Me.btnChords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnChords.Location = New System.Drawing.Point(3, 3)
        Me.btnChords.Name = "btnChords"
        Me.btnChords.Size = New System.Drawing.Size(315, 164)
        Me.btnChords.TabIndex = 0
        Me.btnChords.Text = "Chord Sheet"
        Me.btnChords.UseVisualStyleBackColor = True
        '
        'btnMusic
        '
        Me.btnMusic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMusic.Location = New System.Drawing.Point(324, 3)
        Me.btnMusic.Name = "btnMusic"
        Me.btnMusic.Size = New System.Drawing.Size(315, 164)
        Me.btnMusic.TabIndex = 1
        Me.btnMusic.Text = "Music"
        Me.btnMusic.UseVisualStyleBackColor = True
        '
        'btnLyrics
        '
        Me.btnLyrics.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLyrics.Location = New System.Drawing.Point(645, 3)
        Me.btnLyrics.Name = "btnLyrics"
        Me.btnLyrics.Size = New System.Drawing.Size(316, 164)
        Me.btnLyrics.TabIndex = 2
        Me.btnLyrics.Text = "Lyrics"
        Me.btnLyrics.UseVisualStyleBackColor = True
        '
        'btnTitles
        '
        Me.btnTitles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnTitles.Location = New System.Drawing.Point(3, 173)
        Me.btnTitles.Name = "btnTitles"
        Me.btnTitles.Size = New System.Drawing.Size(315, 164)
        Me.btnTitles.TabIndex = 3
        Me.btnTitles.Text = "Titles"
        Me.btnTitles.UseVisualStyleBackColor = True
        '
        'btnAuthor
        '
        Me.btnAuthor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAuthor.Location = New System.Drawing.Point(324, 173)
        Me.btnAuthor.Name = "btnAuthor"
        Me.btnAuthor.Size = New System.Drawing.Size(315, 164)
        Me.btnAuthor.TabIndex = 4
        Me.btnAuthor.Text = "Authors"
        Me.btnAuthor.UseVisualStyleBackColor = True
        '
        'btnCat
        '
        Me.btnCat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCat.Location = New System.Drawing.Point(645, 173)
        Me.btnCat.Name = "btnCat"
        Me.btnCat.Size = New System.Drawing.Size(316, 164)
        Me.btnCat.TabIndex = 5
        Me.btnCat.Text = "Categories"
        Me.btnCat.UseVisualStyleBackColor = True
        '
        'btnLib
        '
        Me.btnLib.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLib.Location = New System.Drawing.Point(3, 343)
        Me.btnLib.Name = "btnLib"
        Me.btnLib.Size = New System.Drawing.Size(315, 164)
        Me.btnLib.TabIndex = 6
        Me.btnLib.Text = "Libraries"
        Me.btnLib.UseVisualStyleBackColor = True
        '
        'btnDetails
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnDetails, 2)
        Me.btnDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDetails.Location = New System.Drawing.Point(324, 343)
        Me.btnDetails.Name = "btnDetails"
        Me.btnDetails.Size = New System.Drawing.Size(637, 164)
        Me.btnDetails.TabIndex = 7
        Me.btnDetails.Text = "Other details"
        Me.btnDetails.UseVisualStyleBackColor = True
        '
        'btnBible
        '
        Me.btnBible.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnBible.Name = "btnBible"
        Me.btnBible.TabIndex = 8
        Me.btnBible.Text = "Bible references"
        Me.btnBible.UseVisualStyleBackColor = True
        '
        'btnLinks
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnLinks, 2)
        Me.btnLinks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLinks.Name = "btnLinks"
        Me.btnLinks.TabIndex = 9
        Me.btnLinks.Text = "Links"
        Me.btnLinks.UseVisualStyleBackColor = True
        '
        'SongEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 572)
        Me.Controls.Add(Me.pnlSelectEdit)
        Me.Controls.Add(Me.tsEditor)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SongEditor"
        Me.ShowInTaskbar = False
        Me.Text = "Song Editor"
        Me.tsEditor.ResumeLayout(False)
        Me.tsEditor.PerformLayout()
        Me.pnlSelectEdit.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsEditor As ToolStrip
    Friend WithEvents tsbSongEditor As ToolStripButton
    Friend WithEvents tslDesc As ToolStripLabel
    Friend WithEvents tsbCancel As ToolStripButton
    Friend WithEvents tsbSave As ToolStripButton
    Friend WithEvents pnlSelectEdit As Panel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnChords As Button
    Friend WithEvents btnMusic As Button
    Friend WithEvents btnLyrics As Button
    Friend WithEvents btnTitles As Button
    Friend WithEvents btnAuthor As Button
    Friend WithEvents btnCat As Button
    Friend WithEvents btnLib As Button
    Friend WithEvents btnDetails As Button
    Friend WithEvents btnBible As Button
    Friend WithEvents btnLinks As Button
    Friend WithEvents tsbReturn As ToolStripButton
End Class
