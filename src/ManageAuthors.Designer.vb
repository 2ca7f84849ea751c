<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageAuthors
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ManageAuthors))
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbStart = New System.Windows.Forms.ToolStripButton()
        Me.tsbManagement = New System.Windows.Forms.ToolStripButton()
        Me.tslDesc = New System.Windows.Forms.ToolStripLabel()
        Me.tsbReturn = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.lbAuthors = New System.Windows.Forms.ListBox()
        Me.AllAuthorsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.RptDataSet = New MibeVel.VeldaRaDataSet()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.popupAuthor = New Syncfusion.Windows.Forms.PopupControlContainer()
        Me.tlpEdit = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbforename = New System.Windows.Forms.TextBox()
        Me.tbSurname = New System.Windows.Forms.TextBox()
        Me.AllAuthorsTableAdapter = New MibeVel.VeldaRaDataSetTableAdapters.allAuthorsTableAdapter()
        Me.tsMain.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.AllAuthorsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RptDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupAuthor.SuspendLayout()
        Me.tlpEdit.SuspendLayout()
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
        Me.tsMain.Size = New System.Drawing.Size(895, 62)
        Me.tsMain.TabIndex = 3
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
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblDesc, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lbAuthors, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAdd, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnRemove, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnEdit, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 62)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(895, 498)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblDesc, 3)
        Me.lblDesc.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.lblDesc.DataBindings.Add(New System.Windows.Forms.Binding("ForeColor", My.MySettings.Default, "Forecolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.lblDesc.Font = My.MySettings.Default.fontctl
        Me.lblDesc.ForeColor = My.MySettings.Default.Forecolour
        Me.lblDesc.Location = New System.Drawing.Point(3, 0)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(378, 55)
        Me.lblDesc.TabIndex = 1
        Me.lblDesc.Text = "Manage Authors"
        '
        'lbAuthors
        '
        Me.lbAuthors.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbAuthors, 3)
        Me.lbAuthors.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.lbAuthors.DataSource = Me.AllAuthorsBindingSource
        Me.lbAuthors.DisplayMember = "Authorname"
        Me.lbAuthors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbAuthors.Font = My.MySettings.Default.fontctl
        Me.lbAuthors.ForeColor = System.Drawing.Color.Black
        Me.lbAuthors.FormattingEnabled = True
        Me.lbAuthors.ItemHeight = 55
        Me.lbAuthors.Location = New System.Drawing.Point(3, 101)
        Me.lbAuthors.Name = "lbAuthors"
        Me.lbAuthors.Size = New System.Drawing.Size(889, 394)
        Me.lbAuthors.TabIndex = 0
        Me.lbAuthors.ValueMember = "AuthorID"
        '
        'AllAuthorsBindingSource
        '
        Me.AllAuthorsBindingSource.DataMember = "allAuthors"
        Me.AllAuthorsBindingSource.DataSource = Me.RptDataSet
        '
        'RptDataSet
        '
        Me.RptDataSet.DataSetName = "RptDataSet"
        Me.RptDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'btnAdd
        '
        Me.btnAdd.AutoSize = True
        Me.btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAdd.Location = New System.Drawing.Point(3, 58)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(292, 37)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.AutoSize = True
        Me.btnRemove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRemove.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnRemove.Location = New System.Drawing.Point(599, 58)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(293, 37)
        Me.btnRemove.TabIndex = 3
        Me.btnRemove.Text = "Delete"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnEdit.Location = New System.Drawing.Point(301, 58)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(292, 37)
        Me.btnEdit.TabIndex = 4
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'popupAuthor
        '
        Me.popupAuthor.AutoSize = True
        Me.popupAuthor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.popupAuthor.Controls.Add(Me.tlpEdit)
        Me.popupAuthor.Location = New System.Drawing.Point(164, 34)
        Me.popupAuthor.Name = "popupAuthor"
        Me.popupAuthor.Size = New System.Drawing.Size(522, 117)
        Me.popupAuthor.TabIndex = 6
        Me.popupAuthor.Visible = False
        '
        'tlpEdit
        '
        Me.tlpEdit.AutoSize = True
        Me.tlpEdit.ColumnCount = 2
        Me.tlpEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpEdit.Controls.Add(Me.btnSave, 0, 5)
        Me.tlpEdit.Controls.Add(Me.btnCancel, 1, 5)
        Me.tlpEdit.Controls.Add(Me.Label1, 0, 1)
        Me.tlpEdit.Controls.Add(Me.Label2, 0, 3)
        Me.tlpEdit.Controls.Add(Me.tbforename, 1, 1)
        Me.tlpEdit.Controls.Add(Me.tbSurname, 1, 3)
        Me.tlpEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpEdit.Location = New System.Drawing.Point(0, 0)
        Me.tlpEdit.Name = "tlpEdit"
        Me.tlpEdit.Padding = New System.Windows.Forms.Padding(6)
        Me.tlpEdit.RowCount = 6
        Me.tlpEdit.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpEdit.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpEdit.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpEdit.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpEdit.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpEdit.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpEdit.Size = New System.Drawing.Size(520, 115)
        Me.tlpEdit.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.AutoSize = True
        Me.btnSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSave.Location = New System.Drawing.Point(9, 61)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(248, 45)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.AutoSize = True
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCancel.Location = New System.Drawing.Point(263, 61)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(248, 45)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "First name(s)/initials:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Last name:"
        '
        'tbforename
        '
        Me.tbforename.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbforename.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbforename.Location = New System.Drawing.Point(263, 9)
        Me.tbforename.MaxLength = 50
        Me.tbforename.Name = "tbforename"
        Me.tbforename.Size = New System.Drawing.Size(248, 20)
        Me.tbforename.TabIndex = 5
        '
        'tbSurname
        '
        Me.tbSurname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbSurname.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbSurname.Location = New System.Drawing.Point(263, 35)
        Me.tbSurname.MaxLength = 50
        Me.tbSurname.Name = "tbSurname"
        Me.tbSurname.Size = New System.Drawing.Size(248, 20)
        Me.tbSurname.TabIndex = 6
        '
        'AllAuthorsTableAdapter
        '
        Me.AllAuthorsTableAdapter.ClearBeforeFill = True
        '
        'ManageAuthors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(895, 560)
        Me.Controls.Add(Me.popupAuthor)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.tsMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ManageAuthors"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = " "
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.AllAuthorsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RptDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupAuthor.ResumeLayout(False)
        Me.popupAuthor.PerformLayout()
        Me.tlpEdit.ResumeLayout(False)
        Me.tlpEdit.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbManagement As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslDesc As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents lbAuthors As System.Windows.Forms.ListBox
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents popupAuthor As Syncfusion.Windows.Forms.PopupControlContainer
    Friend WithEvents tlpEdit As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbforename As System.Windows.Forms.TextBox
    Friend WithEvents tbSurname As System.Windows.Forms.TextBox
    Friend WithEvents AllAuthorsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents RptDataSet As MibeVel.VeldaRaDataSet
    Friend WithEvents AllAuthorsTableAdapter As MibeVel.VeldaRaDataSetTableAdapters.allAuthorsTableAdapter
End Class
