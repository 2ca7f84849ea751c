' Handles this form's button clicks. Each filter button shows one tool strip, hides the other,
' fills the filter popup with it, centres the popup on the form and then gives the strip focus.
' The account buttons show and hide one shared popup. The start button opens frmHome and closes
' this form.
Partial Public Class PMBoxIntegrationAF
    Inherits System.Windows.Forms.Form

    Private Sub btnFilterPC_Click(sender As Object, e As EventArgs) Handles btnFilterPC.Click
        tsBox.Visible = False
        tsPC.Visible = True
        tsPC.Dock = DockStyle.Fill
        ' The centre point is half the leftover width and height; an 800-wide form with a 300-wide
        ' popup gives x = 250.
        popupFilter.ShowPopup(New Point((Me.Width - popupFilter.Width) / 2, (Me.Height - popupFilter.Height) / 2))
        tsPC.Focus()
    End Sub

    Private Sub btnFilterBox_Click(sender As Object, e As EventArgs) Handles btnFilterBox.Click
        tsBox.Visible = True
        tsPC.Visible = False
        tsBox.Dock = DockStyle.Fill
        popupFilter.ShowPopup(New Point((Me.Width - popupFilter.Width) / 2, (Me.Height - popupFilter.Height) / 2))
        tsBox.Focus()
    End Sub

    Private Sub btnMore_Click(sender As Object, e As EventArgs) Handles btnMore.Click
        goLink("https://vendor.example")
    End Sub

    Private Sub btnUpgrade_Click(sender As Object, e As EventArgs) Handles btnupgrade.Click
        goLink("https://vendor.example/Account-Types")
    End Sub

    Private Sub tsbStart_Click(sender As Object, e As EventArgs) Handles tsbStart.Click
        ' frmHome is shown before this form closes.
        frmHome.show()
        Me.Close()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' This hides the popup that btnMyBox_Click shows.
        popupAccount.HidePopup()
    End Sub


    Private Sub btnMyBox_Click(sender As Object, e As EventArgs) Handles btnMyBox.Click
        popupAccount.ShowPopup(New Point((Me.Width - popupAccount.Width) / 2, (Me.Height - popupAccount.Height) / 2))
    End Sub

    Private Sub btnInfo_Click(sender As Object, e As EventArgs) Handles btnInfo.Click
        ShowMessageBox("Playlists songs must be in My Computer" & vbNewLine & vbNewLine & "Double-click playlist to view contents", "Playlist information", "OK", "")
    End Sub

    Private Sub tsHelp_Click(sender As Object, e As EventArgs) Handles tsHelp.Click
        openPDFhelp()
    End Sub

End Class
