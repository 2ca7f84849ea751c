<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AllSongs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AllSongs))
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbHome = New System.Windows.Forms.ToolStripButton()
        Me.tsbLib = New System.Windows.Forms.ToolStripButton()
        Me.tslDesc = New System.Windows.Forms.ToolStripLabel()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsHelp = New System.Windows.Forms.ToolStripButton()
        Me.tlpSongs = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tlpbtns = New System.Windows.Forms.TableLayoutPanel()
        Me.btnDetails = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnAddToPL = New System.Windows.Forms.Button()
        Me.btnSavePL = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnClearPL = New System.Windows.Forms.Button()
        Me.btnDuplicate = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDeleteSong = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnDeletePL = New System.Windows.Forms.Button()
        Me.tbTitles = New System.Windows.Forms.TextBox()
        Me.lblTitleRecs = New System.Windows.Forms.Label()
        Me.tbSearch = New System.Windows.Forms.TextBox()
        Me.btnChords = New System.Windows.Forms.Button()
        Me.btnMusic = New System.Windows.Forms.Button()
        Me.btnSavedPLs = New System.Windows.Forms.Button()
        Me.btnAddsong = New System.Windows.Forms.Button()
        Me.btnTitles = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lblPL = New System.Windows.Forms.Label()
        Me.lbPlaylist = New System.Windows.Forms.ListBox()
        Me.btnChangeLib = New System.Windows.Forms.Button()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lbSearch = New System.Windows.Forms.ListBox()
        Me.lbTitles = New System.Windows.Forms.ListBox()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintPreviewDialog2 = New System.Windows.Forms.PrintPreviewDialog()
        Me.tsOnlinehelp = New System.Windows.Forms.ToolStripButton()
        Me.tsMain.SuspendLayout()
        Me.tlpSongs.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tlpbtns.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbHome, Me.tsbLib, Me.tslDesc, Me.tsbEdit, Me.tsHelp, Me.tsOnlinehelp})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(855, 62)
        Me.tsMain.TabIndex = 0
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbHome
        '
        Me.tsbHome.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbHome.Image = CType(resources.GetObject("tsbHome.Image"), System.Drawing.Image)
        Me.tsbHome.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHome.Name = "tsbHome"
        Me.tsbHome.Size = New System.Drawing.Size(157, 59)
        Me.tsbHome.Text = "Home"
        '
        'tsbLib
        '
        Me.tsbLib.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbLib.Image = CType(resources.GetObject("tsbLib.Image"), System.Drawing.Image)
        Me.tsbLib.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLib.Name = "tsbLib"
        Me.tsbLib.Size = New System.Drawing.Size(243, 59)
        Me.tsbLib.Text = " All Songs"
        '
        'tslDesc
        '
        Me.tslDesc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tslDesc.Name = "tslDesc"
        Me.tslDesc.Size = New System.Drawing.Size(226, 59)
        Me.tslDesc.Text = "All Songs"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbEdit.Image = CType(resources.GetObject("tsbEdit.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(110, 59)
        Me.tsbEdit.Text = "Edit"
        Me.tsbEdit.Visible = False
        '
        'tsHelp
        '
        Me.tsHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsHelp.Image = CType(resources.GetObject("tsHelp.Image"), System.Drawing.Image)
        Me.tsHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsHelp.Name = "tsHelp"
        Me.tsHelp.Size = New System.Drawing.Size(236, 59)
        Me.tsHelp.Text = "PDF Help"
        '
        'tlpSongs
        '
        Me.tlpSongs.ColumnCount = 5
        Me.tlpSongs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.0!))
        Me.tlpSongs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.0!))
        Me.tlpSongs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.0!))
        Me.tlpSongs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.0!))
        Me.tlpSongs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.0!))
        Me.tlpSongs.Controls.Add(Me.Panel1, 2, 4)
        Me.tlpSongs.Controls.Add(Me.tbTitles, 0, 2)
        Me.tlpSongs.Controls.Add(Me.lblTitleRecs, 0, 3)
        Me.tlpSongs.Controls.Add(Me.tbSearch, 1, 2)
        Me.tlpSongs.Controls.Add(Me.btnChords, 2, 2)
        Me.tlpSongs.Controls.Add(Me.btnMusic, 3, 2)
        Me.tlpSongs.Controls.Add(Me.btnSavedPLs, 4, 0)
        Me.tlpSongs.Controls.Add(Me.btnAddsong, 2, 0)
        Me.tlpSongs.Controls.Add(Me.btnTitles, 0, 1)
        Me.tlpSongs.Controls.Add(Me.btnSearch, 1, 1)
        Me.tlpSongs.Controls.Add(Me.lblPL, 4, 1)
        Me.tlpSongs.Controls.Add(Me.lbPlaylist, 4, 2)
        Me.tlpSongs.Controls.Add(Me.btnChangeLib, 0, 0)
        Me.tlpSongs.Controls.Add(Me.lblTitle, 2, 1)
        Me.tlpSongs.Controls.Add(Me.lbSearch, 1, 4)
        Me.tlpSongs.Controls.Add(Me.lbTitles, 0, 4)
        Me.tlpSongs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSongs.Location = New System.Drawing.Point(0, 62)
        Me.tlpSongs.Name = "tlpSongs"
        Me.tlpSongs.RowCount = 5
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpSongs.Size = New System.Drawing.Size(855, 436)
        Me.tlpSongs.TabIndex = 1
        Me.tlpSongs.Visible = False
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.tlpSongs.SetColumnSpan(Me.Panel1, 2)
        Me.Panel1.Controls.Add(Me.tlpbtns)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(293, 144)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(266, 289)
        Me.Panel1.TabIndex = 2
        '
        'tlpbtns
        '
        Me.tlpbtns.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpbtns.AutoSize = True
        Me.tlpbtns.ColumnCount = 2
        Me.tlpbtns.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpbtns.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpbtns.Controls.Add(Me.btnDetails, 0, 0)
        Me.tlpbtns.Controls.Add(Me.btnPrint, 1, 0)
        Me.tlpbtns.Controls.Add(Me.btnSavePL, 1, 1)
        Me.tlpbtns.Controls.Add(Me.btnAddToPL, 0, 1)
        Me.tlpbtns.Controls.Add(Me.btnClearPL, 1, 2)
        Me.tlpbtns.Controls.Add(Me.btnEdit, 0, 2)
        Me.tlpbtns.Controls.Add(Me.btnUp, 1, 3)
        Me.tlpbtns.Controls.Add(Me.btnDuplicate, 0, 3)
        Me.tlpbtns.Controls.Add(Me.btnDown, 1, 4)
        Me.tlpbtns.Controls.Add(Me.btnDeleteSong, 0, 4)
        Me.tlpbtns.Controls.Add(Me.btnDeletePL, 1, 5)
        Me.tlpbtns.Location = New System.Drawing.Point(3, 3)
        Me.tlpbtns.Name = "tlpbtns"
        Me.tlpbtns.RowCount = 9
        Me.tlpbtns.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpbtns.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpbtns.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpbtns.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpbtns.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpbtns.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpbtns.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpbtns.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpbtns.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpbtns.Size = New System.Drawing.Size(262, 278)
        Me.tlpbtns.TabIndex = 0
        '
        'btnDetails
        '
        Me.btnDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDetails.AutoSize = True
        Me.btnDetails.Location = New System.Drawing.Point(5, 5)
        Me.btnDetails.Margin = New System.Windows.Forms.Padding(5)
        Me.btnDetails.Name = "btnDetails"
        Me.btnDetails.Size = New System.Drawing.Size(121, 39)
        Me.btnDetails.TabIndex = 3
        Me.btnDetails.Text = "Details"
        Me.btnDetails.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.AutoSize = True
        Me.btnPrint.Location = New System.Drawing.Point(136, 5)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(5)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(121, 39)
        Me.btnPrint.TabIndex = 6
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnAddToPL
        '
        Me.btnAddToPL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddToPL.AutoSize = True
        Me.btnAddToPL.Location = New System.Drawing.Point(5, 54)
        Me.btnAddToPL.Margin = New System.Windows.Forms.Padding(5)
        Me.btnAddToPL.Name = "btnAddToPL"
        Me.btnAddToPL.Size = New System.Drawing.Size(121, 39)
        Me.btnAddToPL.TabIndex = 0
        Me.btnAddToPL.Text = "Add to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "playlist"
        Me.btnAddToPL.UseVisualStyleBackColor = True
        '
        'btnSavePL
        '
        Me.btnSavePL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSavePL.AutoSize = True
        Me.btnSavePL.Location = New System.Drawing.Point(136, 54)
        Me.btnSavePL.Margin = New System.Windows.Forms.Padding(5)
        Me.btnSavePL.Name = "btnSavePL"
        Me.btnSavePL.Size = New System.Drawing.Size(121, 39)
        Me.btnSavePL.TabIndex = 0
        Me.btnSavePL.Text = "Save" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "playlist"
        Me.btnSavePL.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEdit.AutoSize = True
        Me.btnEdit.Location = New System.Drawing.Point(5, 103)
        Me.btnEdit.Margin = New System.Windows.Forms.Padding(5)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(121, 39)
        Me.btnEdit.TabIndex = 1
        Me.btnEdit.Text = "Edit" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "song"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnClearPL
        '
        Me.btnClearPL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearPL.AutoSize = True
        Me.btnClearPL.Location = New System.Drawing.Point(136, 103)
        Me.btnClearPL.Margin = New System.Windows.Forms.Padding(5)
        Me.btnClearPL.Name = "btnClearPL"
        Me.btnClearPL.Size = New System.Drawing.Size(121, 39)
        Me.btnClearPL.TabIndex = 2
        Me.btnClearPL.Text = "Clear" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "playlist"
        Me.btnClearPL.UseVisualStyleBackColor = True
        '
        'btnDuplicate
        '
        Me.btnDuplicate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDuplicate.AutoSize = True
        Me.btnDuplicate.Location = New System.Drawing.Point(5, 152)
        Me.btnDuplicate.Margin = New System.Windows.Forms.Padding(5)
        Me.btnDuplicate.Name = "btnDuplicate"
        Me.btnDuplicate.Size = New System.Drawing.Size(121, 39)
        Me.btnDuplicate.TabIndex = 2
        Me.btnDuplicate.Text = "Duplicate song"
        Me.btnDuplicate.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.AutoSize = True
        Me.btnUp.Location = New System.Drawing.Point(136, 152)
        Me.btnUp.Margin = New System.Windows.Forms.Padding(5)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(121, 39)
        Me.btnUp.TabIndex = 3
        Me.btnUp.Text = "Move up"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnDeleteSong
        '
        Me.btnDeleteSong.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteSong.AutoSize = True
        Me.btnDeleteSong.Location = New System.Drawing.Point(5, 201)
        Me.btnDeleteSong.Margin = New System.Windows.Forms.Padding(5)
        Me.btnDeleteSong.Name = "btnDeleteSong"
        Me.btnDeleteSong.Size = New System.Drawing.Size(121, 39)
        Me.btnDeleteSong.TabIndex = 13
        Me.btnDeleteSong.Text = "Delete song"
        Me.btnDeleteSong.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.AutoSize = True
        Me.btnDown.Location = New System.Drawing.Point(136, 201)
        Me.btnDown.Margin = New System.Windows.Forms.Padding(5)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(121, 39)
        Me.btnDown.TabIndex = 4
        Me.btnDown.Text = "Move down"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnDeletePL
        '
        Me.btnDeletePL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeletePL.AutoSize = True
        Me.btnDeletePL.Location = New System.Drawing.Point(136, 250)
        Me.btnDeletePL.Margin = New System.Windows.Forms.Padding(5)
        Me.btnDeletePL.Name = "btnDeletePL"
        Me.btnDeletePL.Size = New System.Drawing.Size(121, 23)
        Me.btnDeletePL.TabIndex = 1
        Me.btnDeletePL.Text = "Remove song"
        Me.btnDeletePL.UseVisualStyleBackColor = True
        '
        'tbTitles
        '
        Me.tbTitles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbTitles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbTitles.Location = New System.Drawing.Point(3, 72)
        Me.tbTitles.Name = "tbTitles"
        Me.tbTitles.Size = New System.Drawing.Size(139, 20)
        Me.tbTitles.TabIndex = 0
        '
        'lblTitleRecs
        '
        Me.lblTitleRecs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitleRecs.AutoEllipsis = True
        Me.lblTitleRecs.AutoSize = True
        Me.tlpSongs.SetColumnSpan(Me.lblTitleRecs, 2)
        Me.lblTitleRecs.Location = New System.Drawing.Point(3, 95)
        Me.lblTitleRecs.Name = "lblTitleRecs"
        Me.lblTitleRecs.Size = New System.Drawing.Size(284, 13)
        Me.lblTitleRecs.TabIndex = 12
        Me.lblTitleRecs.Text = "Label1"
        '
        'tbSearch
        '
        Me.tbSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbSearch.Location = New System.Drawing.Point(148, 72)
        Me.tbSearch.Name = "tbSearch"
        Me.tbSearch.Size = New System.Drawing.Size(139, 20)
        Me.tbSearch.TabIndex = 0
        '
        'btnChords
        '
        Me.btnChords.AutoSize = True
        Me.btnChords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnChords.Location = New System.Drawing.Point(295, 74)
        Me.btnChords.Margin = New System.Windows.Forms.Padding(5)
        Me.btnChords.Name = "btnChords"
        Me.tlpSongs.SetRowSpan(Me.btnChords, 2)
        Me.btnChords.Size = New System.Drawing.Size(126, 62)
        Me.btnChords.TabIndex = 9
        Me.btnChords.Text = "Display" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "chords"
        Me.btnChords.UseVisualStyleBackColor = True
        '
        'btnMusic
        '
        Me.btnMusic.AutoSize = True
        Me.btnMusic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMusic.Location = New System.Drawing.Point(431, 74)
        Me.btnMusic.Margin = New System.Windows.Forms.Padding(5)
        Me.btnMusic.Name = "btnMusic"
        Me.tlpSongs.SetRowSpan(Me.btnMusic, 2)
        Me.btnMusic.Size = New System.Drawing.Size(126, 62)
        Me.btnMusic.TabIndex = 1
        Me.btnMusic.Text = "Display music"
        Me.btnMusic.UseVisualStyleBackColor = True
        '
        'btnSavedPLs
        '
        Me.btnSavedPLs.AutoSize = True
        Me.btnSavedPLs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSavedPLs.Location = New System.Drawing.Point(567, 5)
        Me.btnSavedPLs.Margin = New System.Windows.Forms.Padding(5)
        Me.btnSavedPLs.Name = "btnSavedPLs"
        Me.btnSavedPLs.Size = New System.Drawing.Size(283, 30)
        Me.btnSavedPLs.TabIndex = 5
        Me.btnSavedPLs.Text = "Saved playlists"
        Me.btnSavedPLs.UseVisualStyleBackColor = True
        '
        'btnAddsong
        '
        Me.btnAddsong.AutoSize = True
        Me.tlpSongs.SetColumnSpan(Me.btnAddsong, 2)
        Me.btnAddsong.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAddsong.Location = New System.Drawing.Point(295, 5)
        Me.btnAddsong.Margin = New System.Windows.Forms.Padding(5)
        Me.btnAddsong.Name = "btnAddsong"
        Me.btnAddsong.Size = New System.Drawing.Size(262, 30)
        Me.btnAddsong.TabIndex = 4
        Me.btnAddsong.Text = "Add song"
        Me.btnAddsong.UseVisualStyleBackColor = True
        '
        'btnTitles
        '
        Me.btnTitles.AutoSize = True
        Me.btnTitles.Location = New System.Drawing.Point(3, 43)
        Me.btnTitles.Name = "btnTitles"
        Me.btnTitles.Size = New System.Drawing.Size(114, 23)
        Me.btnTitles.TabIndex = 0
        Me.btnTitles.Text = "Titles"
        Me.btnTitles.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.AutoSize = True
        Me.btnSearch.Location = New System.Drawing.Point(148, 43)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(114, 23)
        Me.btnSearch.TabIndex = 1
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'lblPL
        '
        Me.lblPL.AutoEllipsis = True
        Me.lblPL.AutoSize = True
        Me.lblPL.Location = New System.Drawing.Point(565, 40)
        Me.lblPL.Name = "lblPL"
        Me.lblPL.Size = New System.Drawing.Size(63, 13)
        Me.lblPL.TabIndex = 7
        Me.lblPL.Text = "New playlist"
        '
        'lbPlaylist
        '
        Me.lbPlaylist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbPlaylist.FormattingEnabled = True
        Me.lbPlaylist.Location = New System.Drawing.Point(565, 72)
        Me.lbPlaylist.Name = "lbPlaylist"
        Me.tlpSongs.SetRowSpan(Me.lbPlaylist, 3)
        Me.lbPlaylist.Size = New System.Drawing.Size(287, 361)
        Me.lbPlaylist.TabIndex = 8
        '
        'btnChangeLib
        '
        Me.btnChangeLib.AutoSize = True
        Me.tlpSongs.SetColumnSpan(Me.btnChangeLib, 2)
        Me.btnChangeLib.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnChangeLib.Location = New System.Drawing.Point(3, 3)
        Me.btnChangeLib.Name = "btnChangeLib"
        Me.btnChangeLib.Size = New System.Drawing.Size(284, 34)
        Me.btnChangeLib.TabIndex = 10
        Me.btnChangeLib.Text = "Change library"
        Me.btnChangeLib.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.AutoEllipsis = True
        Me.tlpSongs.SetColumnSpan(Me.lblTitle, 2)
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Location = New System.Drawing.Point(293, 40)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(266, 29)
        Me.lblTitle.TabIndex = 11
        '
        'lbSearch
        '
        Me.lbSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbSearch.FormattingEnabled = True
        Me.lbSearch.Location = New System.Drawing.Point(148, 144)
        Me.lbSearch.Name = "lbSearch"
        Me.lbSearch.Size = New System.Drawing.Size(139, 289)
        Me.lbSearch.TabIndex = 1
        '
        'lbTitles
        '
        Me.lbTitles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbTitles.FormattingEnabled = True
        Me.lbTitles.Location = New System.Drawing.Point(3, 144)
        Me.lbTitles.Name = "lbTitles"
        Me.lbTitles.Size = New System.Drawing.Size(139, 289)
        Me.lbTitles.TabIndex = 1
        '
        'PrintDocument1
        '
        '
        'PrintDocument2
        '
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintPreviewDialog2
        '
        Me.PrintPreviewDialog2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog2.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog2.Document = Me.PrintDocument2
        Me.PrintPreviewDialog2.Enabled = True
        Me.PrintPreviewDialog2.Icon = CType(resources.GetObject("PrintPreviewDialog2.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog2.Name = "PrintPreviewDialog2"
        Me.PrintPreviewDialog2.Visible = False
        '
        'tsOnlinehelp
        '
        Me.tsOnlinehelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsOnlinehelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsOnlinehelp.Image = CType(resources.GetObject("tsOnlinehelp.Image"), System.Drawing.Image)
        Me.tsOnlinehelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsOnlinehelp.Margin = New System.Windows.Forms.Padding(0, 1, 3, 2)
        Me.tsOnlinehelp.Name = "tsOnlinehelp"
        Me.tsOnlinehelp.Size = New System.Drawing.Size(278, 59)
        Me.tsOnlinehelp.Text = "Online Help"
        '
        'AllSongs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = My.MySettings.Default.MainBackcolour
        Me.ClientSize = New System.Drawing.Size(855, 498)
        Me.Controls.Add(Me.tlpSongs)
        Me.Controls.Add(Me.tsMain)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "MainBackcolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AllSongs"
        Me.Text = "All Songs"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.tlpSongs.ResumeLayout(False)
        Me.tlpSongs.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tlpbtns.ResumeLayout(False)
        Me.tlpbtns.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbHome As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLib As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslDesc As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tlpSongs As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnTitles As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents tbTitles As System.Windows.Forms.TextBox
    Friend WithEvents lbTitles As System.Windows.Forms.ListBox
    Friend WithEvents tbSearch As System.Windows.Forms.TextBox
    Friend WithEvents lbSearch As System.Windows.Forms.ListBox
    Friend WithEvents btnMusic As System.Windows.Forms.Button
    Friend WithEvents btnDetails As System.Windows.Forms.Button
    Friend WithEvents btnAddsong As System.Windows.Forms.Button
    Friend WithEvents btnAddToPL As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDuplicate As System.Windows.Forms.Button
    Friend WithEvents btnSavedPLs As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnClearPL As System.Windows.Forms.Button
    Friend WithEvents btnDeletePL As System.Windows.Forms.Button
    Friend WithEvents btnSavePL As System.Windows.Forms.Button
    Friend WithEvents lblPL As System.Windows.Forms.Label
    Friend WithEvents lbPlaylist As System.Windows.Forms.ListBox
    Friend WithEvents btnChords As System.Windows.Forms.Button
    Friend WithEvents btnChangeLib As System.Windows.Forms.Button
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblTitleRecs As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnDeleteSong As System.Windows.Forms.Button
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintPreviewDialog2 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tlpbtns As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tsHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsOnlinehelp As System.Windows.Forms.ToolStripButton
End Class
