Partial Class PMBoxIntegrationAF
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PMBoxIntegrationAF))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tlpHeader = New System.Windows.Forms.TableLayoutPanel()
        Me.btnLogin = New System.Windows.Forms.Button()
        Me.btnMore = New System.Windows.Forms.Button()
        Me.btnMyBox = New System.Windows.Forms.Button()
        Me.btnupgrade = New System.Windows.Forms.Button()
        Me.lblStorage = New System.Windows.Forms.Label()
        Me.flpProgess = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblUsed = New System.Windows.Forms.Label()
        Me.lblRemain = New System.Windows.Forms.Label()
        Me.pnlProgess = New System.Windows.Forms.Panel()
        Me.tlpProgress = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pbProcess = New System.Windows.Forms.ProgressBar()
        Me.lblOperation = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.scMain = New System.Windows.Forms.SplitContainer()
        Me.tlpSongs = New System.Windows.Forms.TableLayoutPanel()
        Me.tcLocal = New Syncfusion.Windows.Forms.Tools.TabControlAdv()
        Me.TabPageAdv1 = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.totLocal = New System.Windows.Forms.Label()
        Me.dgvLocal = New System.Windows.Forms.DataGridView()
        Me.tbPMsearch = New System.Windows.Forms.TextBox()
        Me.btnSearchPM = New System.Windows.Forms.Button()
        Me.TabPageAdv2 = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.totLocalPL = New System.Windows.Forms.Label()
        Me.dgvLocalPL = New System.Windows.Forms.DataGridView()
        Me.tbPMPLSearch = New System.Windows.Forms.TextBox()
        Me.btnPMPLSearch = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnFilterBox = New System.Windows.Forms.Button()
        Me.btnDeleteRow = New System.Windows.Forms.Button()
        Me.btnFilterPC = New System.Windows.Forms.Button()
        Me.tcBox = New Syncfusion.Windows.Forms.Tools.TabControlAdv()
        Me.TabPageAdv3 = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.totPMBox = New System.Windows.Forms.Label()
        Me.dgvPMBox = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteSelctedRowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbPMBoxSearch = New System.Windows.Forms.TextBox()
        Me.btnSearchPMBox = New System.Windows.Forms.Button()
        Me.TabPageAdv4 = New Syncfusion.Windows.Forms.Tools.TabPageAdv()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.totBoxPL = New System.Windows.Forms.Label()
        Me.dgvBoxPL = New System.Windows.Forms.DataGridView()
        Me.tbBoxPLSearch = New System.Windows.Forms.TextBox()
        Me.btnBoxPLSearch = New System.Windows.Forms.Button()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.btnUpload = New System.Windows.Forms.Button()
        Me.lblOptions = New System.Windows.Forms.Label()
        Me.btnOptions = New System.Windows.Forms.Button()
        Me.btnInfo = New System.Windows.Forms.Button()
        Me.tlpLog = New System.Windows.Forms.TableLayoutPanel()
        Me.rtbPMBox = New System.Windows.Forms.RichTextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSelAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.rtbPM4 = New System.Windows.Forms.RichTextBox()
        Me.btnPMBoxSaveLog = New System.Windows.Forms.Button()
        Me.btnSavePMlog = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tlpBottom = New System.Windows.Forms.TableLayoutPanel()
        Me.btnLog = New System.Windows.Forms.Button()
        Me.btnStore = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbStart = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.lbluserName = New System.Windows.Forms.ToolStripLabel()
        Me.tsHelp = New System.Windows.Forms.ToolStripButton()
        Me.pnlContainer = New System.Windows.Forms.Panel()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.cmsSavedPL = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmPreviewPL = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteSelectedRowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.popupFilter = New Syncfusion.Windows.Forms.PopupControlContainer(Me.components)
        Me.tsPC = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbfilter = New System.Windows.Forms.ToolStripLabel()
        Me.tsbPCOnly = New System.Windows.Forms.ToolStripButton()
        Me.tsbPCSync = New System.Windows.Forms.ToolStripButton()
        Me.tsbPCNewer = New System.Windows.Forms.ToolStripButton()
        Me.tsbPCOlder = New System.Windows.Forms.ToolStripButton()
        Me.tsbPCAll = New System.Windows.Forms.ToolStripButton()
        Me.tsBox = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbBoxFilter = New System.Windows.Forms.ToolStripLabel()
        Me.tsbBoxOnly = New System.Windows.Forms.ToolStripButton()
        Me.tsbBoxSync = New System.Windows.Forms.ToolStripButton()
        Me.tsbBoxNewer = New System.Windows.Forms.ToolStripButton()
        Me.tsbBoxOlder = New System.Windows.Forms.ToolStripButton()
        Me.tsbBoxAll = New System.Windows.Forms.ToolStripButton()
        Me.btnLogout = New System.Windows.Forms.Button()
        Me.popupAccount = New Syncfusion.Windows.Forms.PopupControlContainer(Me.components)
        Me.tlpAccount = New System.Windows.Forms.TableLayoutPanel()
        Me.lblUserAccount = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.tlpHeader.SuspendLayout()
        Me.flpProgess.SuspendLayout()
        Me.pnlProgess.SuspendLayout()
        Me.tlpProgress.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scMain.Panel1.SuspendLayout()
        Me.scMain.Panel2.SuspendLayout()
        Me.scMain.SuspendLayout()
        Me.tlpSongs.SuspendLayout()
        CType(Me.tcLocal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcLocal.SuspendLayout()
        Me.TabPageAdv1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvLocal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageAdv2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.dgvLocalPL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcBox.SuspendLayout()
        Me.TabPageAdv3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.dgvPMBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.TabPageAdv4.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.dgvBoxPL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpLog.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.tlpBottom.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlContainer.SuspendLayout()
        Me.cmsSavedPL.SuspendLayout()
        Me.popupFilter.SuspendLayout()
        Me.tsPC.SuspendLayout()
        Me.tsBox.SuspendLayout()
        Me.popupAccount.SuspendLayout()
        Me.tlpAccount.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpHeader
        '
        Me.tlpHeader.AutoSize = True
        Me.tlpHeader.ColumnCount = 4
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpHeader.Controls.Add(Me.btnLogin, 3, 0)
        Me.tlpHeader.Controls.Add(Me.btnMore, 0, 0)
        Me.tlpHeader.Controls.Add(Me.btnMyBox, 1, 0)
        Me.tlpHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpHeader.Location = New System.Drawing.Point(0, 62)
        Me.tlpHeader.Name = "tlpHeader"
        Me.tlpHeader.RowCount = 4
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpHeader.Size = New System.Drawing.Size(749, 42)
        Me.tlpHeader.TabIndex = 0
        '
        'btnLogin
        '
        Me.btnLogin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLogin.AutoSize = True
        Me.btnLogin.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnLogin.Location = New System.Drawing.Point(564, 3)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(182, 36)
        Me.btnLogin.TabIndex = 8
        Me.btnLogin.Text = "Login"
        Me.btnLogin.UseVisualStyleBackColor = True
        '
        'btnMore
        '
        Me.btnMore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMore.AutoSize = True
        Me.btnMore.Location = New System.Drawing.Point(3, 3)
        Me.btnMore.Name = "btnMore"
        Me.btnMore.Size = New System.Drawing.Size(181, 36)
        Me.btnMore.TabIndex = 14
        Me.btnMore.Text = "Learn more"
        Me.btnMore.UseVisualStyleBackColor = True
        '
        'btnMyBox
        '
        Me.btnMyBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnMyBox.AutoSize = True
        Me.tlpHeader.SetColumnSpan(Me.btnMyBox, 2)
        Me.btnMyBox.Location = New System.Drawing.Point(316, 3)
        Me.btnMyBox.Name = "btnMyBox"
        Me.btnMyBox.Size = New System.Drawing.Size(116, 36)
        Me.btnMyBox.TabIndex = 15
        Me.btnMyBox.Text = "My Box account"
        Me.btnMyBox.UseVisualStyleBackColor = True
        '
        'btnupgrade
        '
        Me.btnupgrade.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnupgrade.AutoSize = True
        Me.btnupgrade.Location = New System.Drawing.Point(485, 31)
        Me.btnupgrade.Name = "btnupgrade"
        Me.btnupgrade.Size = New System.Drawing.Size(145, 36)
        Me.btnupgrade.TabIndex = 12
        Me.btnupgrade.Text = "Upgrade"
        Me.btnupgrade.UseVisualStyleBackColor = True
        '
        'lblStorage
        '
        Me.lblStorage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStorage.AutoSize = True
        Me.tlpAccount.SetColumnSpan(Me.lblStorage, 2)
        Me.lblStorage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblStorage.Location = New System.Drawing.Point(3, 28)
        Me.lblStorage.Name = "lblStorage"
        Me.lblStorage.Size = New System.Drawing.Size(476, 13)
        Me.lblStorage.TabIndex = 10
        Me.lblStorage.Text = "storage"
        Me.lblStorage.Visible = False
        '
        'flpProgess
        '
        Me.flpProgess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpProgess.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpAccount.SetColumnSpan(Me.flpProgess, 3)
        Me.flpProgess.Controls.Add(Me.lblUsed)
        Me.flpProgess.Controls.Add(Me.lblRemain)
        Me.flpProgess.Location = New System.Drawing.Point(3, 73)
        Me.flpProgess.Name = "flpProgess"
        Me.flpProgess.Size = New System.Drawing.Size(627, 43)
        Me.flpProgess.TabIndex = 11
        Me.flpProgess.Visible = False
        '
        'lblUsed
        '
        Me.lblUsed.BackColor = System.Drawing.Color.Orange
        Me.lblUsed.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblUsed.Location = New System.Drawing.Point(0, 0)
        Me.lblUsed.Margin = New System.Windows.Forms.Padding(0)
        Me.lblUsed.Name = "lblUsed"
        Me.lblUsed.Size = New System.Drawing.Size(90, 35)
        Me.lblUsed.TabIndex = 0
        '
        'lblRemain
        '
        Me.lblRemain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRemain.BackColor = System.Drawing.Color.Gainsboro
        Me.lblRemain.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblRemain.Location = New System.Drawing.Point(90, 0)
        Me.lblRemain.Margin = New System.Windows.Forms.Padding(0)
        Me.lblRemain.Name = "lblRemain"
        Me.lblRemain.Size = New System.Drawing.Size(49, 35)
        Me.lblRemain.TabIndex = 1
        '
        'pnlProgess
        '
        Me.pnlProgess.AutoSize = True
        Me.pnlProgess.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlProgess.Controls.Add(Me.tlpProgress)
        Me.pnlProgess.Controls.Add(Me.PictureBox3)
        Me.pnlProgess.Location = New System.Drawing.Point(1044, 94)
        Me.pnlProgess.Name = "pnlProgess"
        Me.pnlProgess.Size = New System.Drawing.Size(513, 405)
        Me.pnlProgess.TabIndex = 19
        Me.pnlProgess.Visible = False
        '
        'tlpProgress
        '
        Me.tlpProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpProgress.AutoSize = True
        Me.tlpProgress.ColumnCount = 1
        Me.tlpProgress.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpProgress.Controls.Add(Me.Label3, 0, 0)
        Me.tlpProgress.Controls.Add(Me.btnCancel, 0, 1)
        Me.tlpProgress.Controls.Add(Me.pbProcess, 0, 3)
        Me.tlpProgress.Controls.Add(Me.lblOperation, 0, 2)
        Me.tlpProgress.Location = New System.Drawing.Point(3, 88)
        Me.tlpProgress.Name = "tlpProgress"
        Me.tlpProgress.RowCount = 4
        Me.tlpProgress.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpProgress.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpProgress.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpProgress.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpProgress.Size = New System.Drawing.Size(505, 255)
        Me.tlpProgress.TabIndex = 22
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(499, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Please wait ..."
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.AutoSize = True
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCancel.Location = New System.Drawing.Point(193, 16)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(119, 45)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "Stop"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'pbProcess
        '
        Me.pbProcess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbProcess.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pbProcess.Location = New System.Drawing.Point(3, 80)
        Me.pbProcess.Name = "pbProcess"
        Me.pbProcess.Size = New System.Drawing.Size(499, 47)
        Me.pbProcess.TabIndex = 18
        '
        'lblOperation
        '
        Me.lblOperation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOperation.AutoSize = True
        Me.lblOperation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOperation.Location = New System.Drawing.Point(3, 64)
        Me.lblOperation.Name = "lblOperation"
        Me.lblOperation.Size = New System.Drawing.Size(499, 13)
        Me.lblOperation.TabIndex = 20
        '
        'PictureBox3
        '
        Me.PictureBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox3.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(511, 82)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 21
        Me.PictureBox3.TabStop = False
        '
        'scMain
        '
        Me.scMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMain.Location = New System.Drawing.Point(0, 0)
        Me.scMain.Name = "scMain"
        Me.scMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scMain.Panel1
        '
        Me.scMain.Panel1.Controls.Add(Me.tlpSongs)
        '
        'scMain.Panel2
        '
        Me.scMain.Panel2.Controls.Add(Me.tlpLog)
        Me.scMain.Panel2Collapsed = True
        Me.scMain.Size = New System.Drawing.Size(749, 389)
        Me.scMain.SplitterDistance = 239
        Me.scMain.TabIndex = 20
        '
        'tlpSongs
        '
        Me.tlpSongs.ColumnCount = 5
        Me.tlpSongs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpSongs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpSongs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSongs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpSongs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpSongs.Controls.Add(Me.tcLocal, 0, 2)
        Me.tlpSongs.Controls.Add(Me.Label4, 0, 0)
        Me.tlpSongs.Controls.Add(Me.Label5, 3, 0)
        Me.tlpSongs.Controls.Add(Me.btnFilterBox, 3, 1)
        Me.tlpSongs.Controls.Add(Me.btnDeleteRow, 4, 1)
        Me.tlpSongs.Controls.Add(Me.btnFilterPC, 0, 1)
        Me.tlpSongs.Controls.Add(Me.tcBox, 3, 2)
        Me.tlpSongs.Controls.Add(Me.btnDownload, 2, 6)
        Me.tlpSongs.Controls.Add(Me.btnUpload, 2, 5)
        Me.tlpSongs.Controls.Add(Me.lblOptions, 2, 4)
        Me.tlpSongs.Controls.Add(Me.btnOptions, 2, 3)
        Me.tlpSongs.Controls.Add(Me.btnInfo, 2, 2)
        Me.tlpSongs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSongs.Location = New System.Drawing.Point(0, 0)
        Me.tlpSongs.Name = "tlpSongs"
        Me.tlpSongs.RowCount = 7
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSongs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSongs.Size = New System.Drawing.Size(749, 389)
        Me.tlpSongs.TabIndex = 0
        '
        'tcLocal
        '
        Me.tcLocal.BeforeTouchSize = New System.Drawing.Size(282, 328)
        Me.tlpSongs.SetColumnSpan(Me.tcLocal, 2)
        Me.tcLocal.Controls.Add(Me.TabPageAdv1)
        Me.tcLocal.Controls.Add(Me.TabPageAdv2)
        Me.tcLocal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcLocal.Location = New System.Drawing.Point(3, 58)
        Me.tcLocal.Name = "tcLocal"
        Me.tlpSongs.SetRowSpan(Me.tcLocal, 5)
        Me.tcLocal.Size = New System.Drawing.Size(282, 328)
        Me.tcLocal.TabIndex = 51
        '
        'TabPageAdv1
        '
        Me.TabPageAdv1.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPageAdv1.Image = Nothing
        Me.TabPageAdv1.ImageSize = New System.Drawing.Size(16, 16)
        Me.TabPageAdv1.Location = New System.Drawing.Point(1, 25)
        Me.TabPageAdv1.Name = "TabPageAdv1"
        Me.TabPageAdv1.ShowCloseButton = True
        Me.TabPageAdv1.Size = New System.Drawing.Size(279, 301)
        Me.TabPageAdv1.TabIndex = 1
        Me.TabPageAdv1.Text = "Songs"
        Me.TabPageAdv1.ThemesEnabled = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.totLocal, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.dgvLocal, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.tbPMsearch, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSearchPM, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(279, 301)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'totLocal
        '
        Me.totLocal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.totLocal.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.totLocal, 2)
        Me.totLocal.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.totLocal.Location = New System.Drawing.Point(3, 0)
        Me.totLocal.Name = "totLocal"
        Me.totLocal.Size = New System.Drawing.Size(273, 13)
        Me.totLocal.TabIndex = 2
        Me.totLocal.Text = "No of songs: 12345"
        Me.totLocal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvLocal
        '
        Me.dgvLocal.AllowUserToAddRows = False
        Me.dgvLocal.AllowUserToDeleteRows = False
        Me.dgvLocal.AllowUserToResizeRows = False
        Me.dgvLocal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLocal.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgvLocal.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLocal.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLocal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgvLocal, 2)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLocal.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvLocal.EnableHeadersVisualStyles = False
        Me.dgvLocal.Location = New System.Drawing.Point(3, 84)
        Me.dgvLocal.Name = "dgvLocal"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLocal.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvLocal.RowHeadersVisible = False
        Me.dgvLocal.RowHeadersWidth = 24
        Me.dgvLocal.RowTemplate.Height = 24
        Me.dgvLocal.Size = New System.Drawing.Size(273, 214)
        Me.dgvLocal.TabIndex = 1
        '
        'tbPMsearch
        '
        Me.tbPMsearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbPMsearch.Location = New System.Drawing.Point(3, 37)
        Me.tbPMsearch.Name = "tbPMsearch"
        Me.tbPMsearch.Size = New System.Drawing.Size(191, 20)
        Me.tbPMsearch.TabIndex = 3
        '
        'btnSearchPM
        '
        Me.btnSearchPM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchPM.BackgroundImage = CType(resources.GetObject("btnSearchPM.BackgroundImage"), System.Drawing.Image)
        Me.btnSearchPM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSearchPM.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSearchPM.Location = New System.Drawing.Point(200, 16)
        Me.btnSearchPM.Name = "btnSearchPM"
        Me.btnSearchPM.Size = New System.Drawing.Size(76, 62)
        Me.btnSearchPM.TabIndex = 4
        Me.btnSearchPM.UseVisualStyleBackColor = True
        '
        'TabPageAdv2
        '
        Me.TabPageAdv2.Controls.Add(Me.TableLayoutPanel3)
        Me.TabPageAdv2.Image = Nothing
        Me.TabPageAdv2.ImageSize = New System.Drawing.Size(16, 16)
        Me.TabPageAdv2.Location = New System.Drawing.Point(1, 25)
        Me.TabPageAdv2.Name = "TabPageAdv2"
        Me.TabPageAdv2.ShowCloseButton = True
        Me.TabPageAdv2.Size = New System.Drawing.Size(279, 301)
        Me.TabPageAdv2.TabIndex = 2
        Me.TabPageAdv2.Text = "Playlists"
        Me.TabPageAdv2.ThemesEnabled = False
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.totLocalPL, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.dgvLocalPL, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.tbPMPLSearch, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.btnPMPLSearch, 1, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(279, 301)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'totLocalPL
        '
        Me.totLocalPL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.totLocalPL.AutoSize = True
        Me.TableLayoutPanel3.SetColumnSpan(Me.totLocalPL, 2)
        Me.totLocalPL.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.totLocalPL.Location = New System.Drawing.Point(3, 0)
        Me.totLocalPL.Name = "totLocalPL"
        Me.totLocalPL.Size = New System.Drawing.Size(273, 13)
        Me.totLocalPL.TabIndex = 2
        Me.totLocalPL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvLocalPL
        '
        Me.dgvLocalPL.AllowUserToAddRows = False
        Me.dgvLocalPL.AllowUserToDeleteRows = False
        Me.dgvLocalPL.AllowUserToResizeRows = False
        Me.dgvLocalPL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLocalPL.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgvLocalPL.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLocalPL.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvLocalPL.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel3.SetColumnSpan(Me.dgvLocalPL, 2)
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLocalPL.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvLocalPL.EnableHeadersVisualStyles = False
        Me.dgvLocalPL.Location = New System.Drawing.Point(3, 76)
        Me.dgvLocalPL.Name = "dgvLocalPL"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLocalPL.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvLocalPL.RowHeadersVisible = False
        Me.dgvLocalPL.RowHeadersWidth = 24
        Me.dgvLocalPL.RowTemplate.Height = 24
        Me.dgvLocalPL.Size = New System.Drawing.Size(273, 222)
        Me.dgvLocalPL.TabIndex = 1
        '
        'tbPMPLSearch
        '
        Me.tbPMPLSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbPMPLSearch.Location = New System.Drawing.Point(3, 33)
        Me.tbPMPLSearch.Name = "tbPMPLSearch"
        Me.tbPMPLSearch.Size = New System.Drawing.Size(191, 20)
        Me.tbPMPLSearch.TabIndex = 3
        '
        'btnPMPLSearch
        '
        Me.btnPMPLSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPMPLSearch.BackgroundImage = CType(resources.GetObject("btnPMPLSearch.BackgroundImage"), System.Drawing.Image)
        Me.btnPMPLSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPMPLSearch.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPMPLSearch.Location = New System.Drawing.Point(200, 16)
        Me.btnPMPLSearch.Name = "btnPMPLSearch"
        Me.btnPMPLSearch.Size = New System.Drawing.Size(76, 54)
        Me.btnPMPLSearch.TabIndex = 4
        Me.btnPMPLSearch.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.tlpSongs.SetColumnSpan(Me.Label4, 2)
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(282, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "My Computer"
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.tlpSongs.SetColumnSpan(Me.Label5, 2)
        Me.Label5.Location = New System.Drawing.Point(464, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(282, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "My Box"
        '
        'btnFilterBox
        '
        Me.btnFilterBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFilterBox.AutoSize = True
        Me.btnFilterBox.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFilterBox.Location = New System.Drawing.Point(464, 16)
        Me.btnFilterBox.Name = "btnFilterBox"
        Me.btnFilterBox.Size = New System.Drawing.Size(138, 36)
        Me.btnFilterBox.TabIndex = 3
        Me.btnFilterBox.Text = "Filter"
        Me.btnFilterBox.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnFilterBox.UseVisualStyleBackColor = True
        '
        'btnDeleteRow
        '
        Me.btnDeleteRow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteRow.AutoSize = True
        Me.btnDeleteRow.Location = New System.Drawing.Point(608, 16)
        Me.btnDeleteRow.Name = "btnDeleteRow"
        Me.btnDeleteRow.Size = New System.Drawing.Size(138, 36)
        Me.btnDeleteRow.TabIndex = 4
        Me.btnDeleteRow.Text = "Delete"
        Me.btnDeleteRow.UseVisualStyleBackColor = True
        '
        'btnFilterPC
        '
        Me.btnFilterPC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFilterPC.AutoSize = True
        Me.btnFilterPC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFilterPC.Location = New System.Drawing.Point(3, 16)
        Me.btnFilterPC.Name = "btnFilterPC"
        Me.btnFilterPC.Size = New System.Drawing.Size(138, 36)
        Me.btnFilterPC.TabIndex = 2
        Me.btnFilterPC.Text = "Filter"
        Me.btnFilterPC.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnFilterPC.UseVisualStyleBackColor = True
        '
        'tcBox
        '
        Me.tcBox.BeforeTouchSize = New System.Drawing.Size(282, 328)
        Me.tlpSongs.SetColumnSpan(Me.tcBox, 2)
        Me.tcBox.Controls.Add(Me.TabPageAdv3)
        Me.tcBox.Controls.Add(Me.TabPageAdv4)
        Me.tcBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcBox.Location = New System.Drawing.Point(464, 58)
        Me.tcBox.Name = "tcBox"
        Me.tlpSongs.SetRowSpan(Me.tcBox, 5)
        Me.tcBox.Size = New System.Drawing.Size(282, 328)
        Me.tcBox.TabIndex = 50
        '
        'TabPageAdv3
        '
        Me.TabPageAdv3.Controls.Add(Me.TableLayoutPanel2)
        Me.TabPageAdv3.Image = Nothing
        Me.TabPageAdv3.ImageSize = New System.Drawing.Size(16, 16)
        Me.TabPageAdv3.Location = New System.Drawing.Point(1, 25)
        Me.TabPageAdv3.Name = "TabPageAdv3"
        Me.TabPageAdv3.ShowCloseButton = True
        Me.TabPageAdv3.Size = New System.Drawing.Size(279, 301)
        Me.TabPageAdv3.TabIndex = 1
        Me.TabPageAdv3.Text = "Songs"
        Me.TabPageAdv3.ThemesEnabled = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.totPMBox, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.dgvPMBox, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.tbPMBoxSearch, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.btnSearchPMBox, 1, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(279, 301)
        Me.TableLayoutPanel2.TabIndex = 3
        '
        'totPMBox
        '
        Me.totPMBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.totPMBox.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.totPMBox, 2)
        Me.totPMBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.totPMBox.Location = New System.Drawing.Point(3, 0)
        Me.totPMBox.Name = "totPMBox"
        Me.totPMBox.Size = New System.Drawing.Size(273, 13)
        Me.totPMBox.TabIndex = 2
        Me.totPMBox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvPMBox
        '
        Me.dgvPMBox.AllowUserToAddRows = False
        Me.dgvPMBox.AllowUserToDeleteRows = False
        Me.dgvPMBox.AllowUserToResizeRows = False
        Me.dgvPMBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPMBox.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgvPMBox.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPMBox.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvPMBox.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel2.SetColumnSpan(Me.dgvPMBox, 2)
        Me.dgvPMBox.ContextMenuStrip = Me.ContextMenuStrip2
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPMBox.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvPMBox.EnableHeadersVisualStyles = False
        Me.dgvPMBox.Location = New System.Drawing.Point(3, 84)
        Me.dgvPMBox.Name = "dgvPMBox"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPMBox.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvPMBox.RowHeadersVisible = False
        Me.dgvPMBox.RowHeadersWidth = 24
        Me.dgvPMBox.RowTemplate.Height = 24
        Me.dgvPMBox.Size = New System.Drawing.Size(273, 214)
        Me.dgvPMBox.TabIndex = 1
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteSelctedRowsToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(214, 26)
        '
        'DeleteSelctedRowsToolStripMenuItem
        '
        Me.DeleteSelctedRowsToolStripMenuItem.Name = "DeleteSelctedRowsToolStripMenuItem"
        Me.DeleteSelctedRowsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.DeleteSelctedRowsToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.DeleteSelctedRowsToolStripMenuItem.Text = "Delete selected row(s)"
        '
        'tbPMBoxSearch
        '
        Me.tbPMBoxSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbPMBoxSearch.Location = New System.Drawing.Point(3, 37)
        Me.tbPMBoxSearch.Name = "tbPMBoxSearch"
        Me.tbPMBoxSearch.Size = New System.Drawing.Size(191, 20)
        Me.tbPMBoxSearch.TabIndex = 3
        '
        'btnSearchPMBox
        '
        Me.btnSearchPMBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchPMBox.BackgroundImage = CType(resources.GetObject("btnSearchPMBox.BackgroundImage"), System.Drawing.Image)
        Me.btnSearchPMBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSearchPMBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSearchPMBox.Location = New System.Drawing.Point(200, 16)
        Me.btnSearchPMBox.Name = "btnSearchPMBox"
        Me.btnSearchPMBox.Size = New System.Drawing.Size(76, 62)
        Me.btnSearchPMBox.TabIndex = 4
        Me.btnSearchPMBox.UseVisualStyleBackColor = True
        '
        'TabPageAdv4
        '
        Me.TabPageAdv4.Controls.Add(Me.TableLayoutPanel4)
        Me.TabPageAdv4.Image = Nothing
        Me.TabPageAdv4.ImageSize = New System.Drawing.Size(16, 16)
        Me.TabPageAdv4.Location = New System.Drawing.Point(1, 25)
        Me.TabPageAdv4.Name = "TabPageAdv4"
        Me.TabPageAdv4.ShowCloseButton = True
        Me.TabPageAdv4.Size = New System.Drawing.Size(279, 301)
        Me.TabPageAdv4.TabIndex = 2
        Me.TabPageAdv4.Text = "Playlists"
        Me.TabPageAdv4.ThemesEnabled = False
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.Controls.Add(Me.totBoxPL, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.dgvBoxPL, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.tbBoxPLSearch, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.btnBoxPLSearch, 1, 1)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 3
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(279, 301)
        Me.TableLayoutPanel4.TabIndex = 4
        '
        'totBoxPL
        '
        Me.totBoxPL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.totBoxPL.AutoSize = True
        Me.TableLayoutPanel4.SetColumnSpan(Me.totBoxPL, 2)
        Me.totBoxPL.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.totBoxPL.Location = New System.Drawing.Point(3, 0)
        Me.totBoxPL.Name = "totBoxPL"
        Me.totBoxPL.Size = New System.Drawing.Size(273, 13)
        Me.totBoxPL.TabIndex = 2
        Me.totBoxPL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvBoxPL
        '
        Me.dgvBoxPL.AllowUserToAddRows = False
        Me.dgvBoxPL.AllowUserToDeleteRows = False
        Me.dgvBoxPL.AllowUserToResizeRows = False
        Me.dgvBoxPL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvBoxPL.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgvBoxPL.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBoxPL.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvBoxPL.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel4.SetColumnSpan(Me.dgvBoxPL, 2)
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvBoxPL.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgvBoxPL.EnableHeadersVisualStyles = False
        Me.dgvBoxPL.Location = New System.Drawing.Point(3, 76)
        Me.dgvBoxPL.Name = "dgvBoxPL"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBoxPL.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvBoxPL.RowHeadersVisible = False
        Me.dgvBoxPL.RowHeadersWidth = 24
        Me.dgvBoxPL.RowTemplate.Height = 24
        Me.dgvBoxPL.Size = New System.Drawing.Size(273, 222)
        Me.dgvBoxPL.TabIndex = 1
        '
        'tbBoxPLSearch
        '
        Me.tbBoxPLSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbBoxPLSearch.Location = New System.Drawing.Point(3, 33)
        Me.tbBoxPLSearch.Name = "tbBoxPLSearch"
        Me.tbBoxPLSearch.Size = New System.Drawing.Size(191, 20)
        Me.tbBoxPLSearch.TabIndex = 3
        '
        'btnBoxPLSearch
        '
        Me.btnBoxPLSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBoxPLSearch.BackgroundImage = CType(resources.GetObject("btnBoxPLSearch.BackgroundImage"), System.Drawing.Image)
        Me.btnBoxPLSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnBoxPLSearch.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBoxPLSearch.Location = New System.Drawing.Point(200, 16)
        Me.btnBoxPLSearch.Name = "btnBoxPLSearch"
        Me.btnBoxPLSearch.Size = New System.Drawing.Size(76, 54)
        Me.btnBoxPLSearch.TabIndex = 4
        Me.btnBoxPLSearch.UseVisualStyleBackColor = True
        '
        'btnDownload
        '
        Me.btnDownload.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDownload.AutoSize = True
        Me.btnDownload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDownload.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnDownload.Location = New System.Drawing.Point(291, 184)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(167, 23)
        Me.btnDownload.TabIndex = 6
        Me.btnDownload.Text = "< To My Computer"
        Me.btnDownload.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'btnUpload
        '
        Me.btnUpload.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpload.AutoSize = True
        Me.btnUpload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUpload.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnUpload.Location = New System.Drawing.Point(291, 155)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(167, 23)
        Me.btnUpload.TabIndex = 5
        Me.btnUpload.Text = "To My Box >"
        Me.btnUpload.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.btnUpload.UseVisualStyleBackColor = True
        '
        'lblOptions
        '
        Me.lblOptions.AutoSize = True
        Me.lblOptions.Location = New System.Drawing.Point(291, 139)
        Me.lblOptions.Name = "lblOptions"
        Me.lblOptions.Size = New System.Drawing.Size(85, 13)
        Me.lblOptions.TabIndex = 48
        Me.lblOptions.Text = "Do not overwrite"
        Me.lblOptions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOptions
        '
        Me.btnOptions.AutoSize = True
        Me.btnOptions.BackColor = System.Drawing.SystemColors.Control
        Me.btnOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOptions.ForeColor = System.Drawing.Color.Black
        Me.btnOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOptions.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOptions.Location = New System.Drawing.Point(291, 102)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(167, 34)
        Me.btnOptions.TabIndex = 47
        Me.btnOptions.Text = "Options"
        Me.btnOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOptions.UseVisualStyleBackColor = False
        '
        'btnInfo
        '
        Me.btnInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInfo.AutoSize = True
        Me.btnInfo.Location = New System.Drawing.Point(291, 58)
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.Size = New System.Drawing.Size(167, 38)
        Me.btnInfo.TabIndex = 49
        Me.btnInfo.Text = "Info"
        Me.btnInfo.UseVisualStyleBackColor = True
        Me.btnInfo.Visible = False
        '
        'tlpLog
        '
        Me.tlpLog.ColumnCount = 2
        Me.tlpLog.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpLog.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpLog.Controls.Add(Me.rtbPMBox, 1, 2)
        Me.tlpLog.Controls.Add(Me.rtbPM4, 0, 2)
        Me.tlpLog.Controls.Add(Me.btnPMBoxSaveLog, 1, 1)
        Me.tlpLog.Controls.Add(Me.btnSavePMlog, 0, 1)
        Me.tlpLog.Controls.Add(Me.Label1, 0, 0)
        Me.tlpLog.Controls.Add(Me.Label2, 1, 0)
        Me.tlpLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLog.Location = New System.Drawing.Point(0, 0)
        Me.tlpLog.Name = "tlpLog"
        Me.tlpLog.Padding = New System.Windows.Forms.Padding(10)
        Me.tlpLog.RowCount = 3
        Me.tlpLog.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLog.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLog.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLog.Size = New System.Drawing.Size(150, 46)
        Me.tlpLog.TabIndex = 0
        '
        'rtbPMBox
        '
        Me.rtbPMBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbPMBox.BackColor = System.Drawing.Color.White
        Me.rtbPMBox.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rtbPMBox.Location = New System.Drawing.Point(78, 94)
        Me.rtbPMBox.Name = "rtbPMBox"
        Me.rtbPMBox.ReadOnly = True
        Me.rtbPMBox.Size = New System.Drawing.Size(59, 1)
        Me.rtbPMBox.TabIndex = 16
        Me.rtbPMBox.Text = ""
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmCopy, Me.tsmSelAll})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(163, 48)
        '
        'tsmCopy
        '
        Me.tsmCopy.Name = "tsmCopy"
        Me.tsmCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.tsmCopy.Size = New System.Drawing.Size(162, 22)
        Me.tsmCopy.Text = "Copy"
        '
        'tsmSelAll
        '
        Me.tsmSelAll.Name = "tsmSelAll"
        Me.tsmSelAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsmSelAll.Size = New System.Drawing.Size(162, 22)
        Me.tsmSelAll.Text = "Select all"
        '
        'rtbPM4
        '
        Me.rtbPM4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbPM4.BackColor = System.Drawing.Color.White
        Me.rtbPM4.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rtbPM4.Location = New System.Drawing.Point(13, 94)
        Me.rtbPM4.Name = "rtbPM4"
        Me.rtbPM4.ReadOnly = True
        Me.rtbPM4.Size = New System.Drawing.Size(59, 1)
        Me.rtbPM4.TabIndex = 15
        Me.rtbPM4.Text = ""
        '
        'btnPMBoxSaveLog
        '
        Me.btnPMBoxSaveLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPMBoxSaveLog.AutoSize = True
        Me.btnPMBoxSaveLog.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPMBoxSaveLog.Location = New System.Drawing.Point(78, 65)
        Me.btnPMBoxSaveLog.Name = "btnPMBoxSaveLog"
        Me.btnPMBoxSaveLog.Size = New System.Drawing.Size(59, 23)
        Me.btnPMBoxSaveLog.TabIndex = 14
        Me.btnPMBoxSaveLog.Text = "Save log"
        Me.btnPMBoxSaveLog.UseVisualStyleBackColor = True
        '
        'btnSavePMlog
        '
        Me.btnSavePMlog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSavePMlog.AutoSize = True
        Me.btnSavePMlog.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSavePMlog.Location = New System.Drawing.Point(13, 65)
        Me.btnSavePMlog.Name = "btnSavePMlog"
        Me.btnSavePMlog.Size = New System.Drawing.Size(59, 23)
        Me.btnSavePMlog.TabIndex = 12
        Me.btnSavePMlog.Text = "Save log"
        Me.btnSavePMlog.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 52)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "VeldaRa update log:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(78, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 52)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "VeldaRa Box update log:"
        '
        'tlpBottom
        '
        Me.tlpBottom.AutoSize = True
        Me.tlpBottom.ColumnCount = 2
        Me.tlpBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBottom.Controls.Add(Me.btnLog, 0, 0)
        Me.tlpBottom.Controls.Add(Me.btnStore, 1, 0)
        Me.tlpBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpBottom.Location = New System.Drawing.Point(0, 493)
        Me.tlpBottom.Name = "tlpBottom"
        Me.tlpBottom.RowCount = 1
        Me.tlpBottom.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpBottom.Size = New System.Drawing.Size(749, 35)
        Me.tlpBottom.TabIndex = 10
        '
        'btnLog
        '
        Me.btnLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLog.AutoSize = True
        Me.btnLog.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnLog.Location = New System.Drawing.Point(3, 3)
        Me.btnLog.Name = "btnLog"
        Me.btnLog.Size = New System.Drawing.Size(114, 29)
        Me.btnLog.TabIndex = 27
        Me.btnLog.Text = "Show Log"
        Me.btnLog.UseVisualStyleBackColor = True
        '
        'btnStore
        '
        Me.btnStore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStore.AutoSize = True
        Me.btnStore.Location = New System.Drawing.Point(627, 3)
        Me.btnStore.Name = "btnStore"
        Me.btnStore.Size = New System.Drawing.Size(119, 29)
        Me.btnStore.TabIndex = 28
        Me.btnStore.Text = "VeldaRa Store"
        Me.btnStore.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.ToolStrip1.ForeColor = System.Drawing.Color.Black
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(48, 48)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbStart, Me.ToolStripSeparator6, Me.ToolStripLabel1, Me.lbluserName, Me.tsHelp})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.Size = New System.Drawing.Size(749, 62)
        Me.ToolStrip1.TabIndex = 21
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbStart
        '
        Me.tsbStart.BackColor = System.Drawing.SystemColors.Control
        Me.tsbStart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsbStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStart.Name = "tsbStart"
        Me.tsbStart.Size = New System.Drawing.Size(157, 59)
        Me.tsbStart.Text = "Home"
        Me.tsbStart.ToolTipText = "Home"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 62)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(395, 59)
        Me.ToolStripLabel1.Text = "VeldaRa Box"
        '
        'lbluserName
        '
        Me.lbluserName.Name = "lbluserName"
        Me.lbluserName.Size = New System.Drawing.Size(0, 59)
        '
        'tsHelp
        '
        Me.tsHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsHelp.Image = CType(resources.GetObject("tsHelp.Image"), System.Drawing.Image)
        Me.tsHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsHelp.Name = "tsHelp"
        Me.tsHelp.Size = New System.Drawing.Size(127, 59)
        Me.tsHelp.Text = "Help"
        '
        'pnlContainer
        '
        Me.pnlContainer.Controls.Add(Me.scMain)
        Me.pnlContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContainer.Location = New System.Drawing.Point(0, 104)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(749, 389)
        Me.pnlContainer.TabIndex = 22
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'cmsSavedPL
        '
        Me.cmsSavedPL.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmPreviewPL, Me.DeleteSelectedRowsToolStripMenuItem})
        Me.cmsSavedPL.Name = "cmsSavedPL"
        Me.cmsSavedPL.Size = New System.Drawing.Size(214, 48)
        '
        'tsmPreviewPL
        '
        Me.tsmPreviewPL.Name = "tsmPreviewPL"
        Me.tsmPreviewPL.Size = New System.Drawing.Size(213, 22)
        Me.tsmPreviewPL.Text = "Preview Playlist"
        '
        'DeleteSelectedRowsToolStripMenuItem
        '
        Me.DeleteSelectedRowsToolStripMenuItem.Name = "DeleteSelectedRowsToolStripMenuItem"
        Me.DeleteSelectedRowsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.DeleteSelectedRowsToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.DeleteSelectedRowsToolStripMenuItem.Text = "Delete selected row(s)"
        '
        'popupFilter
        '
        Me.popupFilter.AutoSize = True
        Me.popupFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.popupFilter.Controls.Add(Me.tsPC)
        Me.popupFilter.Controls.Add(Me.tsBox)
        Me.popupFilter.Location = New System.Drawing.Point(173, 500)
        Me.popupFilter.Name = "popupFilter"
        Me.popupFilter.Size = New System.Drawing.Size(472, 446)
        Me.popupFilter.TabIndex = 26
        '
        'tsPC
        '
        Me.tsPC.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsPC.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsPC.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel6, Me.ToolStripSeparator3, Me.tsbfilter, Me.tsbPCOnly, Me.tsbPCSync, Me.tsbPCNewer, Me.tsbPCOlder, Me.tsbPCAll})
        Me.tsPC.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.tsPC.Location = New System.Drawing.Point(182, 0)
        Me.tsPC.Name = "tsPC"
        Me.tsPC.Size = New System.Drawing.Size(288, 227)
        Me.tsPC.TabIndex = 24
        Me.tsPC.Text = "ToolStrip3"
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ToolStripLabel6.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Size = New System.Drawing.Size(286, 20)
        Me.ToolStripLabel6.Text = "My Computer"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(286, 6)
        '
        'tsbfilter
        '
        Me.tsbfilter.Name = "tsbfilter"
        Me.tsbfilter.Size = New System.Drawing.Size(286, 15)
        Me.tsbfilter.Text = "Filter:"
        '
        'tsbPCOnly
        '
        Me.tsbPCOnly.Image = CType(resources.GetObject("tsbPCOnly.Image"), System.Drawing.Image)
        Me.tsbPCOnly.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbPCOnly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPCOnly.Name = "tsbPCOnly"
        Me.tsbPCOnly.Size = New System.Drawing.Size(286, 36)
        Me.tsbPCOnly.Text = "Only on my PC"
        Me.tsbPCOnly.ToolTipText = "Only on My Computer"
        '
        'tsbPCSync
        '
        Me.tsbPCSync.Image = CType(resources.GetObject("tsbPCSync.Image"), System.Drawing.Image)
        Me.tsbPCSync.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbPCSync.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPCSync.Name = "tsbPCSync"
        Me.tsbPCSync.Size = New System.Drawing.Size(286, 36)
        Me.tsbPCSync.Text = "Synchronised"
        Me.tsbPCSync.ToolTipText = "Synchronised"
        '
        'tsbPCNewer
        '
        Me.tsbPCNewer.Image = CType(resources.GetObject("tsbPCNewer.Image"), System.Drawing.Image)
        Me.tsbPCNewer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbPCNewer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPCNewer.Name = "tsbPCNewer"
        Me.tsbPCNewer.Size = New System.Drawing.Size(286, 36)
        Me.tsbPCNewer.Text = "Newer than Box"
        Me.tsbPCNewer.ToolTipText = "Newer than Box"
        '
        'tsbPCOlder
        '
        Me.tsbPCOlder.Image = CType(resources.GetObject("tsbPCOlder.Image"), System.Drawing.Image)
        Me.tsbPCOlder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbPCOlder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPCOlder.Name = "tsbPCOlder"
        Me.tsbPCOlder.Size = New System.Drawing.Size(286, 36)
        Me.tsbPCOlder.Text = "Older than the Box"
        Me.tsbPCOlder.ToolTipText = "Older than the Box"
        '
        'tsbPCAll
        '
        Me.tsbPCAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPCAll.Image = CType(resources.GetObject("tsbPCAll.Image"), System.Drawing.Image)
        Me.tsbPCAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPCAll.Name = "tsbPCAll"
        Me.tsbPCAll.Size = New System.Drawing.Size(286, 19)
        Me.tsbPCAll.Text = "All"
        Me.tsbPCAll.ToolTipText = "No filter"
        '
        'tsBox
        '
        Me.tsBox.CanOverflow = False
        Me.tsBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.tsBox.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsBox.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsBox.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripSeparator5, Me.tsbBoxFilter, Me.tsbBoxOnly, Me.tsbBoxSync, Me.tsbBoxNewer, Me.tsbBoxOlder, Me.tsbBoxAll})
        Me.tsBox.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.tsBox.Location = New System.Drawing.Point(0, 0)
        Me.tsBox.Name = "tsBox"
        Me.tsBox.Size = New System.Drawing.Size(182, 444)
        Me.tsBox.TabIndex = 23
        Me.tsBox.Text = "ToolStrip2"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripLabel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(179, 20)
        Me.ToolStripLabel2.Text = "My Box"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(179, 6)
        '
        'tsbBoxFilter
        '
        Me.tsbBoxFilter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbBoxFilter.Name = "tsbBoxFilter"
        Me.tsbBoxFilter.Size = New System.Drawing.Size(179, 15)
        Me.tsbBoxFilter.Text = "Filter:"
        '
        'tsbBoxOnly
        '
        Me.tsbBoxOnly.Image = CType(resources.GetObject("tsbBoxOnly.Image"), System.Drawing.Image)
        Me.tsbBoxOnly.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbBoxOnly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBoxOnly.Name = "tsbBoxOnly"
        Me.tsbBoxOnly.Size = New System.Drawing.Size(179, 36)
        Me.tsbBoxOnly.Text = "Only on My Box"
        Me.tsbBoxOnly.ToolTipText = "Only on My Box"
        '
        'tsbBoxSync
        '
        Me.tsbBoxSync.Image = CType(resources.GetObject("tsbBoxSync.Image"), System.Drawing.Image)
        Me.tsbBoxSync.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbBoxSync.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBoxSync.Name = "tsbBoxSync"
        Me.tsbBoxSync.Size = New System.Drawing.Size(179, 36)
        Me.tsbBoxSync.Text = "Synchronised"
        Me.tsbBoxSync.ToolTipText = "Synchronised"
        '
        'tsbBoxNewer
        '
        Me.tsbBoxNewer.Image = CType(resources.GetObject("tsbBoxNewer.Image"), System.Drawing.Image)
        Me.tsbBoxNewer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBoxNewer.Name = "tsbBoxNewer"
        Me.tsbBoxNewer.Size = New System.Drawing.Size(179, 36)
        Me.tsbBoxNewer.Text = "Newer than My Computer"
        Me.tsbBoxNewer.ToolTipText = "Newer than My Computer"
        '
        'tsbBoxOlder
        '
        Me.tsbBoxOlder.Image = CType(resources.GetObject("tsbBoxOlder.Image"), System.Drawing.Image)
        Me.tsbBoxOlder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsbBoxOlder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBoxOlder.Name = "tsbBoxOlder"
        Me.tsbBoxOlder.Size = New System.Drawing.Size(179, 36)
        Me.tsbBoxOlder.Text = "Older than My Computer"
        Me.tsbBoxOlder.ToolTipText = "Older than My Computer"
        '
        'tsbBoxAll
        '
        Me.tsbBoxAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbBoxAll.Image = CType(resources.GetObject("tsbBoxAll.Image"), System.Drawing.Image)
        Me.tsbBoxAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBoxAll.Name = "tsbBoxAll"
        Me.tsbBoxAll.Size = New System.Drawing.Size(179, 19)
        Me.tsbBoxAll.Text = "All"
        Me.tsbBoxAll.ToolTipText = "No filter"
        '
        'btnLogout
        '
        Me.btnLogout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLogout.AutoSize = True
        Me.btnLogout.Location = New System.Drawing.Point(564, 45)
        Me.btnLogout.Name = "btnLogout"
        Me.btnLogout.Size = New System.Drawing.Size(182, 36)
        Me.btnLogout.TabIndex = 12
        Me.btnLogout.Text = "Logout"
        Me.btnLogout.UseVisualStyleBackColor = True
        '
        'popupAccount
        '
        Me.popupAccount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.popupAccount.Controls.Add(Me.tlpAccount)
        Me.popupAccount.Location = New System.Drawing.Point(575, 0)
        Me.popupAccount.Name = "popupAccount"
        Me.popupAccount.Size = New System.Drawing.Size(635, 501)
        Me.popupAccount.TabIndex = 27
        Me.popupAccount.Visible = False
        '
        'tlpAccount
        '
        Me.tlpAccount.ColumnCount = 3
        Me.tlpAccount.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpAccount.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpAccount.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpAccount.Controls.Add(Me.lblUserAccount, 0, 1)
        Me.tlpAccount.Controls.Add(Me.btnupgrade, 2, 2)
        Me.tlpAccount.Controls.Add(Me.flpProgess, 0, 3)
        Me.tlpAccount.Controls.Add(Me.lblStorage, 0, 2)
        Me.tlpAccount.Controls.Add(Me.Label6, 0, 0)
        Me.tlpAccount.Controls.Add(Me.btnClose, 2, 4)
        Me.tlpAccount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpAccount.Location = New System.Drawing.Point(0, 0)
        Me.tlpAccount.Name = "tlpAccount"
        Me.tlpAccount.RowCount = 5
        Me.tlpAccount.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpAccount.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpAccount.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpAccount.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpAccount.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpAccount.Size = New System.Drawing.Size(633, 499)
        Me.tlpAccount.TabIndex = 0
        '
        'lblUserAccount
        '
        Me.lblUserAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUserAccount.AutoSize = True
        Me.tlpAccount.SetColumnSpan(Me.lblUserAccount, 3)
        Me.lblUserAccount.Location = New System.Drawing.Point(3, 15)
        Me.lblUserAccount.Name = "lblUserAccount"
        Me.lblUserAccount.Size = New System.Drawing.Size(627, 13)
        Me.lblUserAccount.TabIndex = 0
        Me.lblUserAccount.Text = "Label6"
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpAccount.SetColumnSpan(Me.Label6, 3)
        Me.Label6.Location = New System.Drawing.Point(3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(627, 15)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "My Box Account"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.AutoSize = True
        Me.btnClose.Location = New System.Drawing.Point(510, 455)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 41)
        Me.btnClose.TabIndex = 14
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'PMBoxIntegrationAF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(749, 528)
        Me.Controls.Add(Me.popupAccount)
        Me.Controls.Add(Me.popupFilter)
        Me.Controls.Add(Me.pnlContainer)
        Me.Controls.Add(Me.tlpHeader)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.tlpBottom)
        Me.Controls.Add(Me.pnlProgess)
        Me.Name = "PMBoxIntegrationAF"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "VeldaRa Box"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tlpHeader.ResumeLayout(False)
        Me.tlpHeader.PerformLayout()
        Me.flpProgess.ResumeLayout(False)
        Me.pnlProgess.ResumeLayout(False)
        Me.pnlProgess.PerformLayout()
        Me.tlpProgress.ResumeLayout(False)
        Me.tlpProgress.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scMain.Panel1.ResumeLayout(False)
        Me.scMain.Panel2.ResumeLayout(False)
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scMain.ResumeLayout(False)
        Me.tlpSongs.ResumeLayout(False)
        Me.tlpSongs.PerformLayout()
        CType(Me.tcLocal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcLocal.ResumeLayout(False)
        Me.TabPageAdv1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.dgvLocal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageAdv2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.dgvLocalPL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcBox.ResumeLayout(False)
        Me.TabPageAdv3.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.dgvPMBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.TabPageAdv4.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.dgvBoxPL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpLog.ResumeLayout(False)
        Me.tlpLog.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.tlpBottom.ResumeLayout(False)
        Me.tlpBottom.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlContainer.ResumeLayout(False)
        Me.cmsSavedPL.ResumeLayout(False)
        Me.popupFilter.ResumeLayout(False)
        Me.popupFilter.PerformLayout()
        Me.tsPC.ResumeLayout(False)
        Me.tsPC.PerformLayout()
        Me.tsBox.ResumeLayout(False)
        Me.tsBox.PerformLayout()
        Me.popupAccount.ResumeLayout(False)
        Me.tlpAccount.ResumeLayout(False)
        Me.tlpAccount.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
