<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RedeemVoucher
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RedeemVoucher))
        Me.pnlProgess = New System.Windows.Forms.Panel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lblOperation = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pbProcess = New System.Windows.Forms.ProgressBar()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlContainer = New System.Windows.Forms.Panel()
        Me.pnlVoucher = New System.Windows.Forms.Panel()
        Me.pnlChoose = New System.Windows.Forms.Panel()
        Me.llChoose = New System.Windows.Forms.LinkLabel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.pnlDownloadnow = New System.Windows.Forms.Panel()
        Me.llDownload = New System.Windows.Forms.LinkLabel()
        Me.lblSubmit = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lbldesc = New System.Windows.Forms.Label()
        Me.btnSubmitVoucher = New System.Windows.Forms.Button()
        Me.txtVoucher = New System.Windows.Forms.TextBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.pnlProgess.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContainer.SuspendLayout()
        Me.pnlVoucher.SuspendLayout()
        Me.pnlChoose.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDownloadnow.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlProgess
        '
        resources.ApplyResources(Me.pnlProgess, "pnlProgess")
        Me.pnlProgess.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlProgess.Controls.Add(Me.PictureBox3)
        Me.pnlProgess.Controls.Add(Me.lblOperation)
        Me.pnlProgess.Controls.Add(Me.Label3)
        Me.pnlProgess.Controls.Add(Me.pbProcess)
        Me.pnlProgess.Controls.Add(Me.btnCancel)
        Me.pnlProgess.Name = "pnlProgess"
        Me.ToolTip1.SetToolTip(Me.pnlProgess, resources.GetString("pnlProgess.ToolTip"))
        '
        'PictureBox3
        '
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox3, resources.GetString("PictureBox3.ToolTip"))
        '
        'lblOperation
        '
        resources.ApplyResources(Me.lblOperation, "lblOperation")
        Me.lblOperation.Name = "lblOperation"
        Me.ToolTip1.SetToolTip(Me.lblOperation, resources.GetString("lblOperation.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'pbProcess
        '
        resources.ApplyResources(Me.pbProcess, "pbProcess")
        Me.pbProcess.Name = "pbProcess"
        Me.ToolTip1.SetToolTip(Me.pbProcess, resources.GetString("pbProcess.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.ToolTip1.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'pnlContainer
        '
        resources.ApplyResources(Me.pnlContainer, "pnlContainer")
        Me.pnlContainer.Controls.Add(Me.pnlProgess)
        Me.pnlContainer.Controls.Add(Me.pnlVoucher)
        Me.pnlContainer.Name = "pnlContainer"
        Me.ToolTip1.SetToolTip(Me.pnlContainer, resources.GetString("pnlContainer.ToolTip"))
        '
        'pnlVoucher
        '
        resources.ApplyResources(Me.pnlVoucher, "pnlVoucher")
        Me.pnlVoucher.Controls.Add(Me.pnlChoose)
        Me.pnlVoucher.Controls.Add(Me.pnlDownloadnow)
        Me.pnlVoucher.Controls.Add(Me.lblSubmit)
        Me.pnlVoucher.Controls.Add(Me.lblStatus)
        Me.pnlVoucher.Controls.Add(Me.lbldesc)
        Me.pnlVoucher.Controls.Add(Me.btnSubmitVoucher)
        Me.pnlVoucher.Controls.Add(Me.txtVoucher)
        Me.pnlVoucher.Name = "pnlVoucher"
        Me.ToolTip1.SetToolTip(Me.pnlVoucher, resources.GetString("pnlVoucher.ToolTip"))
        '
        'pnlChoose
        '
        resources.ApplyResources(Me.pnlChoose, "pnlChoose")
        Me.pnlChoose.Controls.Add(Me.llChoose)
        Me.pnlChoose.Controls.Add(Me.PictureBox4)
        Me.pnlChoose.Name = "pnlChoose"
        Me.ToolTip1.SetToolTip(Me.pnlChoose, resources.GetString("pnlChoose.ToolTip"))
        '
        'llChoose
        '
        resources.ApplyResources(Me.llChoose, "llChoose")
        Me.llChoose.Name = "llChoose"
        Me.llChoose.TabStop = True
        Me.ToolTip1.SetToolTip(Me.llChoose, resources.GetString("llChoose.ToolTip"))
        '
        'PictureBox4
        '
        resources.ApplyResources(Me.PictureBox4, "PictureBox4")
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox4, resources.GetString("PictureBox4.ToolTip"))
        '
        'pnlDownloadnow
        '
        resources.ApplyResources(Me.pnlDownloadnow, "pnlDownloadnow")
        Me.pnlDownloadnow.Controls.Add(Me.llDownload)
        Me.pnlDownloadnow.Name = "pnlDownloadnow"
        Me.ToolTip1.SetToolTip(Me.pnlDownloadnow, resources.GetString("pnlDownloadnow.ToolTip"))
        '
        'llDownload
        '
        resources.ApplyResources(Me.llDownload, "llDownload")
        Me.llDownload.Name = "llDownload"
        Me.llDownload.TabStop = True
        Me.ToolTip1.SetToolTip(Me.llDownload, resources.GetString("llDownload.ToolTip"))
        '
        'lblSubmit
        '
        resources.ApplyResources(Me.lblSubmit, "lblSubmit")
        Me.lblSubmit.Name = "lblSubmit"
        Me.ToolTip1.SetToolTip(Me.lblSubmit, resources.GetString("lblSubmit.ToolTip"))
        '
        'lblStatus
        '
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.Name = "lblStatus"
        Me.ToolTip1.SetToolTip(Me.lblStatus, resources.GetString("lblStatus.ToolTip"))
        '
        'lbldesc
        '
        resources.ApplyResources(Me.lbldesc, "lbldesc")
        Me.lbldesc.Name = "lbldesc"
        Me.ToolTip1.SetToolTip(Me.lbldesc, resources.GetString("lbldesc.ToolTip"))
        '
        'btnSubmitVoucher
        '
        resources.ApplyResources(Me.btnSubmitVoucher, "btnSubmitVoucher")
        Me.btnSubmitVoucher.Name = "btnSubmitVoucher"
        Me.ToolTip1.SetToolTip(Me.btnSubmitVoucher, resources.GetString("btnSubmitVoucher.ToolTip"))
        Me.btnSubmitVoucher.UseVisualStyleBackColor = True
        '
        'txtVoucher
        '
        resources.ApplyResources(Me.txtVoucher, "txtVoucher")
        Me.txtVoucher.Name = "txtVoucher"
        Me.ToolTip1.SetToolTip(Me.txtVoucher, resources.GetString("txtVoucher.ToolTip"))
        '
        'LinkLabel2
        '
        resources.ApplyResources(Me.LinkLabel2, "LinkLabel2")
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.TabStop = True
        Me.ToolTip1.SetToolTip(Me.LinkLabel2, resources.GetString("LinkLabel2.ToolTip"))
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblHeader)
        Me.Panel2.Controls.Add(Me.LinkLabel2)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Name = "Panel2"
        Me.ToolTip1.SetToolTip(Me.Panel2, resources.GetString("Panel2.ToolTip"))
        '
        'lblHeader
        '
        resources.ApplyResources(Me.lblHeader, "lblHeader")
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Name = "lblHeader"
        Me.ToolTip1.SetToolTip(Me.lblHeader, resources.GetString("lblHeader.ToolTip"))
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox2, resources.GetString("PictureBox2.ToolTip"))
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'RedeemVoucher
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnlContainer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "RedeemVoucher"
        Me.ShowIcon = False
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.TopMost = True
        Me.pnlProgess.ResumeLayout(False)
        Me.pnlProgess.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContainer.ResumeLayout(False)
        Me.pnlVoucher.ResumeLayout(False)
        Me.pnlVoucher.PerformLayout()
        Me.pnlChoose.ResumeLayout(False)
        Me.pnlChoose.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDownloadnow.ResumeLayout(False)
        Me.pnlDownloadnow.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlProgess As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents lblOperation As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pbProcess As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlVoucher As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lbldesc As System.Windows.Forms.Label
    Friend WithEvents btnSubmitVoucher As System.Windows.Forms.Button
    Friend WithEvents txtVoucher As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSubmit As System.Windows.Forms.Label
    Friend WithEvents pnlDownloadnow As System.Windows.Forms.Panel
    Friend WithEvents llDownload As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlChoose As System.Windows.Forms.Panel
    Friend WithEvents llChoose As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
End Class
