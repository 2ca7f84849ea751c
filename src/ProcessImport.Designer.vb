<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProcessImport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProcessImport))
        Me.pnlProgess = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSavePMlog = New System.Windows.Forms.Button()
        Me.lblWait = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblimpdetail = New System.Windows.Forms.Label()
        Me.lblOperation = New System.Windows.Forms.Label()
        Me.pbProcess = New System.Windows.Forms.ProgressBar()
        Me.rtbPM4 = New System.Windows.Forms.RichTextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.pnlProgess.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlProgess
        '
        Me.pnlProgess.AutoSize = True
        Me.pnlProgess.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlProgess.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlProgess.Controls.Add(Me.Panel3)
        Me.pnlProgess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProgess.Location = New System.Drawing.Point(0, 0)
        Me.pnlProgess.Name = "pnlProgess"
        Me.pnlProgess.Size = New System.Drawing.Size(777, 558)
        Me.pnlProgess.TabIndex = 19
        Me.pnlProgess.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnSavePMlog, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblWait, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClose, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblimpdetail, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblOperation, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pbProcess, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.rtbPM4, 0, 7)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 57)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(775, 499)
        Me.TableLayoutPanel1.TabIndex = 34
        '
        'btnSavePMlog
        '
        Me.btnSavePMlog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSavePMlog.AutoSize = True
        Me.btnSavePMlog.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSavePMlog.Location = New System.Drawing.Point(662, 205)
        Me.btnSavePMlog.Name = "btnSavePMlog"
        Me.btnSavePMlog.Size = New System.Drawing.Size(110, 23)
        Me.btnSavePMlog.TabIndex = 11
        Me.btnSavePMlog.Text = "Save log"
        Me.btnSavePMlog.UseVisualStyleBackColor = True
        '
        'lblWait
        '
        Me.lblWait.AutoSize = True
        Me.lblWait.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblWait.Location = New System.Drawing.Point(3, 0)
        Me.lblWait.Name = "lblWait"
        Me.lblWait.Size = New System.Drawing.Size(73, 13)
        Me.lblWait.TabIndex = 19
        Me.lblWait.Text = "Please wait ..."
        Me.lblWait.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.AutoSize = True
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCancel.Location = New System.Drawing.Point(321, 16)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(133, 40)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "Stop"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnClose.AutoSize = True
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(338, 176)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(98, 23)
        Me.btnClose.TabIndex = 23
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        Me.btnClose.Visible = False
        '
        'lblimpdetail
        '
        Me.lblimpdetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblimpdetail.AutoSize = True
        Me.lblimpdetail.Location = New System.Drawing.Point(3, 160)
        Me.lblimpdetail.Name = "lblimpdetail"
        Me.lblimpdetail.Size = New System.Drawing.Size(769, 13)
        Me.lblimpdetail.TabIndex = 24
        '
        'lblOperation
        '
        Me.lblOperation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOperation.AutoSize = True
        Me.lblOperation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOperation.Location = New System.Drawing.Point(3, 59)
        Me.lblOperation.Name = "lblOperation"
        Me.lblOperation.Size = New System.Drawing.Size(769, 13)
        Me.lblOperation.TabIndex = 20
        Me.lblOperation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbProcess
        '
        Me.pbProcess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbProcess.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pbProcess.Location = New System.Drawing.Point(20, 92)
        Me.pbProcess.Margin = New System.Windows.Forms.Padding(20)
        Me.pbProcess.Name = "pbProcess"
        Me.pbProcess.Size = New System.Drawing.Size(735, 48)
        Me.pbProcess.TabIndex = 18
        '
        'rtbPM4
        '
        Me.rtbPM4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbPM4.BackColor = System.Drawing.Color.White
        Me.rtbPM4.Location = New System.Drawing.Point(3, 234)
        Me.rtbPM4.Name = "rtbPM4"
        Me.rtbPM4.ReadOnly = True
        Me.rtbPM4.Size = New System.Drawing.Size(769, 262)
        Me.rtbPM4.TabIndex = 10
        Me.rtbPM4.Text = ""
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.BackColor = Global.MibeVel.My.MySettings.Default.MainBackcolour
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", Global.MibeVel.My.MySettings.Default, "MainBackcolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(775, 57)
        Me.Panel3.TabIndex = 33
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.DataBindings.Add(New System.Windows.Forms.Binding("ForeColor", Global.MibeVel.My.MySettings.Default, "Forecolour", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Label1.DataBindings.Add(New System.Windows.Forms.Binding("Font", Global.MibeVel.My.MySettings.Default, "fontctl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Label1.Font = Global.MibeVel.My.MySettings.Default.fontctl
        Me.Label1.ForeColor = Global.MibeVel.My.MySettings.Default.Forecolour
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(302, 55)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Import songs"
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'ProcessImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(777, 558)
        Me.Controls.Add(Me.pnlProgess)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ProcessImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importing"
        Me.pnlProgess.ResumeLayout(False)
        Me.pnlProgess.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlProgess As System.Windows.Forms.Panel
    Friend WithEvents lblOperation As System.Windows.Forms.Label
    Friend WithEvents lblWait As System.Windows.Forms.Label
    Friend WithEvents pbProcess As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSavePMlog As System.Windows.Forms.Button
    Friend WithEvents rtbPM4 As System.Windows.Forms.RichTextBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblimpdetail As System.Windows.Forms.Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
