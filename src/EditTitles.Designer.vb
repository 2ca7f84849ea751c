<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditTitles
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditTitles))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.tbFL = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.chkPrint = New System.Windows.Forms.CheckBox()
        Me.chkUpload = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbArchive = New System.Windows.Forms.TextBox()
        Me.lblCCLI = New System.Windows.Forms.Label()
        Me.tbccli = New System.Windows.Forms.TextBox()
        Me.pbCCLI = New System.Windows.Forms.PictureBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tbcopyright = New System.Windows.Forms.TextBox()
        Me.btnCopyright = New System.Windows.Forms.Button()
        Me.btnFL = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.pbCCLI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label18, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.tbFL, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkPrint, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.chkUpload, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tbArchive, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCCLI, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tbccli, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.pbCCLI, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label15, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.tbcopyright, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCopyright, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnFL, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'tbFL
        '
        resources.ApplyResources(Me.tbFL, "tbFL")
        Me.tbFL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbFL, 2)
        Me.tbFL.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbFL.Font = My.MySettings.Default.fontctl
        Me.tbFL.Name = "tbFL"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Label18.Font = My.MySettings.Default.fontctl
        Me.Label18.Name = "Label18"
        '
        'chkPrint
        '
        resources.ApplyResources(Me.chkPrint, "chkPrint")
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.UseVisualStyleBackColor = True
        '
        'chkUpload
        '
        resources.ApplyResources(Me.chkUpload, "chkUpload")
        Me.chkUpload.Name = "chkUpload"
        Me.chkUpload.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Label1.Font = My.MySettings.Default.fontctl
        Me.Label1.Name = "Label1"
        '
        'tbArchive
        '
        Me.tbArchive.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbArchive.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbArchive.Font = My.MySettings.Default.fontctl
        resources.ApplyResources(Me.tbArchive, "tbArchive")
        Me.tbArchive.Name = "tbArchive"
        '
        'lblCCLI
        '
        resources.ApplyResources(Me.lblCCLI, "lblCCLI")
        Me.lblCCLI.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.lblCCLI.Font = My.MySettings.Default.fontctl
        Me.lblCCLI.Name = "lblCCLI"
        '
        'tbccli
        '
        Me.tbccli.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbccli.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbccli.Font = My.MySettings.Default.fontctl
        resources.ApplyResources(Me.tbccli, "tbccli")
        Me.tbccli.Name = "tbccli"
        '
        'pbCCLI
        '
        Me.pbCCLI.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbCCLI.Image = My.Resources.Resources.SearchWebHS
        resources.ApplyResources(Me.pbCCLI, "pbCCLI")
        Me.pbCCLI.Name = "pbCCLI"
        Me.pbCCLI.TabStop = False
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Label15.Font = My.MySettings.Default.fontctl
        Me.Label15.Name = "Label15"
        '
        'tbcopyright
        '
        resources.ApplyResources(Me.tbcopyright, "tbcopyright")
        Me.tbcopyright.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbcopyright.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbcopyright.Font = My.MySettings.Default.fontctl
        Me.tbcopyright.Name = "tbcopyright"
        '
        'btnCopyright
        '
        resources.ApplyResources(Me.btnCopyright, "btnCopyright")
        Me.btnCopyright.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.btnCopyright.Font = My.MySettings.Default.fontctl
        Me.btnCopyright.Image = My.Resources.Resources.GoToPrevious
        Me.btnCopyright.Name = "btnCopyright"
        Me.btnCopyright.UseVisualStyleBackColor = True
        '
        'btnFL
        '
        resources.ApplyResources(Me.btnFL, "btnFL")
        Me.btnFL.Name = "btnFL"
        Me.btnFL.UseVisualStyleBackColor = True
        '
        'EditTitles
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.Panel1)
        Me.Name = "EditTitles"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.pbCCLI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCopyright As System.Windows.Forms.Button
    Friend WithEvents tbcopyright As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tbFL As System.Windows.Forms.TextBox
    Friend WithEvents tbccli As System.Windows.Forms.TextBox
    Friend WithEvents lblCCLI As System.Windows.Forms.Label
    Friend WithEvents pbCCLI As System.Windows.Forms.PictureBox
    Friend WithEvents tbArchive As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkUpload As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrint As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnFL As System.Windows.Forms.Button

End Class
