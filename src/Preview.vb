''' <summary>
''' Shows one page, as it would be saved, in a large modal window: a scanned page (Scanning) or a
''' page taken from a PDF (MusicImportPDF). The caller creates pViewer in PnlDisplay.Panel1, gives
''' it the image in ctl_CurrentImage and releases that image after the window closes.
''' </summary>
Public Class Preview
    ''' <summary>
    ''' True for a scanned page, which is still black on white and takes the user's music colours
    ''' here; a PDF page arrives already in those colours.
    ''' </summary>
    Public bScanner As Boolean
    Public pViewer As imagectl

    Private Sub Preview_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = CurrentUser.mainBackColour
        PnlDisplay.BackColor = CurrentUser.controlBackColour
        lblPreview.ForeColor = CurrentUser.controlForeColour
        tsbClose.Text = LanguageStrings.getLangMessage("Close")
        If bScanner Then
            tslPreview.Text = LanguageStrings.getLangMessage("Preview of the scanned page")
        Else
            tslPreview.Text = LanguageStrings.getLangMessage("Preview of the PDF page")
        End If
    End Sub

    Private Sub Preview_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If pViewer Is Nothing OrElse pViewer.ctl_CurrentImage = 0 Then Exit Sub
        Try
            If bScanner Then
                pViewer.displayfromExternalImageColours(pViewer.ctl_CurrentImage, CurrentUser.ColThreshold, CurrentUser.controlForeColour, CurrentUser.controlBackColour)
            Else
                pViewer.displayfromExternalImage(pViewer.ctl_CurrentImage)
            End If
            pViewer.resetImgZoomMode(True)
        Catch ex As Exception
            ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
    End Sub

    Private Sub Preview_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub tsbClose_Click(sender As Object, e As EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub
End Class
