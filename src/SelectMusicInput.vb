''' <summary>
''' Shows a modal chooser that stores the picked music import source in the shared MusicImportType
''' value and closes with OK, or closes with Cancel leaving that value at 0. Load first paints the
''' cancel button and the table layout's buttons in the current user's colours. Callers should check
''' DialogResult before reading MusicImportType.
''' </summary>
Public Class SelectMusicInput
    Private Sub SelectMusicInput_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tsbCancel.ForeColor = CurrentUser.controlForeColour
        tsbCancel.BackColor = CurrentUser.controlBackColour
        ' Each child control is cast to Button, so the panel must hold only buttons or loading
        ' fails.
        For Each ctl As Button In TableLayoutPanel1.Controls
            ctl.ForeColor = CurrentUser.controlForeColour
            ctl.BackColor = CurrentUser.controlBackColour
        Next
        ' Resetting to 0 means a cancel or window close never leaves a choice from an earlier
        ' showing.
        MusicImportType = 0
    End Sub

    Private Sub tsbCancel_Click(sender As Object, e As EventArgs) Handles tsbCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub btnPDF_Click(sender As Object, e As EventArgs) Handles btnPDF.Click
        ' Codes map PDF to 1, scan to 2, webcam to 3 and image to 4.
        MusicImportType = 1
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub btnScan_Click(sender As Object, e As EventArgs) Handles btnScan.Click
        MusicImportType = 2
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub btnwebcam_Click(sender As Object, e As EventArgs) Handles btnwebcam.Click
        MusicImportType = 3
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub btnImage_Click(sender As Object, e As EventArgs) Handles btnImage.Click
        MusicImportType = 4
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub
End Class
