''' <summary>
''' Shows one song's audio in a dialog. The constructor builds a PMmediaplayer from the font setting
''' and the current user's colours, loads the song, adds the player to pnlAudio, hides its link
''' button and calls ToggleAudio. Every way of closing goes through FormClosing, which calls
''' closePlayer.
''' </summary>
Public Class MediaDialog
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Dim pPlayer As PMmediaplayer
    Public Sub New(ByVal tSong As Song)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        pPlayer = New PMmediaplayer(My.Settings.fontctl, 1, CurrentUser.controlForeColour, CurrentUser.controlBackColour, CurrentUser.mainBackColour)
        pPlayer.setSongAudio(tSong)

        pnlAudio.Controls.Add(pPlayer)
        pPlayer.btnLinkAudio.Visible = False

        pPlayer.ToggleAudio()
    End Sub

    Private Sub MediaDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Skips cleanup when no player was ever assigned.
        If pPlayer Is Nothing = False Then
            pPlayer.closePlayer()
        End If
    End Sub
End Class
