Imports MibeVel
Namespace Global.VeldaRa_AF
Partial Class PMBoxIntegrationAF
    Inherits System.Windows.Forms.Form

    Friend WithEvents tlpHeader As TableLayoutPanel
    Friend WithEvents btnLogin As Button
    Friend WithEvents lblStorage As Label
    Friend WithEvents btnupgrade As Button
    Friend WithEvents flpProgess As FlowLayoutPanel
    Friend WithEvents lblUsed As Label
    Friend WithEvents lblRemain As Label
    Friend WithEvents pnlProgess As Panel
    Friend WithEvents tlpProgress As TableLayoutPanel
    Friend WithEvents Label3 As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents pbProcess As ProgressBar
    Friend WithEvents lblOperation As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents scMain As SplitContainer
    Friend WithEvents tlpSongs As TableLayoutPanel
    Friend WithEvents tlpLog As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnSavePMlog As Button
    Friend WithEvents btnPMBoxSaveLog As Button
    Friend WithEvents rtbPM4 As RichTextBox
    Friend WithEvents rtbPMBox As RichTextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents btnFilterBox As Button
    Friend WithEvents btnDeleteRow As Button
    Friend WithEvents btnFilterPC As Button
    Friend WithEvents btnUpload As Button
    Friend WithEvents btnDownload As Button
    Friend WithEvents tlpBottom As TableLayoutPanel
    Friend WithEvents btnLog As Button
    Friend WithEvents btnStore As Button
    Friend WithEvents btnOptions As Button
    Friend WithEvents lblOptions As Label
    Friend WithEvents tcBox As Syncfusion.Windows.Forms.Tools.TabControlAdv
    Friend WithEvents TabPageAdv3 As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents TabPageAdv4 As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents btnMore As Button
    Friend WithEvents tcLocal As Syncfusion.Windows.Forms.Tools.TabControlAdv
    Friend WithEvents TabPageAdv1 As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents TabPageAdv2 As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents tsbStart As ToolStripButton
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents pnlContainer As Panel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents totLocal As Label
    Friend WithEvents dgvLocal As DataGridView
    Friend WithEvents tbPMsearch As TextBox
    Friend WithEvents btnSearchPM As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents tsmCopy As ToolStripMenuItem
    Friend WithEvents tsmSelAll As ToolStripMenuItem
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmsSavedPL As ContextMenuStrip
End Class
End Namespace
