' Fills a rich text box with a read-only summary of one song's details, with an optional audio
' player hosted in a panel. The constructor stores the song, its playlist entry and a playlist
' flag, and setTags then rebuilds the text from them. Each field is written as a localized heading
' followed by an indented value through setTagHeading and setTagDtl. Empty optional fields are
' collected into one "Missing information" entry instead of getting their own headings. Once
' showAudioctls has created the player, its tag-changed event calls setTags again so the summary
' is redrawn, and closeAudio shuts the player down.
Imports MibeVel.LanguageStrings

Public Class AllSongsDetails
    Private curPLSong As PLSong
    Private tSong As Song
    ''' <summary>
    ''' When True, the playlist notes of curPLSong may be shown as well as the song's own notes.
    ''' </summary>
    Private mbPlaylist As Boolean = False
    Public pPlayer As PMmediaplayer

    ''' <summary>
    ''' Always clears and rebuilds the whole text, so it can be called again at any time, for
    ''' example from the player's tag-changed event.
    ''' </summary>
    Public Sub setTags()
        Dim strdefTitle As String = ""

        Me.rtbOther.Visible = True
        Me.rtbOther.Dock = DockStyle.Fill
        Me.Cursor = Cursors.WaitCursor
        rtbOther.Clear()
        strdefTitle = getLangString(" (DEFAULT TITLE)")
        Try
            Dim mySong As Song = tSong
            Dim strTitles As String = ""
            ' Titles are read from index 1 up to Count. The title equal to defTitle gets the
            ' localized default marker appended; for example titles A and B with default B give
            ' "A", a new line, then "B (DEFAULT TITLE)".
            Dim numTitles As Integer = (mySong.Titles.Count)
            Dim numtitle As Integer = 1

            While numtitle <= numTitles

                If strTitles = "" Then
                    strTitles = mySong.Titles(numtitle).ToString
                Else
                    strTitles = strTitles + vbNewLine + mySong.Titles(numtitle).ToString
                End If
                If mySong.Titles(numtitle).ToString = mySong.defTitle Then
                    Dim titlenum As Integer = numtitle - 1
                    strTitles = strTitles + (strdefTitle)
                End If
                numtitle += 1
            End While
            ' This second Clear discards anything inserted before this point, so the box always
            ' starts empty.
            rtbOther.Clear()
            Dim strNone As String = ""
            setTagHeading("First line")
            setTagDtl(mySong.FirstLine)
            setTagHeading("Current Title")
            setTagDtl(mySong.CurrentTitle)
            setTagHeading("All Titles")
            setTagDtl(strTitles)
            setTagHeading("Libraries")
            ' Libraries always get a heading and show one name per line, or the localized "None"
            ' when there are none.
            If mySong.mySongLibraries.Count > 0 Then
                Dim strlib As String = ""
                For idx As Integer = 0 To mySong.mySongLibraries.Count - 1
                    If strlib <> "" Then
                        strlib += vbNewLine
                    End If
                    strlib += mySong.mySongLibraries(idx).LibName
                Next
                setTagDtl(strlib)
            Else
                setTagDtl(LanguageStrings.getTagstring("None"))
            End If
            If mySong.Melody <> "" Then
                setTagHeading("Melody")
                setTagDtl(mySong.Melody)
            Else
                strNone = setNoneText(strNone, "Melody")
            End If
            setTagHeading("Tempo")
            setTagDtl(mySong.Tempo)
            If mySong.CopyInfo <> "" Then
                setTagHeading("Copyright Information")
                setTagDtl(mySong.CopyInfo)
            Else
                strNone = setNoneText(strNone, "Copyright information")
            End If
            If mySong.Author <> "" Then
                setTagHeading("Author")
                setTagDtl(mySong.Author)
            Else
                strNone = setNoneText(strNone, "Author")
            End If
            If mySong.TopicStr <> "" Then
                setTagHeading("Categories")
                setTagDtl(mySong.TopicStr)
            Else
                strNone = setNoneText(strNone, "Categories")
            End If
            ' Bible references and CCLI number are shown only when the current user has UseBible
            ' set, and only when they are non-empty. These two are never added to the missing
            ' list.
            If AFmodule.CurrentUser.UseBible Then
                If mySong.BibleRefstr <> "" Then
                    setTagHeading("Bible references")
                    setTagDtl(mySong.BibleRefstr)
                End If
                If mySong.CCLINumber <> "" Then
                    setTagHeading("CCLI#")
                    setTagDtl(mySong.CCLINumber)
                End If
            End If
            If mySong.ArchiveNumber <> "" Then
                setTagHeading("Archive number")
                setTagDtl(mySong.ArchiveNumber)
            End If
            If mySong.AudioPath <> "" Then
                setTagHeading("Audio path")
                setTagDtl(mySong.AudioPath)
            Else
                strNone = setNoneText(strNone, "Audio path")
            End If
            If mySong.Notes <> "" Then
                setTagHeading("Performance Notes")
                setTagDtl(mySong.Notes)
            Else
                strNone = setNoneText(strNone, "Performance notes")
            End If
            If mbPlaylist Then
                If Not (curPLSong Is Nothing) Then
                    ' Playlist notes are shown only if they are non-empty and differ from the
                    ' song's own notes, so the same text is not printed twice.
                    If mySong.Notes <> curPLSong.PLNotes And curPLSong.PLNotes <> "" Then
                        setTagHeading("Playlist song Notes")
                        setTagDtl(curPLSong.PLNotes)
                    End If
                End If
            End If
            If strNone <> "" Then
                setTagHeading("Missing information")
                setTagDtl(strNone + vbNewLine + vbNewLine + getTagstring("Press Edit to add this information."))
            End If
            mySong = Nothing
        Catch
        End Try
        Application.DoEvents()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Builds a comma-separated list of localized labels. Starting from "", adding Melody gives
    ''' "Melody", and then adding Author gives "Melody, Author".
    ''' </summary>
    Private Function setNoneText(ByVal strnone As String, ByVal strtext As String) As String
        If strnone = "" Then
            strnone = getTagstring(strtext)
        Else
            strnone = strnone + ", " + getTagstring(strtext)
        End If
        Return strnone
    End Function
    Private Sub setTagHeading(ByVal strtext As String)
        With rtbOther
            ' SelectionIndent is set before SelectedText, so the inserted text at the caret takes
            ' that indent. Headings sit at 0 and details at 20, each detail followed by a blank
            ' line.
            .SelectionIndent = 0
            .SelectedText = (getTagstring(strtext)) + ":" + vbNewLine
        End With

    End Sub
    Private Sub setTagDtl(ByVal strtext As String)
        With rtbOther
            .SelectionIndent = 20
            .SelectedText = (strtext) + vbNewLine + vbNewLine
        End With

    End Sub
    Public Sub showAudioctls()
        Try

            ' Any exception while creating or loading the player is reported as Windows Media
            ' Player being missing, whatever the actual cause.
            pPlayer = New PMmediaplayer(My.Settings.fontctl, 1, CurrentUser.controlForeColour, CurrentUser.controlBackColour, CurrentUser.mainBackColour)
            pPlayer.setSongAudio(tSong)
            pnlAudio.Controls.Add(pPlayer)
            AddHandler pPlayer.Ontagchanged, AddressOf Me.refreshtags
        Catch e As Exception
            AFmodule.ShowMessageBox("Please make sure Windows Media Player is installed on your computer!", "Windows media Player required", "OK", "")
        End Try
    End Sub
    Private Sub refreshtags()
        Me.setTags()

    End Sub
    ''' <summary>
    ''' Does nothing unless showAudioctls has already created a player.
    ''' </summary>
    Public Sub closeAudio()
        If (pPlayer IsNot Nothing) Then
            pPlayer.closePlayer()
        End If
    End Sub
    Public Sub New(ByVal pSong As Song, ByVal pPLsong As PLSong, ByVal pPlaylist As Boolean)

        InitializeComponent()
        tSong = pSong
        curPLSong = pPLsong
        mbPlaylist = pPlaylist
        ' Links clicked in the text box are passed to the shared AFmodule handler.
        AddHandler rtbOther.LinkClicked, AddressOf AFmodule.rtbLink_Clicked
    End Sub

    Private Sub AllSongsDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
