' Runs the song browser, full-screen display, playlists and statistics against a real database, on
' songs each test makes first through MakeSong. MakeSong calls the AddSong stored procedure, then
' adds a title row. Titles carry a random eight-character tag so they can be found among songs
' left by other tests. Screen work runs inside OnUI. OpenAllSongs closes leftover forms, resets
' the playlist and library, and can wait until a chosen title has loaded. Dialogs opened by a
' click are answered by handlers passed to WhenShown before that click, and Key, Pick and WaitFor
' pump the message loop so assertions see the settled screen.
Imports System.IO
Imports System.Windows.Forms
Imports MibeVel
Imports VistaDB.Provider
Imports Xunit


''' <summary>
''' Browsing songs in AllSongs, full-screen display, playlists, audio and metronome, on songs made
''' for each test through the program's AddSong procedure.
''' </summary>
Public Class DisplayAndPlaylistTests

    ''' <summary>
    ''' xUnit builds a new instance for every test method, so Started runs before each test.
    ''' </summary>
    Public Sub New()
        Started()
    End Sub

    <Fact>
    Public Sub TitlesAreBrowsedCompletedWhileTypedAndSearched()
        ' The first eight hex digits of a new GUID make the tag, so these titles match nothing
        ' made elsewhere.
        Dim tag = Guid.NewGuid.ToString("N").Substring(0, 8)
        MakeSong("Zb" & tag & " one", "walking " & tag)
        MakeSong("Zb" & tag & " two", "running")
        OnUI(Sub()
                 Dim f = OpenAllSongs()
                 Assert.True(f.lbTitles.Items.Count >= 2)
                 ' With AutoComplete on, typing "Zb<tag> t" completes to the only title with that
                 ' prefix, "Zb<tag> two", and selects it in the list as well; "one" does not start
                 ' with "t".
                 AutoComplete = True
                 f.tbTitles.Text = "Zb" & tag & " t"
                 Assert.Equal("Zb" & tag & " two", f.tbTitles.Text)
                 Assert.Equal("Zb" & tag & " two", f.lbTitles.Text)
                 ' The search goes by lyrics: "walking <tag>" is only in the first song's words,
                 ' which MakeSong stores as FirstLine and LyricsText, so exactly one hit comes
                 ' back.
                 f.btnSearch.PerformClick()
                 f.tbSearch.Text = "walking " & tag
                 Assert.Equal(1, f.lbSearch.Items.Count)
                 Assert.Equal("Zb" & tag & " one", f.lbSearch.Text)
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub ChangingTheLibraryShowsOnlyItsSongs()
        Dim tag = Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim id = MakeSong("Lib song " & tag, "la la")
        MakeSong("Not in book " & tag, "la la")
        ' Only the first song joins the new book, with an empty song number.
        Exec("INSERT INTO SongBook(SongID, SongNo, BookName) VALUES(@a, '', @b)", id, "Book " & tag)
        OnUI(Sub()
                 colLibraries.Add("Book " & tag, "Book " & tag)
                 Dim f = OpenAllSongs()
                 ' The handler is set up before the click at the next step, because that click
                 ' shows the dialog it has to answer.
                 WhenShown(Of chgLibrary)(Sub(d)
                                              d.lbLibs.SelectedIndex = d.lbLibs.Items.IndexOf("Book " & tag)
                                              d.OK_Button.PerformClick()
                                          End Sub)
                 f.btnChangeLib.PerformClick()
                 Assert.Equal("Book " & tag, CurrentUser.currentLibrary)
                 ' The book holds one song, so switching to it leaves a single title.
                 Assert.Equal(1, f.lbTitles.Items.Count)
                 WhenShown(Of chgLibrary)(Sub(d)
                                              ' Picking index 0 switches away from the book; more
                                              ' than one title then shows again.
                                              d.lbLibs.SelectedIndex = 0
                                              d.OK_Button.PerformClick()
                                          End Sub)
                 f.btnChangeLib.PerformClick()
                 Assert.True(f.lbTitles.Items.Count > 1)
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub DetailsShowTheSongAndPlayItsAudio()
        Dim tag = Guid.NewGuid.ToString("N").Substring(0, 8)
        ' The song's AudioPath is a copy of click.wav, so there is something to play.
        Dim id = MakeSong("Det " & tag, "words", Wav(tag))
        OnUI(Sub()
                 Dim f = OpenAllSongs("Det " & tag)
                 f.btnDetails.PerformClick()
                 ' Details adds an AllSongsDetails panel to the form; Single fails if none or more
                 ' than one is there.
                 Dim pnl = f.Controls.OfType(Of AllSongsDetails).Single()
                 ' Find searches nested controls too (second argument True), and the audio panel
                 ' must hold a player.
                 Assert.Contains(pnl.Controls.Find("pnlAudio", True), Function(c) c.Controls.OfType(Of PMmediaplayer).Any())
                 pnl.pPlayer.ToggleAudio()
                 ' The play state is read from the player's private _wmPlayer field through
                 ' GetPlayState.
                 Assert.Equal(WMPLib.WMPPlayState.wmppsPlaying, GetPlayState(pnl.pPlayer))
                 f.tsbLib.PerformClick()
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub ChordSheetFullScreenTransposesAndMovesOn()
        Dim tag = Guid.NewGuid.ToString("N").Substring(0, 8)
        MakeSong("Fs" & tag & " a", "first")
        MakeSong("Fs" & tag & " b", "second")
        OnUI(Sub()
                 Dim f = OpenAllSongs("Fs" & tag & " a")
                 f.btnChords.PerformClick()
                 Dim fs = MibeVel.My.MyProject.Forms.FullScreenNew2
                 Assert.True(fs.Visible)
                 Assert.Contains("first", fs.rtbhidden.Text)
                 ' MakeSong's chord line is "G       C       D". Two steps up give A and D in the
                 ' same columns; one step down then gives G# and C#, and the sharp takes one of
                 ' the spaces so C# stays in its column.
                 Assert.StartsWith("G       C", fs.rtbhidden.Text)
                 fs.tsmplus.PerformClick()
                 fs.tsmplus.PerformClick()
                 Assert.StartsWith("A       D", fs.rtbhidden.Text)
                 fs.tsmminus.PerformClick()
                 Assert.StartsWith("G#      C#", fs.rtbhidden.Text)
                 ' The song keeps the running total (+1 +1 -1) that the text shows.
                 Assert.Equal(1S, fs.mySong.SongKey.TransValue)
                 ' Right moves on to the next title, "Fs<tag> b", and Left goes back to "a".
                 Key(fs, Keys.Right)
                 Assert.Contains("second", fs.rtbhidden.Text)
                 Key(fs, Keys.Left)
                 Assert.Contains("first", fs.rtbhidden.Text)
                 Key(fs, Keys.Escape)
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub ClosingFullScreenRecordsUsage()
        Dim id = MakeSong("Stat " & Guid.NewGuid.ToString("N"), "stats")
        ' The count is taken before and compared after, so rows already in Statistics do not
        ' matter.
        Dim before = Count("SELECT COUNT(*) FROM [Statistics] WHERE SongID = @a", id)
        OnUI(Sub()
                 Dim f = OpenAllSongs("Stat ")
                 f.btnChords.PerformClick()
                 Key(MibeVel.My.MyProject.Forms.FullScreenNew2, Keys.Escape)
                 f.Close()
             End Sub)
        ' Closing with Escape must add exactly one row of the chord-sheet usage type.
        Assert.Equal(before + 1, Count("SELECT COUNT(*) FROM [Statistics] WHERE SongID = @a AND UsageType = " & CInt(UsageType.chordsheet), id))
    End Sub

    <Fact>
    Public Sub NotesAudioTempoAndBlackAndWhiteScreensFromFullScreen()
        Dim tag = Guid.NewGuid.ToString("N").Substring(0, 8)
        MakeSong("Au " & tag, "audio", Wav(tag))
        OnUI(Sub()
                 Dim f = OpenAllSongs("Au " & tag)
                 f.btnChords.PerformClick()
                 Dim fs = MibeVel.My.MyProject.Forms.FullScreenNew2
                 fs.tsmNotes.PerformClick()
                 ' MakeSong stores "notes of " plus the title, which the notes window must show.
                 Assert.Contains(Application.OpenForms.OfType(Of SongNotes)(), Function(n) n.Visible AndAlso n.rtbNotes.Text = "notes of Au " & tag)
                 fs.tsmAudio.PerformClick()
                 Assert.Equal(WMPLib.WMPPlayState.wmppsPlaying, GetPlayState(fs.pnlWMP.Controls.OfType(Of PMmediaplayer).Single()))
                 fs.tsmTempo.PerformClick()
                 ' MakeSong sets a tempo of 120, which the tempo window's label starts with.
                 Assert.Contains(Application.OpenForms.OfType(Of Tempo)(), Function(t) t.Visible AndAlso t.lblTempo.Text.StartsWith("120"))
                 Dim colours As New List(Of Drawing.Color)
                 ' Each canvas handler is registered just before the click that opens its canvas;
                 ' it records the colour and closes it, so the list ends Black then White.
                 WhenShown(Of frmCanvas)(Sub(c)
                                             colours.Add(c.BackColor)
                                             c.Close()
                                         End Sub)
                 fs.tsmBlack.PerformClick()
                 WhenShown(Of frmCanvas)(Sub(c)
                                             colours.Add(c.BackColor)
                                             c.Close()
                                         End Sub)
                 fs.tsmWhite.PerformClick()
                 Assert.Equal({Drawing.Color.Black, Drawing.Color.White}, colours)
                 Key(fs, Keys.Escape)
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub SheetMusicShowsFullScreen()
        Dim tag = Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim id = MakeSong("Mus " & tag, "music")
        ' The picture folder with its backslashes turned into forward slashes.
        Dim pics = picFolder.Replace("\", "/")
        Directory.CreateDirectory(pics)
        ' A blank 321 by 456 bitmap; its width is what the display's page width must equal.
        Using bmp As New Drawing.Bitmap(321, 456)
            bmp.Save(Path.Combine(pics, tag & ".png"), Drawing.Imaging.ImageFormat.Png)
        End Using
        ' ImgPath is the file name alone, relative to the picture folder, at position 1.
        Exec("INSERT INTO SongImages(SongID, ImgPath, Posn, imgAnnotation, JumpMark, JumpMarkType, musicKey, PartID) VALUES(@a, @b, 1, '', '', 0, 'G', 0)", id, tag & ".png")
        OnUI(Sub()
                 Dim f = OpenAllSongs("Mus " & tag)
                 f.btnMusic.PerformClick()
                 Dim fs = MibeVel.My.MyProject.Forms.FullScreenNew2
                 Assert.True(fs.Visible)
                 Assert.Equal(321, fs.pb.PageWidth)
                 Key(fs, Keys.Escape)
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub PlaylistIsBuiltMovedAndCleared()
        Dim tag = Guid.NewGuid.ToString("N").Substring(0, 8)
        For Each n In {"a", "b", "c"}
            MakeSong("Pl" & tag & " " & n, n)
        Next
        OnUI(Sub()
                 Dim f = OpenAllSongs()
                 For Each n In {"a", "b", "c"}
                     Pick(f, "Pl" & tag & " " & n)
                     f.btnAddToPL.PerformClick()
                 Next
                 ' The list is a b c. Index 2 (c) goes up to give a c b; up again gives c a b;
                 ' down twice gives a b c, so the selection has to follow the moved item.
                 f.lbPlaylist.SelectedIndex = 2
                 f.btnUp.PerformClick()
                 Assert.Equal("a c b", Order(f))
                 f.btnUp.PerformClick()
                 f.btnDown.PerformClick()
                 f.btnDown.PerformClick()
                 Assert.Equal("a b c", Order(f))
                 ' Deleting index 0 removes a, leaving b c.
                 f.lbPlaylist.SelectedIndex = 0
                 f.btnDeletePL.PerformClick()
                 Assert.Equal("b c", Order(f))
                 ClearPlaylist(f)
                 ' The sum is zero only if both the list box and curPlaylist are empty.
                 Assert.Equal(0, f.lbPlaylist.Items.Count + curPlaylist.SongList.Count)
                 f.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub SavedPlaylistIsOpenedPreviewedPlayedAndDeleted()
        Dim tag = Guid.NewGuid.ToString("N").Substring(0, 8)
        MakeSong("Sp" & tag & " a", "alpha")
        MakeSong("Sp" & tag & " b", "beta")
        ' Declared outside the lambda so the check after OnUI can use it.
        Dim plid As Integer
        OnUI(Sub()
                 Dim f = OpenAllSongs()
                 Pick(f, "Sp" & tag & " b") : f.btnAddToPL.PerformClick()
                 Pick(f, "Sp" & tag & " a") : f.btnAddToPL.PerformClick()
                 ' The message box handler is set inside the input box handler, before OK, because
                 ' OK is what shows that message.
                 WhenShown(Of frmInputBox)(Sub(d)
                                               d.inptxtbox.Text = "PL " & tag
                                               WhenShown(Of frmMessageBox)(Sub(m) m.OK_Button.PerformClick())
                                               d.cmdOKBtn.PerformClick()
                                           End Sub)
                 f.btnSavePL.PerformClick()
                 ' Saving gives the current playlist its PLID.
                 plid = curPlaylist.PLID
                 Dim pnl = OpenSaved(f, plid)
                 Dim preview As New List(Of String)
                 ' The preview dialog lists the titles in playlist order, b then a, and is
                 ' cancelled.
                 WhenShown(Of ViewPlaylist)(Sub(v)
                                                preview.AddRange(v.lbSongs.Items.Cast(Of Object).Select(Function(o) v.lbSongs.GetItemText(o)))
                                                v.Cancel_Button.PerformClick()
                                            End Sub)
                 pnl.tsbPreviewPL.PerformClick()
                 Assert.Equal({"Sp" & tag & " b", "Sp" & tag & " a"}, preview)
                 ' The preview leaves the current playlist as it was.
                 Assert.Equal("b a", Order(f))
                 ' The cleared playlist comes back from the saved one in the same order.
                 ClearPlaylist(f)
                 pnl.tsbOpenSelPL.PerformClick()
                 Assert.Equal("b a", Order(f))
                 ' Played full screen: next song, the playlist panel and the entry's notes.
                 f.btnChords.PerformClick()
                 Dim fs = MibeVel.My.MyProject.Forms.FullScreenNew2
                 Assert.Contains("beta", fs.rtbhidden.Text)
                 Key(fs, Keys.Right)
                 Assert.Contains("alpha", fs.rtbhidden.Text)
                 fs.tsmplus.PerformClick()
                 ' SongList(1) is "a", the song shown after Right, and one step up sets its
                 ' PLTransVal to 1.
                 Assert.Equal(1, curPlaylist.SongList(1).PLTransVal)
                 ' tsmPlaylist toggles the side panel, so after it the panel is collapsed exactly
                 ' when it was shown before.
                 Dim shown = Not fs.scFS.Panel2Collapsed
                 fs.tsmPlaylist.PerformClick()
                 Assert.Equal(shown, fs.scFS.Panel2Collapsed)
                 Assert.Equal(2, fs.lbPlaylist.Items.Count)
                 ' In a playlist, the notes item opens EditPLNotes; the text entered there is what
                 ' the panel then shows.
                 WhenShown(Of EditPLNotes)(Sub(d)
                                               d.rtbPLNotes.Text = "capo 2 " & tag
                                               d.OK_Button.PerformClick()
                                           End Sub)
                 fs.tsmNotes.PerformClick()
                 Assert.Equal("capo 2 " & tag, fs.rtbNotes.Text)
                 Key(fs, Keys.Escape)
                 ' After Escape, the entry's notes are in PlaylistDetails for this playlist.
                 Assert.Equal(1, Count("SELECT COUNT(*) FROM PlaylistDetails WHERE PLID = @a AND Notes = 'capo 2 " & tag & "'", plid))
                 ' With the library out of reach, the saved list says so.
                 Dim db = dbConnections.curDBase, said As String = Nothing
                 ' The database path points into a folder that does not exist, so loadsettings
                 ' reports a message box titled "Error"; the path is put back in Finally even if
                 ' that fails.
                 dbConnections.curDBase = Path.Combine(Path.GetTempPath(), "gone" & tag, "PM5jubaldb.vdb5")
                 WhenShown(Of frmMessageBox)(Sub(m)
                                                 said = m.Text
                                                 m.OK_Button.PerformClick()
                                             End Sub)
                 Try
                     Using gone As New SavedPLs
                         gone.loadsettings()
                     End Using
                 Finally
                     dbConnections.curDBase = db
                 End Try
                 Assert.Equal("Error", said)
                 pnl = OpenSaved(f, plid)
                 ' Deleting shows two message boxes in turn, each answered with OK; the inner
                 ' handler is set before the first OK.
                 WhenShown(Of frmMessageBox)(Sub(m)
                                                 WhenShown(Of frmMessageBox)(Sub(m2) m2.OK_Button.PerformClick())
                                                 m.OK_Button.PerformClick()
                                             End Sub)
                 pnl.tsbDeleteSelPL.PerformClick()
                 WhenShown(Of frmMessageBox)(Sub(m) m.Cancel_Button.PerformClick())
                 f.Close()
             End Sub)
        ' Checked after OnUI: the playlist row is gone from the database.
        Assert.Equal(0, Count("SELECT COUNT(*) FROM Playlists WHERE PLID = @a", plid))
    End Sub

    <Fact>
    Public Sub PlaylistSongsAreExported()
        Dim tag = Guid.NewGuid.ToString("N").Substring(0, 8)
        MakeSong("Ex" & tag, "export")
        ' The Desktop folder under Personal, created in case it does not exist.
        Dim desk = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Desktop")
        Directory.CreateDirectory(desk)
        OnUI(Sub()
                 Dim f = OpenAllSongs()
                 Pick(f, "Ex" & tag) : f.btnAddToPL.PerformClick()
                 WhenShown(Of frmInputBox)(Sub(d)
                                               d.inptxtbox.Text = "Ex " & tag
                                               WhenShown(Of frmMessageBox)(Sub(m) m.OK_Button.PerformClick())
                                               d.cmdOKBtn.PerformClick()
                                           End Sub)
                 f.btnSavePL.PerformClick()
                 Dim pnl = OpenSaved(f, curPlaylist.PLID)
                 Dim msg As String = Nothing
                 WhenDialog(Sub(d)
                                        WhenShown(Of frmMessageBox)(Sub(m)
                                                                        msg = m.tbMessage.Text
                                                                        m.OK_Button.PerformClick()
                                                                    End Sub)
                                        ' The folder the user picks in the dialog.
                                        Dim owner = d.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).First(Function(x) GetType(CommonDialog).IsAssignableFrom(x.FieldType))
                                        CType(owner.GetValue(d), FolderBrowserDialog).SelectedPath = desk
                                        d.AcceptButton.PerformClick()
                                    End Sub, Function(d) d.GetType.Name = "DialogForm")
                 pnl.tsbExportPL.PerformClick()
                 Assert.Equal("Export successful", msg)
                 ' mbchangePlaylist is set False before Close, as ClearPlaylist and OpenAllSongs
                 ' also do.
                 f.mbchangePlaylist = False
                 f.Close()
             End Sub)
        ' Single needs exactly one package in the folder.
        Dim zip = Directory.GetFiles(desk, "*.pmz5").Single()
        ' Zip entry names are stored as plain bytes, so an ASCII read of the file shows the
        ' "data/" folder name.
        Assert.Contains("data/", Text.Encoding.ASCII.GetString(File.ReadAllBytes(zip)))
    End Sub

    ' A short sound file for the song's audio.
    Private Shared Function Wav(tag As String) As String
        ' File.Copy does not overwrite; the random tag gives each test a new file name.
        Dim f = Path.Combine(Path.GetTempPath, tag & ".wav")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "click.wav"), f)
        Return f
    End Function

    Private Shared Sub Pick(f As AllSongs, title As String)
        ' FindStringExact gives -1 if the title is not listed.
        f.lbTitles.SelectedIndex = f.lbTitles.FindStringExact(title)
        ' Selecting is not enough; this waits until the title label and the add button show the
        ' song has loaded.
        WaitFor(Function() f.lblTitle.Text = title AndAlso f.btnAddToPL.Visible)
    End Sub

    Private Shared Function Order(f As AllSongs) As String
        ' Before reporting, the list box and curPlaylist must hold the same titles in the same
        ' order.
        Assert.Equal(f.lbPlaylist.Items.Cast(Of String), curPlaylist.SongList.Cast(Of PLSong).Select(Function(p) p.Title))
        ' Each title ends in its letter, so "Pl<tag> a" gives "a" and the result reads like "a c
        ' b".
        Return String.Join(" ", f.lbPlaylist.Items.Cast(Of String).Select(Function(t) t.Substring(t.Length - 1)))
    End Function

    Private Shared Sub ClearPlaylist(f As AllSongs)
        ' With nothing to clear, no confirmation comes, and a waiting handler would be left for a
        ' later box.
        If f.lbPlaylist.Items.Count = 0 Then Exit Sub
        f.lbPlaylist.ClearSelected()
        WhenShown(Of frmMessageBox)(Sub(m) m.OK_Button.PerformClick())
        f.btnClearPL.PerformClick()
        f.mbchangePlaylist = False
    End Sub

    Private Shared Function OpenSaved(f As AllSongs, plid As Integer) As SavedPLs
        f.btnSavedPLs.PerformClick()
        ' Last takes the panel added by this click if an earlier one is still on the form.
        Dim pnl = f.Controls.OfType(Of SavedPLs).Last()
        ' Items are DataRowView rows; the index chosen is the one whose PLID matches, and First
        ' throws if there is none.
        pnl.lbPL.SelectedIndex = Enumerable.Range(0, pnl.lbPL.Items.Count).First(Function(i) CInt(CType(pnl.lbPL.Items(i), DataRowView)("PLID")) = plid)
        Return pnl
    End Function

    Private Shared Sub Key(fs As FullScreenNew2, k As Keys)
        ' Waits CurrentUser.minDelay plus 10 ms before each key, so keys in a row are spaced
        ' beyond that delay.
        Threading.Thread.Sleep(CurrentUser.minDelay + 10)
        ' The key handler is called directly rather than through the message queue, and DoEvents
        ' then lets the work it starts run.
        fs.FullScreen_KeyDown(fs, New KeyEventArgs(k))
        Application.DoEvents()
    End Sub

    Private Shared Function GetPlayState(p As PMmediaplayer) As WMPLib.WMPPlayState
        ' The player control is read from the private _wmPlayer field through reflection.
        Dim wmp = CType(GetType(PMmediaplayer).GetField("_wmPlayer", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(p), AxWMPLib.AxWindowsMediaPlayer)
        Return wmp.playState
    End Function

    ''' <summary>
    ''' AllSongs shown, with the first title that starts with the given text selected and loaded.
    ''' </summary>
    Private Shared Function OpenAllSongs(Optional title As String = Nothing) As AllSongs
        ' A clean start: what an earlier failed test left open is closed, with no playlist.
        For Each frm In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso Not TypeOf x Is frmHome).ToList()
            ' The flag is cleared before Close, as the other helpers do.
            If TypeOf frm Is AllSongs Then CType(frm, AllSongs).mbchangePlaylist = False
            frm.Close()
        Next
        ' No playlist and the "All Songs" library, so earlier tests' choices do not carry over.
        curPlaylist = Nothing
        CurrentUser.currentLibrary = getLangString("All Songs")
        Dim f = MibeVel.My.MyProject.Forms.AllSongs
        f.Show()
        Application.DoEvents()
        If title IsNot Nothing Then
            ' FindString takes the first title with the given prefix.
            f.lbTitles.SelectedIndex = f.lbTitles.FindString(title)
            WaitFor(Function() f.lblTitle.Text.StartsWith(title) AndAlso f.btnChords.Visible)
        End If
        Return f
    End Function

    Private Shared Sub WaitFor(cond As Func(Of Boolean))
        Dim t = Date.Now
        ' Pumps the message loop every 20 ms for up to 20 seconds, then the assertion reports if
        ' the condition still fails.
        Do Until cond() OrElse (Date.Now - t).TotalSeconds > 20
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(cond())
    End Sub

    ''' <summary>
    ''' A song with a chord sheet (a chord line over a lyric line) and one title, stored through the
    ''' AddSong procedure with the parameters the song editor sets.
    ''' </summary>
    Private Shared Function MakeSong(title As String, words As String, Optional audio As String = "") As Integer
        Dim id As Integer
        OnUI(Sub()
                 ' Two lines joined by vbLf: chords "G C D" over the words plus " and more"; the
                 ' box gives both the RTF stored as SongFile and the plain text stored as
                 ' ChordSheet.
                 Dim rtb As New RichTextBox With {.Text = "G       C       D" & vbLf & words & " and more" & vbLf}
                 Using con As New VistaDBConnection(dbConnections.curConString)
                     con.Open()
                     Dim cmd = con.CreateCommand()
                     cmd.CommandText = "AddSong"
                     cmd.CommandType = CommandType.StoredProcedure
                     ' addAllparams fills the command first; the loop then sets each value on a
                     ' parameter by name, and @CreateDate and @Identity are added here.
                     dbConnections.addAllparams(cmd)
                     cmd.Parameters.Add("@CreateDate", VistaDB.VistaDBType.DateTime).Value = Date.Today
                     cmd.Parameters.Add("@Identity", VistaDB.VistaDBType.Int).Direction = ParameterDirection.Output
                     Dim vals As New Dictionary(Of String, Object) From {
                         {"@Melody", ""}, {"@SongKey", "G"}, {"@Minor", False}, {"@UseImage", False}, {"@SongFile", rtb.Rtf},
                         {"@AudioPath", audio}, {"@Notes", "notes of " & title}, {"@FSize", 12}, {"@ImgToPage", 1}, {"@DefaultTitle", title},
                         {"@Tempo", 120}, {"@Measure", 4}, {"@FirstLine", words}, {"@Author", ""}, {"@CopyrightInfo", ""},
                         {"@LyricsFile", ""}, {"@keyFlat", False}, {"@DefaultDisplay", 0}, {"@SongType", 0}, {"@CapoKey", "G"},
                         {"@DisplayCapo", False}, {"@TopicList", ""}, {"@Bibleref", ""}, {"@SBSong", False}, {"@MaintDate", Date.Now},
                         {"@songGUID", Guid.NewGuid.ToString}, {"@publisherID", 0}, {"@PMboxID", 0}, {"@ChordSheet", rtb.Text},
                         {"@LyricsText", words}, {"@CCLINumber", ""}, {"@Language", 0}, {"@DisplayHorizontal", True},
                         {"@ppsBoth", 1}, {"@ppsChords", 1}, {"@ppsMusic", 1}, {"@musicKey", "G"}, {"@songnumber", ""},
                         {"@disableprint", False}, {"@disableupload", False}}
                     For Each kv In vals
                         cmd.Parameters(kv.Key).Value = kv.Value
                     Next
                     cmd.ExecuteNonQuery()
                     ' The output parameter @Identity returns the new SongID.
                     id = CInt(cmd.Parameters("@Identity").Value)
                 End Using
             End Sub)
        ' The title row is written separately from the procedure call.
        Exec("INSERT INTO SongTitles(SongID, Title) VALUES(@a, @b)", id, title)
        Return id
    End Function

    Private Shared Sub Exec(sql As String, a As Object, Optional b As Object = Nothing)
        ' Exec reuses Count; ExecuteScalar on an INSERT gives Nothing, which CInt turns into 0.
        Count(sql, a, b)
    End Sub

    Private Shared Function Count(sql As String, a As Object, Optional b As Object = Nothing) As Integer
        Using con As New VistaDBConnection(dbConnections.curConString)
            con.Open()
            Dim cmd = New VistaDBCommand(sql, con)
            cmd.Parameters.AddWithValue("@a", a)
            ' @b is added only when a second value is given.
            If b IsNot Nothing Then cmd.Parameters.AddWithValue("@b", b)
            Return CInt(cmd.ExecuteScalar())
        End Using
    End Function
    ''' <summary>
    ''' A song shown with music and chords and then with music alone in one session is counted
    ''' once for each.
    ''' </summary>
    <Fact>
    Public Sub UsageShownAgainIsNotCountedTwice()
        Dim id = MakeSong("Stat twice " & Guid.NewGuid.ToString("N"), "stats")
        OnUI(Sub()
                 ' Two passes, usage 3 and then the image usage, for the same song.
                 For Each usage In {3, CInt(UsageType.image)}
                     ' A fresh collection each pass, so each AddToStats sees this one song alone.
                     curDisplayedSongs = New Collection
                     curDisplayedSongs.Add(New Song With {.SongID = id, .UsageType = usage})
                     VistaDBConn.AddToStats()
                 Next
             End Sub)
        ' Two rows, one for each pass.
        Assert.Equal(2, Count("SELECT COUNT(*) FROM [Statistics] WHERE SongID = @a", id))
    End Sub
End Class
