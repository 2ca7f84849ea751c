' Drives the song editor the way a user would, from the AllSongs list through SongEditor and its
' section panels, then reloads each saved song through VistaDBConn.setThisSong to check what
' reached the database. UI steps run inside OnUI, and dialogs are answered by handlers set up with
' WhenShown before the click that brings them up, so the nesting of handlers follows the order the
' dialogs appear. NewSong, EditSong and Pick all work on the AllSongs form returned by Songs,
' which Dispose closes after each test. Titles come from Unique so songs made by different tests
' and runs in one database don't clash.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports MibeVel
Imports Xunit

''' <summary>
''' Adding and editing songs from AllSongs through SongEditor and its panels; what was saved is
''' read back from the database through the program's own song loading.
''' </summary>
Public Class SongEditingTests
    Implements IDisposable

    ''' <summary>
    ''' Two-line chord sheet with C at column 0 and G at column 8 over the lyric; later tests count
    ''' character offsets into its second line, and "Amazing grace" is 13 characters long.
    ''' </summary>
    Private Const Sheet As String = "C       G" & vbLf & "Amazing grace"

    Public Sub New()
        ' xUnit builds a new instance for each fact, so this start-up step runs before every test.
        Started()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Once this form is closed, the My.Forms default instance hands back a new AllSongs, so
        ' each test gets a freshly loaded list.
        OnUI(Sub() MibeVel.My.MyProject.Forms.AllSongs.Close())
    End Sub

    <Fact>
    Public Sub AddedSongIsSavedWithItsTitleAndChordSheet()
        Dim title = Unique("Add")
        ' Stored reloads by ID, so the checks see what is in the database and not the editor's
        ' in-memory song.
        Dim s = Stored(NewSong(title))
        ' With one title added, index 1 reads it back, so Titles counts from 1.
        Assert.Equal(title, s.Titles(1).ToString)
        ' SongFile holds RTF and is turned into plain text first, while Lyrics is checked as it is
        ' stored.
        Assert.Contains("Amazing grace", ConvertRtfToText(s.SongFile))
        Assert.Contains("Amazing grace", s.Lyrics)
    End Sub

    <Fact>
    Public Sub SongWithNoTitleIsRefused()
        Dim asked As String = ""
        OnUI(Sub()
            WhenShown(Of SongEditor)(Sub(ed)
                ed.btnChords.PerformClick()
                ed.pnlChords.rtbSong.Text = Sheet
                ed.tsbReturn.PerformClick()
                ' Set up before Save: the save brings up a message box, whose text is captured;
                ' the input-box handler is set up inside it, so it catches the box that follows
                ' OK, and that box is cancelled.
                WhenShown(Of frmMessageBox)(Sub(m)
                    asked = m.tbMessage.Text
                    WhenShown(Of frmInputBox)(Sub(f) f.cmdCnclBtn.PerformClick())
                    m.OK_Button.PerformClick()
                End Sub)
                ed.tsbSave.PerformClick()
                ' Still open, on the titles section, and nothing saved.
                Assert.True(ed.Visible)
                ' Single also fails if more than one EditTitles is present; Same checks it is the
                ' editor's own titles panel.
                Assert.Same(ed.pnlTitles, ed.Controls.OfType(Of EditTitles).Single())
                ' An ID of 0 shows that no row was written for the song.
                Assert.Equal(0, ed.maintSong.SongID)
                ' With mbSaved set, Close goes through without a save prompt, so the editor can be
                ' shut and the test can end.
                ed.mbSaved = True
                ed.Close()
            End Sub)
            ' This click opens the editor, which runs the handler above, so that handler has to be
            ' set up before it.
            Songs().btnAddsong.PerformClick()
        End Sub)
        Assert.Equal("Please add at least one title", asked)
    End Sub

    <Fact>
    Public Sub ClosingWithAFailedSaveKeepsTheEditorOpen()
        Dim stillOpen As Boolean
        OnUI(Sub()
            WhenShown(Of SongEditor)(Sub(ed)
                ed.btnChords.PerformClick()
                ed.pnlChords.rtbSong.Text = Sheet
                ed.tsbReturn.PerformClick()
                ' Save the changes? Yes; the save asks for a title and the user cancels it.
                WhenShown(Of frmMessageBox)(Sub(m)
                    WhenShown(Of frmMessageBox)(Sub(m2)
                        WhenShown(Of frmInputBox)(Sub(f) f.cmdCnclBtn.PerformClick())
                        m2.OK_Button.PerformClick()
                    End Sub)
                    m.OK_Button.PerformClick()
                End Sub)
                ' This Close asks to save; the failed save keeps the form visible, and that is
                ' captured before the forced close below.
                ed.Close()
                stillOpen = ed.Visible
                ed.mbSaved = True
                ed.Close()
            End Sub)
            Songs().btnAddsong.PerformClick()
        End Sub)
        Assert.True(stillOpen)
    End Sub

    <Fact>
    Public Sub NotesCutNextToAQuoteAreSaved()
        Dim id = NewSong(Unique("Notes"))
        Dim s = Stored(id)
        ' 501 characters: 499 of "a", the quote at index 499 and "b" at 500, so cutting to 500
        ' leaves the quote as the last character.
        Dim notes = New String("a"c, 499) & "'b"
        Dim err As String = Nothing
        OnUI(Sub()
            Dim pnl As New editDetails(True, s, False)
            pnl.LoadSettings()
            pnl.rtbNotes.Text = notes
            ' Save writes through a command on a connection that the test opens here and closes at
            ' End Using.
            Using con As New VistaDB.Provider.VistaDBConnection(dbConnections.curConString)
                con.Open()
                pnl.Save(con.CreateCommand())
            End Using
            err = pnl.errormessage
        End Sub)
        Assert.Equal("", err)
        ' Only the first 500 characters are kept, ending with the quote itself, and the panel
        ' reports no error.
        Assert.Equal(notes.Substring(0, 500), Sql("Select Notes from Songs where SongID = @p0", id).ToString)
    End Sub

    <Fact>
    Public Sub RemovingTheLastBibleReferenceClearsTheSongsText()
        Dim id = NewSong(Unique("Bible"))
        ' One BibleLink row and the matching Bibleref text, so the removal below has both the link
        ' and the text to clear.
        Sql("Insert into BibleLink values(1, @p0, '1', '1-3', 1, 3); Update Songs set Bibleref = 'Genesis 1:1-3' where SongID = @p0", id)
        Dim s = Stored(id)
        OnUI(Sub()
            Dim pnl As New EditBibleRefs(True, s)
            pnl.LoadSettings()
            ' The list holds the single reference, and index 0 is what RemoveFromList removes.
            Descendants(pnl).OfType(Of ListBox).Single().SelectedIndex = 0
            pnl.RemoveFromList()
            pnl.IsValid()
            Using con As New VistaDB.Provider.VistaDBConnection(dbConnections.curConString)
                con.Open()
                pnl.Save(con.CreateCommand())
            End Using
        End Sub)
        ' Both the link rows and the Songs text column must be emptied.
        Assert.Equal(0, CInt(Sql("Select count(*) from BibleLink where SongID = @p0", id)))
        Assert.Equal("", Sql("Select Bibleref from Songs where SongID = @p0", id).ToString)
    End Sub

    <Fact>
    Public Sub SearchResultPickedAfterARefreshIsTheSongFound()
        ' A different song is picked first, so the title shown at the end comes from the search
        ' result, not from the song already loaded.
        Dim other = Unique("Aa search")
        NewSong(other)
        Dim title = Unique("Zz search")
        NewSong(title)
        Dim shown As String = ""
        OnUI(Sub()
            Dim all = Pick(other)
            all.btnSearch.PerformClick()
            all.tbSearch.Text = title
            ' The list reloads, as after a library change or an import; then the result is picked.
            all.RefreshData()
            ' Selection and label are cleared so the wait below sees only the load caused by
            ' picking result 0.
            all.lbSearch.ClearSelected()
            all.lblTitle.Text = ""
            all.lbSearch.SelectedIndex = 0
            Dim until = Date.Now.AddSeconds(20)
            ' Polls for up to 20 seconds, pumping messages so the load started by the selection
            ' can finish.
            While all.lblTitle.Text = "" And Date.Now < until
                Application.DoEvents()
            End While
            shown = all.lblTitle.Text
            all.btnTitles.PerformClick()
        End Sub)
        Assert.Equal(title, shown)
    End Sub

    <Fact>
    Public Sub TitlesCopyrightAndCCLINumberAreSaved()
        Dim title = Unique("Titles")
        Dim second = Unique("Second")
        Dim id = NewSong(title)
        Dim missed As New List(Of String)
        EditSong(title, Sub(ed)
            AddTitle(ed, second)
            ed.btnTitles.PerformClick()
            Dim titles = Descendants(ed.pnlTitles).OfType(Of SongListEdit).Single().lbItems
            ' Seen and Press report into missed, which must end empty.
            Seen(missed, titles, ed.pnlTitles.btnFL, ed.pnlTitles.btnCopyright)
            titles.SelectedIndex = titles.FindStringExact(second)
            ed.pnlTitles.tbcopyright.Text = "(c) Test"
            ed.pnlTitles.tbccli.Text = "1234567"
            ed.tsbReturn.PerformClick()
        End Sub)
        Assert.Empty(missed)
        Dim s = Stored(id)
        ' The stored order isn't relied on: OrderBy on t <> title puts False (the first title)
        ' before True (the second), giving {title, second}.
        Assert.Equal({title, second}, s.Titles.Cast(Of Object).Select(Function(t) t.ToString).OrderBy(Function(t) t <> title))
        Assert.Equal(second, s.defTitle)
        Assert.Equal("(c) Test", s.CopyInfo)
        Assert.Equal("1234567", s.CCLINumber)
    End Sub

    <Fact>
    Public Sub ChordSheetKeyTransposePageBreakAndReplaceAreSaved()
        Dim title = Unique("Chords")
        Dim id = NewSong(title)
        Dim missed As New List(Of String)
        EditSong(title, Sub(ed)
            ed.btnChords.PerformClick()
            With ed.pnlChords
                Seen(missed, .cbKeys, .chgKey, .btnmajor, .btnminor, .btnSharp, .btnFlat, .lbChords)
                ' The chord builder puts an F over the end of the words.
                .rtbSong.Select(.rtbSong.GetFirstCharIndexFromLine(1) + 13, 0)
                ' Offset 13 is the end of "Amazing grace", so the F goes on the chord line at
                ' column 13; after the +2 transpose this gives "D       A    G".
                Press(.btnBuild, missed)
                .cbChord.SelectedIndex = .cbChord.FindStringExact("F")
                Press(.btnAddChord, missed)
                .chgKey.SelectedIndex = 4                  ' +2: C -> D
                .tsbReplace.PerformClick()
                Dim r = Application.OpenForms.OfType(Of frmReplace).Single()
                r.tbFind.Text = "grace"
                r.tbReplace.Text = "love"
                WhenShown(Of frmMessageBox)(Sub(m) m.OK_Button.PerformClick())
                ' Replace All reports in a message box, which the handler set up just above
                ' answers with OK.
                r.btnReplaceAll.PerformClick()
                r.Close()
                ' The sheet's right-click Insert page break, the sheet focused and the caret late in a line.
                .rtbSong.Focus()
                ' Offset 10 in "Amazing love" falls between "lo" and "ve", which is where the
                ' expected text splits around the page break.
                .rtbSong.Select(.rtbSong.GetFirstCharIndexFromLine(1) + 10, 0)
                Assert.True(.rtbSong.Focused)
                .InsertPageBreakToolStripMenuItem.PerformClick()
            End With
            ed.tsbReturn.PerformClick()
        End Sub)
        Assert.Empty(missed)
        Dim s = Stored(id)
        Dim text = ConvertRtfToText(s.SongFile)
        ' C moved up by 2 is D, and that is stored as the current key.
        Assert.Equal("D", s.SongKey.CurrentKey)
        ' The expected text puts all the edits together: transposed chords with the built F,
        ' "grace" replaced by "love", and the page break inside it.
        Assert.StartsWith("D       A    G" & vbLf & "Amazing lo" & vbLf & "<page break>" & vbLf & "ve", text)
    End Sub

    <Fact>
    Public Sub CapoChordsShowTheShapeToPlayBesideEachChord()
        ' Capo from G to F moves each chord two semitones down, so G shows (F) and D shows (C)
        ' after it.
        Dim txt = CapoSheet(0, "G", "F", "G       D")
        Assert.StartsWith("G(F)", txt)
        Assert.Contains("D(C)", txt)
        Assert.EndsWith("Amazing grace", txt)
        ' German and French names: As with a longer quality, and slash basses inside and at the end of the line.
        Assert.StartsWith("Asm7(Fism7) D/Fis(C/E)" & vbLf, CapoSheet(1, "A", "G", "Asm7    D/Fis"))
        ' Each chord is again two semitones down from La to Sol: Do gives La#, Mi gives Ré, Fa
        ' gives Ré# and Sol gives Fa, and slash basses move too.
        Assert.StartsWith("Do/Mim(La#/Rém) Fa/Sol(Ré#/Fa)" & vbLf, CapoSheet(2, "La", "Sol", "Do/Mim  Fa/Sol"))
    End Sub

    ''' <summary>
    ''' Builds a song and key in the given language, with 1 used for the German names and 2 for the
    ''' French ones, puts the chords over "Amazing grace" and returns the text after
    ''' CreateCapoChords has rewritten the chord line.
    ''' </summary>
    Private Function CapoSheet(language As Integer, songKey As String, capoKey As String, chords As String) As String
        Dim s As New Song With {.sLanguage = language, .fSize = 12}
        Dim key As New SongKey(language) With {.CurrentKey = songKey, .TransposeKey = capoKey}
        Dim txt As String = ""
        OnUI(Sub()
            ' As the full-screen display prepares the capo key before drawing the sheet.
            key.setKeyCol(key.TransposeKey)
            ' WordWrap is off so the widened chord line stays one line, and the asserts can look
            ' for vbLf right after it.
            Dim rtb As New RichTextBoxPrintCtrl With {.WordWrap = False, .Text = chords & vbLf & "Amazing grace"}
            CreateCapoChords(rtb, s, key)
            txt = rtb.Text
        End Sub)
        Return txt
    End Function

    <Fact>
    Public Sub LyricsBoldFromChordSheetAndFindAreSaved()
        Dim id = NewSong(Unique("Lyrics"), Sub(ed)
            ed.btnLyrics.PerformClick()
            With ed.pnlLyrics
                ' The lyrics are taken from the chord sheet, which gives the "Amazing grace" line
                ' that Find looks in below.
                .tsbChords.PerformClick()
                .rtbLyrics.SelectAll()
                .tbrBold.PerformClick()
                ' The caret goes back to the start so Find Next meets the first "grace".
                .rtbLyrics.Select(0, 0)
                .cmFind.PerformClick()
                Dim f = Application.OpenForms.OfType(Of frmFind).Single()
                f.tbFind.Text = "grace"
                f.btnFindNext.PerformClick()
                Assert.Equal("grace", .rtbLyrics.SelectedText)
                f.Close()
            End With
            ed.tsbReturn.PerformClick()
        End Sub)
        Dim s = Stored(id)
        Assert.Contains("Amazing grace", s.Lyrics)
        ' \b is the RTF bold control word, so its presence shows the bold reached the stored RTF.
        Assert.Contains("\b", s.LyricsFile)
    End Sub

    <Fact>
    Public Sub TagsAuthorCategoryBibleLibraryAndDetailsAreSaved()
        Dim title = Unique("Tags")
        Dim surname = Unique("Author")
        Dim category = Unique("Cat")
        Dim library = Unique("Lib")
        Dim audio = Path.Combine(Path.GetTempPath(), Unique("audio") & ".wav")
        ' An empty file is enough, since only its name and path are checked.
        File.WriteAllBytes(audio, {})
        Dim played As String = ""
        Dim missed As New List(Of String)
        Dim id = NewSong(title)
        EditSong(title, Sub(ed)
            ed.btnAuthor.PerformClick()
            WhenShown(Of NewAuthor)(Sub(na)
                WhenShown(Of AddAuthor)(Sub(aa)
                    aa.tbSurname.Text = surname
                    aa.btnSave.PerformClick()
                End Sub)
                Seen(missed, na.OK_Button, na.Cancel_Button)
                Press(na.brnNewAuthor, missed)
                Press(na.btnOK, missed)
            End Sub)
            ' AddToList is what opens NewAuthor, so that handler is set up just before; inside it,
            ' brnNewAuthor leads on to AddAuthor.
            ed.pnlAuthors.AddToList()
            ed.tsbReturn.PerformClick()
            ed.btnCat.PerformClick()
            WhenShown(Of NewTopic)(Sub(nt)
                ' The answer is queued first because btnAddNew asks for the new category's name in
                ' an input box.
                Answer(category)
                Seen(missed, nt.OK_Button, nt.Cancel_Button)
                Press(nt.btnAddNew, missed)
                nt.TopicsListBox.SelectedIndex = nt.TopicsListBox.FindStringExact(category)
                Press(nt.btnOK, missed)
            End Sub)
            ed.pnlTopics.AddToList()
            ed.tsbReturn.PerformClick()
            ed.btnLib.PerformClick()
            WhenShown(Of NewLibrary)(Sub(nl)
                Answer(library)
                nl.btnNew.PerformClick()
                nl.lbLibraries.SelectedIndex = nl.lbLibraries.FindStringExact(library)
                nl.OK_Button.PerformClick()
            End Sub)
            ed.pnlLibraries.AddToList()
            ed.tsbReturn.PerformClick()
            ed.btnBible.PerformClick()
            WhenShown(Of AddBible)(Sub(ab)
                ab.tbverses.Text = "1-3"
                ab.btnOK.PerformClick()
            End Sub)
            ed.pnlBible.AddToList()
            ed.tsbReturn.PerformClick()
            ed.btnDetails.PerformClick()
            ed.pnlDetails.tbTempo.Text = "96"
            Press(ed.pnlDetails.btnTestTempo, missed)
            Assert.True(Application.OpenForms.OfType(Of Tempo).Single().Visible)
            ' The audio file just attached plays before the song is saved.
            WhenFileAsked(audio)
            Press(ed.pnlDetails.btnAddAudio, missed)
            ' Play opens MediaDialog, whose player label shows the file's name; it is read and the
            ' dialog is cancelled.
            WhenShown(Of MediaDialog)(Sub(md)
                played = Descendants(md).OfType(Of PMmediaplayer).Single().lblAudio.Text
                Press(md.Cancel_Button, missed)
            End Sub)
            Press(ed.pnlDetails.btnPlay, missed)
            ed.pnlDetails.tbMelody.Text = "12345"
            ed.pnlDetails.rtbNotes.Text = "Slowly"
            ed.tsbReturn.PerformClick()
        End Sub)
        Assert.Empty(missed)
        ' The player shows the file name only, while AudioPath keeps the full temp path.
        Assert.Equal(Path.GetFileName(audio), played)
        Dim s = Stored(id)
        Assert.Equal(surname, s.mySongAuthors(0).Surname)
        Assert.Equal(category, s.Topics(0).TopicDesc)
        Assert.Equal(library, s.mySongLibraries(0).BookName)
        Assert.Equal("1-3", s.mySongBiblerefs(0).Verses)
        Assert.Equal(96, s.Tempo)
        Assert.Equal(audio, s.AudioPath)
        Assert.Equal("12345", s.Melody)
        Assert.Contains("Slowly", ConvertRtfToText(s.Notes))
    End Sub

    <Fact>
    Public Sub LinkWithANewIconIsSaved()
        Dim icon = Unique("Icon")
        Dim png = Path.Combine(Path.GetTempPath(), icon & ".png")
        ' A blank 64 × 64 PNG gives the new icon's form a real image file to load.
        Using b As New Bitmap(64, 64)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        Dim id = NewSong(Unique("Link"), Sub(ed)
            ed.btnLinks.PerformClick()
            WhenShown(Of assignLinkIcons)(Sub(al)
                ' The new icon's form asks for its picture while it loads.
                WhenFileAsked(png, Sub() WhenShown(Of AddLinkIcon)(Sub(ai)
                    ai.tbName.Text = icon
                    ai.tbURL.Text = "https://example.org/song"
                    ai.tsbSave.PerformClick()
                End Sub))
                ' New runs the chain of handlers above and creates the icon.
                al.tsbNew.PerformClick()
                al.tsbAssign.PerformClick()
            End Sub)
            ed.pnlLinks.AddToList()
            ed.tsbReturn.PerformClick()
        End Sub)
        ' The saved link carries the name that was typed into the new icon's form.
        Assert.Equal(icon, Stored(id).SLinks(0).LinkName)
    End Sub

    <Fact>
    Public Sub DuplicateIsANewSongAndDeleteRemovesIt()
        Dim title = Unique("Dup")
        Dim id = NewSong(title)
        ' The song is picked first; its tags are then written straight into the tables.
        OnUI(Sub() Pick(title))
        ' The original's tags: 2 authors, 1 category, 2 Bible references, 2 libraries and 2 links.
        Dim tag = Unique("Tag")
        Dim icon As New MemoryStream
        Using b As New Bitmap(32, 32)
            b.Save(icon, Imaging.ImageFormat.Png)
        End Using
        ' Both authors share the tag as surname, so the AuthorLink select links both to the song.
        Sql("Insert into Author(Forename, Surname) values('A', @p0); Insert into Author(Forename, Surname) values('B', @p0); Insert into AuthorLink select AuthorID, @p1 from Author where Surname = @p0", tag, id)
        Sql("Insert into Topics(Topic) values(@p0); Insert into TopicLink select TopicID, @p1 from Topics where Topic = @p0", tag, id)
        Sql("Insert into BibleLink values(1, @p0, '1', '1-3', 1, 3); Insert into BibleLink values(2, @p0, '2', '4', 4, 4)", id)
        Sql("Insert into SongBook values(@p0, '1', @p1); Insert into SongBook values(@p0, '2', @p2)", id, tag & " 1", tag & " 2")
        Sql("Insert into LinkIcons(LinkIcon, iconGUID, defaultName, defaultURL, CanAssign) values(@p0, @p1, @p1, '', 1)", icon.ToArray(), tag)
        ' Two song links use the same icon, found by its iconGUID.
        Sql("Insert into SongLinks(SongID, IconID, LinkName, LinkURL, CanEdit) select @p0, iconID, 'One', 'https://example.org/1', 1 from LinkIcons where iconGUID = @p1; Insert into SongLinks(SongID, IconID, LinkName, LinkURL, CanEdit) select @p0, iconID, 'Two', 'https://example.org/2', 1 from LinkIcons where iconGUID = @p1", id, tag)
        ' The song list lets go of the song it holds and is opened again, so it loads these tags.
        OnUI(Sub()
            MibeVel.My.MyProject.Forms.AllSongs.Close()
            curSongs.Remove(id.ToString)
        End Sub)
        Dim copy = Unique("Copy")
        Dim copyId As Integer
        OnUI(Sub()
            Dim all = Pick(title)
            ' Duplicate opens the editor on a copy; it gets a second title and is saved, which
            ' gives the copy its own ID.
            WhenShown(Of SongEditor)(Sub(ed)
                Dim sng = ed.maintSong
                AddTitle(ed, copy)
                ed.tsbSave.PerformClick()
                copyId = sng.SongID
            End Sub)
            all.btnDuplicate.PerformClick()
        End Sub)
        Assert.NotEqual(id, copyId)
        Dim c = Stored(copyId)
        Assert.Contains("Amazing grace", ConvertRtfToText(c.SongFile))
        Assert.Equal({2, 1, 2, 2, 2}, {c.mySongAuthors.Count, c.Topics.Count, c.mySongBiblerefs.Count, c.mySongLibraries.Count, c.SLinks.Count})
        OnUI(Sub()
            Dim all = Pick(copy)
            ' Delete asks twice; the second handler is set up inside the first, so it catches the
            ' box that follows the first OK.
            WhenShown(Of frmMessageBox)(Sub(m)
                WhenShown(Of frmMessageBox)(Sub(m2) m2.OK_Button.PerformClick())
                m.OK_Button.PerformClick()
            End Sub)
            all.btnDeleteSong.PerformClick()
            Assert.Equal(-1, all.lbTitles.FindStringExact(copy))
        End Sub)
        ' A deleted song reloads with no titles, while the original keeps its one title.
        Assert.Equal(0, Stored(copyId).Titles.Count)
        Assert.Equal(1, Stored(id).Titles.Count)
    End Sub

    <Fact>
    Public Sub ChordSheetPreviewsFullScreenAndPrintsToAFile()
        Dim title = Unique("Print")
        NewSong(title, Sub(ed)
            ed.btnChords.PerformClick()
            ed.pnlChords.tsbPreview.PerformClick()
            Dim fs = MibeVel.My.MyProject.Forms.EditorFullScreen
            Assert.True(fs.Visible)
            fs.Close()
            ed.tsbReturn.PerformClick()
        End Sub)
        Dim file = Path.Combine(Path.GetTempPath(), Unique("chords") & ".png")
        OnUI(Sub()
            Dim all = Pick(title)
            WhenShown(Of PrintSizeDialog)(Sub(p)
                ' 14 pt is the size that the ink check at the end measures.
                p.nudSize.Value = 14
                p.btnOK.PerformClick()
            End Sub)
            ' Mono's preview says "No printers are installed." in a box of its own, at times while
            ' the preview opens; the user closes both, for as long as either shows.
            Dim noPrinter As New Timer With {.Interval = 100}
            ' Only forms that Ready accepts are closed, and the list is copied first because
            ' closing changes OpenForms while it is being walked.
            AddHandler noPrinter.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(f) Ready(f) AndAlso (f.GetType().Name = "MessageBoxForm" OrElse TypeOf f Is PrintPreviewDialog)).ToList().ForEach(Sub(f) f.Close())
            noPrinter.Start()
            all.btnPrint.PerformClick()
            ' The timer is disposed as soon as the print click returns, so it closes no later
            ' forms.
            noPrinter.Dispose()
            ' Mono prints and previews only to an installed printer: the document's first page is
            ' drawn here on an A4 page image instead, and saved.
            Using page As New Bitmap(827, 1169), g = Graphics.FromImage(page)
                g.Clear(Color.White)
                Dim e As New Drawing.Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 627, 969), New Rectangle(0, 0, 827, 1169), Nothing)
                For Each raise In {"OnBeginPrint", "OnPrintPage"}
                    ' OnBeginPrint and OnPrintPage are protected, so they are reached through
                    ' reflection; they run in that order so the document is set up before page 1
                    ' is drawn, and OnPrintPage alone gets the page arguments.
                    GetType(Drawing.Printing.PrintDocument).GetMethod(raise, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(all.PrintDocument1, {If(raise = "OnPrintPage", e, New Drawing.Printing.PrintEventArgs())})
                Next
                page.Save(file, Imaging.ImageFormat.Png)
            End Using
        End Sub)
        ' The sheet's first line, "C       G", is printed at the 14 pt chosen: its letters stand about
        ' 13 px high on this 96 dpi page (at the 36 pt the sheet was written at, 34 px).
        Using bmp As New Bitmap(file)
            ' Rows 100 to 399 count as inked if any pixel from x 100 to 726 is darker than 0.9
            ' brightness.
            Dim inked = Enumerable.Range(100, 300).Where(Function(y) Enumerable.Range(100, 627).Any(Function(x) bmp.GetPixel(x, y).GetBrightness() < 0.9)).ToList()
            ' Counts the run of consecutive inked rows from the first one (y = first + i), which
            ' is the height of the first text line; 8 to 20 allows the 14 pt size and rules out
            ' the 36 pt one.
            Assert.InRange(inked.TakeWhile(Function(y, i) y = inked(0) + i).Count(), 8, 20)
        End Using
    End Sub

    ' ---- the user's steps in AllSongs and the editor ----

    Private Shared Function Unique(what As String) As String
        ' Twelve hex digits from a GUID's 32-digit "N" form keep names apart between tests and
        ' runs sharing the database.
        Return what & " " & Guid.NewGuid.ToString("N").Substring(0, 12)
    End Function

    ' AllSongs -> Add song: a title and a chord sheet, then work on the open editor, then Save.
    Private Function NewSong(title As String, Optional work As Action(Of SongEditor) = Nothing) As Integer
        Dim id As Integer
        OnUI(Sub()
            WhenShown(Of SongEditor)(Sub(ed)
                AddTitle(ed, title)
                ed.btnChords.PerformClick()
                ed.pnlChords.rtbSong.Text = Sheet
                ed.tsbReturn.PerformClick()
                If work IsNot Nothing Then work(ed)
                ' The song object is read before Save and its ID after, so the ID is the one the
                ' save gave it.
                Dim sng = ed.maintSong
                ed.tsbSave.PerformClick()
                id = sng.SongID
            End Sub)
            ' This click opens the editor that the handler above works on.
            Songs().btnAddsong.PerformClick()
        End Sub)
        ' A saved new song gets a positive ID; 0 means the save was refused, as in the no-title
        ' test.
        Assert.True(id > 0)
        Return id
    End Function

    ' AllSongs: the song picked, Edit, work on the open editor, then Save.
    Private Sub EditSong(title As String, work As Action(Of SongEditor))
        OnUI(Sub()
            Dim all = Pick(title)
            WhenShown(Of SongEditor)(Sub(ed)
                ' Maximised, as the song list opens it (Xvfb has no window manager to do that).
                ed.Bounds = Screen.PrimaryScreen.Bounds
                work(ed)
                ed.tsbSave.PerformClick()
                ' Save must close the editor; if it is still visible, the save was refused.
                Assert.False(ed.Visible)
            End Sub)
            all.btnEdit.PerformClick()
        End Sub)
    End Sub

    ' The Titles section's Add button (shown first on a duplicate), answered with the title.
    Private Sub AddTitle(ed As SongEditor, title As String)
        If ed.pnlSelectEdit.Visible Then ed.btnTitles.PerformClick()
        Answer(title)
        ' AddToList opens the input box that Answer, queued just above, fills in.
        ed.pnlTitles.AddToList()
        ed.tsbReturn.PerformClick()
    End Sub

    ' The next input box answered with text.
    Private Sub Answer(text As String)
        WhenShown(Of frmInputBox)(Sub(f)
            f.inptxtbox.Text = text
            f.cmdOKBtn.PerformClick()
        End Sub)
    End Sub

    ' AllSongs shown; on an empty library its Load says so, and the user answers OK.
    Private Function Songs() As AllSongs
        Dim all = MibeVel.My.MyProject.Forms.AllSongs
        ' A message box shown during Load would hold up Show; the timer ticks while it is open and
        ' clicks OK on the first box that Ready accepts.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
            Dim m = Application.OpenForms.OfType(Of frmMessageBox).FirstOrDefault(Function(f) Ready(f))
            If m IsNot Nothing Then m.OK_Button.PerformClick()
        End Sub
        tmr.Start()
        all.Show()
        ' Disposed once Show returns, so later message boxes are left for the tests' own handlers.
        tmr.Dispose()
        Return all
    End Function

    ' The title clicked in AllSongs' list, waiting for the song to load.
    Private Function Pick(title As String) As AllSongs
        Dim all = Songs()
        ' FindStringExact gives -1 for a missing title, which clears the selection, and the wait
        ' then runs out after 20 seconds.
        all.lbTitles.SelectedIndex = all.lbTitles.FindStringExact(title)
        Dim until = Date.Now.AddSeconds(20)
        ' Waits until the label shows the title or 20 seconds pass, pumping messages so the load
        ' can finish.
        While all.lblTitle.Text <> title And Date.Now < until
            Application.DoEvents()
        End While
        Return all
    End Function

    ' The song as the program loads it from the database.
    Private Function Stored(id As Integer) As Song
        Dim s As New Song
        ' setThisSong fills s from the database by ID; a deleted song comes back with no titles,
        ' as the duplicate test checks.
        OnUI(Sub() VistaDBConn.setThisSong(s, id))
        Return s
    End Function
End Class
