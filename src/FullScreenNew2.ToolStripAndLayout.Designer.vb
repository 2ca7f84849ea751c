Partial Class FullScreenNew2
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnlArrow As Panel


    Friend WithEvents nArrowH As NumericUpDown
    Friend WithEvents nArrowW As NumericUpDown
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents rbArrow2 As RadioButton
    Friend WithEvents rbArrow1 As RadioButton
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents PropertyGrid1 As PropertyGrid
    Friend WithEvents cmsPlaylist As ContextMenuStrip
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents MoveUpToolStripMenuIitem As ToolStripMenuItem
    Friend WithEvents MoveDownToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RemoveFromPlaylistToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents nmuPlaylistAdd As ToolStripMenuItem
    Friend WithEvents DisplayNowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblpaging As Label
    Friend WithEvents btnRightScroll As Button
    Friend WithEvents btnLeftScroll As Button
    Friend WithEvents Timer2 As Timer
    Friend WithEvents pnlNavContainer As Panel
    Friend WithEvents tsbRBroad As ToolStripMenuItem
    Friend WithEvents tsbRMedium As ToolStripMenuItem
    Friend WithEvents tsbRFine As ToolStripMenuItem
    Friend WithEvents scFS As SplitContainer
    Friend WithEvents tlpPL As TableLayoutPanel
    Friend WithEvents pnlWMP As Panel
    Friend WithEvents tscMain As ToolStripContainer
    Friend WithEvents tsMain As ToolStrip
    Friend WithEvents tsbSelect As ToolStripButton
    Friend WithEvents tsbDelete As ToolStripButton
    Friend WithEvents tsbHighlight As ToolStripDropDownButton
    Friend WithEvents tsbRect As ToolStripMenuItem
    Friend WithEvents tsbFreeHighlight As ToolStripMenuItem
    Friend WithEvents tsbFHFine As ToolStripMenuItem
    Friend WithEvents tsbFHMedium As ToolStripMenuItem
    Friend WithEvents tsbFHBroad As ToolStripMenuItem
    Friend WithEvents tsbFinePen As ToolStripButton
    Friend WithEvents tsText As ToolStripButton
    Friend WithEvents tsStickyNote As ToolStripButton
    Friend WithEvents tsbLine As ToolStripDropDownButton
    Friend WithEvents tsbStraightline As ToolStripMenuItem
    Friend WithEvents tsbConnectedLine As ToolStripMenuItem
    Friend WithEvents tsbFreehandLine As ToolStripMenuItem
    Friend WithEvents tsbArrow As ToolStripMenuItem
    Friend WithEvents tsbShape As ToolStripDropDownButton
    Friend WithEvents tsbRectangle As ToolStripMenuItem
    Friend WithEvents tsbEllipse As ToolStripMenuItem
    Friend WithEvents tsbRoundRect As ToolStripMenuItem
    Friend WithEvents tsbFillRect As ToolStripMenuItem
End Class
