<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Management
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
        Me.btnBackup = New System.Windows.Forms.Button()
        Me.btnRestore = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnLibraries = New System.Windows.Forms.Button()
        Me.btnCategories = New System.Windows.Forms.Button()
        Me.btnAuthors = New System.Windows.Forms.Button()
        Me.btnPreferences = New System.Windows.Forms.Button()
        Me.btnPack = New System.Windows.Forms.Button()
        Me.btnChangeData = New System.Windows.Forms.Button()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbStart = New System.Windows.Forms.ToolStripButton()
        Me.tlpMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.RowCount = 5
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpMain.Controls.Add(Me.btnBackup, 0, 0)
        Me.tlpMain.Controls.Add(Me.btnRestore, 1, 0)
        Me.tlpMain.Controls.Add(Me.btnExport, 0, 1)
        Me.tlpMain.Controls.Add(Me.btnImport, 1, 1)
        Me.tlpMain.Controls.Add(Me.btnLibraries, 0, 2)
        Me.tlpMain.Controls.Add(Me.btnCategories, 1, 2)
        Me.tlpMain.Controls.Add(Me.btnAuthors, 0, 3)
        Me.tlpMain.Controls.Add(Me.btnPreferences, 1, 3)
        Me.tlpMain.Controls.Add(Me.btnPack, 0, 4)
        Me.tlpMain.Controls.Add(Me.btnChangeData, 1, 4)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.Padding = New System.Windows.Forms.Padding(20)
        '
        'btnBackup
        '
        Me.btnBackup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Text = "Backup"
        '
        'btnRestore
        '
        Me.btnRestore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Text = "Restore"
        '
        'btnExport
        '
        Me.btnExport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Text = "Export"
        '
        'btnImport
        '
        Me.btnImport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Text = "Import"
        '
        'btnLibraries
        '
        Me.btnLibraries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLibraries.Name = "btnLibraries"
        Me.btnLibraries.Text = "Libraries"
        '
        'btnCategories
        '
        Me.btnCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCategories.Name = "btnCategories"
        Me.btnCategories.Text = "Categories"
        '
        'btnAuthors
        '
        Me.btnAuthors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAuthors.Name = "btnAuthors"
        Me.btnAuthors.Text = "Authors"
        '
        'btnPreferences
        '
        Me.btnPreferences.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPreferences.Name = "btnPreferences"
        Me.btnPreferences.Text = "Preferences"
        '
        'btnPack
        '
        Me.btnPack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPack.Name = "btnPack"
        Me.btnPack.Text = "Pack Database"
        '
        'btnChangeData
        '
        Me.btnChangeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnChangeData.Name = "btnChangeData"
        Me.btnChangeData.Text = "Change Data Folder"
        '
        'tsMain
        '
        Me.tsMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbStart})
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(1000, 62)
        '
        'tsbStart
        '
        Me.tsbStart.Name = "tsbStart"
        Me.tsbStart.Text = "Home"
        '
        'Management
        '
        Me.ClientSize = New System.Drawing.Size(1000, 900)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.tsMain)
        Me.Name = "Management"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Management"
        Me.tlpMain.ResumeLayout(False)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnBackup As System.Windows.Forms.Button
    Friend WithEvents btnRestore As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnLibraries As System.Windows.Forms.Button
    Friend WithEvents btnCategories As System.Windows.Forms.Button
    Friend WithEvents btnAuthors As System.Windows.Forms.Button
    Friend WithEvents btnPreferences As System.Windows.Forms.Button
    Friend WithEvents btnPack As System.Windows.Forms.Button
    Friend WithEvents btnChangeData As System.Windows.Forms.Button
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbStart As System.Windows.Forms.ToolStripButton
End Class
