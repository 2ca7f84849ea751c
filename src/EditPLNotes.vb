Imports VistaDB.Provider

''' <summary>
''' Edits the notes of one playlist entry. The song's own notes are shown read-only above. Save
''' writes PlaylistDetails.Notes for the song in playlist thisPLID and gives the new notes to the
''' matching entries of the current playlist, so the caller can read them back from there.
''' </summary>
Public Class EditPLNotes
    Public thisPLID As Integer
    Public thisPLsong As PLSong
    Public thisSong As Song

    Private Sub EditPLNotes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = CurrentUser.mainBackColour
        lblSongNotes.ForeColor = CurrentUser.controlForeColour
        lblPLNotes.ForeColor = CurrentUser.controlForeColour
        For Each btn As Button In New Button() {OK_Button, Cancel_Button}
            btn.BackColor = CurrentUser.controlBackColour
            btn.ForeColor = CurrentUser.controlForeColour
        Next
        Me.Text = LanguageStrings.getLangMessage("Playlist notes")
        lblSongNotes.Text = LanguageStrings.getLangMessage("Song notes:")
        lblPLNotes.Text = LanguageStrings.getLangMessage("Playlist notes:")
        OK_Button.Text = LanguageStrings.getLangMessage("Save")
        Cancel_Button.Text = LanguageStrings.getLangMessage("Cancel")
        If thisSong IsNot Nothing Then rtbSongNotes.Text = thisSong.Notes
        If thisPLsong IsNot Nothing Then rtbPLNotes.Text = thisPLsong.PLNotes
        rtbPLNotes.Select()
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        If SaveNotes() Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' A playlist not yet saved has no rows, so only the entries in memory change; PLSave stores
    ''' them with the playlist later.
    ''' </summary>
    Private Function SaveNotes() As Boolean
        Dim strNotes As String = rtbPLNotes.Text
        Dim b As Boolean = True
        Using cn As New VistaDBConnection(dbConnections.curConString)
            cn.Open()
            Dim cmd As VistaDBCommand = cn.CreateCommand()
            Try
                cmd.CommandText = "Update PlaylistDetails set Notes = @Notes where PLID = @PLID and SongID = @SongID"
                cmd.CommandType = CommandType.Text
                With cmd
                    .Parameters.Add("@Notes", VistaDB.VistaDBType.Text)
                    .Parameters.Add("@PLID", VistaDB.VistaDBType.Int)
                    .Parameters.Add("@SongID", VistaDB.VistaDBType.Int)
                    .Parameters("@Notes").Value = strNotes
                    .Parameters("@PLID").Value = thisPLID
                    .Parameters("@SongID").Value = thisSong.SongID
                End With
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                b = False
                ShowMessageBox(ex.Message, "Error", "OK", "")
            End Try
            cn.Close()
        End Using
        If b Then
            thisPLsong.PLNotes = strNotes
            If curPlaylist IsNot Nothing AndAlso curPlaylist.PLID = thisPLID Then
                For Each plEntry As PLSong In curPlaylist.SongList
                    If plEntry.Details IsNot Nothing AndAlso plEntry.Details.SongID = thisSong.SongID Then
                        plEntry.PLNotes = strNotes
                    End If
                Next
            End If
        End If
        Return b
    End Function
End Class
