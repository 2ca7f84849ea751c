''' <summary>
''' Asked before a chord sheet is printed from AllSongs (default instance): the font size the
''' sheet is printed in, kept as CurrentUser.PrintColour.fSize, and whether page break marks start
''' a new page (chkPage, read by AllSongs after OK).
''' </summary>
Public Class PrintSizeDialog

    Private Sub PrintSizeDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnCancel.Text = getLangString("Cancel")
        Dim fsize As Integer = CurrentUser.PrintColour.fSize
        If fsize < nudSize.Minimum Or fsize > nudSize.Maximum Then fsize = 12
        nudSize.Value = fsize
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        CurrentUser.PrintColour.fSize = CInt(nudSize.Value)
        CurrentUser.savePrintFSize()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
