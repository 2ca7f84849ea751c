<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewLibrary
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lbLibraries = New System.Windows.Forms.ListBox()
        Me.SongBookBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.VeldaRaDataSet = New MibeVel.VeldaRaDataSet()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.SongBookTableAdapter = New MibeVel.VeldaRaDataSetTableAdapters.SongBookTableAdapter()
        Me.TableAdapterManager = New MibeVel.VeldaRaDataSetTableAdapters.TableAdapterManager()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.SongBookBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VeldaRaDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.Controls.Add(Me.lbLibraries, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNew, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(579, 425)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lbLibraries
        '
        Me.lbLibraries.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbLibraries, 3)
        Me.lbLibraries.DataSource = Me.SongBookBindingSource
        Me.lbLibraries.DisplayMember = "BookName"
        Me.lbLibraries.FormattingEnabled = True
        Me.lbLibraries.Location = New System.Drawing.Point(3, 3)
        Me.lbLibraries.Name = "lbLibraries"
        Me.lbLibraries.Size = New System.Drawing.Size(573, 381)
        Me.lbLibraries.TabIndex = 1
        Me.lbLibraries.ValueMember = "BookName"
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
        'OK_Button
        '
        Me.OK_Button.AutoSize = True
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Location = New System.Drawing.Point(195, 396)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(187, 26)
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.AutoSize = True
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(388, 396)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(188, 26)
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.Text = "Cancel"
        '
        'btnNew
        '
        Me.btnNew.AutoSize = True
        Me.btnNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNew.Location = New System.Drawing.Point(3, 396)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(186, 26)
        Me.btnNew.TabIndex = 3
        Me.btnNew.Text = "New"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'SongBookTableAdapter
        '
        Me.SongBookTableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.AuthorTableAdapter = Nothing
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.PlaylistDetailsTableAdapter = Nothing
        Me.TableAdapterManager.PlaylistsTableAdapter = Nothing
        Me.TableAdapterManager.SBSongsTableAdapter = Nothing
        Me.TableAdapterManager.SongBookTableAdapter = Me.SongBookTableAdapter
        Me.TableAdapterManager.TopicsTableAdapter = Nothing
        Me.TableAdapterManager.UpdateOrder = MibeVel.VeldaRaDataSetTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'NewLibrary
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(579, 425)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewLibrary"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select library"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.SongBookBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VeldaRaDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lbLibraries As System.Windows.Forms.ListBox
    Friend WithEvents VeldaRaDataSet As MibeVel.VeldaRaDataSet
    Friend WithEvents SongBookBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SongBookTableAdapter As MibeVel.VeldaRaDataSetTableAdapters.SongBookTableAdapter
    Friend WithEvents TableAdapterManager As MibeVel.VeldaRaDataSetTableAdapters.TableAdapterManager
    Friend WithEvents btnNew As System.Windows.Forms.Button

End Class
