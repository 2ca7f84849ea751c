<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditChords2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditChords2))
        Me.lbChords = New System.Windows.Forms.ListBox()
        Me.btnminor = New System.Windows.Forms.Button()
        Me.btnmajor = New System.Windows.Forms.Button()
        Me.cbKeys = New System.Windows.Forms.ComboBox()
        Me.btnSharp = New System.Windows.Forms.Button()
        Me.chgKey = New System.Windows.Forms.ComboBox()
        Me.btnFlat = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblKey = New System.Windows.Forms.Label()
        Me.btnPage = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.csmItalics = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmFindReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmSelAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertPageBreakToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlpBuildChord = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbChord = New System.Windows.Forms.ComboBox()
        Me.cbBass = New System.Windows.Forms.ComboBox()
        Me.cbAdd = New System.Windows.Forms.ComboBox()
        Me.cbNum = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnAddChord = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbpdf = New System.Windows.Forms.ToolStripButton()
        Me.tbFontUp = New System.Windows.Forms.ToolStripButton()
        Me.tbFontDown = New System.Windows.Forms.ToolStripButton()
        Me.tsbChItalic = New System.Windows.Forms.ToolStripButton()
        Me.tsbUndo = New System.Windows.Forms.ToolStripButton()
        Me.tsbRedo = New System.Windows.Forms.ToolStripButton()
        Me.tsbFind = New System.Windows.Forms.ToolStripButton()
        Me.tsbParse = New System.Windows.Forms.ToolStripButton()
        Me.tsbReplace = New System.Windows.Forms.ToolStripButton()
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsbCut = New System.Windows.Forms.ToolStripButton()
        Me.tsbPaste = New System.Windows.Forms.ToolStripButton()
        Me.tabvalues = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tab3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tab5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tab8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbPreview = New System.Windows.Forms.ToolStripButton()
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSlash = New System.Windows.Forms.Button()
        Me.btnColon = New System.Windows.Forms.Button()
        Me.btnBracket = New System.Windows.Forms.Button()
        Me.btnBar = New System.Windows.Forms.Button()
        Me.btnTip = New System.Windows.Forms.Button()
        Me.tlpKeys = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSplit = New System.Windows.Forms.Button()
        Me.rtbSong = New MibeVel.RichTextBoxPrintCtrl()
        Me.btnBuild = New System.Windows.Forms.Button()
        Me.btnChar = New System.Windows.Forms.Button()
        Me.popupChords = New Syncfusion.Windows.Forms.PopupControlContainer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCloseInsertChar = New System.Windows.Forms.Button()
        Me.btncharhelp = New System.Windows.Forms.Button()
        Me.popupChars = New Syncfusion.Windows.Forms.PopupControlContainer(Me.components)
        Me.tlpInsertChar = New System.Windows.Forms.TableLayoutPanel()
        Me.cmsPages = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmPageBreak1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPageBreakAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPageBreakDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.tlpBuildChord.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.tlpKeys.SuspendLayout()
        Me.popupChords.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.popupChars.SuspendLayout()
        Me.tlpInsertChar.SuspendLayout()
        Me.cmsPages.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbChords
        '
        Me.tlpKeys.SetColumnSpan(Me.lbChords, 4)
        Me.lbChords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbChords.Location = New System.Drawing.Point(3, 153)
        Me.lbChords.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lbChords.Name = "lbChords"
        Me.lbChords.Size = New System.Drawing.Size(94, 322)
        Me.lbChords.TabIndex = 1
        '
        'btnminor
        '
        Me.btnminor.AutoSize = True
        Me.btnminor.BackColor = System.Drawing.Color.Transparent
        Me.tlpKeys.SetColumnSpan(Me.btnminor, 2)
        Me.btnminor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnminor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnminor.Location = New System.Drawing.Point(50, 83)
        Me.btnminor.Margin = New System.Windows.Forms.Padding(0)
        Me.btnminor.Name = "btnminor"
        Me.btnminor.Size = New System.Drawing.Size(50, 23)
        Me.btnminor.TabIndex = 1
        Me.btnminor.Text = "Minor"
        Me.btnminor.UseVisualStyleBackColor = False
        '
        'btnmajor
        '
        Me.btnmajor.AutoSize = True
        Me.btnmajor.BackColor = System.Drawing.Color.Transparent
        Me.tlpKeys.SetColumnSpan(Me.btnmajor, 2)
        Me.btnmajor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnmajor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnmajor.Location = New System.Drawing.Point(0, 83)
        Me.btnmajor.Margin = New System.Windows.Forms.Padding(0)
        Me.btnmajor.Name = "btnmajor"
        Me.btnmajor.Size = New System.Drawing.Size(50, 23)
        Me.btnmajor.TabIndex = 0
        Me.btnmajor.Text = "Major"
        Me.btnmajor.UseVisualStyleBackColor = False
        '
        'cbKeys
        '
        Me.cbKeys.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbKeys.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.tlpKeys.SetColumnSpan(Me.cbKeys, 2)
        Me.cbKeys.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbKeys.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKeys.FormattingEnabled = True
        Me.cbKeys.Location = New System.Drawing.Point(3, 45)
        Me.cbKeys.MaxDropDownItems = 13
        Me.cbKeys.Name = "cbKeys"
        Me.cbKeys.Size = New System.Drawing.Size(44, 21)
        Me.cbKeys.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.cbKeys, "NOTE: This sets the key signature." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To transpose the chords in the edit box " & _
                "use 'Transpose'.")
        '
        'btnSharp
        '
        Me.btnSharp.AutoSize = True
        Me.btnSharp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSharp.Location = New System.Drawing.Point(78, 45)
        Me.btnSharp.Name = "btnSharp"
        Me.btnSharp.Size = New System.Drawing.Size(19, 23)
        Me.btnSharp.TabIndex = 33
        Me.btnSharp.Text = "#"
        Me.ToolTip1.SetToolTip(Me.btnSharp, resources.GetString("btnSharp.ToolTip"))
        Me.btnSharp.UseVisualStyleBackColor = True
        '
        'chgKey
        '
        Me.chgKey.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.chgKey.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.tlpKeys.SetColumnSpan(Me.chgKey, 2)
        Me.chgKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chgKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.chgKey.FormattingEnabled = True
        Me.chgKey.Location = New System.Drawing.Point(53, 109)
        Me.chgKey.MaxDropDownItems = 13
        Me.chgKey.Name = "chgKey"
        Me.chgKey.Size = New System.Drawing.Size(44, 21)
        Me.chgKey.TabIndex = 27
        '
        'btnFlat
        '
        Me.btnFlat.AutoSize = True
        Me.btnFlat.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnFlat.Location = New System.Drawing.Point(53, 45)
        Me.btnFlat.Name = "btnFlat"
        Me.btnFlat.Size = New System.Drawing.Size(19, 23)
        Me.btnFlat.TabIndex = 32
        Me.btnFlat.Text = "b"
        Me.ToolTip1.SetToolTip(Me.btnFlat, resources.GetString("btnFlat.ToolTip"))
        Me.btnFlat.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.tlpKeys.SetColumnSpan(Me.Label11, 2)
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(3, 106)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 26)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "Transpose:"
        '
        'lblKey
        '
        Me.lblKey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKey.AutoSize = True
        Me.lblKey.BackColor = System.Drawing.Color.Transparent
        Me.tlpKeys.SetColumnSpan(Me.lblKey, 4)
        Me.lblKey.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblKey.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblKey.Location = New System.Drawing.Point(3, 0)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(94, 14)
        Me.lblKey.TabIndex = 16
        Me.lblKey.Text = "Key:"
        Me.ToolTip1.SetToolTip(Me.lblKey, "Key")
        '
        'btnPage
        '
        Me.btnPage.AutoSize = True
        Me.btnPage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPage.Location = New System.Drawing.Point(369, 3)
        Me.btnPage.Name = "btnPage"
        Me.btnPage.Size = New System.Drawing.Size(84, 36)
        Me.btnPage.TabIndex = 34
        Me.btnPage.Text = "<Page break>"
        Me.ToolTip1.SetToolTip(Me.btnPage, "Insert page break at cursor position")
        Me.btnPage.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmUndo, Me.cmRedo, Me.ToolStripSeparator4, Me.csmItalics, Me.ToolStripSeparator22, Me.cmFind, Me.cmFindReplace, Me.ToolStripSeparator5, Me.cmSelAll, Me.ToolStripSeparator7, Me.cmCopy, Me.cmCut, Me.cmPaste, Me.ToolStripSeparator1, Me.InsertPageBreakToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(171, 254)
        '
        'cmUndo
        '
        Me.cmUndo.Image = CType(resources.GetObject("cmUndo.Image"), System.Drawing.Image)
        Me.cmUndo.Name = "cmUndo"
        Me.cmUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.cmUndo.Size = New System.Drawing.Size(170, 22)
        Me.cmUndo.Text = "Undo"
        Me.cmUndo.Visible = False
        '
        'cmRedo
        '
        Me.cmRedo.Image = CType(resources.GetObject("cmRedo.Image"), System.Drawing.Image)
        Me.cmRedo.Name = "cmRedo"
        Me.cmRedo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.cmRedo.Size = New System.Drawing.Size(170, 22)
        Me.cmRedo.Text = "Redo"
        Me.cmRedo.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(167, 6)
        Me.ToolStripSeparator4.Visible = False
        '
        'csmItalics
        '
        Me.csmItalics.Image = CType(resources.GetObject("csmItalics.Image"), System.Drawing.Image)
        Me.csmItalics.Name = "csmItalics"
        Me.csmItalics.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.csmItalics.Size = New System.Drawing.Size(170, 22)
        Me.csmItalics.Text = "Italics"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(167, 6)
        '
        'cmFind
        '
        Me.cmFind.Image = CType(resources.GetObject("cmFind.Image"), System.Drawing.Image)
        Me.cmFind.Name = "cmFind"
        Me.cmFind.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.cmFind.Size = New System.Drawing.Size(170, 22)
        Me.cmFind.Text = "Find..."
        '
        'cmFindReplace
        '
        Me.cmFindReplace.Image = CType(resources.GetObject("cmFindReplace.Image"), System.Drawing.Image)
        Me.cmFindReplace.Name = "cmFindReplace"
        Me.cmFindReplace.Size = New System.Drawing.Size(170, 22)
        Me.cmFindReplace.Text = "Find and replace..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(167, 6)
        '
        'cmSelAll
        '
        Me.cmSelAll.Name = "cmSelAll"
        Me.cmSelAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.cmSelAll.Size = New System.Drawing.Size(170, 22)
        Me.cmSelAll.Text = "Select all"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(167, 6)
        '
        'cmCopy
        '
        Me.cmCopy.Image = CType(resources.GetObject("cmCopy.Image"), System.Drawing.Image)
        Me.cmCopy.Name = "cmCopy"
        Me.cmCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.cmCopy.Size = New System.Drawing.Size(170, 22)
        Me.cmCopy.Text = "Copy"
        '
        'cmCut
        '
        Me.cmCut.Image = CType(resources.GetObject("cmCut.Image"), System.Drawing.Image)
        Me.cmCut.Name = "cmCut"
        Me.cmCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.cmCut.Size = New System.Drawing.Size(170, 22)
        Me.cmCut.Text = "Cut"
        '
        'cmPaste
        '
        Me.cmPaste.Image = CType(resources.GetObject("cmPaste.Image"), System.Drawing.Image)
        Me.cmPaste.Name = "cmPaste"
        Me.cmPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.cmPaste.Size = New System.Drawing.Size(170, 22)
        Me.cmPaste.Text = "Paste"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(167, 6)
        '
        'InsertPageBreakToolStripMenuItem
        '
        Me.InsertPageBreakToolStripMenuItem.Name = "InsertPageBreakToolStripMenuItem"
        Me.InsertPageBreakToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.InsertPageBreakToolStripMenuItem.Text = "Insert page break"
        '
        'tlpBuildChord
        '
        Me.tlpBuildChord.AutoSize = True
        Me.tlpBuildChord.ColumnCount = 4
        Me.tlpBuildChord.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpBuildChord.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpBuildChord.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpBuildChord.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpBuildChord.Controls.Add(Me.Label2, 0, 0)
        Me.tlpBuildChord.Controls.Add(Me.cbChord, 0, 1)
        Me.tlpBuildChord.Controls.Add(Me.cbBass, 3, 1)
        Me.tlpBuildChord.Controls.Add(Me.cbAdd, 1, 1)
        Me.tlpBuildChord.Controls.Add(Me.cbNum, 2, 1)
        Me.tlpBuildChord.Controls.Add(Me.Label3, 1, 0)
        Me.tlpBuildChord.Controls.Add(Me.Label4, 2, 0)
        Me.tlpBuildChord.Controls.Add(Me.Label5, 3, 0)
        Me.tlpBuildChord.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpBuildChord.Location = New System.Drawing.Point(0, 27)
        Me.tlpBuildChord.Name = "tlpBuildChord"
        Me.tlpBuildChord.RowCount = 2
        Me.tlpBuildChord.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpBuildChord.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBuildChord.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpBuildChord.Size = New System.Drawing.Size(424, 237)
        Me.tlpBuildChord.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Root"
        '
        'cbChord
        '
        Me.cbChord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbChord.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbChord.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbChord.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbChord.FormattingEnabled = True
        Me.cbChord.Location = New System.Drawing.Point(3, 16)
        Me.cbChord.MaxDropDownItems = 13
        Me.cbChord.Name = "cbChord"
        Me.cbChord.Size = New System.Drawing.Size(100, 21)
        Me.cbChord.TabIndex = 1
        '
        'cbBass
        '
        Me.cbBass.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbBass.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbBass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbBass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBass.FormattingEnabled = True
        Me.cbBass.Location = New System.Drawing.Point(321, 16)
        Me.cbBass.MaxDropDownItems = 13
        Me.cbBass.Name = "cbBass"
        Me.cbBass.Size = New System.Drawing.Size(100, 21)
        Me.cbBass.TabIndex = 5
        '
        'cbAdd
        '
        Me.cbAdd.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbAdd.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbAdd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAdd.FormattingEnabled = True
        Me.cbAdd.Location = New System.Drawing.Point(109, 16)
        Me.cbAdd.Name = "cbAdd"
        Me.cbAdd.Size = New System.Drawing.Size(100, 21)
        Me.cbAdd.TabIndex = 3
        '
        'cbNum
        '
        Me.cbNum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbNum.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbNum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbNum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbNum.FormattingEnabled = True
        Me.cbNum.Location = New System.Drawing.Point(215, 16)
        Me.cbNum.MaxDropDownItems = 12
        Me.cbNum.Name = "cbNum"
        Me.cbNum.Size = New System.Drawing.Size(100, 21)
        Me.cbNum.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(109, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Variation"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(215, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Extension"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(321, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Bass note"
        '
        'btnAddChord
        '
        Me.btnAddChord.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnAddChord.AutoSize = True
        Me.btnAddChord.Location = New System.Drawing.Point(328, 1)
        Me.btnAddChord.Name = "btnAddChord"
        Me.btnAddChord.Size = New System.Drawing.Size(93, 23)
        Me.btnAddChord.TabIndex = 14
        Me.btnAddChord.Text = "Insert chord"
        Me.btnAddChord.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbpdf, Me.tbFontUp, Me.tbFontDown, Me.tsbChItalic, Me.tsbUndo, Me.tsbRedo, Me.tsbFind, Me.tsbParse, Me.tsbReplace, Me.tsbCopy, Me.tsbCut, Me.tsbPaste, Me.tabvalues, Me.tsbPreview, Me.tsbHelp})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(584, 22)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbpdf
        '
        Me.tsbpdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbpdf.Image = CType(resources.GetObject("tsbpdf.Image"), System.Drawing.Image)
        Me.tsbpdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbpdf.Name = "tsbpdf"
        Me.tsbpdf.Size = New System.Drawing.Size(117, 19)
        Me.tsbpdf.Text = "Import (Text or PDF)"
        Me.tsbpdf.ToolTipText = "Import (Text or PDF)"
        '
        'tbFontUp
        '
        Me.tbFontUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbFontUp.Image = CType(resources.GetObject("tbFontUp.Image"), System.Drawing.Image)
        Me.tbFontUp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbFontUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbFontUp.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.tbFontUp.Name = "tbFontUp"
        Me.tbFontUp.Size = New System.Drawing.Size(56, 19)
        Me.tbFontUp.Text = "Zoom in"
        Me.tbFontUp.ToolTipText = "Zoom in"
        '
        'tbFontDown
        '
        Me.tbFontDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.tbFontDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbFontDown.Image = CType(resources.GetObject("tbFontDown.Image"), System.Drawing.Image)
        Me.tbFontDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tbFontDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbFontDown.Name = "tbFontDown"
        Me.tbFontDown.Size = New System.Drawing.Size(64, 19)
        Me.tbFontDown.Text = "Zoom out"
        Me.tbFontDown.ToolTipText = "Zoom out"
        '
        'tsbChItalic
        '
        Me.tsbChItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbChItalic.Image = CType(resources.GetObject("tsbChItalic.Image"), System.Drawing.Image)
        Me.tsbChItalic.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbChItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbChItalic.Name = "tsbChItalic"
        Me.tsbChItalic.Size = New System.Drawing.Size(23, 20)
        Me.tsbChItalic.Text = "Italic"
        Me.tsbChItalic.Visible = False
        '
        'tsbUndo
        '
        Me.tsbUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbUndo.Image = CType(resources.GetObject("tsbUndo.Image"), System.Drawing.Image)
        Me.tsbUndo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUndo.Name = "tsbUndo"
        Me.tsbUndo.Size = New System.Drawing.Size(40, 19)
        Me.tsbUndo.Text = "Undo"
        '
        'tsbRedo
        '
        Me.tsbRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbRedo.Image = CType(resources.GetObject("tsbRedo.Image"), System.Drawing.Image)
        Me.tsbRedo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRedo.Name = "tsbRedo"
        Me.tsbRedo.Size = New System.Drawing.Size(38, 19)
        Me.tsbRedo.Text = "Redo"
        '
        'tsbFind
        '
        Me.tsbFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFind.Image = CType(resources.GetObject("tsbFind.Image"), System.Drawing.Image)
        Me.tsbFind.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFind.Name = "tsbFind"
        Me.tsbFind.Size = New System.Drawing.Size(23, 20)
        Me.tsbFind.Text = "Find ..."
        Me.tsbFind.Visible = False
        '
        'tsbParse
        '
        Me.tsbParse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbParse.Image = CType(resources.GetObject("tsbParse.Image"), System.Drawing.Image)
        Me.tsbParse.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbParse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbParse.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.tsbParse.Name = "tsbParse"
        Me.tsbParse.Size = New System.Drawing.Size(39, 19)
        Me.tsbParse.Text = "Parse"
        '
        'tsbReplace
        '
        Me.tsbReplace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReplace.Image = CType(resources.GetObject("tsbReplace.Image"), System.Drawing.Image)
        Me.tsbReplace.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbReplace.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReplace.Name = "tsbReplace"
        Me.tsbReplace.Size = New System.Drawing.Size(23, 20)
        Me.tsbReplace.Text = "Find and replace"
        Me.tsbReplace.Visible = False
        '
        'tsbCopy
        '
        Me.tsbCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCopy.Image = CType(resources.GetObject("tsbCopy.Image"), System.Drawing.Image)
        Me.tsbCopy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(23, 20)
        Me.tsbCopy.Text = "Copy"
        Me.tsbCopy.Visible = False
        '
        'tsbCut
        '
        Me.tsbCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCut.Image = CType(resources.GetObject("tsbCut.Image"), System.Drawing.Image)
        Me.tsbCut.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCut.Name = "tsbCut"
        Me.tsbCut.Size = New System.Drawing.Size(23, 20)
        Me.tsbCut.Text = "Cut"
        Me.tsbCut.Visible = False
        '
        'tsbPaste
        '
        Me.tsbPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPaste.Image = CType(resources.GetObject("tsbPaste.Image"), System.Drawing.Image)
        Me.tsbPaste.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPaste.Name = "tsbPaste"
        Me.tsbPaste.Size = New System.Drawing.Size(23, 20)
        Me.tsbPaste.Text = "Paste"
        Me.tsbPaste.Visible = False
        '
        'tabvalues
        '
        Me.tabvalues.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tabvalues.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tab3, Me.tab5, Me.tab8})
        Me.tabvalues.Image = CType(resources.GetObject("tabvalues.Image"), System.Drawing.Image)
        Me.tabvalues.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tabvalues.Name = "tabvalues"
        Me.tabvalues.Size = New System.Drawing.Size(74, 19)
        Me.tabvalues.Text = "Tab values"
        Me.tabvalues.ToolTipText = "The number of space characters used to replace the Tab character when importing o" & _
    "r pasting."
        Me.tabvalues.Visible = False
        '
        'tab3
        '
        Me.tab3.CheckOnClick = True
        Me.tab3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tab3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tab3.Name = "tab3"
        Me.tab3.Size = New System.Drawing.Size(80, 22)
        Me.tab3.Text = "3"
        '
        'tab5
        '
        Me.tab5.Checked = True
        Me.tab5.CheckOnClick = True
        Me.tab5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tab5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tab5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tab5.Name = "tab5"
        Me.tab5.Size = New System.Drawing.Size(80, 22)
        Me.tab5.Text = "5"
        '
        'tab8
        '
        Me.tab8.CheckOnClick = True
        Me.tab8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tab8.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tab8.Name = "tab8"
        Me.tab8.Size = New System.Drawing.Size(80, 22)
        Me.tab8.Text = "8"
        '
        'tsbPreview
        '
        Me.tsbPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPreview.Image = CType(resources.GetObject("tsbPreview.Image"), System.Drawing.Image)
        Me.tsbPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPreview.Name = "tsbPreview"
        Me.tsbPreview.Size = New System.Drawing.Size(52, 19)
        Me.tsbPreview.Text = "Preview"
        '
        'tsbHelp
        '
        Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbHelp.Image = My.Resources.Resources.help3_32
        Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Size = New System.Drawing.Size(36, 19)
        Me.tsbHelp.Text = "Help"
        Me.tsbHelp.ToolTipText = "Help"
        '
        'btnSlash
        '
        Me.btnSlash.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnSlash.AutoSize = True
        Me.btnSlash.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSlash.Location = New System.Drawing.Point(57, 50)
        Me.btnSlash.Name = "btnSlash"
        Me.btnSlash.Size = New System.Drawing.Size(22, 23)
        Me.btnSlash.TabIndex = 29
        Me.btnSlash.Text = "/"
        Me.ToolTip1.SetToolTip(Me.btnSlash, "Beat indicator")
        Me.btnSlash.UseVisualStyleBackColor = True
        '
        'btnColon
        '
        Me.btnColon.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnColon.AutoSize = True
        Me.btnColon.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnColon.Location = New System.Drawing.Point(31, 50)
        Me.btnColon.Name = "btnColon"
        Me.btnColon.Size = New System.Drawing.Size(20, 23)
        Me.btnColon.TabIndex = 27
        Me.btnColon.Text = ":"
        Me.ToolTip1.SetToolTip(Me.btnColon, "Colon")
        Me.btnColon.UseVisualStyleBackColor = True
        '
        'btnBracket
        '
        Me.btnBracket.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnBracket.AutoSize = True
        Me.btnBracket.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBracket.Location = New System.Drawing.Point(96, 50)
        Me.btnBracket.Name = "btnBracket"
        Me.btnBracket.Size = New System.Drawing.Size(33, 23)
        Me.btnBracket.TabIndex = 28
        Me.btnBracket.Text = "(  )"
        Me.ToolTip1.SetToolTip(Me.btnBracket, "Brackets - enclosed text is ignored")
        Me.btnBracket.UseVisualStyleBackColor = True
        '
        'btnBar
        '
        Me.btnBar.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnBar.AutoSize = True
        Me.btnBar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBar.Location = New System.Drawing.Point(3, 50)
        Me.btnBar.Name = "btnBar"
        Me.btnBar.Size = New System.Drawing.Size(22, 23)
        Me.btnBar.TabIndex = 15
        Me.btnBar.Text = " |"
        Me.ToolTip1.SetToolTip(Me.btnBar, "Bar character")
        Me.btnBar.UseVisualStyleBackColor = True
        '
        'btnTip
        '
        Me.btnTip.AutoSize = True
        Me.btnTip.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnTip.Location = New System.Drawing.Point(459, 3)
        Me.btnTip.Name = "btnTip"
        Me.btnTip.Size = New System.Drawing.Size(45, 36)
        Me.btnTip.TabIndex = 43
        Me.btnTip.Text = "Tip"
        Me.ToolTip1.SetToolTip(Me.btnTip, "Tip")
        Me.btnTip.UseVisualStyleBackColor = True
        '
        'tlpKeys
        '
        Me.tlpKeys.AutoSize = True
        Me.tlpKeys.ColumnCount = 9
        Me.tlpKeys.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.tlpKeys.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.tlpKeys.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.tlpKeys.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 11.11111!))
        Me.tlpKeys.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpKeys.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpKeys.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpKeys.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpKeys.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpKeys.Controls.Add(Me.btnSplit, 4, 1)
        Me.tlpKeys.Controls.Add(Me.btnTip, 6, 1)
        Me.tlpKeys.Controls.Add(Me.btnmajor, 0, 2)
        Me.tlpKeys.Controls.Add(Me.rtbSong, 4, 2)
        Me.tlpKeys.Controls.Add(Me.lbChords, 0, 4)
        Me.tlpKeys.Controls.Add(Me.chgKey, 2, 3)
        Me.tlpKeys.Controls.Add(Me.btnPage, 5, 1)
        Me.tlpKeys.Controls.Add(Me.cbKeys, 0, 1)
        Me.tlpKeys.Controls.Add(Me.lblKey, 0, 0)
        Me.tlpKeys.Controls.Add(Me.Label11, 0, 3)
        Me.tlpKeys.Controls.Add(Me.btnFlat, 2, 1)
        Me.tlpKeys.Controls.Add(Me.btnSharp, 3, 1)
        Me.tlpKeys.Controls.Add(Me.btnBuild, 4, 0)
        Me.tlpKeys.Controls.Add(Me.btnChar, 5, 0)
        Me.tlpKeys.Controls.Add(Me.btnminor, 2, 2)
        Me.tlpKeys.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpKeys.Location = New System.Drawing.Point(0, 22)
        Me.tlpKeys.Name = "tlpKeys"
        Me.tlpKeys.RowCount = 5
        Me.tlpKeys.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpKeys.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpKeys.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpKeys.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.tlpKeys.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
        Me.tlpKeys.Size = New System.Drawing.Size(584, 478)
        Me.tlpKeys.TabIndex = 3
        '
        'btnSplit
        '
        Me.btnSplit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSplit.AutoSize = True
        Me.btnSplit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSplit.Location = New System.Drawing.Point(290, 3)
        Me.btnSplit.Name = "btnSplit"
        Me.btnSplit.Size = New System.Drawing.Size(73, 36)
        Me.btnSplit.TabIndex = 44
        Me.btnSplit.Text = "Split line"
        Me.btnSplit.UseVisualStyleBackColor = True
        '
        'rtbSong
        '
        Me.rtbSong.AcceptsTab = True
        Me.rtbSong.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpKeys.SetColumnSpan(Me.rtbSong, 5)
        Me.rtbSong.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rtbSong.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbSong.EnableAutoDragDrop = True
        Me.rtbSong.Location = New System.Drawing.Point(103, 45)
        Me.rtbSong.Name = "rtbSong"
        Me.tlpKeys.SetRowSpan(Me.rtbSong, 3)
        Me.rtbSong.Size = New System.Drawing.Size(478, 430)
        Me.rtbSong.TabIndex = 0
        Me.rtbSong.Text = ""
        Me.rtbSong.WordWrap = False
        '
        'btnBuild
        '
        Me.btnBuild.AutoSize = True
        Me.btnBuild.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBuild.Location = New System.Drawing.Point(103, 3)
        Me.btnBuild.Name = "btnBuild"
        Me.btnBuild.Size = New System.Drawing.Size(81, 36)
        Me.btnBuild.TabIndex = 41
        Me.btnBuild.Text = "Insert chord"
        Me.btnBuild.UseVisualStyleBackColor = True
        '
        'btnChar
        '
        Me.btnChar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChar.AutoSize = True
        Me.btnChar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnChar.Location = New System.Drawing.Point(190, 3)
        Me.btnChar.Name = "btnChar"
        Me.btnChar.Size = New System.Drawing.Size(94, 36)
        Me.btnChar.TabIndex = 42
        Me.btnChar.Text = "Insert character"
        Me.btnChar.UseVisualStyleBackColor = True
        '
        'popupChords
        '
        Me.popupChords.AutoSize = True
        Me.popupChords.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.popupChords.Controls.Add(Me.tlpBuildChord)
        Me.popupChords.Controls.Add(Me.Panel1)
        Me.popupChords.Location = New System.Drawing.Point(100, 220)
        Me.popupChords.Name = "popupChords"
        Me.popupChords.Size = New System.Drawing.Size(426, 266)
        Me.popupChords.TabIndex = 4
        Me.popupChords.Visible = False
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.btnAddChord)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(424, 27)
        Me.Panel1.TabIndex = 10
        '
        'btnCloseInsertChar
        '
        Me.btnCloseInsertChar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCloseInsertChar.AutoSize = True
        Me.btnCloseInsertChar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.tlpInsertChar.SetColumnSpan(Me.btnCloseInsertChar, 4)
        Me.btnCloseInsertChar.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCloseInsertChar.Location = New System.Drawing.Point(3, 98)
        Me.btnCloseInsertChar.Name = "btnCloseInsertChar"
        Me.btnCloseInsertChar.Size = New System.Drawing.Size(138, 23)
        Me.btnCloseInsertChar.TabIndex = 31
        Me.btnCloseInsertChar.Text = "Close"
        Me.btnCloseInsertChar.UseVisualStyleBackColor = True
        '
        'btncharhelp
        '
        Me.btncharhelp.AutoSize = True
        Me.tlpInsertChar.SetColumnSpan(Me.btncharhelp, 4)
        Me.btncharhelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btncharhelp.Location = New System.Drawing.Point(3, 3)
        Me.btncharhelp.Name = "btncharhelp"
        Me.btncharhelp.Size = New System.Drawing.Size(138, 24)
        Me.btncharhelp.TabIndex = 30
        Me.btncharhelp.Text = "What's this?"
        Me.btncharhelp.UseVisualStyleBackColor = True
        '
        'popupChars
        '
        Me.popupChars.AutoSize = True
        Me.popupChars.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.popupChars.Controls.Add(Me.tlpInsertChar)
        Me.popupChars.Location = New System.Drawing.Point(600, 39)
        Me.popupChars.Name = "popupChars"
        Me.popupChars.Size = New System.Drawing.Size(149, 129)
        Me.popupChars.TabIndex = 5
        Me.popupChars.Visible = False
        '
        'tlpInsertChar
        '
        Me.tlpInsertChar.AutoSize = True
        Me.tlpInsertChar.ColumnCount = 4
        Me.tlpInsertChar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpInsertChar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpInsertChar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpInsertChar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpInsertChar.Controls.Add(Me.btncharhelp, 0, 0)
        Me.tlpInsertChar.Controls.Add(Me.btnBracket, 3, 1)
        Me.tlpInsertChar.Controls.Add(Me.btnBar, 0, 1)
        Me.tlpInsertChar.Controls.Add(Me.btnSlash, 2, 1)
        Me.tlpInsertChar.Controls.Add(Me.btnColon, 1, 1)
        Me.tlpInsertChar.Controls.Add(Me.btnCloseInsertChar, 0, 2)
        Me.tlpInsertChar.Location = New System.Drawing.Point(0, 0)
        Me.tlpInsertChar.Name = "tlpInsertChar"
        Me.tlpInsertChar.RowCount = 3
        Me.tlpInsertChar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpInsertChar.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpInsertChar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpInsertChar.Size = New System.Drawing.Size(144, 124)
        Me.tlpInsertChar.TabIndex = 32
        '
        'cmsPages
        '
        Me.cmsPages.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmPageBreak1, Me.tsmPageBreakAll, Me.tsmPageBreakDelete})
        Me.cmsPages.Name = "cmsPages"
        Me.cmsPages.Size = New System.Drawing.Size(279, 70)
        '
        'tsmPageBreak1
        '
        Me.tsmPageBreak1.Name = "tsmPageBreak1"
        Me.tsmPageBreak1.Size = New System.Drawing.Size(278, 22)
        Me.tsmPageBreak1.Text = "Insert <Page break> at cursor"
        '
        'tsmPageBreakAll
        '
        Me.tsmPageBreakAll.Name = "tsmPageBreakAll"
        Me.tsmPageBreakAll.Size = New System.Drawing.Size(278, 22)
        Me.tsmPageBreakAll.Text = "Insert <Page break> at every blank line"
        '
        'tsmPageBreakDelete
        '
        Me.tsmPageBreakDelete.Name = "tsmPageBreakDelete"
        Me.tsmPageBreakDelete.Size = New System.Drawing.Size(278, 22)
        Me.tsmPageBreakDelete.Text = "Remove all <Page break>s"
        '
        'EditChords2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.popupChars)
        Me.Controls.Add(Me.popupChords)
        Me.Controls.Add(Me.tlpKeys)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "EditChords2"
        Me.Size = New System.Drawing.Size(584, 500)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.tlpBuildChord.ResumeLayout(False)
        Me.tlpBuildChord.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.tlpKeys.ResumeLayout(False)
        Me.tlpKeys.PerformLayout()
        Me.popupChords.ResumeLayout(False)
        Me.popupChords.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.popupChars.ResumeLayout(False)
        Me.popupChars.PerformLayout()
        Me.tlpInsertChar.ResumeLayout(False)
        Me.tlpInsertChar.PerformLayout()
        Me.cmsPages.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbpdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbFontUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbFontDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbChItalic As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbReplace As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents tabvalues As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tab3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tab5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tab8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbParse As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cbKeys As System.Windows.Forms.ComboBox
    Friend WithEvents btnSharp As System.Windows.Forms.Button
    Friend WithEvents chgKey As System.Windows.Forms.ComboBox
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents btnFlat As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnPage As System.Windows.Forms.Button
    Friend WithEvents lbChords As System.Windows.Forms.ListBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents csmItalics As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmFindReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmSelAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InsertPageBreakToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlpBuildChord As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rtbSong As MibeVel.RichTextBoxPrintCtrl
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnminor As System.Windows.Forms.Button
    Friend WithEvents btnmajor As System.Windows.Forms.Button
    Friend WithEvents tlpKeys As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnBuild As System.Windows.Forms.Button
    Friend WithEvents btnChar As System.Windows.Forms.Button
    Friend WithEvents popupChords As Syncfusion.Windows.Forms.PopupControlContainer
    Friend WithEvents btnCloseInsertChar As System.Windows.Forms.Button
    Friend WithEvents btnBar As System.Windows.Forms.Button
    Friend WithEvents btnBracket As System.Windows.Forms.Button
    Friend WithEvents btnColon As System.Windows.Forms.Button
    Friend WithEvents btnSlash As System.Windows.Forms.Button
    Friend WithEvents btncharhelp As System.Windows.Forms.Button
    Friend WithEvents popupChars As Syncfusion.Windows.Forms.PopupControlContainer
    Friend WithEvents tsbPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmsPages As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmPageBreak1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPageBreakAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPageBreakDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlpInsertChar As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnAddChord As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cbChord As System.Windows.Forms.ComboBox
    Friend WithEvents cbBass As System.Windows.Forms.ComboBox
    Friend WithEvents cbAdd As System.Windows.Forms.ComboBox
    Friend WithEvents cbNum As System.Windows.Forms.ComboBox
    Friend WithEvents btnTip As System.Windows.Forms.Button
    Friend WithEvents btnSplit As System.Windows.Forms.Button
End Class
