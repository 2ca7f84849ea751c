<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageLibs2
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ManageLibs2))
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbStart = New System.Windows.Forms.ToolStripButton()
        Me.tsbManagement = New System.Windows.Forms.ToolStripButton()
        Me.tslDesc = New System.Windows.Forms.ToolStripLabel()
        Me.tsbReturn = New System.Windows.Forms.ToolStripButton()
        Me.tlpCat = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnMinus = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRename = New System.Windows.Forms.Button()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.btnClearSel = New System.Windows.Forms.Button()
        Me.btnSelAllCat = New System.Windows.Forms.Button()
        Me.btnClearCat = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbSearch = New System.Windows.Forms.TextBox()
        Me.lbSongs = New System.Windows.Forms.ListBox()
        Me.lbLibSongs = New System.Windows.Forms.ListBox()
        Me.cbLibrary = New System.Windows.Forms.ComboBox()
        Me.SongBookBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.VeldaRaDataSet = New MibeVel.VeldaRaDataSet()
        Me.SongBookTableAdapter = New MibeVel.VeldaRaDataSetTableAdapters.SongBookTableAdapter()
        Me.SBSongsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SBSongsTableAdapter = New MibeVel.VeldaRaDataSetTableAdapters.SBSongsTableAdapter()
        Me.SbSongsTableAdapter1 = New MibeVel.VeldaRaDataSetTableAdapters.SBSongsTableAdapter()
        Me.TableAdapterManager1 = New MibeVel.VeldaRaDataSetTableAdapters.TableAdapterManager()
        Me.tsMain.SuspendLayout()
        Me.tlpCat.SuspendLayout()
        CType(Me.SongBookBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VeldaRaDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SBSongsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.BackColor = System.Drawing.SystemColors.Control
        Me.tsMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.tsMain.ForeColor = System.Drawing.Color.Black
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(48, 48)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbStart, Me.tsbManagement, Me.tslDesc, Me.tsbReturn})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Padding = New System.Windows.Forms.Padding(0)
        Me.tsMain.Size = New System.Drawing.Size(834, 62)
        Me.tsMain.TabIndex = 55
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbStart
        '
        Me.tsbStart.BackColor = System.Drawing.SystemColors.Control
        Me.tsbStart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.tsbStart.ForeColor = System.Drawing.Color.Black
        Me.tsbStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStart.Name = "tsbStart"
        Me.tsbStart.Size = New System.Drawing.Size(157, 59)
        Me.tsbStart.Text = "Home"
        Me.tsbStart.ToolTipText = "Home"
        '
        'tsbManagement
        '
        Me.tsbManagement.BackColor = System.Drawing.SystemColors.Control
        Me.tsbManagement.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbManagement.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.tsbManagement.ForeColor = System.Drawing.Color.Black
        Me.tsbManagement.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tsbManagement.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbManagement.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbManagement.Name = "tsbManagement"
        Me.tsbManagement.Size = New System.Drawing.Size(310, 59)
        Me.tsbManagement.Text = "Management"
        Me.tsbManagement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbManagement.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'tslDesc
        '
        Me.tslDesc.ForeColor = My.MySettings.Default.Forecolour
        Me.tslDesc.Name = "tslDesc"
        Me.tslDesc.Size = New System.Drawing.Size(0, 59)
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
        '
        'tlpCat
        '
        Me.tlpCat.AutoSize = True
        Me.tlpCat.ColumnCount = 6
        Me.tlpCat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.67!))
        Me.tlpCat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.67!))
        Me.tlpCat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66!))
        Me.tlpCat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66!))
        Me.tlpCat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.67!))
        Me.tlpCat.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.67!))
        Me.tlpCat.Controls.Add(Me.Label2, 0, 0)
        Me.tlpCat.Controls.Add(Me.Label6, 0, 2)
        Me.tlpCat.Controls.Add(Me.btnNew, 0, 1)
        Me.tlpCat.Controls.Add(Me.btnDel, 4, 1)
        Me.tlpCat.Controls.Add(Me.Label7, 4, 2)
        Me.tlpCat.Controls.Add(Me.btnMinus, 3, 5)
        Me.tlpCat.Controls.Add(Me.btnAdd, 2, 5)
        Me.tlpCat.Controls.Add(Me.btnRename, 2, 1)
        Me.tlpCat.Controls.Add(Me.btnSelectAll, 0, 7)
        Me.tlpCat.Controls.Add(Me.btnClearSel, 1, 7)
        Me.tlpCat.Controls.Add(Me.btnSelAllCat, 4, 7)
        Me.tlpCat.Controls.Add(Me.btnClearCat, 5, 7)
        Me.tlpCat.Controls.Add(Me.Label3, 0, 4)
        Me.tlpCat.Controls.Add(Me.tbSearch, 1, 4)
        Me.tlpCat.Controls.Add(Me.lbSongs, 0, 5)
        Me.tlpCat.Controls.Add(Me.lbLibSongs, 4, 5)
        Me.tlpCat.Controls.Add(Me.cbLibrary, 2, 2)
        Me.tlpCat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpCat.Location = New System.Drawing.Point(0, 62)
        Me.tlpCat.Name = "tlpCat"
        Me.tlpCat.Padding = New System.Windows.Forms.Padding(3)
        Me.tlpCat.RowCount = 8
        Me.tlpCat.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCat.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCat.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCat.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCat.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCat.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCat.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCat.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpCat.Size = New System.Drawing.Size(834, 458)
        Me.tlpCat.TabIndex = 56
        Me.tlpCat.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.tlpCat.SetColumnSpan(Me.Label2, 3)
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(6, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Manage Libraries"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.tlpCat.SetColumnSpan(Me.Label6, 2)
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(6, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(3)
        Me.Label6.Size = New System.Drawing.Size(114, 19)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Songs NOT in Library"
        '
        'btnNew
        '
        Me.btnNew.AutoSize = True
        Me.tlpCat.SetColumnSpan(Me.btnNew, 2)
        Me.btnNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNew.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnNew.Location = New System.Drawing.Point(6, 19)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(270, 23)
        Me.btnNew.TabIndex = 3
        Me.btnNew.Text = "New"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.AutoSize = True
        Me.tlpCat.SetColumnSpan(Me.btnDel, 2)
        Me.btnDel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnDel.Location = New System.Drawing.Point(556, 19)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(272, 23)
        Me.btnDel.TabIndex = 5
        Me.btnDel.Text = "Delete"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.tlpCat.SetColumnSpan(Me.Label7, 2)
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(556, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Padding = New System.Windows.Forms.Padding(3)
        Me.Label7.Size = New System.Drawing.Size(88, 19)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Songs in Library"
        '
        'btnMinus
        '
        Me.btnMinus.AutoSize = True
        Me.btnMinus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMinus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMinus.Enabled = False
        Me.btnMinus.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnMinus.Location = New System.Drawing.Point(419, 110)
        Me.btnMinus.Name = "btnMinus"
        Me.btnMinus.Size = New System.Drawing.Size(131, 95)
        Me.btnMinus.TabIndex = 37
        Me.btnMinus.Text = "Remove from Library" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<"
        Me.btnMinus.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.AutoSize = True
        Me.btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAdd.Enabled = False
        Me.btnAdd.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnAdd.Location = New System.Drawing.Point(282, 110)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(131, 95)
        Me.btnAdd.TabIndex = 36
        Me.btnAdd.Text = "Add to Library" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ">"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRename
        '
        Me.btnRename.AutoSize = True
        Me.tlpCat.SetColumnSpan(Me.btnRename, 2)
        Me.btnRename.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnRename.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnRename.Location = New System.Drawing.Point(282, 19)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(268, 23)
        Me.btnRename.TabIndex = 4
        Me.btnRename.Text = "Rename"
        Me.btnRename.UseVisualStyleBackColor = True
        '
        'btnSelectAll
        '
        Me.btnSelectAll.AutoSize = True
        Me.btnSelectAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSelectAll.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSelectAll.Location = New System.Drawing.Point(6, 416)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(132, 36)
        Me.btnSelectAll.TabIndex = 49
        Me.btnSelectAll.Text = "Select all"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'btnClearSel
        '
        Me.btnClearSel.AutoSize = True
        Me.btnClearSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnClearSel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnClearSel.Location = New System.Drawing.Point(144, 416)
        Me.btnClearSel.Name = "btnClearSel"
        Me.btnClearSel.Size = New System.Drawing.Size(132, 36)
        Me.btnClearSel.TabIndex = 50
        Me.btnClearSel.Text = "Clear" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "selection"
        Me.btnClearSel.UseVisualStyleBackColor = True
        '
        'btnSelAllCat
        '
        Me.btnSelAllCat.AutoSize = True
        Me.btnSelAllCat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSelAllCat.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSelAllCat.Location = New System.Drawing.Point(556, 416)
        Me.btnSelAllCat.Name = "btnSelAllCat"
        Me.btnSelAllCat.Size = New System.Drawing.Size(132, 36)
        Me.btnSelAllCat.TabIndex = 51
        Me.btnSelAllCat.Text = "Select all"
        Me.btnSelAllCat.UseVisualStyleBackColor = True
        '
        'btnClearCat
        '
        Me.btnClearCat.AutoSize = True
        Me.btnClearCat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnClearCat.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnClearCat.Location = New System.Drawing.Point(694, 416)
        Me.btnClearCat.Name = "btnClearCat"
        Me.btnClearCat.Size = New System.Drawing.Size(134, 36)
        Me.btnClearCat.TabIndex = 52
        Me.btnClearCat.Text = "Clear" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "selection"
        Me.btnClearCat.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(6, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(3)
        Me.Label3.Size = New System.Drawing.Size(71, 32)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Search:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(press enter)"
        '
        'tbSearch
        '
        Me.tbSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbSearch.Location = New System.Drawing.Point(144, 78)
        Me.tbSearch.Name = "tbSearch"
        Me.tbSearch.Size = New System.Drawing.Size(132, 20)
        Me.tbSearch.TabIndex = 42
        '
        'lbSongs
        '
        Me.tlpCat.SetColumnSpan(Me.lbSongs, 2)
        Me.lbSongs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbSongs.FormattingEnabled = True
        Me.lbSongs.Location = New System.Drawing.Point(6, 110)
        Me.lbSongs.Name = "lbSongs"
        Me.tlpCat.SetRowSpan(Me.lbSongs, 2)
        Me.lbSongs.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbSongs.Size = New System.Drawing.Size(270, 300)
        Me.lbSongs.TabIndex = 53
        '
        'lbLibSongs
        '
        Me.tlpCat.SetColumnSpan(Me.lbLibSongs, 2)
        Me.lbLibSongs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbLibSongs.FormattingEnabled = True
        Me.lbLibSongs.Location = New System.Drawing.Point(556, 110)
        Me.lbLibSongs.Name = "lbLibSongs"
        Me.tlpCat.SetRowSpan(Me.lbLibSongs, 2)
        Me.lbLibSongs.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbLibSongs.Size = New System.Drawing.Size(272, 300)
        Me.lbLibSongs.TabIndex = 54
        '
        'cbLibrary
        '
        Me.cbLibrary.BackColor = System.Drawing.SystemColors.Control
        Me.tlpCat.SetColumnSpan(Me.cbLibrary, 2)
        Me.cbLibrary.DataSource = Me.SongBookBindingSource
        Me.cbLibrary.DisplayMember = "BookName"
        Me.cbLibrary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbLibrary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLibrary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbLibrary.FormattingEnabled = True
        Me.cbLibrary.Location = New System.Drawing.Point(282, 48)
        Me.cbLibrary.Margin = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.cbLibrary.Name = "cbLibrary"
        Me.cbLibrary.Size = New System.Drawing.Size(268, 21)
        Me.cbLibrary.TabIndex = 3
        Me.cbLibrary.ValueMember = "BookName"
        '
        'SongBookBindingSource
        '
        Me.SongBookBindingSource.DataMember = "SongBook"
        Me.SongBookBindingSource.DataSource = Me.VeldaRaDataSet
        '
        'VeldaRaDataSet
        '
        Me.VeldaRaDataSet.DataSetName = "VeldaRaDataSet"
        Me.VeldaRaDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'SongBookTableAdapter
        '
        Me.SongBookTableAdapter.ClearBeforeFill = True
        '
        'SBSongsBindingSource
        '
        Me.SBSongsBindingSource.DataMember = "SBSongs"
        Me.SBSongsBindingSource.DataSource = Me.VeldaRaDataSet
        '
        'SBSongsTableAdapter
        '
        Me.SBSongsTableAdapter.ClearBeforeFill = True
        '
        'SbSongsTableAdapter1
        '
        Me.SbSongsTableAdapter1.ClearBeforeFill = True
        '
        'TableAdapterManager1
        '
        Me.TableAdapterManager1.AuthorTableAdapter = Nothing
        Me.TableAdapterManager1.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager1.PlaylistDetailsTableAdapter = Nothing
        Me.TableAdapterManager1.PlaylistsTableAdapter = Nothing
        Me.TableAdapterManager1.SBSongsTableAdapter = Me.SBSongsTableAdapter
        Me.TableAdapterManager1.SongBookTableAdapter = Me.SongBookTableAdapter
        Me.TableAdapterManager1.TopicsTableAdapter = Nothing
        Me.TableAdapterManager1.UpdateOrder = MibeVel.VeldaRaDataSetTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'ManageLibs2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 520)
        Me.Controls.Add(Me.tlpCat)
        Me.Controls.Add(Me.tsMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ManageLibs2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Manage Libraries"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.tlpCat.ResumeLayout(False)
        Me.tlpCat.PerformLayout()
        CType(Me.SongBookBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VeldaRaDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SBSongsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbManagement As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslDesc As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlpCat As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnMinus As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnClearSel As System.Windows.Forms.Button
    Friend WithEvents btnSelAllCat As System.Windows.Forms.Button
    Friend WithEvents btnClearCat As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbSearch As System.Windows.Forms.TextBox
    Friend WithEvents lbSongs As System.Windows.Forms.ListBox
    Friend WithEvents lbLibSongs As System.Windows.Forms.ListBox
    Friend WithEvents cbLibrary As System.Windows.Forms.ComboBox
    Friend WithEvents VeldaRaDataSet As MibeVel.VeldaRaDataSet
    Friend WithEvents SongBookBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SongBookTableAdapter As MibeVel.VeldaRaDataSetTableAdapters.SongBookTableAdapter
    Friend WithEvents SBSongsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SBSongsTableAdapter As MibeVel.VeldaRaDataSetTableAdapters.SBSongsTableAdapter
    Friend WithEvents SbSongsTableAdapter1 As MibeVel.VeldaRaDataSetTableAdapters.SBSongsTableAdapter
    Friend WithEvents TableAdapterManager1 As MibeVel.VeldaRaDataSetTableAdapters.TableAdapterManager
End Class
