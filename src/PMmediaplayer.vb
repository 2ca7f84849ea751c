Imports VistaDB.Provider

''' <summary>
''' Plays a song's audio file (Song.AudioPath) through the media player device: play and pause
''' on one button, stop, and a button that links another audio file to the song. The player is
''' created by the details view, the editor's play dialog and full screen.
''' </summary>
Public Class PMmediaplayer
    Public Delegate Sub TagChangedEventHandler(ByVal sender As Object, ByVal e As TagEventArgs)
    ''' <summary>
    ''' Raised after a new audio file has been linked to the song and saved, with the new path.
    ''' </summary>
    Public Event Ontagchanged As TagChangedEventHandler

    Private WithEvents wmPlayer As New AxWMPLib.AxWindowsMediaPlayer
    Private thisSong As Song

    ''' <summary>
    ''' Every caller passes 1 for intLayout; the player has the one layout.
    ''' </summary>
    Public Sub New(ByVal ctlFont As Font, ByVal intLayout As Integer, ByVal foreColour As Color, ByVal backColour As Color, ByVal mainBackColour As Color)

        ' This call is required by the designer.
        InitializeComponent()

        Me.Font = ctlFont
        Me.BackColor = mainBackColour
        flpAudio.BackColor = mainBackColour
        lblAudio.ForeColor = foreColour
        lblState.ForeColor = foreColour
        For Each btn As Button In New Button() {btnPlay, btnStop, btnLinkAudio}
            btn.BackColor = backColour
            btn.ForeColor = foreColour
        Next
        showState()
    End Sub

    ''' <summary>
    ''' Loads the song's audio file into the player, stopped at the start. A song with no path, or
    ''' with a file that is no longer there, leaves the player empty.
    ''' </summary>
    Public Sub setSongAudio(ByVal pSong As Song)
        thisSong = pSong
        Dim strPath As String = ""
        If pSong IsNot Nothing AndAlso pSong.AudioPath IsNot Nothing Then strPath = pSong.AudioPath
        wmPlayer.URL = strPath
        If strPath = "" Then
            lblAudio.Text = LanguageStrings.getLangMessage("No audio file")
        ElseIf wmPlayer.playState = WMPLib.WMPPlayState.wmppsUndefined Then
            lblAudio.Text = LanguageStrings.getLangMessage("File not found") & ": " & IO.Path.GetFileName(strPath.Replace("\", "/"))
        Else
            lblAudio.Text = IO.Path.GetFileName(strPath.Replace("\", "/"))
        End If
        showState()
    End Sub

    ''' <summary>
    ''' Plays when stopped or paused, pauses when playing.
    ''' </summary>
    Public Sub ToggleAudio()
        If wmPlayer.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            wmPlayer.pause()
        Else
            wmPlayer.play()
        End If
    End Sub

    Public Sub StopAudio()
        wmPlayer.stop()
    End Sub

    ''' <summary>
    ''' Stops and unloads the audio. Called when the view that holds the player closes.
    ''' </summary>
    Public Sub closePlayer()
        wmPlayer.stop()
        wmPlayer.close()
        wmPlayer.Dispose()
    End Sub

    Private Sub btnPlay_Click(sender As Object, e As EventArgs) Handles btnPlay.Click
        ToggleAudio()
    End Sub

    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        StopAudio()
    End Sub

    Private Sub wmPlayer_PlayStateChange(sender As Object, NewState As WMPLib.WMPPlayState) Handles wmPlayer.PlayStateChange
        showState()
    End Sub

    Private Sub showState()
        Dim bLoaded As Boolean = wmPlayer.playState <> WMPLib.WMPPlayState.wmppsUndefined
        btnPlay.Enabled = bLoaded
        btnStop.Enabled = bLoaded
        Select Case wmPlayer.playState
            Case WMPLib.WMPPlayState.wmppsPlaying
                btnPlay.Text = LanguageStrings.getLangMessage("Pause")
                lblState.Text = LanguageStrings.getLangMessage("Playing")
            Case WMPLib.WMPPlayState.wmppsPaused
                btnPlay.Text = LanguageStrings.getLangMessage("Play")
                lblState.Text = LanguageStrings.getLangMessage("Paused")
            Case WMPLib.WMPPlayState.wmppsStopped, WMPLib.WMPPlayState.wmppsReady
                btnPlay.Text = LanguageStrings.getLangMessage("Play")
                lblState.Text = LanguageStrings.getLangMessage("Stopped")
            Case Else
                btnPlay.Text = LanguageStrings.getLangMessage("Play")
                lblState.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Links another audio file to the song: the path is saved in Songs.AudioPath, the song (and
    ''' its copy in curSongs) takes the new path, the player loads it and Ontagchanged is raised.
    ''' </summary>
    Private Sub btnLinkAudio_Click(sender As Object, e As EventArgs) Handles btnLinkAudio.Click
        If thisSong Is Nothing Then Exit Sub
        If thisSong.AudioPath <> "" Then
            If ShowMessageBox("Warning - this song currently uses " & thisSong.AudioPath & "; are you sure you want to change this?" & vbNewLine & LanguageStrings.getLangMessage("Do you want to continue?"), "Confirm change", "Yes", "No") <> DialogResult.OK Then
                Exit Sub
            End If
        End If
        Dim strPath As String = ""
        Using dlg As New OpenFileDialog With {
            .Filter = "Windows Media Player(*.mp3;*.wav;*.mid;*.midi;*.wma;*.wmv;*.avi)|*.mp3;*.wav;*.mid;*.midi;*.wma;*.wmv;*.avi|Other(*.mp4;*m4a;)|*.mp4;*m4a",
            .FilterIndex = 1,
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic),
            .RestoreDirectory = True
        }
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            strPath = dlg.FileName
        End Using
        If saveAudioPath(strPath) Then
            wmPlayer.stop()
            thisSong.AudioPath = strPath
            Try
                DirectCast(curSongs.Item(thisSong.SongID.ToString), Song).AudioPath = strPath
            Catch ex As Exception
            End Try
            setSongAudio(thisSong)
            RaiseEvent Ontagchanged(Me, New TagEventArgs(strPath))
        End If
    End Sub

    Private Function saveAudioPath(ByVal strPath As String) As Boolean
        Dim b As Boolean = False
        Using cn As New VistaDBConnection(dbConnections.curConString)
            cn.Open()
            Dim cmd As VistaDBCommand = cn.CreateCommand()
            Try
                cmd.CommandText = "Update Songs set AudioPath = @AudioPath where SongID = @SongID"
                cmd.CommandType = CommandType.Text
                With cmd
                    .Parameters.Add("@SongID", VistaDB.VistaDBType.Int)
                    .Parameters.Add("@AudioPath", VistaDB.VistaDBType.NVarChar)
                    .Parameters("@SongID").Value = thisSong.SongID
                    .Parameters("@AudioPath").Value = strPath
                End With
                b = cmd.ExecuteNonQuery() = 1
            Catch ex As Exception
                ShowMessageBox(ex.Message, "Error", "OK", "")
            End Try
            cn.Close()
        End Using
        Return b
    End Function
End Class
