<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportPMzip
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportPMzip))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblBrowse = New System.Windows.Forms.Label()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.lblBackupFolder = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblImportInfo = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblExportList = New System.Windows.Forms.Label()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnMinus = New System.Windows.Forms.Button()
        Me.pbImport = New System.Windows.Forms.ProgressBar()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnRecent = New System.Windows.Forms.Button()
        Me.lblExpQty = New System.Windows.Forms.Label()
        Me.btnTitle = New System.Windows.Forms.Button()
        Me.lblImpQty = New System.Windows.Forms.Label()
        Me.btnAll = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lbTitles = New System.Windows.Forms.ListBox()
        Me.lbExport = New System.Windows.Forms.ListBox()
        Me.lblImportFolder = New System.Windows.Forms.Label()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnOptions = New System.Windows.Forms.Button()
        Me.lblOptions = New System.Windows.Forms.Label()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbStart = New System.Windows.Forms.ToolStripButton()
        Me.tsbManagement = New System.Windows.Forms.ToolStripButton()
        Me.tslDesc = New System.Windows.Forms.ToolStripLabel()
        Me.tsbReturn = New System.Windows.Forms.ToolStripButton()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 62)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(832, 490)
        Me.Panel1.TabIndex = 6
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblBrowse, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnBrowse, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBackupFolder, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNext, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Button1, 1, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(832, 490)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'lblBrowse
        '
        Me.lblBrowse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBrowse.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblBrowse, 2)
        Me.lblBrowse.Location = New System.Drawing.Point(3, 0)
        Me.lblBrowse.Name = "lblBrowse"
        Me.lblBrowse.Size = New System.Drawing.Size(548, 13)
        Me.lblBrowse.TabIndex = 0
        Me.lblBrowse.Text = "VeldaRa zip file (.pmz4, .pmz5):"
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.AutoSize = True
        Me.btnBrowse.Location = New System.Drawing.Point(557, 3)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(272, 25)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "Browse ..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'lblBackupFolder
        '
        Me.lblBackupFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBackupFolder.AutoSize = True
        Me.lblBackupFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblBackupFolder, 3)
        Me.lblBackupFolder.Location = New System.Drawing.Point(10, 41)
        Me.lblBackupFolder.Margin = New System.Windows.Forms.Padding(10)
        Me.lblBackupFolder.Name = "lblBackupFolder"
        Me.lblBackupFolder.Size = New System.Drawing.Size(812, 15)
        Me.lblBackupFolder.TabIndex = 2
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.AutoSize = True
        Me.btnNext.Location = New System.Drawing.Point(557, 69)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(272, 23)
        Me.btnNext.TabIndex = 3
        Me.btnNext.Text = "Next >"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoSize = True
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Button1.Location = New System.Drawing.Point(280, 69)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(271, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblImportInfo
        '
        Me.lblImportInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblImportInfo.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblImportInfo, 3)
        Me.lblImportInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblImportInfo.Location = New System.Drawing.Point(3, 387)
        Me.lblImportInfo.Name = "lblImportInfo"
        Me.lblImportInfo.Size = New System.Drawing.Size(492, 13)
        Me.lblImportInfo.TabIndex = 26
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 62)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(832, 490)
        Me.Panel2.TabIndex = 28
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblExportList, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnClear, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.btnMinus, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.pbImport, 0, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.btnImport, 4, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.btnCancel, 3, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.lblImportInfo, 0, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.btnRecent, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblExpQty, 3, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.btnTitle, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblImpQty, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.btnAll, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.btnAdd, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lbTitles, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lbExport, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblImportFolder, 0, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.btnBack, 2, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.btnOptions, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblOptions, 4, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 11
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(832, 490)
        Me.TableLayoutPanel2.TabIndex = 51
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.Label5, 2)
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(326, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Select songs"
        '
        'lblExportList
        '
        Me.lblExportList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExportList.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblExportList, 2)
        Me.lblExportList.Location = New System.Drawing.Point(501, 0)
        Me.lblExportList.Name = "lblExportList"
        Me.lblExportList.Size = New System.Drawing.Size(328, 13)
        Me.lblExportList.TabIndex = 29
        Me.lblExportList.Text = "Songs to import"
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.AutoSize = True
        Me.btnClear.Location = New System.Drawing.Point(335, 188)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(160, 34)
        Me.btnClear.TabIndex = 31
        Me.btnClear.Text = "<< Remove all"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnMinus
        '
        Me.btnMinus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMinus.AutoSize = True
        Me.btnMinus.Location = New System.Drawing.Point(335, 148)
        Me.btnMinus.Name = "btnMinus"
        Me.btnMinus.Size = New System.Drawing.Size(160, 34)
        Me.btnMinus.TabIndex = 33
        Me.btnMinus.Text = "< Remove selected"
        Me.btnMinus.UseVisualStyleBackColor = True
        '
        'pbImport
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.pbImport, 5)
        Me.pbImport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbImport.Location = New System.Drawing.Point(20, 449)
        Me.pbImport.Margin = New System.Windows.Forms.Padding(20)
        Me.pbImport.Name = "pbImport"
        Me.pbImport.Size = New System.Drawing.Size(792, 21)
        Me.pbImport.TabIndex = 42
        Me.pbImport.Visible = False
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.AutoSize = True
        Me.btnImport.Location = New System.Drawing.Point(667, 403)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(162, 23)
        Me.btnImport.TabIndex = 34
        Me.btnImport.Text = "Import >"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.Location = New System.Drawing.Point(501, 403)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(160, 23)
        Me.btnCancel.TabIndex = 39
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnRecent
        '
        Me.btnRecent.AutoSize = True
        Me.btnRecent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnRecent.Location = New System.Drawing.Point(3, 16)
        Me.btnRecent.Name = "btnRecent"
        Me.btnRecent.Size = New System.Drawing.Size(160, 46)
        Me.btnRecent.TabIndex = 44
        Me.btnRecent.Text = "Most recent"
        Me.btnRecent.UseVisualStyleBackColor = True
        '
        'lblExpQty
        '
        Me.lblExpQty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExpQty.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblExpQty, 2)
        Me.lblExpQty.Location = New System.Drawing.Point(501, 374)
        Me.lblExpQty.Name = "lblExpQty"
        Me.lblExpQty.Size = New System.Drawing.Size(328, 13)
        Me.lblExpQty.TabIndex = 38
        '
        'btnTitle
        '
        Me.btnTitle.AutoSize = True
        Me.btnTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnTitle.Location = New System.Drawing.Point(169, 16)
        Me.btnTitle.Name = "btnTitle"
        Me.btnTitle.Size = New System.Drawing.Size(160, 46)
        Me.btnTitle.TabIndex = 45
        Me.btnTitle.Text = "By title"
        Me.btnTitle.UseVisualStyleBackColor = True
        '
        'lblImpQty
        '
        Me.lblImpQty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblImpQty.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblImpQty, 2)
        Me.lblImpQty.Location = New System.Drawing.Point(3, 374)
        Me.lblImpQty.Name = "lblImpQty"
        Me.lblImpQty.Size = New System.Drawing.Size(326, 13)
        Me.lblImpQty.TabIndex = 37
        '
        'btnAll
        '
        Me.btnAll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAll.AutoSize = True
        Me.btnAll.Location = New System.Drawing.Point(335, 68)
        Me.btnAll.Name = "btnAll"
        Me.btnAll.Size = New System.Drawing.Size(160, 34)
        Me.btnAll.TabIndex = 30
        Me.btnAll.Text = "Add all >>"
        Me.btnAll.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.AutoSize = True
        Me.btnAdd.Location = New System.Drawing.Point(335, 108)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(160, 34)
        Me.btnAdd.TabIndex = 32
        Me.btnAdd.Text = "Add selected >"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lbTitles
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.lbTitles, 2)
        Me.lbTitles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbTitles.FormattingEnabled = True
        Me.lbTitles.Location = New System.Drawing.Point(3, 69)
        Me.lbTitles.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lbTitles.Name = "lbTitles"
        Me.TableLayoutPanel2.SetRowSpan(Me.lbTitles, 5)
        Me.lbTitles.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbTitles.Size = New System.Drawing.Size(326, 301)
        Me.lbTitles.TabIndex = 26
        '
        'lbExport
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.lbExport, 2)
        Me.lbExport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbExport.FormattingEnabled = True
        Me.lbExport.Location = New System.Drawing.Point(501, 69)
        Me.lbExport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lbExport.Name = "lbExport"
        Me.TableLayoutPanel2.SetRowSpan(Me.lbExport, 5)
        Me.lbExport.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbExport.Size = New System.Drawing.Size(328, 301)
        Me.lbExport.TabIndex = 28
        '
        'lblImportFolder
        '
        Me.lblImportFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblImportFolder.AutoSize = True
        Me.lblImportFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblImportFolder, 2)
        Me.lblImportFolder.Location = New System.Drawing.Point(3, 400)
        Me.lblImportFolder.Name = "lblImportFolder"
        Me.lblImportFolder.Size = New System.Drawing.Size(326, 15)
        Me.lblImportFolder.TabIndex = 41
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.AutoSize = True
        Me.btnBack.Location = New System.Drawing.Point(335, 403)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(160, 23)
        Me.btnBack.TabIndex = 40
        Me.btnBack.Text = "< Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnOptions
        '
        Me.btnOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOptions.AutoSize = True
        Me.btnOptions.BackColor = System.Drawing.SystemColors.Control
        Me.btnOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOptions.ForeColor = System.Drawing.Color.Black
        Me.btnOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOptions.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOptions.Location = New System.Drawing.Point(501, 16)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(160, 46)
        Me.btnOptions.TabIndex = 46
        Me.btnOptions.Text = "Change" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "options"
        Me.btnOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOptions.UseVisualStyleBackColor = False
        '
        'lblOptions
        '
        Me.lblOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOptions.AutoSize = True
        Me.lblOptions.Location = New System.Drawing.Point(667, 13)
        Me.lblOptions.Name = "lblOptions"
        Me.lblOptions.Size = New System.Drawing.Size(162, 13)
        Me.lblOptions.TabIndex = 47
        Me.lblOptions.Text = "Do not overwrite"
        Me.lblOptions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.tsMain.Size = New System.Drawing.Size(832, 62)
        Me.tsMain.TabIndex = 58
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
        'ImportPMzip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(832, 552)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tsMain)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(200, 200)
        Me.Name = "ImportPMzip"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents lblBackupFolder As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents lblBrowse As System.Windows.Forms.Label
    Friend WithEvents lblImportInfo As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblExpQty As System.Windows.Forms.Label
    Friend WithEvents lblImpQty As System.Windows.Forms.Label
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnMinus As System.Windows.Forms.Button
    Friend WithEvents pbImport As System.Windows.Forms.ProgressBar
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnAll As System.Windows.Forms.Button
    Friend WithEvents lblExportList As System.Windows.Forms.Label
    Friend WithEvents lbExport As System.Windows.Forms.ListBox
    Friend WithEvents lbTitles As System.Windows.Forms.ListBox
    Friend WithEvents lblImportFolder As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbManagement As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslDesc As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnRecent As System.Windows.Forms.Button
    Friend WithEvents btnTitle As System.Windows.Forms.Button
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents lblOptions As System.Windows.Forms.Label
End Class
