Partial Class FullScreenNew2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FullScreenNew2))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.nmuPlaylistAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayNowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lbPlaylist = New System.Windows.Forms.ListBox()
        Me.cmsPlaylist = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MoveUpToolStripMenuIitem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveFromPlaylistToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblFocus = New System.Windows.Forms.Label()
        Me.pnlNavBar = New System.Windows.Forms.FlowLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.msOnScreen = New System.Windows.Forms.MenuStrip()
        Me.tsmplus = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmminus = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmOSK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAudio = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmTempo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmBlack = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmWhite = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCloseMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmEscape = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlProps = New System.Windows.Forms.Panel()
        Me.btnMove2 = New System.Windows.Forms.Panel()
        Me.lblType = New System.Windows.Forms.Label()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlRotate = New System.Windows.Forms.Panel()
        Me.chkRotate = New System.Windows.Forms.CheckBox()
        Me.pnlLWidth = New System.Windows.Forms.Panel()
        Me.nupLineWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlPenColour = New System.Windows.Forms.Panel()
        Me.btnPColour = New System.Windows.Forms.Button()
        Me.btStrokingColor = New System.Windows.Forms.Button()
        Me.lblPen = New System.Windows.Forms.Label()
        Me.pnlFillColour = New System.Windows.Forms.Panel()
        Me.btnTrans = New System.Windows.Forms.Button()
        Me.btnFColour = New System.Windows.Forms.Button()
        Me.btFillingColor = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlFont = New System.Windows.Forms.Panel()
        Me.lblFont = New System.Windows.Forms.Label()
        Me.btnText = New System.Windows.Forms.Button()
        Me.pnlLink = New System.Windows.Forms.Panel()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.tbLink = New System.Windows.Forms.TextBox()
        Me.tbLinkText = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlOpacity = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbOpacity = New System.Windows.Forms.TrackBar()
        Me.lblOpacity = New System.Windows.Forms.Label()
        Me.pnlArrow = New System.Windows.Forms.Panel()
        Me.nArrowH = New System.Windows.Forms.NumericUpDown()
        Me.nArrowW = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.rbArrow2 = New System.Windows.Forms.RadioButton()
        Me.rbArrow1 = New System.Windows.Forms.RadioButton()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.lblpaging = New System.Windows.Forms.Label()
        Me.btnRightScroll = New System.Windows.Forms.Button()
        Me.btnLeftScroll = New System.Windows.Forms.Button()
        Me.pnlNavContainer = New System.Windows.Forms.Panel()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.tsbRBroad = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbRMedium = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbRFine = New System.Windows.Forms.ToolStripMenuItem()
        Me.scFS = New System.Windows.Forms.SplitContainer()
        Me.tlpPL = New System.Windows.Forms.TableLayoutPanel()
        Me.rtbNotes = New MibeVel.RichTextBoxPrintCtrl()
        Me.pnlWMP = New System.Windows.Forms.Panel()
        Me.tscMain = New System.Windows.Forms.ToolStripContainer()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbSelect = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsbHighlight = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsbRect = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbFreeHighlight = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbFHFine = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbFHMedium = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbFHBroad = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbFinePen = New System.Windows.Forms.ToolStripButton()
        Me.tsText = New System.Windows.Forms.ToolStripButton()
        Me.tsStickyNote = New System.Windows.Forms.ToolStripButton()
        Me.tsbLine = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsbStraightline = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbConnectedLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbFreehandLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbArrow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbShape = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsbRectangle = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbEllipse = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbRoundRect = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbFillRect = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbFillEllipse = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbFillRoundRect = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbGallery = New System.Windows.Forms.ToolStripButton()
        Me.tsbMarkers = New System.Windows.Forms.ToolStripButton()
        Me.tsbRubber = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsbRFine2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbRMedium2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbRBroad2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsLink = New System.Windows.Forms.ToolStripButton()
        Me.tsPageJump = New System.Windows.Forms.ToolStripButton()
        Me.msActions = New System.Windows.Forms.MenuStrip()
        Me.tsmCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsBurnAnnot = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDeleteAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm150 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm200 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmZoomIN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmZoomOUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFitToViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmKeyboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.cmsPlaylist.SuspendLayout()
        Me.msOnScreen.SuspendLayout()
        Me.pnlProps.SuspendLayout()
        Me.btnMove2.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.pnlRotate.SuspendLayout()
        Me.pnlLWidth.SuspendLayout()
        CType(Me.nupLineWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPenColour.SuspendLayout()
        Me.pnlFillColour.SuspendLayout()
        Me.pnlFont.SuspendLayout()
        Me.pnlLink.SuspendLayout()
        Me.pnlOpacity.SuspendLayout()
        CType(Me.tbOpacity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlArrow.SuspendLayout()
        CType(Me.nArrowH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nArrowW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.pnlNavContainer.SuspendLayout()
        CType(Me.scFS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scFS.Panel1.SuspendLayout()
        Me.scFS.Panel2.SuspendLayout()
        Me.scFS.SuspendLayout()
        Me.tlpPL.SuspendLayout()
        Me.tscMain.ContentPanel.SuspendLayout()
        Me.tscMain.LeftToolStripPanel.SuspendLayout()
        Me.tscMain.TopToolStripPanel.SuspendLayout()
        Me.tscMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.msActions.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.nmuPlaylistAdd, Me.DisplayNowToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(151, 48)
        '
        'nmuPlaylistAdd
        '
        Me.nmuPlaylistAdd.Image = CType(resources.GetObject("nmuPlaylistAdd.Image"), System.Drawing.Image)
        Me.nmuPlaylistAdd.Name = "nmuPlaylistAdd"
        Me.nmuPlaylistAdd.Size = New System.Drawing.Size(150, 22)
        Me.nmuPlaylistAdd.Text = "Add to Playlist"
        '
        'DisplayNowToolStripMenuItem
        '
        Me.DisplayNowToolStripMenuItem.Name = "DisplayNowToolStripMenuItem"
        Me.DisplayNowToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.DisplayNowToolStripMenuItem.Text = "Display now"
        '
        'lbPlaylist
        '
        Me.lbPlaylist.ContextMenuStrip = Me.cmsPlaylist
        Me.lbPlaylist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbPlaylist.FormattingEnabled = True
        Me.lbPlaylist.Location = New System.Drawing.Point(3, 3)
        Me.lbPlaylist.MinimumSize = New System.Drawing.Size(4, 150)
        Me.lbPlaylist.Name = "lbPlaylist"
        Me.lbPlaylist.Size = New System.Drawing.Size(436, 232)
        Me.lbPlaylist.TabIndex = 5
        '
        'cmsPlaylist
        '
        Me.cmsPlaylist.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoveUpToolStripMenuIitem, Me.MoveDownToolStripMenuItem, Me.RemoveFromPlaylistToolStripMenuItem})
        Me.cmsPlaylist.Name = "cmsPlaylist"
        Me.cmsPlaylist.Size = New System.Drawing.Size(211, 70)
        '
        'MoveUpToolStripMenuIitem
        '
        Me.MoveUpToolStripMenuIitem.Image = CType(resources.GetObject("MoveUpToolStripMenuIitem.Image"), System.Drawing.Image)
        Me.MoveUpToolStripMenuIitem.Name = "MoveUpToolStripMenuIitem"
        Me.MoveUpToolStripMenuIitem.ShortcutKeys = CType(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys)
        Me.MoveUpToolStripMenuIitem.Size = New System.Drawing.Size(210, 22)
        Me.MoveUpToolStripMenuIitem.Text = "Move up"
        Me.MoveUpToolStripMenuIitem.ToolTipText = "Move up in list"
        '
        'MoveDownToolStripMenuItem
        '
        Me.MoveDownToolStripMenuItem.Image = CType(resources.GetObject("MoveDownToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MoveDownToolStripMenuItem.Name = "MoveDownToolStripMenuItem"
        Me.MoveDownToolStripMenuItem.ShortcutKeys = CType(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys)
        Me.MoveDownToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.MoveDownToolStripMenuItem.Text = "Move down"
        Me.MoveDownToolStripMenuItem.ToolTipText = "Move down in list"
        '
        'RemoveFromPlaylistToolStripMenuItem
        '
        Me.RemoveFromPlaylistToolStripMenuItem.Name = "RemoveFromPlaylistToolStripMenuItem"
        Me.RemoveFromPlaylistToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.RemoveFromPlaylistToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.RemoveFromPlaylistToolStripMenuItem.Text = "Remove from Playlist"
        '
        'lblFocus
        '
        Me.lblFocus.AutoEllipsis = True
        Me.lblFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFocus.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.lblFocus.ForeColor = System.Drawing.Color.Black
        Me.lblFocus.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblFocus.Location = New System.Drawing.Point(0, 0)
        Me.lblFocus.Name = "lblFocus"
        Me.lblFocus.Size = New System.Drawing.Size(360, 40)
        Me.lblFocus.TabIndex = 0
        Me.lblFocus.Text = "Title"
        Me.lblFocus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlNavBar
        '
        Me.pnlNavBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNavBar.BackColor = System.Drawing.Color.Transparent
        Me.pnlNavBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlNavBar.Location = New System.Drawing.Point(44, 6)
        Me.pnlNavBar.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlNavBar.Name = "pnlNavBar"
        Me.pnlNavBar.Size = New System.Drawing.Size(723, 62)
        Me.pnlNavBar.TabIndex = 6
        Me.pnlNavBar.WrapContents = False
        '
        'msOnScreen
        '
        Me.msOnScreen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.msOnScreen.BackColor = System.Drawing.Color.White
        Me.msOnScreen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.msOnScreen.Dock = System.Windows.Forms.DockStyle.None
        Me.msOnScreen.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.msOnScreen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmplus, Me.tsmminus, Me.tsmPlaylist, Me.tsmOSK, Me.tsmNotes, Me.tsmAudio, Me.tsmTempo, Me.tsmBlack, Me.tsmWhite, Me.tsmCloseMenu, Me.tsmEscape})
        Me.msOnScreen.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.msOnScreen.Location = New System.Drawing.Point(43, 321)
        Me.msOnScreen.Name = "msOnScreen"
        Me.msOnScreen.Size = New System.Drawing.Size(142, 203)
        Me.msOnScreen.TabIndex = 8
        Me.msOnScreen.Text = "MenuStrip1"
        Me.msOnScreen.Visible = False
        '
        'tsmplus
        '
        Me.tsmplus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmplus.Image = CType(resources.GetObject("tsmplus.Image"), System.Drawing.Image)
        Me.tsmplus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmplus.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmplus.Name = "tsmplus"
        Me.tsmplus.Size = New System.Drawing.Size(136, 19)
        Me.tsmplus.Text = "Transpose up (+)"
        Me.tsmplus.Visible = False
        '
        'tsmminus
        '
        Me.tsmminus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmminus.Image = CType(resources.GetObject("tsmminus.Image"), System.Drawing.Image)
        Me.tsmminus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmminus.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmminus.Name = "tsmminus"
        Me.tsmminus.Size = New System.Drawing.Size(136, 19)
        Me.tsmminus.Text = "Transpose down (-)"
        Me.tsmminus.Visible = False
        '
        'tsmPlaylist
        '
        Me.tsmPlaylist.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmPlaylist.Image = My.Resources.Resources.playlist_32
        Me.tsmPlaylist.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmPlaylist.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmPlaylist.Name = "tsmPlaylist"
        Me.tsmPlaylist.Size = New System.Drawing.Size(136, 19)
        Me.tsmPlaylist.Text = "Show/hide Play list (P)"
        Me.tsmPlaylist.Visible = False
        '
        'tsmOSK
        '
        Me.tsmOSK.CheckOnClick = True
        Me.tsmOSK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmOSK.Image = CType(resources.GetObject("tsmOSK.Image"), System.Drawing.Image)
        Me.tsmOSK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmOSK.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmOSK.Name = "tsmOSK"
        Me.tsmOSK.Padding = New System.Windows.Forms.Padding(4, 0, 4, 10)
        Me.tsmOSK.Size = New System.Drawing.Size(135, 29)
        Me.tsmOSK.Text = "Keyboard"
        Me.tsmOSK.ToolTipText = "On screen keyboard"
        '
        'tsmNotes
        '
        Me.tsmNotes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmNotes.Image = My.Resources.Resources.notes2_blue1_32
        Me.tsmNotes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmNotes.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmNotes.Name = "tsmNotes"
        Me.tsmNotes.Size = New System.Drawing.Size(135, 19)
        Me.tsmNotes.Text = "Show/hide Notes (N)"
        '
        'tsmAudio
        '
        Me.tsmAudio.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmAudio.Image = My.Resources.Resources.audio2_32
        Me.tsmAudio.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmAudio.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmAudio.Name = "tsmAudio"
        Me.tsmAudio.Size = New System.Drawing.Size(135, 19)
        Me.tsmAudio.Text = "Play Audio file (A)"
        '
        'tsmTempo
        '
        Me.tsmTempo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmTempo.Image = My.Resources.Resources.metronome_32
        Me.tsmTempo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmTempo.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmTempo.Name = "tsmTempo"
        Me.tsmTempo.Size = New System.Drawing.Size(135, 19)
        Me.tsmTempo.Text = "Metronome (M or T)"
        '
        'tsmBlack
        '
        Me.tsmBlack.BackColor = System.Drawing.Color.White
        Me.tsmBlack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmBlack.Image = CType(resources.GetObject("tsmBlack.Image"), System.Drawing.Image)
        Me.tsmBlack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmBlack.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmBlack.Name = "tsmBlack"
        Me.tsmBlack.Size = New System.Drawing.Size(135, 19)
        Me.tsmBlack.Text = "Black screen (B)"
        '
        'tsmWhite
        '
        Me.tsmWhite.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmWhite.Image = CType(resources.GetObject("tsmWhite.Image"), System.Drawing.Image)
        Me.tsmWhite.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmWhite.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmWhite.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmWhite.Name = "tsmWhite"
        Me.tsmWhite.Size = New System.Drawing.Size(135, 19)
        Me.tsmWhite.Text = "White screen (W)"
        '
        'tsmCloseMenu
        '
        Me.tsmCloseMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmCloseMenu.Image = CType(resources.GetObject("tsmCloseMenu.Image"), System.Drawing.Image)
        Me.tsmCloseMenu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmCloseMenu.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.tsmCloseMenu.Name = "tsmCloseMenu"
        Me.tsmCloseMenu.Size = New System.Drawing.Size(135, 19)
        Me.tsmCloseMenu.Text = "Close this menu"
        '
        'tsmEscape
        '
        Me.tsmEscape.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmEscape.Image = My.Resources.Resources.fullscreen_32
        Me.tsmEscape.Name = "tsmEscape"
        Me.tsmEscape.Size = New System.Drawing.Size(135, 19)
        Me.tsmEscape.Text = "Close Full Screen (Esc)"
        '
        'pnlProps
        '
        Me.pnlProps.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlProps.BackColor = System.Drawing.Color.White
        Me.pnlProps.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlProps.Controls.Add(Me.btnMove2)
        Me.pnlProps.Controls.Add(Me.TabControl2)
        Me.pnlProps.Location = New System.Drawing.Point(419, 61)
        Me.pnlProps.Name = "pnlProps"
        Me.pnlProps.Size = New System.Drawing.Size(221, 505)
        Me.pnlProps.TabIndex = 9
        Me.pnlProps.Visible = False
        '
        'btnMove2
        '
        Me.btnMove2.BackColor = System.Drawing.Color.RoyalBlue
        Me.btnMove2.BackgroundImage = CType(resources.GetObject("btnMove2.BackgroundImage"), System.Drawing.Image)
        Me.btnMove2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMove2.Controls.Add(Me.lblType)
        Me.btnMove2.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.btnMove2.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnMove2.Location = New System.Drawing.Point(0, 0)
        Me.btnMove2.Name = "btnMove2"
        Me.btnMove2.Size = New System.Drawing.Size(219, 24)
        Me.btnMove2.TabIndex = 1
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.BackColor = System.Drawing.Color.Transparent
        Me.lblType.ForeColor = System.Drawing.Color.White
        Me.lblType.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblType.Location = New System.Drawing.Point(8, 4)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(0, 13)
        Me.lblType.TabIndex = 0
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Location = New System.Drawing.Point(3, 25)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(216, 478)
        Me.TabControl2.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.FlowLayoutPanel2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(208, 452)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Properties"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.Controls.Add(Me.pnlRotate)
        Me.FlowLayoutPanel2.Controls.Add(Me.pnlLWidth)
        Me.FlowLayoutPanel2.Controls.Add(Me.pnlPenColour)
        Me.FlowLayoutPanel2.Controls.Add(Me.pnlFillColour)
        Me.FlowLayoutPanel2.Controls.Add(Me.pnlFont)
        Me.FlowLayoutPanel2.Controls.Add(Me.pnlLink)
        Me.FlowLayoutPanel2.Controls.Add(Me.pnlOpacity)
        Me.FlowLayoutPanel2.Controls.Add(Me.pnlArrow)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(202, 446)
        Me.FlowLayoutPanel2.TabIndex = 20
        '
        'pnlRotate
        '
        Me.pnlRotate.Controls.Add(Me.chkRotate)
        Me.pnlRotate.Location = New System.Drawing.Point(3, 3)
        Me.pnlRotate.Name = "pnlRotate"
        Me.pnlRotate.Size = New System.Drawing.Size(200, 30)
        Me.pnlRotate.TabIndex = 22
        '
        'chkRotate
        '
        Me.chkRotate.AutoSize = True
        Me.chkRotate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkRotate.Location = New System.Drawing.Point(16, 3)
        Me.chkRotate.Name = "chkRotate"
        Me.chkRotate.Size = New System.Drawing.Size(95, 17)
        Me.chkRotate.TabIndex = 0
        Me.chkRotate.Text = "Allow rotation?"
        Me.chkRotate.UseVisualStyleBackColor = True
        '
        'pnlLWidth
        '
        Me.pnlLWidth.Controls.Add(Me.nupLineWidth)
        Me.pnlLWidth.Controls.Add(Me.Label1)
        Me.pnlLWidth.Location = New System.Drawing.Point(3, 39)
        Me.pnlLWidth.Name = "pnlLWidth"
        Me.pnlLWidth.Size = New System.Drawing.Size(200, 32)
        Me.pnlLWidth.TabIndex = 23
        '
        'nupLineWidth
        '
        Me.nupLineWidth.DecimalPlaces = 3
        Me.nupLineWidth.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nupLineWidth.Location = New System.Drawing.Point(121, 3)
        Me.nupLineWidth.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nupLineWidth.Name = "nupLineWidth"
        Me.nupLineWidth.Size = New System.Drawing.Size(55, 20)
        Me.nupLineWidth.TabIndex = 9
        Me.nupLineWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nupLineWidth.Value = New Decimal(New Integer() {2, 0, 0, 131072})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(13, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Line Width:"
        '
        'pnlPenColour
        '
        Me.pnlPenColour.Controls.Add(Me.btnPColour)
        Me.pnlPenColour.Controls.Add(Me.btStrokingColor)
        Me.pnlPenColour.Controls.Add(Me.lblPen)
        Me.pnlPenColour.Location = New System.Drawing.Point(3, 77)
        Me.pnlPenColour.Name = "pnlPenColour"
        Me.pnlPenColour.Size = New System.Drawing.Size(200, 32)
        Me.pnlPenColour.TabIndex = 24
        '
        'btnPColour
        '
        Me.btnPColour.BackgroundImage = CType(resources.GetObject("btnPColour.BackgroundImage"), System.Drawing.Image)
        Me.btnPColour.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnPColour.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPColour.Location = New System.Drawing.Point(144, 0)
        Me.btnPColour.Name = "btnPColour"
        Me.btnPColour.Size = New System.Drawing.Size(32, 32)
        Me.btnPColour.TabIndex = 12
        Me.btnPColour.UseVisualStyleBackColor = True
        '
        'btStrokingColor
        '
        Me.btStrokingColor.BackColor = System.Drawing.Color.Black
        Me.btStrokingColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btStrokingColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btStrokingColor.Location = New System.Drawing.Point(114, 8)
        Me.btStrokingColor.Name = "btStrokingColor"
        Me.btStrokingColor.Size = New System.Drawing.Size(16, 16)
        Me.btStrokingColor.TabIndex = 11
        Me.btStrokingColor.UseVisualStyleBackColor = False
        '
        'lblPen
        '
        Me.lblPen.AutoSize = True
        Me.lblPen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPen.Location = New System.Drawing.Point(14, 12)
        Me.lblPen.Name = "lblPen"
        Me.lblPen.Size = New System.Drawing.Size(62, 13)
        Me.lblPen.TabIndex = 10
        Me.lblPen.Text = "Pen Colour:"
        '
        'pnlFillColour
        '
        Me.pnlFillColour.Controls.Add(Me.btnTrans)
        Me.pnlFillColour.Controls.Add(Me.btnFColour)
        Me.pnlFillColour.Controls.Add(Me.btFillingColor)
        Me.pnlFillColour.Controls.Add(Me.Label3)
        Me.pnlFillColour.Location = New System.Drawing.Point(3, 115)
        Me.pnlFillColour.Name = "pnlFillColour"
        Me.pnlFillColour.Size = New System.Drawing.Size(200, 36)
        Me.pnlFillColour.TabIndex = 25
        '
        'btnTrans
        '
        Me.btnTrans.BackColor = System.Drawing.Color.White
        Me.btnTrans.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic)
        Me.btnTrans.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnTrans.Location = New System.Drawing.Point(75, 7)
        Me.btnTrans.Name = "btnTrans"
        Me.btnTrans.Size = New System.Drawing.Size(29, 22)
        Me.btnTrans.TabIndex = 15
        Me.btnTrans.Text = "Tr"
        Me.btnTrans.UseVisualStyleBackColor = False
        '
        'btnFColour
        '
        Me.btnFColour.BackgroundImage = CType(resources.GetObject("btnFColour.BackgroundImage"), System.Drawing.Image)
        Me.btnFColour.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnFColour.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnFColour.Location = New System.Drawing.Point(144, 0)
        Me.btnFColour.Name = "btnFColour"
        Me.btnFColour.Size = New System.Drawing.Size(32, 32)
        Me.btnFColour.TabIndex = 14
        Me.btnFColour.UseVisualStyleBackColor = True
        '
        'btFillingColor
        '
        Me.btFillingColor.BackColor = System.Drawing.Color.Red
        Me.btFillingColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btFillingColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btFillingColor.Location = New System.Drawing.Point(110, 3)
        Me.btFillingColor.Name = "btFillingColor"
        Me.btFillingColor.Size = New System.Drawing.Size(25, 26)
        Me.btFillingColor.TabIndex = 13
        Me.btFillingColor.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(14, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Fill Colour:"
        '
        'pnlFont
        '
        Me.pnlFont.Controls.Add(Me.lblFont)
        Me.pnlFont.Controls.Add(Me.btnText)
        Me.pnlFont.Location = New System.Drawing.Point(3, 157)
        Me.pnlFont.Name = "pnlFont"
        Me.pnlFont.Size = New System.Drawing.Size(200, 36)
        Me.pnlFont.TabIndex = 26
        '
        'lblFont
        '
        Me.lblFont.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblFont.Location = New System.Drawing.Point(14, 7)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(121, 29)
        Me.lblFont.TabIndex = 1
        Me.lblFont.Text = "Label6"
        '
        'btnText
        '
        Me.btnText.AutoSize = True
        Me.btnText.BackColor = System.Drawing.Color.White
        Me.btnText.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic)
        Me.btnText.ForeColor = System.Drawing.Color.Navy
        Me.btnText.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnText.Location = New System.Drawing.Point(144, 1)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(39, 32)
        Me.btnText.TabIndex = 0
        Me.btnText.Text = "Aa"
        Me.btnText.UseVisualStyleBackColor = False
        '
        'pnlLink
        '
        Me.pnlLink.Controls.Add(Me.btnBrowse)
        Me.pnlLink.Controls.Add(Me.tbLink)
        Me.pnlLink.Controls.Add(Me.tbLinkText)
        Me.pnlLink.Controls.Add(Me.Label4)
        Me.pnlLink.Controls.Add(Me.Label5)
        Me.pnlLink.Location = New System.Drawing.Point(3, 199)
        Me.pnlLink.Name = "pnlLink"
        Me.pnlLink.Size = New System.Drawing.Size(200, 130)
        Me.pnlLink.TabIndex = 27
        '
        'btnBrowse
        '
        Me.btnBrowse.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBrowse.Location = New System.Drawing.Point(17, 91)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(176, 32)
        Me.btnBrowse.TabIndex = 4
        Me.btnBrowse.Text = "Browse if local file .."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'tbLink
        '
        Me.tbLink.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbLink.Location = New System.Drawing.Point(16, 63)
        Me.tbLink.Name = "tbLink"
        Me.tbLink.Size = New System.Drawing.Size(177, 20)
        Me.tbLink.TabIndex = 3
        '
        'tbLinkText
        '
        Me.tbLinkText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbLinkText.Location = New System.Drawing.Point(16, 24)
        Me.tbLinkText.MaxLength = 100
        Me.tbLinkText.Name = "tbLinkText"
        Me.tbLinkText.Size = New System.Drawing.Size(177, 20)
        Me.tbLinkText.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(13, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Text:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(13, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(137, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Link: (web URL or local file)"
        '
        'pnlOpacity
        '
        Me.pnlOpacity.Controls.Add(Me.Label6)
        Me.pnlOpacity.Controls.Add(Me.tbOpacity)
        Me.pnlOpacity.Controls.Add(Me.lblOpacity)
        Me.pnlOpacity.Location = New System.Drawing.Point(3, 335)
        Me.pnlOpacity.Name = "pnlOpacity"
        Me.pnlOpacity.Size = New System.Drawing.Size(200, 68)
        Me.pnlOpacity.TabIndex = 28
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(16, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 78
        Me.Label6.Text = "Transparency"
        '
        'tbOpacity
        '
        Me.tbOpacity.AutoSize = False
        Me.tbOpacity.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tbOpacity.LargeChange = 1
        Me.tbOpacity.Location = New System.Drawing.Point(6, 34)
        Me.tbOpacity.Name = "tbOpacity"
        Me.tbOpacity.Size = New System.Drawing.Size(156, 24)
        Me.tbOpacity.TabIndex = 77
        Me.tbOpacity.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblOpacity
        '
        Me.lblOpacity.AutoSize = True
        Me.lblOpacity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOpacity.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lblOpacity.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOpacity.Location = New System.Drawing.Point(170, 36)
        Me.lblOpacity.Name = "lblOpacity"
        Me.lblOpacity.Size = New System.Drawing.Size(17, 18)
        Me.lblOpacity.TabIndex = 76
        Me.lblOpacity.Text = "0"
        '
        'pnlArrow
        '
        Me.pnlArrow.Controls.Add(Me.nArrowH)
        Me.pnlArrow.Controls.Add(Me.nArrowW)
        Me.pnlArrow.Controls.Add(Me.Label8)
        Me.pnlArrow.Controls.Add(Me.Label7)
        Me.pnlArrow.Controls.Add(Me.rbArrow2)
        Me.pnlArrow.Controls.Add(Me.rbArrow1)
        Me.pnlArrow.Location = New System.Drawing.Point(3, 409)
        Me.pnlArrow.Name = "pnlArrow"
        Me.pnlArrow.Size = New System.Drawing.Size(200, 83)
        Me.pnlArrow.TabIndex = 29
        '
        'nArrowH
        '
        Me.nArrowH.Location = New System.Drawing.Point(98, 54)
        Me.nArrowH.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nArrowH.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nArrowH.Name = "nArrowH"
        Me.nArrowH.Size = New System.Drawing.Size(37, 20)
        Me.nArrowH.TabIndex = 5
        Me.nArrowH.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'nArrowW
        '
        Me.nArrowW.Location = New System.Drawing.Point(98, 32)
        Me.nArrowW.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nArrowW.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nArrowW.Name = "nArrowW"
        Me.nArrowW.Size = New System.Drawing.Size(37, 20)
        Me.nArrowW.TabIndex = 4
        Me.nArrowW.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(13, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Arrow height:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(13, 34)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Arrow width:"
        '
        'rbArrow2
        '
        Me.rbArrow2.BackgroundImage = CType(resources.GetObject("rbArrow2.BackgroundImage"), System.Drawing.Image)
        Me.rbArrow2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.rbArrow2.Checked = True
        Me.rbArrow2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbArrow2.Location = New System.Drawing.Point(82, 3)
        Me.rbArrow2.Name = "rbArrow2"
        Me.rbArrow2.Size = New System.Drawing.Size(65, 24)
        Me.rbArrow2.TabIndex = 1
        Me.rbArrow2.TabStop = True
        Me.rbArrow2.UseVisualStyleBackColor = True
        '
        'rbArrow1
        '
        Me.rbArrow1.BackgroundImage = CType(resources.GetObject("rbArrow1.BackgroundImage"), System.Drawing.Image)
        Me.rbArrow1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.rbArrow1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbArrow1.Location = New System.Drawing.Point(11, 3)
        Me.rbArrow1.Name = "rbArrow1"
        Me.rbArrow1.Size = New System.Drawing.Size(65, 24)
        Me.rbArrow1.TabIndex = 0
        Me.rbArrow1.TabStop = True
        Me.rbArrow1.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.PropertyGrid1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(208, 452)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Advanced"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.CommandsVisibleIfAvailable = False
        Me.PropertyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid1.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.Size = New System.Drawing.Size(202, 446)
        Me.PropertyGrid1.TabIndex = 3
        '
        'lblpaging
        '
        Me.lblpaging.BackColor = System.Drawing.SystemColors.Control
        Me.lblpaging.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblpaging.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        Me.lblpaging.ForeColor = System.Drawing.Color.Black
        Me.lblpaging.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblpaging.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblpaging.Location = New System.Drawing.Point(0, 577)
        Me.lblpaging.Name = "lblpaging"
        Me.lblpaging.Size = New System.Drawing.Size(945, 49)
        Me.lblpaging.TabIndex = 11
        Me.lblpaging.Text = "100 of 108 (Capo 12)"
        Me.lblpaging.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnRightScroll
        '
        Me.btnRightScroll.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnRightScroll.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnRightScroll.Location = New System.Drawing.Point(767, 6)
        Me.btnRightScroll.Margin = New System.Windows.Forms.Padding(0)
        Me.btnRightScroll.Name = "btnRightScroll"
        Me.btnRightScroll.Size = New System.Drawing.Size(44, 62)
        Me.btnRightScroll.TabIndex = 33
        Me.btnRightScroll.Text = ">"
        Me.btnRightScroll.UseVisualStyleBackColor = True
        '
        'btnLeftScroll
        '
        Me.btnLeftScroll.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnLeftScroll.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnLeftScroll.Location = New System.Drawing.Point(0, 1)
        Me.btnLeftScroll.Margin = New System.Windows.Forms.Padding(0)
        Me.btnLeftScroll.Name = "btnLeftScroll"
        Me.btnLeftScroll.Size = New System.Drawing.Size(44, 62)
        Me.btnLeftScroll.TabIndex = 34
        Me.btnLeftScroll.Text = "<"
        Me.btnLeftScroll.UseVisualStyleBackColor = True
        '
        'pnlNavContainer
        '
        Me.pnlNavContainer.BackColor = System.Drawing.Color.Transparent
        Me.pnlNavContainer.Controls.Add(Me.btnLeftScroll)
        Me.pnlNavContainer.Controls.Add(Me.pnlNavBar)
        Me.pnlNavContainer.Controls.Add(Me.btnRightScroll)
        Me.pnlNavContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlNavContainer.Location = New System.Drawing.Point(0, 482)
        Me.pnlNavContainer.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlNavContainer.Name = "pnlNavContainer"
        Me.pnlNavContainer.Size = New System.Drawing.Size(812, 71)
        Me.pnlNavContainer.TabIndex = 35
        Me.pnlNavContainer.Visible = False
        '
        'tsbRBroad
        '
        Me.tsbRBroad.CheckOnClick = True
        Me.tsbRBroad.Image = CType(resources.GetObject("tsbRBroad.Image"), System.Drawing.Image)
        Me.tsbRBroad.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRBroad.Name = "tsbRBroad"
        Me.tsbRBroad.Size = New System.Drawing.Size(135, 38)
        Me.tsbRBroad.Text = "Broad"
        Me.tsbRBroad.ToolTipText = "Broad eraser"
        '
        'tsbRMedium
        '
        Me.tsbRMedium.CheckOnClick = True
        Me.tsbRMedium.Image = CType(resources.GetObject("tsbRMedium.Image"), System.Drawing.Image)
        Me.tsbRMedium.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRMedium.Name = "tsbRMedium"
        Me.tsbRMedium.Size = New System.Drawing.Size(135, 38)
        Me.tsbRMedium.Text = "Medium"
        Me.tsbRMedium.ToolTipText = "Medium eraser"
        '
        'tsbRFine
        '
        Me.tsbRFine.CheckOnClick = True
        Me.tsbRFine.Image = CType(resources.GetObject("tsbRFine.Image"), System.Drawing.Image)
        Me.tsbRFine.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRFine.Name = "tsbRFine"
        Me.tsbRFine.Size = New System.Drawing.Size(135, 38)
        Me.tsbRFine.Text = "Fine"
        Me.tsbRFine.ToolTipText = "Fine eraser"
        '
        'scFS
        '
        Me.scFS.BackColor = My.MySettings.Default.MainBackcolour
        Me.scFS.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "MainBackcolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.scFS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scFS.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.scFS.Location = New System.Drawing.Point(0, 0)
        Me.scFS.Name = "scFS"
        '
        'scFS.Panel1
        '
        Me.scFS.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.scFS.Panel1.Controls.Add(Me.lblFocus)
        '
        'scFS.Panel2
        '
        Me.scFS.Panel2.Controls.Add(Me.tlpPL)
        Me.scFS.Size = New System.Drawing.Size(812, 482)
        Me.scFS.SplitterDistance = 360
        Me.scFS.SplitterWidth = 10
        Me.scFS.TabIndex = 36
        '
        'tlpPL
        '
        Me.tlpPL.AutoSize = True
        Me.tlpPL.ColumnCount = 1
        Me.tlpPL.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPL.Controls.Add(Me.rtbNotes, 0, 1)
        Me.tlpPL.Controls.Add(Me.lbPlaylist, 0, 0)
        Me.tlpPL.Controls.Add(Me.pnlWMP, 0, 2)
        Me.tlpPL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPL.Location = New System.Drawing.Point(0, 0)
        Me.tlpPL.Name = "tlpPL"
        Me.tlpPL.RowCount = 3
        Me.tlpPL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPL.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpPL.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpPL.Size = New System.Drawing.Size(442, 482)
        Me.tlpPL.TabIndex = 1
        '
        'rtbNotes
        '
        Me.rtbNotes.BackColor = System.Drawing.Color.White
        Me.rtbNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbNotes.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.rtbNotes.Location = New System.Drawing.Point(3, 241)
        Me.rtbNotes.MinimumSize = New System.Drawing.Size(4, 150)
        Me.rtbNotes.Name = "rtbNotes"
        Me.rtbNotes.ReadOnly = True
        Me.rtbNotes.ShortcutsEnabled = False
        Me.rtbNotes.Size = New System.Drawing.Size(436, 232)
        Me.rtbNotes.TabIndex = 1
        Me.rtbNotes.TabStop = False
        Me.rtbNotes.Text = ""
        '
        'pnlWMP
        '
        Me.pnlWMP.AutoSize = True
        Me.pnlWMP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWMP.Location = New System.Drawing.Point(3, 479)
        Me.pnlWMP.Name = "pnlWMP"
        Me.pnlWMP.Size = New System.Drawing.Size(436, 1)
        Me.pnlWMP.TabIndex = 6
        '
        'tscMain
        '
        Me.tscMain.BottomToolStripPanelVisible = False
        '
        'tscMain.ContentPanel
        '
        Me.tscMain.ContentPanel.Controls.Add(Me.scFS)
        Me.tscMain.ContentPanel.Controls.Add(Me.pnlNavContainer)
        Me.tscMain.ContentPanel.Size = New System.Drawing.Size(812, 553)
        Me.tscMain.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'tscMain.LeftToolStripPanel
        '
        Me.tscMain.LeftToolStripPanel.Controls.Add(Me.tsMain)
        Me.tscMain.Location = New System.Drawing.Point(0, 0)
        Me.tscMain.Name = "tscMain"
        Me.tscMain.RightToolStripPanelVisible = False
        Me.tscMain.Size = New System.Drawing.Size(945, 577)
        Me.tscMain.TabIndex = 1
        Me.tscMain.Text = "ToolStripContainer1"
        '
        'tscMain.TopToolStripPanel
        '
        Me.tscMain.TopToolStripPanel.Controls.Add(Me.msActions)
        '
        'tsMain
        '
        Me.tsMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSelect, Me.tsbDelete, Me.tsbCopy, Me.tsbHighlight, Me.tsbFinePen, Me.tsText, Me.tsStickyNote, Me.tsbLine, Me.tsbShape, Me.tsbGallery, Me.tsbMarkers, Me.tsbRubber, Me.tsLink, Me.tsPageJump})
        Me.tsMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.tsMain.Location = New System.Drawing.Point(0, 3)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Padding = New System.Windows.Forms.Padding(0)
        Me.tsMain.Size = New System.Drawing.Size(133, 537)
        Me.tsMain.TabIndex = 0
        '
        'tsbSelect
        '
        Me.tsbSelect.CheckOnClick = True
        Me.tsbSelect.Image = CType(resources.GetObject("tsbSelect.Image"), System.Drawing.Image)
        Me.tsbSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSelect.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.tsbSelect.Name = "tsbSelect"
        Me.tsbSelect.Size = New System.Drawing.Size(127, 36)
        Me.tsbSelect.Text = "Select"
        Me.tsbSelect.ToolTipText = "Select tool"
        '
        'tsbDelete
        '
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(132, 36)
        Me.tsbDelete.Text = "Delete"
        Me.tsbDelete.ToolTipText = "Delete selected annotation"
        '
        'tsbCopy
        '
        Me.tsbCopy.CheckOnClick = True
        Me.tsbCopy.Enabled = False
        Me.tsbCopy.Image = CType(resources.GetObject("tsbCopy.Image"), System.Drawing.Image)
        Me.tsbCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(132, 36)
        Me.tsbCopy.Text = "Copy"
        '
        'tsbHighlight
        '
        Me.tsbHighlight.AutoToolTip = False
        Me.tsbHighlight.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbRect, Me.tsbFreeHighlight})
        Me.tsbHighlight.Image = CType(resources.GetObject("tsbHighlight.Image"), System.Drawing.Image)
        Me.tsbHighlight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbHighlight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHighlight.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.tsbHighlight.Name = "tsbHighlight"
        Me.tsbHighlight.Size = New System.Drawing.Size(127, 36)
        Me.tsbHighlight.Text = "Highlight"
        Me.tsbHighlight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsbRect
        '
        Me.tsbRect.CheckOnClick = True
        Me.tsbRect.Image = CType(resources.GetObject("tsbRect.Image"), System.Drawing.Image)
        Me.tsbRect.Name = "tsbRect"
        Me.tsbRect.Size = New System.Drawing.Size(126, 22)
        Me.tsbRect.Text = "Rectangle"
        '
        'tsbFreeHighlight
        '
        Me.tsbFreeHighlight.CheckOnClick = True
        Me.tsbFreeHighlight.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbFHFine, Me.tsbFHMedium, Me.tsbFHBroad})
        Me.tsbFreeHighlight.Image = CType(resources.GetObject("tsbFreeHighlight.Image"), System.Drawing.Image)
        Me.tsbFreeHighlight.Name = "tsbFreeHighlight"
        Me.tsbFreeHighlight.Size = New System.Drawing.Size(126, 22)
        Me.tsbFreeHighlight.Text = "Freehand"
        '
        'tsbFHFine
        '
        Me.tsbFHFine.CheckOnClick = True
        Me.tsbFHFine.Image = CType(resources.GetObject("tsbFHFine.Image"), System.Drawing.Image)
        Me.tsbFHFine.Name = "tsbFHFine"
        Me.tsbFHFine.Size = New System.Drawing.Size(119, 22)
        Me.tsbFHFine.Text = "Fine"
        '
        'tsbFHMedium
        '
        Me.tsbFHMedium.CheckOnClick = True
        Me.tsbFHMedium.Image = CType(resources.GetObject("tsbFHMedium.Image"), System.Drawing.Image)
        Me.tsbFHMedium.Name = "tsbFHMedium"
        Me.tsbFHMedium.Size = New System.Drawing.Size(119, 22)
        Me.tsbFHMedium.Text = "Medium"
        '
        'tsbFHBroad
        '
        Me.tsbFHBroad.CheckOnClick = True
        Me.tsbFHBroad.Image = CType(resources.GetObject("tsbFHBroad.Image"), System.Drawing.Image)
        Me.tsbFHBroad.Name = "tsbFHBroad"
        Me.tsbFHBroad.Size = New System.Drawing.Size(119, 22)
        Me.tsbFHBroad.Text = "Broad"
        '
        'tsbFinePen
        '
        Me.tsbFinePen.CheckOnClick = True
        Me.tsbFinePen.Image = CType(resources.GetObject("tsbFinePen.Image"), System.Drawing.Image)
        Me.tsbFinePen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbFinePen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFinePen.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.tsbFinePen.Name = "tsbFinePen"
        Me.tsbFinePen.Size = New System.Drawing.Size(127, 36)
        Me.tsbFinePen.Text = "Pencil"
        Me.tsbFinePen.ToolTipText = "Fine pencil drawing"
        '
        'tsText
        '
        Me.tsText.CheckOnClick = True
        Me.tsText.Image = CType(resources.GetObject("tsText.Image"), System.Drawing.Image)
        Me.tsText.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsText.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsText.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.tsText.Name = "tsText"
        Me.tsText.Size = New System.Drawing.Size(127, 36)
        Me.tsText.Text = "Text"
        Me.tsText.ToolTipText = "Text"
        '
        'tsStickyNote
        '
        Me.tsStickyNote.CheckOnClick = True
        Me.tsStickyNote.Image = CType(resources.GetObject("tsStickyNote.Image"), System.Drawing.Image)
        Me.tsStickyNote.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsStickyNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsStickyNote.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.tsStickyNote.Name = "tsStickyNote"
        Me.tsStickyNote.Size = New System.Drawing.Size(127, 36)
        Me.tsStickyNote.Text = "Sticky"
        Me.tsStickyNote.ToolTipText = "Sticky Note"
        '
        'tsbLine
        '
        Me.tsbLine.AutoToolTip = False
        Me.tsbLine.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbStraightline, Me.tsbConnectedLine, Me.tsbFreehandLine, Me.tsbArrow})
        Me.tsbLine.Image = CType(resources.GetObject("tsbLine.Image"), System.Drawing.Image)
        Me.tsbLine.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbLine.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLine.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.tsbLine.Name = "tsbLine"
        Me.tsbLine.Size = New System.Drawing.Size(127, 36)
        Me.tsbLine.Text = "Lines"
        '
        'tsbStraightline
        '
        Me.tsbStraightline.CheckOnClick = True
        Me.tsbStraightline.Image = CType(resources.GetObject("tsbStraightline.Image"), System.Drawing.Image)
        Me.tsbStraightline.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbStraightline.Name = "tsbStraightline"
        Me.tsbStraightline.Size = New System.Drawing.Size(185, 38)
        Me.tsbStraightline.Text = "Straight line"
        '
        'tsbConnectedLine
        '
        Me.tsbConnectedLine.CheckOnClick = True
        Me.tsbConnectedLine.Image = CType(resources.GetObject("tsbConnectedLine.Image"), System.Drawing.Image)
        Me.tsbConnectedLine.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbConnectedLine.Name = "tsbConnectedLine"
        Me.tsbConnectedLine.Size = New System.Drawing.Size(185, 38)
        Me.tsbConnectedLine.Text = "Connected line"
        '
        'tsbFreehandLine
        '
        Me.tsbFreehandLine.CheckOnClick = True
        Me.tsbFreehandLine.Image = CType(resources.GetObject("tsbFreehandLine.Image"), System.Drawing.Image)
        Me.tsbFreehandLine.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbFreehandLine.Name = "tsbFreehandLine"
        Me.tsbFreehandLine.Size = New System.Drawing.Size(185, 38)
        Me.tsbFreehandLine.Text = "Freehand drawing"
        '
        'tsbArrow
        '
        Me.tsbArrow.CheckOnClick = True
        Me.tsbArrow.Image = CType(resources.GetObject("tsbArrow.Image"), System.Drawing.Image)
        Me.tsbArrow.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbArrow.Name = "tsbArrow"
        Me.tsbArrow.Size = New System.Drawing.Size(185, 38)
        Me.tsbArrow.Text = "Arrow"
        '
        'tsbShape
        '
        Me.tsbShape.AutoToolTip = False
        Me.tsbShape.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbRectangle, Me.tsbEllipse, Me.tsbRoundRect, Me.tsbFillRect, Me.tsbFillEllipse, Me.tsbFillRoundRect})
        Me.tsbShape.Image = CType(resources.GetObject("tsbShape.Image"), System.Drawing.Image)
        Me.tsbShape.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbShape.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShape.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.tsbShape.Name = "tsbShape"
        Me.tsbShape.Size = New System.Drawing.Size(127, 36)
        Me.tsbShape.Text = "Shapes"
        '
        'tsbRectangle
        '
        Me.tsbRectangle.CheckOnClick = True
        Me.tsbRectangle.Image = CType(resources.GetObject("tsbRectangle.Image"), System.Drawing.Image)
        Me.tsbRectangle.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRectangle.Name = "tsbRectangle"
        Me.tsbRectangle.Size = New System.Drawing.Size(218, 38)
        Me.tsbRectangle.Text = "Rectangle"
        Me.tsbRectangle.ToolTipText = "Rectangle"
        '
        'tsbEllipse
        '
        Me.tsbEllipse.CheckOnClick = True
        Me.tsbEllipse.Image = CType(resources.GetObject("tsbEllipse.Image"), System.Drawing.Image)
        Me.tsbEllipse.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbEllipse.Name = "tsbEllipse"
        Me.tsbEllipse.Size = New System.Drawing.Size(218, 38)
        Me.tsbEllipse.Text = "Ellipse"
        Me.tsbEllipse.ToolTipText = "Ellipse/circle"
        '
        'tsbRoundRect
        '
        Me.tsbRoundRect.CheckOnClick = True
        Me.tsbRoundRect.Image = CType(resources.GetObject("tsbRoundRect.Image"), System.Drawing.Image)
        Me.tsbRoundRect.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRoundRect.Name = "tsbRoundRect"
        Me.tsbRoundRect.Size = New System.Drawing.Size(218, 38)
        Me.tsbRoundRect.Text = "Rounded rectangle"
        Me.tsbRoundRect.ToolTipText = "Rounded rectangle"
        '
        'tsbFillRect
        '
        Me.tsbFillRect.CheckOnClick = True
        Me.tsbFillRect.Image = CType(resources.GetObject("tsbFillRect.Image"), System.Drawing.Image)
        Me.tsbFillRect.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbFillRect.Name = "tsbFillRect"
        Me.tsbFillRect.Size = New System.Drawing.Size(218, 38)
        Me.tsbFillRect.Text = "Filled rectangle"
        Me.tsbFillRect.ToolTipText = "Filled rectangle"
        '
        'tsbFillEllipse
        '
        Me.tsbFillEllipse.CheckOnClick = True
        Me.tsbFillEllipse.Image = CType(resources.GetObject("tsbFillEllipse.Image"), System.Drawing.Image)
        Me.tsbFillEllipse.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbFillEllipse.Name = "tsbFillEllipse"
        Me.tsbFillEllipse.Size = New System.Drawing.Size(218, 38)
        Me.tsbFillEllipse.Text = "Filled ellipse"
        Me.tsbFillEllipse.ToolTipText = "Filled ellipse/circle"
        '
        'tsbFillRoundRect
        '
        Me.tsbFillRoundRect.CheckOnClick = True
        Me.tsbFillRoundRect.Image = CType(resources.GetObject("tsbFillRoundRect.Image"), System.Drawing.Image)
        Me.tsbFillRoundRect.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbFillRoundRect.Name = "tsbFillRoundRect"
        Me.tsbFillRoundRect.Size = New System.Drawing.Size(218, 38)
        Me.tsbFillRoundRect.Text = "Filled rounded rectangle"
        Me.tsbFillRoundRect.ToolTipText = "Filled rounded rectangle"
        '
        'tsbGallery
        '
        Me.tsbGallery.Image = CType(resources.GetObject("tsbGallery.Image"), System.Drawing.Image)
        Me.tsbGallery.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbGallery.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGallery.Name = "tsbGallery"
        Me.tsbGallery.Size = New System.Drawing.Size(132, 36)
        Me.tsbGallery.Text = "Gallery"
        '
        'tsbMarkers
        '
        Me.tsbMarkers.CheckOnClick = True
        Me.tsbMarkers.Image = CType(resources.GetObject("tsbMarkers.Image"), System.Drawing.Image)
        Me.tsbMarkers.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbMarkers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMarkers.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.tsbMarkers.Name = "tsbMarkers"
        Me.tsbMarkers.Size = New System.Drawing.Size(127, 36)
        Me.tsbMarkers.Text = "Rehearsal marks"
        Me.tsbMarkers.ToolTipText = "Rehearsal marks"
        '
        'tsbRubber
        '
        Me.tsbRubber.AutoToolTip = False
        Me.tsbRubber.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbRFine2, Me.tsbRMedium2, Me.tsbRBroad2})
        Me.tsbRubber.Image = CType(resources.GetObject("tsbRubber.Image"), System.Drawing.Image)
        Me.tsbRubber.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbRubber.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRubber.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.tsbRubber.Name = "tsbRubber"
        Me.tsbRubber.Size = New System.Drawing.Size(127, 36)
        Me.tsbRubber.Text = "Eraser"
        '
        'tsbRFine2
        '
        Me.tsbRFine2.CheckOnClick = True
        Me.tsbRFine2.Image = CType(resources.GetObject("tsbRFine2.Image"), System.Drawing.Image)
        Me.tsbRFine2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRFine2.Name = "tsbRFine2"
        Me.tsbRFine2.Size = New System.Drawing.Size(135, 38)
        Me.tsbRFine2.Text = "Fine"
        '
        'tsbRMedium2
        '
        Me.tsbRMedium2.CheckOnClick = True
        Me.tsbRMedium2.Image = CType(resources.GetObject("tsbRMedium2.Image"), System.Drawing.Image)
        Me.tsbRMedium2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRMedium2.Name = "tsbRMedium2"
        Me.tsbRMedium2.Size = New System.Drawing.Size(135, 38)
        Me.tsbRMedium2.Text = "Medium"
        '
        'tsbRBroad2
        '
        Me.tsbRBroad2.CheckOnClick = True
        Me.tsbRBroad2.Image = CType(resources.GetObject("tsbRBroad2.Image"), System.Drawing.Image)
        Me.tsbRBroad2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRBroad2.Name = "tsbRBroad2"
        Me.tsbRBroad2.Size = New System.Drawing.Size(135, 38)
        Me.tsbRBroad2.Text = "Broad"
        '
        'tsLink
        '
        Me.tsLink.CheckOnClick = True
        Me.tsLink.Image = CType(resources.GetObject("tsLink.Image"), System.Drawing.Image)
        Me.tsLink.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsLink.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsLink.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.tsLink.Name = "tsLink"
        Me.tsLink.Size = New System.Drawing.Size(127, 36)
        Me.tsLink.Text = "Link"
        '
        'tsPageJump
        '
        Me.tsPageJump.Image = CType(resources.GetObject("tsPageJump.Image"), System.Drawing.Image)
        Me.tsPageJump.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsPageJump.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPageJump.Name = "tsPageJump"
        Me.tsPageJump.Size = New System.Drawing.Size(132, 36)
        Me.tsPageJump.Text = "Go to page"
        '
        'msActions
        '
        Me.msActions.Dock = System.Windows.Forms.DockStyle.None
        Me.msActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmCancel, Me.tsmSave, Me.tsBurnAnnot, Me.tsmDeleteAll, Me.ZoomToolStripMenuItem, Me.tsmKeyboard})
        Me.msActions.Location = New System.Drawing.Point(0, 0)
        Me.msActions.Name = "msActions"
        Me.msActions.Size = New System.Drawing.Size(945, 24)
        Me.msActions.TabIndex = 0
        Me.msActions.Text = "MenuStrip1"
        '
        'tsmCancel
        '
        Me.tsmCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsmCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmCancel.Image = CType(resources.GetObject("tsmCancel.Image"), System.Drawing.Image)
        Me.tsmCancel.Margin = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.tsmCancel.Name = "tsmCancel"
        Me.tsmCancel.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.tsmCancel.Size = New System.Drawing.Size(51, 20)
        Me.tsmCancel.Text = "Cancel"
        '
        'tsmSave
        '
        Me.tsmSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsmSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmSave.Image = CType(resources.GetObject("tsmSave.Image"), System.Drawing.Image)
        Me.tsmSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmSave.Margin = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.tsmSave.Name = "tsmSave"
        Me.tsmSave.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.tsmSave.Size = New System.Drawing.Size(39, 20)
        Me.tsmSave.Text = "Save"
        Me.tsmSave.ToolTipText = "Save all annotations"
        '
        'tsBurnAnnot
        '
        Me.tsBurnAnnot.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsBurnAnnot.Image = CType(resources.GetObject("tsBurnAnnot.Image"), System.Drawing.Image)
        Me.tsBurnAnnot.Name = "tsBurnAnnot"
        Me.tsBurnAnnot.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.tsBurnAnnot.Size = New System.Drawing.Size(40, 20)
        Me.tsBurnAnnot.Text = "Burn"
        '
        'tsmDeleteAll
        '
        Me.tsmDeleteAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmDeleteAll.Image = CType(resources.GetObject("tsmDeleteAll.Image"), System.Drawing.Image)
        Me.tsmDeleteAll.Name = "tsmDeleteAll"
        Me.tsmDeleteAll.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.tsmDeleteAll.Size = New System.Drawing.Size(73, 20)
        Me.tsmDeleteAll.Text = "Remove all"
        Me.tsmDeleteAll.ToolTipText = "Remove all annotations from this page"
        '
        'ZoomToolStripMenuItem
        '
        Me.ZoomToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ZoomToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm50, Me.tsm100, Me.tsm150, Me.tsm200, Me.ToolStripMenuItem1, Me.tsmZoomIN, Me.tsmZoomOUT, Me.ToolStripMenuItem5, Me.tsmFitToViewer})
        Me.ZoomToolStripMenuItem.Image = CType(resources.GetObject("ZoomToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ZoomToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ZoomToolStripMenuItem.Margin = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.ZoomToolStripMenuItem.Name = "ZoomToolStripMenuItem"
        Me.ZoomToolStripMenuItem.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ZoomToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.ZoomToolStripMenuItem.Text = "Zoom"
        '
        'tsm50
        '
        Me.tsm50.Name = "tsm50"
        Me.tsm50.Size = New System.Drawing.Size(143, 22)
        Me.tsm50.Text = "50 %"
        '
        'tsm100
        '
        Me.tsm100.Name = "tsm100"
        Me.tsm100.Size = New System.Drawing.Size(143, 22)
        Me.tsm100.Text = "100 %"
        '
        'tsm150
        '
        Me.tsm150.Name = "tsm150"
        Me.tsm150.Size = New System.Drawing.Size(143, 22)
        Me.tsm150.Text = "150 %"
        '
        'tsm200
        '
        Me.tsm200.Name = "tsm200"
        Me.tsm200.Size = New System.Drawing.Size(143, 22)
        Me.tsm200.Text = "200 %"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(140, 6)
        '
        'tsmZoomIN
        '
        Me.tsmZoomIN.Name = "tsmZoomIN"
        Me.tsmZoomIN.Size = New System.Drawing.Size(143, 22)
        Me.tsmZoomIN.Text = "Zoom IN   +"
        '
        'tsmZoomOUT
        '
        Me.tsmZoomOUT.Name = "tsmZoomOUT"
        Me.tsmZoomOUT.Size = New System.Drawing.Size(143, 22)
        Me.tsmZoomOUT.Text = "Zoom OUT  -"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(140, 6)
        '
        'tsmFitToViewer
        '
        Me.tsmFitToViewer.Name = "tsmFitToViewer"
        Me.tsmFitToViewer.Size = New System.Drawing.Size(143, 22)
        Me.tsmFitToViewer.Text = "Fit to viewer"
        '
        'tsmKeyboard
        '
        Me.tsmKeyboard.CheckOnClick = True
        Me.tsmKeyboard.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmKeyboard.Image = CType(resources.GetObject("tsmKeyboard.Image"), System.Drawing.Image)
        Me.tsmKeyboard.Name = "tsmKeyboard"
        Me.tsmKeyboard.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.tsmKeyboard.Size = New System.Drawing.Size(65, 20)
        Me.tsmKeyboard.Text = "Keyboard"
        Me.tsmKeyboard.ToolTipText = "On screen keyboard"
        '
        'FullScreenNew2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.MistyRose
        Me.ClientSize = New System.Drawing.Size(945, 626)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlProps)
        Me.Controls.Add(Me.tscMain)
        Me.Controls.Add(Me.lblpaging)
        Me.Controls.Add(Me.msOnScreen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.msActions
        Me.Name = "FullScreenNew2"
        Me.Text = "FullScreenNew"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.cmsPlaylist.ResumeLayout(False)
        Me.msOnScreen.ResumeLayout(False)
        Me.msOnScreen.PerformLayout()
        Me.pnlProps.ResumeLayout(False)
        Me.btnMove2.ResumeLayout(False)
        Me.btnMove2.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.pnlRotate.ResumeLayout(False)
        Me.pnlRotate.PerformLayout()
        Me.pnlLWidth.ResumeLayout(False)
        Me.pnlLWidth.PerformLayout()
        CType(Me.nupLineWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPenColour.ResumeLayout(False)
        Me.pnlPenColour.PerformLayout()
        Me.pnlFillColour.ResumeLayout(False)
        Me.pnlFillColour.PerformLayout()
        Me.pnlFont.ResumeLayout(False)
        Me.pnlFont.PerformLayout()
        Me.pnlLink.ResumeLayout(False)
        Me.pnlLink.PerformLayout()
        Me.pnlOpacity.ResumeLayout(False)
        Me.pnlOpacity.PerformLayout()
        CType(Me.tbOpacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlArrow.ResumeLayout(False)
        Me.pnlArrow.PerformLayout()
        CType(Me.nArrowH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nArrowW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.pnlNavContainer.ResumeLayout(False)
        Me.scFS.Panel1.ResumeLayout(False)
        Me.scFS.Panel2.ResumeLayout(False)
        Me.scFS.Panel2.PerformLayout()
        CType(Me.scFS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scFS.ResumeLayout(False)
        Me.tlpPL.ResumeLayout(False)
        Me.tlpPL.PerformLayout()
        Me.tscMain.ContentPanel.ResumeLayout(False)
        Me.tscMain.LeftToolStripPanel.ResumeLayout(False)
        Me.tscMain.LeftToolStripPanel.PerformLayout()
        Me.tscMain.TopToolStripPanel.ResumeLayout(False)
        Me.tscMain.TopToolStripPanel.PerformLayout()
        Me.tscMain.ResumeLayout(False)
        Me.tscMain.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.msActions.ResumeLayout(False)
        Me.msActions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
