''' <summary>
''' The tip shown when a chord sheet is imported from a PDF (ImportChordsPDF2), while
''' CurrentUser.showPDFtip is set. Ticking the box turns the tip off for good.
''' </summary>
Public Class ChordPDFtip

    Private Sub ChordPDFtip_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        chkDontShow.Checked = False
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If chkDontShow.Checked Then
            CurrentUser.showPDFtip = False
            CurrentUser.saveShowPDFtip()
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
