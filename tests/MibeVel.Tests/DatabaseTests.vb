' Exercises the song library's data layer through the program's own classes and forms. Songs are
' written with the stored procedures and parameter values the editor uses. They are then read back
' through Song's loaders, updated, searched for, opened and deleted through the AllSongs form, and
' saved into and reopened from playlists. The schema tests each work on a private copy of the seed
' database file. A random suffix on every title, category and library name keeps one test's rows
' apart from rows other tests leave in a shared library.
Imports System.IO
Imports System.Windows.Forms
Imports MibeVel
Imports VistaDB
Imports VistaDB.Provider
Imports Xunit

''' <summary>
''' The library's data layer on the database stand-in, through the program's own classes: a song
''' written as the song editor writes it and read back by Song's loaders, a playlist saved and
''' reopened, the schema check on a copy of the seed, and a library name refused.
''' </summary>
Public Class DatabaseTests

    <Fact>
    Public Sub SongAddedAsTheEditorAddsItIsReadBackUpdatedFoundAndDeleted()
        Started()
        ' Ten hex digits from a new GUID make the titles and category unique, so the search count
        ' below matches only this test's rows.
        Dim word As String = "Zq" & Guid.NewGuid().ToString("N").Substring(0, 10)
        OnUI(Sub()
                 Dim id As Integer = AddSong(word & " Amazing grace", word & " Second name", "Newton", "John", word & "Grace")
                 ' Song's own loaders, as AllSongs opens a song
                 Dim s As New Song
                 setThisSong(s, id)
                 Assert.Equal(word & " Amazing grace", s.defTitle)
                 ' AddSong joins forename and surname in that order to form the author string,
                 ' which Song then returns unchanged.
                 Assert.Equal("John Newton", s.Author)
                 Assert.Equal("C", s.SongKey.CurrentKey)
                 Assert.False(s.SongKey.Minor)
                 Assert.Equal(120, s.Tempo)
                 ' Two titles are expected because AddSong stores both the default title and the
                 ' second name when neither is Nothing.
                 Assert.Equal(2, s.Titles.Count)
                 Assert.Contains(word & " Second name", s.Titles.Cast(Of String)())
                 Assert.Equal("Newton", s.mySongAuthors(0).Surname)
                 Assert.Equal(word & "Grace", s.Topics(0).TopicDesc)
                 ' The Bible link exists only because a category was given; AddSong writes the
                 ' BibleLink row inside that branch.
                 Assert.Equal("John 3:16", s.mySongBiblerefs(0).BibleString)

                 ' the update procedure: @songnumber and the two flags left unset take their defaults
                 Using con As New VistaDBConnection(dbConnections.curConString)
                     con.Open()
                     Dim cmd As VistaDBCommand = con.CreateCommand()
                     cmd.CommandText = "UpdateSong"
                     cmd.CommandType = CommandType.StoredProcedure
                     cmd.Parameters.Add("@SongID", VistaDBType.Int).Value = id
                     ' addAllparams must run before SongValues, which sets each parameter's value
                     ' by looking up its name.
                     dbConnections.addAllparams(cmd)
                     SongValues(cmd, word & " Amazing grace", "John Newton", word & "Grace")
                     ' Notes and Minor are set after SongValues, which leaves Notes empty and
                     ' Minor unset, so these values are the ones sent.
                     cmd.Parameters("@Notes").Value = "capo on 2"
                     cmd.Parameters("@Minor").Value = True
                     ' Exactly one changed row shows the ID matched the song just added.
                     Assert.Equal(1, cmd.ExecuteNonQuery())
                 End Using
                 s = New Song
                 setThisSong(s, id)
                 Assert.Equal("capo on 2", s.Notes)
                 Assert.True(s.SongKey.Minor)
                 Assert.Equal("", s.ArchiveNumber)

                 ' AllSongs lists it, finds it by its category and opens it
                 Dim frm As AllSongs = MibeVel.My.MyProject.Forms.AllSongs
                 frm.Show()
                 Assert.Contains(id, frm.DSTitles.Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("SongID"))))
                 frm.btnSearch.PerformClick()
                 ' The typed text ends in lowercase grace while the category was stored ending in
                 ' Grace, so the search must ignore case to find the song.
                 frm.tbSearch.Text = word & "grace"
                 ' one row per title
                 Dim found As List(Of String) = frm.lbSearch.Items.Cast(Of DataRowView)().Select(Function(r) CStr(r("Title"))).ToList()
                 Assert.Equal(2, found.Count)
                 ' Selecting the default title's row starts loading that song; Pump waits for the
                 ' title label, which is set when that load completes.
                 frm.lbSearch.SelectedIndex = found.IndexOf(word & " Amazing grace")
                 Pump(Function() frm.lblTitle.Text = word & " Amazing grace")
                 Assert.Equal(id, frm.curSong.SongID)

                 ' deleted as AllSongs deletes it: confirm, then the report
                 WhenShown(Of frmMessageBox)(Sub(m)
                                                 WhenShown(Of frmMessageBox)(Sub(m2) m2.OK_Button.PerformClick())
                                                 m.OK_Button.PerformClick()
                                             End Sub)
                 frm.btnDeleteSong.PerformClick()
                 ' The search list empties once the deleted song is gone.
                 Assert.Equal(0, frm.lbSearch.Items.Count)
                 frm.Close()
                 ' A Song holding only the ID still reads its titles, authors, categories and
                 ' Bible links, so four zero counts show the link rows went with the song.
                 s = New Song With {.SongID = id}
                 Assert.Equal(0, s.Titles.Count)
                 Assert.Equal(0, s.mySongAuthors.Count)
                 Assert.Equal(0, s.Topics.Count)
                 Assert.Equal(0, s.mySongBiblerefs.Count)
                 s = New Song
                 setThisSong(s, id)
                 ' An empty GUID after loading is expected once no song row remains for the ID.
                 Assert.Equal("", s.songGUID)
             End Sub)
    End Sub

    <Fact>
    Public Sub PlaylistSavedFromAllSongsIsReadBackInOrder()
        Started()
        Dim word As String = "Pl" & Guid.NewGuid().ToString("N").Substring(0, 10)
        OnUI(Sub()
                 ' Passing Nothing as the second title makes AddSong skip it, and an empty topic
                 ' skips both the category and the Bible link.
                 Dim first As Integer = AddSong(word & " first", Nothing, "Bach", "", "")
                 Dim second As Integer = AddSong(word & " second", Nothing, "Bach", "", "")
                 Dim frm As AllSongs = MibeVel.My.MyProject.Forms.AllSongs
                 frm.Show()
                 ' A new Playlist replaces whatever the shared curPlaylist held before this test.
                 curPlaylist = New Playlist
                 ' Songs are added second first, so the order read back cannot be mistaken for ID
                 ' order.
                 For Each id As Integer In {second, first}
                     Dim s As New Song
                     setThisSong(s, id)
                     s.CurrentTitle = s.defTitle
                     s.Notes = "note " & s.defTitle
                     frm.AddsongToPlaylist(s)
                 Next
                 ' Save asks for a name, then reports the save
                 WhenShown(Of frmInputBox)(Sub(f)
                                               WhenShown(Of frmMessageBox)(Sub(m) m.OK_Button.PerformClick())
                                               f.inptxtbox.Text = word
                                               f.cmdOKBtn.PerformClick()
                                           End Sub)
                 frm.btnSavePL.PerformClick()
                 ' A positive PLID shows the save wrote the playlist and stored its new ID on
                 ' curPlaylist.
                 Dim plid As Integer = curPlaylist.PLID
                 Assert.True(plid > 0)
                 Assert.Equal(word, curPlaylist.PlaylistName)

                 ' opened again from the database (the open asks to clear the current list)
                 curPlaylist = New Playlist With {.PLID = plid, .PlaylistName = word}
                 WhenShown(Of frmMessageBox)(Sub(m) m.OK_Button.PerformClick())
                 frm.openPL()
                 Assert.Equal({word & " second", word & " first"}, frm.lbPlaylist.Items.Cast(Of String)().ToArray())
                 ' Index 1 holds the song added second, which is the first song, and its playlist
                 ' notes survived the round trip.
                 Assert.Equal(first, curPlaylist.SongList(1).Details.SongID)
                 Assert.Equal("note " & word & " first", curPlaylist.SongList(1).PLNotes)
                 frm.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub SongBoxPCListReadsModifiedAsADate()
        Started()
        OnUI(Sub()
                 ' Only the ID matters here; the grid row is found by it.
                 Dim id As Integer = AddSong("Md" & Guid.NewGuid().ToString("N").Substring(0, 10), Nothing, "Bach", "", "")
                 ' the PC list as the song box window fills it, Modified showing when the song last changed
                 Using box As New PMBoxIntegrationAF
                     box.fillLocal()
                     ' First throws when no row carries the new ID, so a song missing from the
                     ' grid fails the test.
                     Dim row = box.dgvLocal.Rows.Cast(Of DataGridViewRow)().First(Function(r) CInt(r.Cells("SongID").Value) = id)
                     ' IsType needs exactly Date, so a string holding the date would fail.
                     Assert.IsType(Of Date)(row.Cells("MaintDate").Value)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub SchemaCheckOnAFreshSeedFindsOrCreatesTheUserAndDefaultPart()
        OnUI(Sub()
                 ' Each schema test works on its own copy of the seed, so dropping tables or
                 ' renaming columns never reaches the shared library.
                 Dim db As dbConClass = SeedCopy()
                 Dim userGuid As String = Guid.NewGuid().ToString()
                 ' A new GUID makes the user unknown to the file, so CreateColumns has to add it.
                 Assert.True(db.CreateColumns(userGuid))
                 Assert.True(db.userTableExists And db.PartsTableExists And db.UserSongPartsExists)
                 Assert.True(db.userID > 0)
                 ' A new user starts on part 0, which the parts collection keys as the string 0
                 ' and names Default.
                 Assert.Equal(0, db.userPartID)
                 Assert.Equal("Default", CType(db.PartsCol("0"), PMPart).PMPartName)
                 ' the same user is found again, not added twice
                 Dim firstID As Integer = db.userID
                 ' A second dbConClass on the same file checks that the user is found from stored
                 ' rows, not from state held in the first object.
                 Dim again As New dbConClass With {.curDBase = db.curDBase}
                 again.CreateColumns(userGuid)
                 Assert.Equal(firstID, again.userID)
                 ' a part chosen for the user is kept
                 Dim part As Integer = db.getPartIDfromName("Alto")
                 Assert.True(part > 0)
                 ' The part name lookup ignores case, so Alto and alto give the same ID.
                 Assert.Equal(part, db.getPartIDfromName("alto"))
                 db.saveUserPart(part, firstID)
                 ' Running the check again reloads the user's part, so the saved choice must
                 ' persist in the file.
                 again.CreateColumns(userGuid)
                 Assert.Equal(part, again.userPartID)
             End Sub)
    End Sub

    <Fact>
    Public Sub SchemaCheckUpgradesAnOlderDatabase()
        OnUI(Sub()
                 Dim db As dbConClass = SeedCopy()
                 ' an older library: no parts tables, no song number or print flags
                 Using con As New VistaDBConnection(db.curConString)
                     con.Open()
                     ' The columns are renamed rather than dropped, so the check no longer finds
                     ' them by their expected names.
                     Dim cmd As New VistaDBCommand("DROP TABLE UserTable; DROP TABLE PartsTable; DROP TABLE UserSongParts; " &
                         "ALTER TABLE Songs RENAME COLUMN songnumber TO oldnumber; ALTER TABLE Songs RENAME COLUMN disableprint TO oldprint; ALTER TABLE Songs RENAME COLUMN disableupload TO oldupload", con)
                     cmd.ExecuteNonQuery()
                 End Using
                 ' Checking an older library also creates a backups folder under the data path.
                 Assert.True(db.CreateColumns(Guid.NewGuid().ToString()))
                 Assert.True(Directory.Exists(Path.Combine(db.curDataPath, "backups")))
                 ' the parts tables made anew: the first user is 1, the Default part 0
                 Assert.Equal(1, db.userID)
                 Assert.Equal(1, db.getPartIDfromName("Alto"))
                 Assert.Equal(0, db.getPartIDfromName("Default"))
                 Using con As New VistaDBConnection(db.curConString)
                     con.Open()
                     Dim cmd As New VistaDBCommand("SELECT count(name) from [database schema] where typeid = 3 and name = 'disableupload'", con)
                     Assert.Equal(2, CInt(cmd.ExecuteScalar()))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub ExistingLibraryNameIsRefusedWhateverItsCase()
        Started()
        OnUI(Sub()
                 Dim name As String = "Hymns " & Guid.NewGuid().ToString("N").Substring(0, 8)
                 ' An empty string means the name is free; the GUID fragment keeps it clear of
                 ' names from earlier runs.
                 Assert.Equal("", LibraryExists(name))
                 createLib(name)
                 ' The upper-cased name is still refused, so the existence check compares names
                 ' without regard to case.
                 Assert.Equal("Library already exists!", LibraryExists(name.ToUpper()))
             End Sub)
    End Sub

    ''' <summary>
    ''' Writes a new song as SongEditor.SaveSong does when only the titles, authors, categories and
    ''' Bible sections were filled: AddSong with the editor's values, then each section's save, in
    ''' one transaction.
    ''' </summary>
    Private Function AddSong(title As String, title2 As String, surname As String, forename As String, topic As String) As Integer
        Dim id As Integer
        Using con As New VistaDBConnection(dbConnections.curConString)
            con.Open()
            Dim cmd As VistaDBCommand = con.CreateCommand()
            ' The song and all its link rows share one transaction, and nothing is committed
            ' unless every step before Commit is reached.
            Dim tr As VistaDBTransaction = con.BeginTransaction()
            cmd.CommandText = "AddSong"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Transaction = tr
            ' addAllparams must come first, since SongValues and the @songGUID line set values on
            ' parameters by name.
            dbConnections.addAllparams(cmd)
            cmd.Parameters.Add("@CreateDate", VistaDBType.DateTime).Value = Date.Now.Date
            cmd.Parameters.Add("@Identity", VistaDBType.Int).Direction = ParameterDirection.Output
            SongValues(cmd, title, Trim(forename & " " & surname), topic)
            cmd.Parameters("@songGUID").Value = Guid.NewGuid.ToString
            Assert.Equal(1, cmd.ExecuteNonQuery())
            ' The new ID is read here, before Clear discards the @Identity parameter that carries
            ' it.
            id = cmd.Parameters("@Identity").Value
            ' EditTitles
            cmd.Parameters.Clear()
            ' The command is reused for each linked procedure; the Clear above drops the song's
            ' parameters first.
            cmd.CommandText = "AddSongTitle"
            cmd.Parameters.Add("@SongID", VistaDBType.BigInt).Value = id
            cmd.Parameters.Add("@Title", VistaDBType.NVarChar)
            For Each t As String In {title, title2}
                ' A Nothing title is skipped, so a song can have one title or two.
                If t Is Nothing Then Continue For
                cmd.Parameters("@Title").Value = t
                cmd.ExecuteNonQuery()
            Next
            ' the author as ManageAuthors adds it, linked as EditAuthors links it
            cmd.Parameters.Clear()
            cmd.CommandText = "AddAuthor"
            cmd.Parameters.Add("@Surname", VistaDBType.NVarChar).Value = surname
            cmd.Parameters.Add("@Forename", VistaDBType.NVarChar).Value = forename
            cmd.Parameters.Add("@Identity", SqlDbType.Int).Direction = ParameterDirection.Output
            cmd.ExecuteNonQuery()
            ' The output parameter gives the new author's ID, which links the author to the song
            ' next.
            Dim authorID As Integer = CInt(cmd.Parameters("@Identity").Value)
            cmd.Parameters.Clear()
            cmd.CommandText = "AddSongAuthor"
            cmd.Parameters.Add("@AuthorID", VistaDBType.Int).Value = authorID
            cmd.Parameters.Add("@SongID", VistaDBType.Int).Value = id
            cmd.ExecuteNonQuery()
            ' Only when a category is given are the topic, its link and the Bible link written; an
            ' empty topic gets none of them.
            If topic <> "" Then
                ' the category, found or added, linked as EditCategories links it
                cmd.Parameters.Clear()
                cmd.CommandText = "AddTopic"
                cmd.Parameters.Add("@Topic", VistaDBType.NVarChar).Value = topic
                cmd.Parameters.Add("@Identity", VistaDBType.Int).Direction = ParameterDirection.Output
                cmd.ExecuteNonQuery()
                Dim topicID As Integer = CInt(cmd.Parameters("@Identity").Value)
                cmd.Parameters.Clear()
                cmd.CommandText = "AddSongTopic"
                cmd.Parameters.Add("@SongID", VistaDBType.Int).Value = id
                cmd.Parameters.Add("@TopicID", VistaDBType.Int).Value = topicID
                cmd.ExecuteNonQuery()
                ' EditBibleRefs: John (book 43) 3:16
                cmd.Parameters.Clear()
                ' The command switches to plain text for a direct insert, so any procedure call
                ' added after it must set CommandType back.
                cmd.CommandType = CommandType.Text
                cmd.CommandText = "Insert into BibleLink(BookID, SongID, Chapter, Verses) values(@BookID, @SongID, @Chapter, @Verses)"
                cmd.Parameters.AddWithValue("@BookID", 43)
                cmd.Parameters.AddWithValue("@SongID", id)
                cmd.Parameters.AddWithValue("@Chapter", 3)
                cmd.Parameters.AddWithValue("@Verses", "16")
                cmd.ExecuteNonQuery()
            End If
            ' Commit comes last, so the returned ID refers to a song whose titles and links were
            ' all written.
            tr.Commit()
        End Using
        Return id
    End Function

    ''' <summary>
    ''' The values SongEditor.setparams gives a new song in the key of C with no chord, music or
    ''' lyrics section open; @Minor, @UseImage and the last three stay unset, as there.
    ''' </summary>
    Private Sub SongValues(cmd As VistaDBCommand, title As String, author As String, topics As String)
        With cmd.Parameters
            .Item("@FSize").Value = 12
            .Item("@SongFile").Value = ""
            .Item("@SongKey").Value = "C"
            .Item("@keyFlat").Value = False
            .Item("@CapoKey").Value = "C"
            ' The chord sheet is the text conversion of empty RTF, as for a song with no chord
            ' section.
            .Item("@ChordSheet").Value = ConvertRtfToText("")
            .Item("@ppsChords").Value = 1
            .Item("@DisplayCapo").Value = False
            .Item("@DefaultDisplay").Value = 0
            .Item("@ppsMusic").Value = 1
            .Item("@musicKey").Value = "C"
            .Item("@LyricsFile").Value = ""
            .Item("@LyricsText").Value = ""
            .Item("@DefaultTitle").Value = title
            .Item("@FirstLine").Value = ""
            .Item("@CopyrightInfo").Value = ""
            .Item("@CCLINumber").Value = ""
            .Item("@Author").Value = author
            .Item("@TopicList").Value = topics
            ' The Bible reference text is fixed, so every song written here carries the same
            ' reference string.
            .Item("@Bibleref").Value = "John 3:16"
            .Item("@Tempo").Value = 120
            .Item("@Measure").Value = 4
            .Item("@Melody").Value = ""
            .Item("@Notes").Value = ""
            .Item("@AudioPath").Value = ""
            .Item("@ppsBoth").Value = 1
            .Item("@ImgToPage").Value = ArchivePaging.archImgTopage(1, 1, 1, 0)
            .Item("@SongType").Value = 0
            ' MaintDate takes the current time, which the song box test later expects to read back
            ' as a Date.
            .Item("@MaintDate").Value = Date.Now
            .Item("@publisherID").Value = 0
            .Item("@PMboxID").Value = 0
            .Item("@SBSong").Value = 0
            .Item("@Language").Value = 0
            .Item("@DisplayHorizontal").Value = 1
        End With
    End Sub

    ''' <summary>A copy of the seed beside the program in a folder of its own.</summary>
    Private Function SeedCopy() As dbConClass
        ' A GUID-named temp folder keeps each copy separate, so tests that alter the schema never
        ' share a file.
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ' The seed is expected in the test output folder; File.Copy throws if it is not there.
        File.Copy(AppDomain.CurrentDomain.BaseDirectory & "PM5jubaldb.vdb5", Path.Combine(dir, "PM5jubaldb.vdb5"))
        ' Setting curDBase to the copy points the object at it; the tests use its connection
        ' string and data path from then on.
        Return New dbConClass With {.curDBase = Path.Combine(dir, "PM5jubaldb.vdb5")}
    End Function

    ''' <summary>Lets the form's queued work (a background load's completion) run.</summary>
    Private Sub Pump(done As Func(Of Boolean))
        ' A 20-second limit stops a load that never finishes from hanging the test run.
        Dim until As Date = Date.Now.AddSeconds(20)
        While Not done() AndAlso Date.Now < until
            ' DoEvents processes queued messages on this thread, which the load's completion needs
            ' because the caller is blocking the thread in this loop.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        ' Checking once more after the loop fails the test on a timeout instead of returning
        ' silently.
        Assert.True(done())
    End Sub
End Class
