' Runs the Management screens against the real database and data folder by clicking their buttons.
' Answers starts a 100 ms forms timer that, on each tick, finds open dialogs and answers them from
' a queue of strings while recording message texts and import logs, so a click that opens a modal
' dialog gets answered while the click waits. MakeSong writes a song straight into the tables,
' with its picture and annotation files, and Describe reads all of it back into one string so
' states before and after export, import or restore can be compared. Tests call Started and then
' do their work inside OnUI.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports MibeVel
Imports VistaDB.Provider
Imports Xunit

''' <summary>
''' The Management screens: libraries, categories, authors, export and import, backup and
''' restore, the database and its folder.
''' </summary>
Public Class ManagementTests

    ''' <summary>
    ''' Answers the dialogs the code shows, in turn: message boxes (OK unless "Cancel" is next),
    ''' input boxes (the next text, Nothing cancels), folder and file dialogs (the next path), the
    ''' import log once its worker is done (kept in Logs).
    ''' </summary>
    Private Class Answers
        Implements IDisposable
        ''' <summary>
        ''' Answers taken in order by input boxes and file or folder dialogs; a leading "Cancel" is
        ''' taken by the next message box instead.
        ''' </summary>
        Public ReadOnly Queue As New Queue(Of String)
        ''' <summary>
        ''' The text of every message box answered, in order.
        ''' </summary>
        Public ReadOnly Messages As New List(Of String)
        ''' <summary>
        ''' The import log text, added once for each finished import.
        ''' </summary>
        Public ReadOnly Logs As New List(Of String)
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread, also while a modal dialog runs its own
        ''' message loop, which is how dialogs get answered.
        ''' </summary>
        Private ReadOnly tmr As New Timer With {.Interval = 100}
        Public Sub New(ParamArray answers() As String)
            For Each a In answers : Queue.Enqueue(a) : Next
            AddHandler tmr.Tick, AddressOf Tick
            tmr.Start()
        End Sub
        Private Function NextAnswer() As String
            ' An empty queue gives Nothing, which an input box takes as Cancel.
            Return If(Queue.Count > 0, Queue.Dequeue(), Nothing)
        End Function
        Private Sub Tick(sender As Object, e As EventArgs)
            ' A snapshot, since the clicks below close forms and change OpenForms.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not Ready(f) Then Continue For
                If TypeOf f Is frmMessageBox Then
                    Dim m = CType(f, frmMessageBox)
                    Messages.Add(m.tbMessage.Text)
                    ' "Cancel" is used only when it is at the front; otherwise the box gets OK and
                    ' the queue is left as it is. With ("Cancel", "x") queued, this box is
                    ' cancelled and "x" answers the next dialog.
                    If Queue.Count > 0 AndAlso Queue.Peek() = "Cancel" Then Queue.Dequeue() : m.Cancel_Button.PerformClick() Else m.OK_Button.PerformClick()
                ElseIf TypeOf f Is ProcessImport Then
                    ' The import's worker has finished when its Close button shows.
                    Dim imp = CType(f, ProcessImport)
                    ' Until Close shows, the form is left for a later tick.
                    If imp.btnClose.Visible Then Logs.Add(imp.rtbPM4.Text) : imp.btnClose.PerformClick()
                ElseIf TypeOf f Is frmInputBox Then
                    Dim box = CType(f, frmInputBox), a = NextAnswer()
                    ' Setting DialogResult closes the modal box as cancelled.
                    If a Is Nothing Then box.DialogResult = DialogResult.Cancel : Continue For
                    box.inptxtbox.Text = a
                    box.cmdOKBtn.PerformClick()
                ElseIf f.GetType().Name = "DialogForm" Then
                    ' A folder dialog shows a tree and a file dialog an editable combo box; the
                    ' path goes to whichever is there.
                    Dim a = NextAnswer(), all = AllControls(f)
                    Dim tree = all.OfType(Of TreeView).FirstOrDefault()
                    If tree IsNot Nothing Then
                        ' The path split at "/" with the empty part before the leading slash
                        ' dropped, e.g. "/home/u/tX" gives home, u, tX.
                        tree.SelectedNode = FindFolder(tree.Nodes, a.Split("/"c).Skip(1).ToArray())
                    Else
                        all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = a
                    End If
                    ' The button is found by its text without the & mnemonic, "OK" or "Open".
                    all.OfType(Of Button).First(Function(b) {"OK", "Open"}.Contains(b.Text.Replace("&", ""))).PerformClick()
                End If
            Next
        End Sub
        ''' <summary>Opens the folder tree as a user would, down to the folder of the path.</summary>
        Private Function FindFolder(nodes As TreeNodeCollection, parts() As String) As TreeNode
            ' The home folder's depth sets where the search starts: "/home/u" splits into three
            ' parts, so skip is 2, and for home, u, tX the first node looked for is "tX".
            Dim home = Environment.GetFolderPath(Environment.SpecialFolder.Personal).TrimEnd("/"c)
            Dim skip = home.Split("/"c).Length - 1
            Dim level As New List(Of TreeNode)(nodes.Cast(Of TreeNode))
            ' The home folder sits at most two levels under the tree's root.
            For depth = 0 To 2
                ' Looks on this level for the first folder below home; once found, the rest of the
                ' path is opened one child at a time.
                Dim found = level.FirstOrDefault(Function(n) n.Text = parts(skip))
                If found IsNot Nothing Then
                    For Each part In parts.Skip(skip + 1)
                        found.Expand()
                        found = found.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = part)
                    Next
                    Return found
                End If
                Dim nextLevel As New List(Of TreeNode)
                For Each n In level
                    ' Nodes are expanded so their children get loaded, and the next level is built
                    ' from them.
                    n.Expand()
                    nextLevel.AddRange(n.Nodes.Cast(Of TreeNode))
                Next
                level = nextLevel
            Next
            ' Nothing if no match within three levels.
            Return Nothing
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
            tmr.Dispose()
        End Sub
    End Class

    Private Shared Function AllControls(c As Control) As List(Of Control)
        Dim list As New List(Of Control)
        ' Depth first: each child, then everything under it.
        For Each child As Control In c.Controls
            list.Add(child)
            list.AddRange(AllControls(child))
        Next
        Return list
    End Function

    ''' <summary>Lets the UI thread run until the condition holds (timers, workers, dialogs).</summary>
    Private Shared Sub WaitFor(cond As Func(Of Boolean))
        ' Up to 60 seconds, for timers, workers and dialogs that take a while.
        Dim until = Now.AddSeconds(60)
        Do Until cond() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(cond(), "timed out")
    End Sub

    ''' <summary>
    ''' Twelve hex digits of a new GUID, for names that match nothing else.
    ''' </summary>
    Private Shared Function U() As String
        Return Guid.NewGuid.ToString("N").Substring(0, 12)
    End Function

    Private Shared ReadOnly Property Mgmt As Management
        Get
            Return MibeVel.My.MyProject.Forms.Management
        End Get
    End Property

    Private Shared Function Unix(path As String) As String
        Return path.Replace("\", "/")
    End Function

    Private Shared Function NewFolder() As String
        ' A new folder under Personal, named "t" plus U().
        Return Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "t" & U())).FullName
    End Function

    ''' <summary>
    ''' A song as the editor leaves it: two titles, chords, one sheet-music page with its
    ''' annotation and a chord-sheet annotation, the files in the picture folder.
    ''' </summary>
    Private Shared Function MakeSong(title As String) As Integer
        ' Spaces in the title become underscores to make the file key used for the picture and
        ' both annotations.
        Dim annots = Unix(picFolder & "\Annotations"), key = title.Replace(" ", "_")
        Directory.CreateDirectory(annots)
        Using bmp As New Bitmap(8, 8)
            ' One red pixel makes the picture's bytes specific, and Describe compares them through
            ' Base64.
            bmp.SetPixel(2, 3, Color.Red)
            bmp.Save(Unix(picFolder & "\" & key & ".png"), Imaging.ImageFormat.Png)
        End Using
        File.WriteAllText(annots & "/music_" & key & ".xmp", "page annotation " & title)
        File.WriteAllText(annots & "/chord_" & key & ".xmp", "chord annotation " & title)
        ' @p3 is used for both CreateDate and MaintDate, the song uses images with ImgToPage 101,
        ' and SELECT @@IDENTITY returns the new SongID.
        Dim id = CInt(Sql("Insert into Songs(DefaultTitle, SongFile, ChordSheet, LyricsFile, LyricsText, SongKey, Melody, CapoKey, FirstLine, Author, Notes, AudioPath, TopicList, CopyrightInfo, Tempo, Measure, CreateDate, MaintDate, songGUID, UseImage, ImgToPage, ppsChords, ppsMusic, musicKey, Language) " &
            "values(@p0, @p1, @p2, '', '', 'G', '', '', 'Amazing grace', '', '', '', '', '', 120, 4, @p3, @p3, @p4, 1, 101, 1, 1, 'G', 0);SELECT @@IDENTITY;",
            title, "{\rtf1\ansi G      D\par Amazing grace\par}", "G      D" & vbLf & "Amazing grace", Date.Today.AddHours(9), Guid.NewGuid.ToString))
        ' Two titles: the title itself and "Also " plus it.
        Sql("Insert into SongTitles values(@p0, @p1); Insert into SongTitles values(@p0, @p2)", id, title, "Also " & title)
        ' One sheet-music page at position 1, with its annotation file name.
        Sql("Insert into SongImages values(@p0, @p1, 1, @p2, '', 0, 'G', 0)", id, key & ".png", "music_" & key & ".xmp")
        ' One chord-sheet annotation on page 1.
        Sql("Insert into SongChordAnnots values(@p0, 1, @p1)", id, "chord_" & key & ".xmp")
        Return id
    End Function

    ''' <summary>What the round trip and the restore must give back, found by title.</summary>
    Private Shared Function Describe(title As String) As String
        Dim id = Sql("Select SongID from Songs where DefaultTitle = @p0", title)
        ' A missing song gives "missing", so comparisons with it fail.
        If id Is Nothing Then Return "missing"
        ' An older edition's chords come as the text of the chord sheet, with its closing line break.
        Dim text = Sql("Select ChordSheet from Songs where SongID = @p0", id).ToString().TrimEnd() & "|" & Sql("Select UseImage || '|' || SongKey from Songs where SongID = @p0", id).ToString()
        ' Titles are sorted before joining, so the order they were inserted in does not matter.
        For Each q In {"Select group_concat(Title, ',') from (Select Title from SongTitles where SongID = @p0 order by Title)",
                       "Select group_concat(ImgPath || ':' || Posn || ':' || imgAnnotation, ',') from SongImages where SongID = @p0",
                       "Select group_concat(pageNo || ':' || pageAnnotation, ',') from SongChordAnnots where SongID = @p0"}
            text &= "|" & Sql(q, id).ToString()
        Next
        Dim pics = Unix(picFolder), key = title.Replace(" ", "_")
        ' Ends with the picture's bytes in Base64 and the text of both annotation files from the
        ' current picture folder.
        Return text & "|" & Convert.ToBase64String(File.ReadAllBytes(pics & "/" & key & ".png")) & "|" &
            File.ReadAllText(pics & "/Annotations/music_" & key & ".xmp") & "|" & File.ReadAllText(pics & "/Annotations/chord_" & key & ".xmp")
    End Function

    ''' <summary>A click on the Management screen, shown again as its screens' Return does.</summary>
    Private Shared Sub Click(button As Button)
        ' Shown first, since the screen may be hidden behind a screen it opened earlier.
        Mgmt.Show()
        button.PerformClick()
    End Sub

    Private Shared Function Open(Of T As Form)(button As Button) As T
        Click(button)
        Application.DoEvents()
        ' The first visible form of that type after the click.
        Return Application.OpenForms.OfType(Of T)().First(Function(f) f.Visible)
    End Function

    Private Shared Sub Pick(list As ListBox, songID As Integer)
        ' -1 if no row has that SongID.
        list.SelectedIndex = list.Items.Cast(Of DataRowView).ToList().FindIndex(Function(r) r("SongID") = songID)
    End Sub

    Private Shared Function Count(text As String, ParamArray values() As Object) As Long
        ' The text is whatever follows "from", table and where clause together.
        Return CLng(Sql("Select count(*) from " & text, values))
    End Function

    <Fact>
    Public Sub LibrariesAreCreatedFilledRenamedAndDeleted()
        Started()
        OnUI(Sub()
                 Dim title = "Lib song " & U(), id = MakeSong(title), name = "Lib " & U()
                 ' Answers: the name for the new library, the same name for the second try, which
                 ' is refused, and Nothing to cancel the box asked again.
                 Using ans As New Answers(name, name, Nothing)
                     Dim frm = Open(Of ManageLibs2)(Mgmt.btnLibraries)
                     frm.btnNew.PerformClick()
                     ' The same name again is refused and the box asks again.
                     frm.btnNew.PerformClick()
                     Assert.Contains("Library already exists!", ans.Messages)
                     Assert.Equal(name, frm.cbLibrary.Text)
                     ' Cleared first so only the picked song is added.
                     frm.lbSongs.SelectedItems.Clear()
                     Pick(frm.lbSongs, id)
                     frm.btnAdd.PerformClick()
                     Assert.Equal(1L, Count("SongBook where BookName = @p0 and SongID = @p1", name, id))
                     Assert.Equal(title, CType(frm.lbLibSongs.Items(0), DataRowView)("Title"))
                     ' Queued only now, as the answer for the rename box.
                     ans.Queue.Enqueue(name & " 2")
                     frm.btnRename.PerformClick()
                     Assert.Equal(1L, Count("SongBook where BookName = @p0 and SongID = @p1", name & " 2", id))
                     frm.lbLibSongs.SelectedIndex = 0
                     ' Removing the library's one song leaves no SongBook row for it; then the
                     ' library is deleted.
                     frm.btnMinus.PerformClick()
                     Assert.Equal(0L, Count("SongBook where SongID = @p0", id))
                     frm.btnDel.PerformClick()
                     Assert.Equal(0L, Count("SongBook where BookName = @p0", name & " 2"))
                     frm.Close()
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub CategoriesAreCreatedAssignedRenamedAndDeleted()
        Started()
        OnUI(Sub()
                 Dim id = MakeSong("Cat song " & U())
                 Dim name = "Cat " & U()
                 Dim other = MakeSong("Cat other " & U()), libName = "CatLib " & U()
                 Sql("Insert into SongBook(SongID, SongNo, BookName) values(@p0, '', @p1)", id, libName)
                 setLibraries()
                 Using ans As New Answers(name)
                     Dim frm = Open(Of ManageCats2)(Mgmt.btnCategories)
                     ' A library picked in the list leaves only its songs to choose from.
                     Dim listed = Function() frm.lbSongs.Items.Cast(Of DataRowView).Select(Function(r) CInt(r("SongID"))).ToList()
                     frm.cbLibrary.SelectedItem = libName
                     Assert.Contains(id, listed())
                     Assert.DoesNotContain(other, listed())
                     ' Index 0 brings back the full list, which includes the other song.
                     frm.cbLibrary.SelectedIndex = 0
                     Assert.Contains(other, listed())
                     frm.btnNew.PerformClick()
                     ' The new category's ID, found by the name the input box got.
                     Dim topicID = CInt(Sql("Select TopicID from Topics where Topic = @p0", name))
                     frm.cbCat.SelectedValue = topicID
                     Pick(frm.lbSongs, id)
                     frm.btnAdd.PerformClick()
                     Assert.Equal(1L, Count("TopicLink where TopicID = @p0 and SongID = @p1", topicID, id))
                     ans.Queue.Enqueue(name & " 2")
                     frm.btnRename.PerformClick()
                     ' Renaming rewrites the song's TopicList to the new name.
                     Assert.Equal(name & " 2", Sql("Select TopicList from Songs where SongID = @p0", id))
                     ' A category in use is not deleted; emptied, it is.
                     frm.btnDel.PerformClick()
                     Assert.Contains(ans.Messages, Function(m) m.Contains("in use"))
                     frm.lbCatSongs.SelectedIndex = 0
                     frm.btnMinus.PerformClick()
                     frm.btnDel.PerformClick()
                     Assert.Null(Sql("Select TopicID from Topics where TopicID = @p0", topicID))
                     frm.Close()
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub AuthorsAreAddedEditedAndDeleted()
        Started()
        OnUI(Sub()
                 Dim surname = "Writer" & U()
                 Using ans As New Answers()
                     Dim frm = Open(Of ManageAuthors)(Mgmt.btnAuthors)
                     frm.btnAdd.PerformClick()
                     frm.tbforename.Text = "Ann"
                     frm.tbSurname.Text = surname
                     frm.btnSave.PerformClick()
                     Dim authorID = CInt(Sql("Select AuthorID from Author where Surname = @p0", surname))
                     ' A song of the author's, its author text as the program writes it.
                     Dim songID = MakeSong("Authored " & U())
                     ' An author link and the author text in the song, so editing the author must
                     ' rewrite that text.
                     Sql("Insert into AuthorLink(AuthorID, SongID) values(@p0, @p1); Update Songs set Author = @p2 where SongID = @p1", authorID, songID, "Ann " & surname)
                     frm.lbAuthors.SelectedValue = authorID
                     frm.btnEdit.PerformClick()
                     frm.tbforename.Text = "Anne"
                     frm.btnSave.PerformClick()
                     Assert.Equal("Anne", Sql("Select Forename from Author where AuthorID = @p0", authorID))
                     Assert.Equal("Anne " & surname, Sql("Select Author from Songs where SongID = @p0", songID))
                     ' The link goes first, so the author has no songs when removed.
                     Sql("Delete from AuthorLink where SongID = @p0", songID)
                     frm.lbAuthors.SelectedValue = authorID
                     frm.btnRemove.PerformClick()
                     Assert.Null(Sql("Select AuthorID from Author where AuthorID = @p0", authorID))
                     frm.Close()
                 End Using
             End Sub)
    End Sub

    ''' <summary>
    ''' Songs with titles, chords, pictures and annotations go out to a .pmz5 file and come into a
    ''' fresh library in a new data folder unchanged; the data folder is then changed back.
    ''' </summary>
    <Fact>
    Public Sub ExportedSongsImportIntoAFreshLibraryUnchanged()
        Started()
        OnUI(Sub()
                 Dim titles = {"Trip A " & U(), "Trip B " & U()}
                 Dim ids = titles.Select(AddressOf MakeSong).ToList()
                 Dim before = titles.Select(AddressOf Describe).ToList()
                 ' outDir receives the package, home is the data folder to return to, fresh is the
                 ' new empty one.
                 Dim outDir = NewFolder(), home = Unix(dbConnections.curDataPath), fresh = NewFolder()
                 ' The one answer is the folder for the export's browse.
                 Using ans As New Answers(outDir)
                     Dim exp = Open(Of Export)(Mgmt.btnExport)
                     For Each id In ids
                         exp.lbTitles.SelectedItems.Clear()
                         Pick(exp.lbTitles, id)
                         exp.btnAdd.PerformClick()
                     Next
                     exp.btnExport.PerformClick()
                     exp.btnBrowse.PerformClick()
                     exp.btnNext.PerformClick()
                     ' The export screen hides once it has finished.
                     WaitFor(Function() Not exp.Visible)
                     Assert.Equal({"Export successful"}, ans.Messages)
                 End Using
                 Dim pmz = Directory.GetFiles(outDir, "*.pmz5").Single()
                 ' The data folder changes to fresh, which starts with no songs.
                 Using ans As New Answers(fresh)
                     Click(Mgmt.btnChangeData)
                 End Using
                 Assert.Equal(fresh, Unix(dbConnections.curDataPath))
                 Assert.Equal(0L, Count("Songs"))
                 Dim log As List(Of String)
                 ' The same package imported twice in a row: the second finds its songs there already.
                 Using ans As New Answers(pmz, pmz)
                     log = ans.Logs
                     For Each time In {1, 2}
                         WhenShown(Of ImportPMzip)(Sub(f)
                                                       f.btnBrowse.PerformClick()
                                                       f.btnNext.PerformClick()
                                                       f.btnAll.PerformClick()
                                                       f.btnImport.PerformClick()
                                                       If f.Visible Then f.Close()
                                                   End Sub)
                         Click(Mgmt.btnImport)
                     Next
                     ' Neither import showed a message box.
                     Assert.Empty(ans.Messages)
                 End Using
                 ' Imported again, overwriting, over a copy that has lost its titles, pages and
                 ' annotations: the update writes them back.
                 Sql("Delete from SongTitles where SongID = @p0; Delete from SongImages where SongID = @p0; Delete from SongChordAnnots where SongID = @p0; Delete from SongBook where SongID = @p0; Delete from AuthorLink where SongID = @p0; Delete from TopicLink where SongID = @p0; Delete from BibleLink where SongID = @p0; Delete from SongLinks where SongID = @p0; Delete from SongChordLines where SongID = @p0",
                     Sql("Select SongID from Songs where DefaultTitle = @p0", titles(1)))
                 ' One answer for the browse; intOptions 2 is set before the songs are chosen and
                 ' imported.
                 Using ans As New Answers(pmz)
                     WhenShown(Of ImportPMzip)(Sub(f)
                                                   f.btnBrowse.PerformClick()
                                                   f.btnNext.PerformClick()
                                                   f.intOptions = 2
                                                   f.btnAll.PerformClick()
                                                   f.btnImport.PerformClick()
                                                   If f.Visible Then f.Close()
                                               End Sub)
                     Click(Mgmt.btnImport)
                     ' The first log entry of this import reports the update of the stripped song.
                     Assert.Contains("Song updated: " & titles(1), ans.Logs(0))
                 End Using
                 ' Read before switching back, since Describe reads the current data folder.
                 Dim after = titles.Select(AddressOf Describe).ToList()
                 ' The answer returns the data folder to home.
                 Using ans As New Answers(home)
                     Click(Mgmt.btnChangeData)
                 End Using
                 Assert.Equal(home, Unix(dbConnections.curDataPath))
                 ' log(0) is from the first import and log(1) from the second.
                 Assert.Contains("Song added: " & titles(1), log(0))
                 Assert.Contains("Duplicate song not imported: " & titles(1), log(1))
                 Assert.Equal(before, after)
             End Sub)
    End Sub

    <Fact>
    Public Sub ImportRefusesAFileThatIsNotAPackage()
        Started()
        OnUI(Sub()
                 ' A plain text file given the package extension.
                 Dim bad = Path.Combine(NewFolder(), "notes.pmz5")
                 File.WriteAllText(bad, "not a package")
                 Dim onList As Boolean = True
                 Using ans As New Answers(bad)
                     WhenShown(Of ImportPMzip)(Sub(f)
                                                   f.btnBrowse.PerformClick()
                                                   f.btnNext.PerformClick()
                                                   ' Panel2 showing records whether the screen moved on
                                                   ' to the song list.
                                                   onList = f.Panel2.Visible
                                                   f.Close()
                                               End Sub)
                     Click(Mgmt.btnImport)
                     Assert.Contains("This is not a valid VeldaRa file.", ans.Messages)
                 End Using
                 Assert.False(onList)
                 ' No import form is left behind.
                 Assert.Null(frmImp)
             End Sub)
    End Sub

    ''' <summary>
    ''' An archive whose second song (by title) has no CreateDate: Add with both selected and All
    ''' each move the first and leave the second, on one list only.
    ''' </summary>
    <Fact>
    Public Sub SongWithoutCreateDateStaysInTheArchiveList()
        Started()
        OnUI(Sub()
                 Dim folder = NewFolder(), xml = Path.Combine(folder, "Songs.xml")
                 ' Two records; the second, "B", has no CreateDate element.
                 File.WriteAllText(xml, "<NewDataSet><Table><SongID>1</SongID><DefaultTitle>A</DefaultTitle><FirstLine>a</FirstLine><Author>a</Author><CreateDate>2020-01-02T00:00:00</CreateDate></Table>" &
                                        "<Table><SongID>2</SongID><DefaultTitle>B</DefaultTitle><FirstLine>b</FirstLine><Author>b</Author></Table></NewDataSet>")
                 ' The package path is set before adding Songs.xml under "/data".
                 zipFunctions.curZipFile = Path.Combine(folder, "undated.pmz5")
                 zipFunctions.AddFileToZip(xml, "", "/data")
                 Dim counts As New List(Of Integer)
                 Using ans As New Answers(zipFunctions.curZipFile)
                     WhenShown(Of ImportPMzip)(Sub(f)
                                                   f.btnBrowse.PerformClick()
                                                   f.btnNext.PerformClick()
                                                   f.lbTitles.SelectedIndices.Add(0)
                                                   f.lbTitles.SelectedIndices.Add(1)
                                                   f.btnAdd.PerformClick()
                                                   ' After Add with both selected: one title left in
                                                   ' the list and one in the export list; after Clear
                                                   ' and All the same, so {1, 1, 1, 1}.
                                                   counts.AddRange({f.lbTitles.Items.Count, f.lbExport.Items.Count})
                                                   f.btnClear.PerformClick()
                                                   f.btnAll.PerformClick()
                                                   counts.AddRange({f.lbTitles.Items.Count, f.lbExport.Items.Count})
                                                   f.Close()
                                               End Sub)
                     Click(Mgmt.btnImport)
                 End Using
                 Assert.Equal({1, 1, 1, 1}, counts)
             End Sub)
    End Sub

    <Fact>
    Public Sub ArchiveFileWithRelsInItsNameIsExtracted()
        ' A picture whose name contains "_rels".
        Dim folder = NewFolder(), pic = Path.Combine(folder, "Choir_rels.png")
        File.WriteAllBytes(pic, {1, 2, 3})
        zipFunctions.curZipFile = Path.Combine(folder, "rels.pmz5")
        zipFunctions.AddFileToZip(pic, "", "/Pics")
        ' Extracted into "out", keeping the Pics folder, and the bytes must come back unchanged.
        zipFunctions.LoadArchive(zipFunctions.curZipFile, folder & "/out")
        Assert.Equal(New Byte() {1, 2, 3}, File.ReadAllBytes(folder & "/out/Pics/Choir_rels.png"))
    End Sub

    ''' <summary>
    ''' An older edition's library (found beside its Pics folder on first use) comes in whole.
    ''' </summary>
    <Fact>
    Public Sub OlderEditionLibraryIsImported()
        Started()
        OnUI(Sub()
                 Dim folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Evsator Software", "VeldaRa4")
                 Dim oldDb = Path.Combine(folder, "PMLjubaldb.vdb4")
                 Directory.CreateDirectory(Path.Combine(folder, "Pics"))
                 ' The database from the test's base folder, copied in under the older file name
                 ' beside a Pics folder.
                 File.Copy(AppDomain.CurrentDomain.BaseDirectory & "PM5jubaldb.vdb5", oldDb, True)
                 Dim title = "Old " & U(), bare = "Old bare " & U()
                 Dim curDb = dbConnections.curDBase, pics = picFolder, before As String
                 Try
                     ' The database and picture folder point at the older library so MakeSong
                     ' writes there; both are put back in Finally.
                     dbConnections.curDBase = oldDb
                     picFolder = Path.Combine(folder, "Pics")
                     MakeSong(title)
                     before = Describe(title)
                     ' A song never edited there has neither lyrics file nor maintenance date.
                     Sql("Update Songs set LyricsFile = NULL, MaintDate = NULL where SongID = @p0", MakeSong(bare))
                 Finally
                     dbConnections.curDBase = curDb
                     picFolder = pics
                 End Try
                 ' checkOtherPMs has to find the older library and set gbOtherExists.
                 checkOtherVersions.checkOtherPMs()
                 Assert.True(gbOtherExists)
                 Using ans As New Answers()
                     frmImp = checkOtherVersions.oldEditionImport()
                     frmImp.ShowDialog()
                     ' The old folder is deleted once the import is done, so Describe afterwards
                     ' reads only the new library's copies.
                     Directory.Delete(folder, True)
                     Assert.Contains("Song added: " & title, ans.Logs.Single())
                     Assert.Contains("Song added: " & bare, ans.Logs.Single())
                 End Using
                 ' The imported song matches the older library's description.
                 Assert.Equal(before, Describe(title))
             End Sub)
    End Sub

    <Fact>
    Public Sub BackupRestoredOverAChangedLibraryGivesItBack()
        Started()
        OnUI(Sub()
                 Dim title = "Kept " & U(), later = "Later " & U()
                 MakeSong(title)
                 Dim before = Describe(title)
                 Dim target = NewFolder()
                 ' Management opened from home, which hides: it shows again as each screen it opened closes.
                 Dim home = MibeVel.My.MyProject.Forms.frmHome
                 ' The home screen hides and Management shows.
                 home.btnManagement.PerformClick()
                 Using ans As New Answers(target)
                     Dim frm = Open(Of Backupnew)(Mgmt.btnBackup)
                     ' The backup button is enabled only after a wait.
                     WaitFor(Function() frm.btnBackup.Enabled)
                     frm.btnBackup.PerformClick()
                     Assert.Equal({"Backup completed"}, ans.Messages)
                 End Using
                 Assert.True(Mgmt.Visible AndAlso Not home.Visible)
                 Dim backup = Directory.GetDirectories(target).Single()
                 ' The library changes after the backup: the title is renamed, a song added, an
                 ' annotation rewritten and the picture deleted.
                 Sql("Update Songs set DefaultTitle = @p1 where DefaultTitle = @p0", title, title & " changed")
                 MakeSong(later)
                 File.WriteAllText(Unix(picFolder & "\Annotations\music_" & title.Replace(" ", "_") & ".xmp"), "changed")
                 File.Delete(Unix(picFolder & "\" & title.Replace(" ", "_") & ".png"))
                 Using ans As New Answers(backup)
                     Dim frm = Open(Of Restorenew)(Mgmt.btnRestore)
                     frm.btnBackup.PerformClick()
                     ' The last message reports the restore finished.
                     Assert.Equal("Restore finished", ans.Messages.Last())
                 End Using
                 Assert.True(Mgmt.Visible)
                 Mgmt.tsbStart.PerformClick()
                 Assert.True(home.Visible)
                 Assert.Equal(before, Describe(title))
                 ' The song made after the backup is gone.
                 Assert.Null(Sql("Select SongID from Songs where DefaultTitle = @p0", later))
                 ' Pictures that are all empty are copied, up to one that can't be written, which is reported.
                 Dim second = NewFolder(), inner = "s" & U()
                 ' A second backup built from the first backup's database.
                 File.Copy(Path.Combine(backup, "PM5jubaldb.vdb5"), Path.Combine(second, "PM5jubaldb.vdb5"))
                 Directory.CreateDirectory(Path.Combine(second, "Pics", inner))
                 ' Empty picture files, one at the top of Pics and one in a subfolder.
                 File.WriteAllText(Path.Combine(second, "Pics", inner & ".png"), "")
                 File.WriteAllText(Path.Combine(second, "Pics", inner, "blocked.png"), "")
                 ' A folder named blocked.png where that picture would be written, so it cannot be
                 ' copied.
                 Directory.CreateDirectory(Unix(picFolder & "\" & inner & "\blocked.png"))
                 Using ans As New Answers(second)
                     Dim frm = Open(Of Restorenew)(Mgmt.btnRestore)
                     frm.btnBackup.PerformClick()
                     Assert.Contains(ans.Messages, Function(m) m.Contains("blocked.png") AndAlso m.Contains("could not be restored"))
                 End Using
                 ' The picture before the blocked one was copied.
                 Assert.True(File.Exists(Unix(picFolder & "\" & inner & ".png")))
             End Sub)
    End Sub

    <Fact>
    Public Sub DatabaseIsPackedAfterACopy()
        Started()
        OnUI(Sub()
                 Mgmt.Show()
                 Dim backups = Unix(dbConnections.curDataPath & "\backups")
                 ' Backup folders before packing, 0 if there is no backups folder yet.
                 Dim copies = If(Directory.Exists(backups), Directory.GetDirectories(backups).Length, 0)
                 Using ans As New Answers()
                     Mgmt.btnPack.PerformClick()
                     Assert.Equal(New String() {}, ans.Messages)
                 End Using
                 Assert.True(gbPacked)
                 ' Packing added one backup folder and showed no message.
                 Assert.Equal(copies + 1, Directory.GetDirectories(backups).Length)
             End Sub)
    End Sub
    ''' <summary>
    ''' A song leaving a category keeps its other categories' names whole in its topic list, also
    ''' where the category left is the first one and a part of another name.
    ''' </summary>
    <Fact>
    Public Sub SongLeavingACategoryKeepsItsOtherNames()
        Started()
        OnUI(Sub()
                 Dim id = MakeSong("Two cats " & U()), name = "Hymns " & U()
                 Dim ids As New List(Of Integer)
                 For Each n In {name, name & " Old"}
                     ids.Add(CInt(Sql("Insert into Topics(Topic) values(@p0); SELECT @@IDENTITY;", n)))
                     Sql("Insert into TopicLink(TopicID, SongID) values(@p0, @p1)", ids.Last(), id)
                 Next
                 ' The list is "Hymns X, Hymns X Old", and the first name is the start of the
                 ' second.
                 Sql("Update Songs set TopicList = @p0 where SongID = @p1", name & ", " & name & " Old", id)
                 Using ans As New Answers()
                     Dim frm = Open(Of ManageCats2)(Mgmt.btnCategories)
                     ' The first category, whose name is part of the other's.
                     frm.cbCat.SelectedValue = ids(0)
                     Pick(frm.lbCatSongs, id)
                     frm.btnMinus.PerformClick()
                     frm.Close()
                 End Using
                 ' Only the first name is removed; "Hymns X Old" stays whole.
                 Assert.Equal(name & " Old", Sql("Select TopicList from Songs where SongID = @p0", id))
             End Sub)
    End Sub

    ''' <summary>
    ''' A search for text with a wildcard in the middle, entered in the categories' and the
    ''' libraries' song lists, gives a message and leaves the screen open.
    ''' </summary>
    <Fact>
    Public Sub SearchForAWildcardGivesAMessage()
        Started()
        OnUI(Sub()
                 MakeSong("Wild " & U())
                 Using ans As New Answers()
                     Dim cats = Open(Of ManageCats2)(Mgmt.btnCategories)
                     cats.tbSearch.Text = "a*b"
                     ' OnKeyPress is protected, so it is called through reflection with Enter to
                     ' run the search.
                     GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cats.tbSearch, {New KeyPressEventArgs(ControlChars.Cr)})
                     cats.Close()
                     Dim libs = Open(Of ManageLibs2)(Mgmt.btnLibraries)
                     libs.tbSearch.Text = "a*b"
                     GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(libs.tbSearch, {New KeyPressEventArgs(ControlChars.Cr)})
                     libs.Close()
                     ' Each screen gave one message that names the search text.
                     Assert.Equal(2, ans.Messages.Where(Function(m) m.Contains("a*b")).Count())
                 End Using
             End Sub)
    End Sub

    ''' <summary>Deleting a library stamps its songs as changed.</summary>
    <Fact>
    Public Sub DeletedLibraryStampsItsSongs()
        Started()
        OnUI(Sub()
                 Dim id = MakeSong("Lib gone " & U()), name = "Gone " & U()
                 ' Two rows for the library: one with SongID 0 and one for the song.
                 Sql("Insert into SongBook(SongID, SongNo, BookName) values(0, '', @p0); Insert into SongBook(SongID, SongNo, BookName) values(@p1, '', @p0)", name, id)
                 ' An old MaintDate, so a fresh stamp can be seen.
                 Sql("Update Songs set MaintDate = @p0 where SongID = @p1", New Date(2001, 1, 1), id)
                 Using ans As New Answers()
                     Dim frm = Open(Of ManageLibs2)(Mgmt.btnLibraries)
                     frm.cbLibrary.Text = name
                     frm.btnDel.PerformClick()
                     frm.Close()
                 End Using
                 Assert.Equal(0L, Count("SongBook where BookName = @p0", name))
                 ' After deletion the song's MaintDate is later than yesterday.
                 Assert.True(CDate(Sql("Select MaintDate from Songs where SongID = @p0", id)) > Date.Today.AddDays(-1))
             End Sub)
    End Sub
End Class
