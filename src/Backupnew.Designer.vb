<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Backupnew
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Backupnew))
        Me.btnBackup = New System.Windows.Forms.Button()
        Me.lblwait = New System.Windows.Forms.Label()
        Me.lblSpace = New System.Windows.Forms.Label()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbStart = New System.Windows.Forms.ToolStripButton()
        Me.tsbManagement = New System.Windows.Forms.ToolStripButton()
        Me.tslDesc = New System.Windows.Forms.ToolStripLabel()
        Me.tsbReturn = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.tspbar = New System.Windows.Forms.ProgressBar()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.tsMain.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBackup
        '
        resources.ApplyResources(Me.btnBackup, "btnBackup")
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.UseVisualStyleBackColor = True
        '
        'lblwait
        '
        resources.ApplyResources(Me.lblwait, "lblwait")
        Me.lblwait.Name = "lblwait"
        '
        'lblSpace
        '
        resources.ApplyResources(Me.lblSpace, "lblSpace")
        Me.lblSpace.Name = "lblSpace"
        '
        'tsMain
        '
        Me.tsMain.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.tsMain, "tsMain")
        Me.tsMain.ForeColor = System.Drawing.Color.Black
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(48, 48)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbStart, Me.tsbManagement, Me.tslDesc, Me.tsbReturn})
        Me.tsMain.Name = "tsMain"
        '
        'tsbStart
        '
        Me.tsbStart.BackColor = System.Drawing.SystemColors.Control
        Me.tsbStart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbStart, "tsbStart")
        Me.tsbStart.ForeColor = System.Drawing.Color.Black
        Me.tsbStart.Name = "tsbStart"
        '
        'tsbManagement
        '
        Me.tsbManagement.BackColor = System.Drawing.SystemColors.Control
        Me.tsbManagement.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbManagement, "tsbManagement")
        Me.tsbManagement.ForeColor = System.Drawing.Color.Black
        Me.tsbManagement.Name = "tsbManagement"
        '
        'tslDesc
        '
        Me.tslDesc.ForeColor = My.MySettings.Default.Forecolour
        Me.tslDesc.Name = "tslDesc"
        resources.ApplyResources(Me.tslDesc, "tslDesc")
        '
        'tsbReturn
        '
        Me.tsbReturn.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbReturn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsbReturn, "tsbReturn")
        Me.tsbReturn.Name = "tsbReturn"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.tspbar, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSpace, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnBackup, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblwait, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStatus, 0, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'tspbar
        '
        resources.ApplyResources(Me.tspbar, "tspbar")
        Me.tspbar.Name = "tspbar"
        '
        'lblStatus
        '
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.Name = "lblStatus"
        '
        'Backupnew
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.tsMain)
        Me.Name = "Backupnew"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBackup As System.Windows.Forms.Button
    Friend WithEvents lblwait As System.Windows.Forms.Label
    Friend WithEvents lblSpace As System.Windows.Forms.Label
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbManagement As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslDesc As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tspbar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
