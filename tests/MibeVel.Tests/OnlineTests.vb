' Drives the program's own forms through their online jobs against the two servers that StartHosts
' opens once for the whole class: product activation, box registration and login, song and
' playlist upload and download, voucher redemption and the update check. Every test begins with
' Started and works its forms inside OnUI. Before pressing a button that opens a dialog, a test
' registers the WhenShown handler that answers that dialog. Message texts are gathered into
' lastMessage or captured locals and asserted afterwards. Accounts and titles carry fresh GUIDs,
' so tests share BoxData and the library database without clashing.
Imports System.IO
Imports System.Windows.Forms
Imports MibeVel
Imports VistaDB.Provider
Imports Xunit

''' <summary>
''' The online jobs (activation, box account, song box, voucher, update check) against the two
''' stand-in servers, hosted here on the addresses of the program's own client configuration.
''' </summary>
Public Class OnlineTests
    ''' <summary>
    ''' Password of every account made through FillRegister; OpenBox and the voucher test log in
    ''' with it, so these stay in step only through this constant.
    ''' </summary>
    Private Const Pass As String = "secret123"
    ''' <summary>
    ''' Server data folder under the temp path, unique per run through the GUID; tests also read and
    ''' write files in it directly (account type, version.txt, updates).
    ''' </summary>
    Private Shared ReadOnly BoxData As String = Path.Combine(Path.GetTempPath(), "box-" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Held in a shared ReadOnly field, so the servers start once, when the class is first used,
    ''' and serve all tests.
    ''' </summary>
    Private Shared ReadOnly Hosts As Object() = StartHosts(BoxData)
    ''' <summary>
    ''' Set only by PressOK; each assert on it reads the box answered by the latest PressOK call.
    ''' </summary>
    Private lastMessage As String

    <Fact>
    Public Sub ActivationRefusesAnEmptyKeyThenShowsTheServersRefusalOfTheKey()
        Started()
        Dim first As String = Nothing
        OnUI(Sub()
            Dim f As New Activation
            f.Show()
            f.btnNext.PerformClick()
            ' PressOK is armed before each click that raises a message, so the box is answered and
            ' its text kept while PerformClick is still running.
            PressOK()
            f.OK_Button.PerformClick()
            ' Copied now because the second PressOK below overwrites lastMessage.
            first = lastMessage
            ' A well-formed key with every other field filled, so the only refusal left is the
            ' server's.
            f.tbKey.Text = "ABCDE-FGHIJ-KLMNO-PQRST-UVWXY"
            f.tbForename.Text = "Ann"
            f.tbSurname.Text = "Smith"
            f.tbemail1.Text = "ann@example.com"
            f.tbemail2.Text = "ann@example.com"
            PressOK()
            f.OK_Button.PerformClick()
            ' A refused key leaves the form open for re-entry.
            Assert.True(f.Visible)
            f.Cancel_Button.PerformClick()
            Assert.Equal(DialogResult.Cancel, f.DialogResult)
            f.Close()
        End Sub)
        Assert.Equal("Please enter your Product Key!", first)
        Assert.Equal("Incorrect Product Key - please re-enter", lastMessage)
    End Sub

    <Fact>
    Public Sub RegisterFromTheVoucherScreenCreatesAnAccountAndRefusesATakenName()
        Started()
        Dim user = NewName()
        Dim ok As String = Nothing, backToLogin As Boolean, stays As Boolean
        Voucher(Sub(rv)
            ' The voucher screen shows its login panel first; pressing register swaps in a
            ' Register panel inside pnlContainer.
            Dim lg = rv.pnlContainer.Controls.OfType(Of login).First()
            lg.btnRegister.PerformClick()
            Dim reg = rv.pnlContainer.Controls.OfType(Of Register).First()
            FillRegister(reg, user)
            ' A confirmation that differs by a trailing space is refused.
            reg.tbPassword2.Text = reg.tbPassword1.Text & " "
            PressOK()
            reg.btnRegister.PerformClick()
            Assert.Equal("Passwords do not match!", lastMessage)
            reg.tbPassword2.Text = reg.tbPassword1.Text
            PressOK()
            reg.btnRegister.PerformClick()
            ok = lastMessage
            ' Both checks are needed: success must put the login panel back and also remove the
            ' Register panel.
            backToLogin = rv.pnlContainer.Controls.Contains(lg) AndAlso Not rv.pnlContainer.Controls.Contains(reg)
            ' The same reg instance comes back with its fields still filled, as stays confirms, so
            ' this second registration repeats the username.
            lg.btnRegister.PerformClick()
            PressOK()
            reg.btnRegister.PerformClick()
            stays = rv.pnlContainer.Controls.Contains(reg)
        End Sub)
        Assert.Contains("Registration is successful", ok)
        Assert.True(backToLogin)
        Assert.Contains("The username " & user & " is already taken.", lastMessage)
        Assert.True(stays)
    End Sub

    <Fact>
    Public Sub BoxLoginRefusesAWrongPasswordThenLogsIn()
        Started()
        Dim user = NewAccount()
        Dim wrong As String = Nothing
        Dim box = OpenBox(user, Sub(f)
            ' Runs after OpenBox sets the username and before it sets the right password; this
            ' refusal is read from lblTest, not from a message box.
            f.PasswordTextBox.Text = "wrong-password"
            f.OK.PerformClick()
            wrong = f.lblTest.Text
        End Sub)
        OnUI(Sub()
            Assert.Equal("Invalid Login!", wrong)
            ' The box caption ends with the logged-in user's name.
            Assert.Equal("My VeldaRa Box - " & user, box.Text)
            Assert.Equal("Registered", gUserType)
            box.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub UnpaidAccountUploadIsRefusedByTheProgram()
        Started()
        Dim user = NewAccount()
        Dim title = "Unpaid " & Guid.NewGuid.ToString("N")
        OnUI(Sub() NewSong(title))
        Dim box = OpenBox(user)
        Dim caption As String = Nothing
        OnUI(Sub()
            SelectRow(box.dgvLocal, "DefaultTitle", title)
            ' This dialog is found by its type name rather than through WhenShown. A 100 ms timer
            ' polls the open forms, keeps the caption and closes the box, which lets PerformClick
            ' return.
            Dim tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                Dim mb = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso Ready(f))
                If mb Is Nothing Then Exit Sub
                ' Stopped first so a later tick cannot close another form.
                tmr.Stop()
                caption = mb.Text
                mb.Close()
            End Sub
            tmr.Start()
            box.btnUpload.PerformClick()
            Assert.Equal("Maximum storage reached", caption)
            ' The refusal disables upload and starts no background work.
            Assert.False(box.btnUpload.Enabled)
            Assert.False(box.BackgroundWorker1.IsBusy)
            box.Close()
        End Sub)
        ' No songs folder exists for this user in the server store, so nothing reached the
        ' server's disk.
        Assert.False(Directory.Exists(Path.Combine(BoxData, "users", gUserID.ToString, "songs")))
    End Sub

    <Fact>
    Public Sub PaidAccountUploadsSongAndPlaylistAndDownloadsThemIntoAFreshLibrary()
        Started()
        Dim user = NewAccount()
        ' Raises the account to Standard in the store directly, so this account's uploads are not
        ' refused.
        Assert.True(MibeVel.BoxServer.BoxStore.SetAccountType(BoxData, user, "Standard"))
        Dim title = "Box " & Guid.NewGuid.ToString("N")
        Dim plName = "PL " & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim songGuid As String = Nothing, img As String = Nothing
        OnUI(Sub()
            Dim id = NewSong(title)
            ' songGUID is what later finds this song again in the fresh library, where its SongID
            ' differs.
            songGuid = Sql("Select songGUID from Songs where SongID = @p0", id)
            ' Image file name, checked later in the fresh library's Pics folder.
            img = Sql("Select ImgPath from SongImages where SongID = @p0", id)
            Sql("Insert into Playlists(PLName, CreateDate, MaintDate) values(@p0, @p1, @p1)", plName, Now)
            ' Takes the largest PLID as the playlist just inserted.
            Dim plid = Sql("Select max(PLID) from Playlists")
            ' One detail row links the song to the playlist; the join count at the end shows the
            ' link survives upload and download.
            Sql("Insert into PlaylistDetails(PLID, SongID, SongKey, UseImage, Notes, FSize, ImgToPage, CreateDate, DefaultDisplay, SongType, posn, keyFlat, Title, TransVal, CapoKey, DisplayCapo, MaintDate, songGUID) " &
                "values(@p0, @p1, 'C', 0, '', 12, 0, @p2, 0, 0, 1, 0, @p3, 0, 'C', 0, @p2, @p4)", plid, id, Now, title, songGuid)
        End Sub)
        Dim box = OpenBox(user)
        Dim upSong = "", upPL = "", meter = ""
        OnUI(Sub()
            SelectRow(box.dgvLocal, "DefaultTitle", title)
            upSong = RunOp(box.btnUpload)
            meter = box.lblStorage.Text
            ' A green used label and a sync tag on the box row mark a song present on both sides.
            Assert.Equal(Drawing.Color.LightGreen, box.lblUsed.BackColor)
            Assert.Equal("sync", CType(FindRow(box.dgvPMBox, "DefaultTitle", title).Cells("Image").Value, Drawing.Image).Tag)
            box.tcLocal.SelectedIndex = 1
            SelectRow(box.dgvLocalPL, "PLName", plName)
            upPL = RunOp(box.btnUpload)
            Assert.NotNull(FindRow(box.dgvBoxPL, "PLName", plName))
            box.Close()
        End Sub)
        Assert.Contains("Song added: " & title, upSong)
        Assert.Contains("Playlist uploaded: " & plName, upPL)
        ' One small song with a 60 by 40 image stays under 1 MB, so the meter reads something like
        ' Used: 0.01 MB of 2 GB.
        Assert.Matches("^Used: 0\.\d\d MB of 2 GB$", meter)

        ' Another computer: a fresh library in a new data folder.
        Dim oldDb As String = CurrentUser.dBaseName
        Dim fresh = Path.Combine(Path.GetTempPath(), "lib-" & Guid.NewGuid.ToString("N"))
        Dim log = Path.Combine(fresh, "download log.rtf")
        Directory.CreateDirectory(fresh)
        Try
            OnUI(Sub()
                ' A database name in an empty folder, then initialisedb, gives an empty library,
                ' as the Null check on dgvLocal confirms.
                CurrentUser.dBaseName = fresh & "/PM5jubaldb.vdb5"
                initialisedb()
            End Sub)
            box = OpenBox(user)
            Dim downSong = "", downPL = "", delSong = "", delPL = ""
            OnUI(Sub()
                Assert.Null(FindRow(box.dgvLocal, "DefaultTitle", title))
                SelectRow(box.dgvPMBox, "DefaultTitle", title)
                downSong = RunOp(box.btnDownload)
                Assert.NotNull(FindRow(box.dgvLocal, "DefaultTitle", title))
                box.tcBox.SelectedIndex = 1
                SelectRow(box.dgvBoxPL, "PLName", plName)
                downPL = RunOp(box.btnDownload)
                Assert.NotNull(FindRow(box.dgvLocalPL, "PLName", plName))
                ' Downloaded again, overwriting, over a copy that has lost its page: the page comes back.
                Dim localID = Sql("Select SongID from Songs where songGUID = @p0", songGuid)
                ' Removes the song's child rows but keeps its Songs row, so the next download must
                ' match by songGUID and rebuild the page.
                Sql("Delete from SongImages where SongID = @p0; Delete from SongTitles where SongID = @p0; Delete from SongChordAnnots where SongID = @p0; Delete from SongBook where SongID = @p0; Delete from AuthorLink where SongID = @p0; Delete from TopicLink where SongID = @p0; Delete from BibleLink where SongID = @p0; Delete from SongLinks where SongID = @p0; Delete from SongChordLines where SongID = @p0", localID)
                ' Set before the second download, which the report then calls an update rather
                ' than an add.
                box.intOptions = 2
                box.tcBox.SelectedIndex = 0
                SelectRow(box.dgvPMBox, "DefaultTitle", title)
                Assert.Contains("Song updated: " & title, RunOp(box.btnDownload))
                ' Exactly one page image after the update: the page is restored and not doubled.
                Assert.Equal(1L, CLng(Sql("Select count(*) from SongImages where SongID = @p0", localID)))
                box.tcBox.SelectedIndex = 1
                SelectRow(box.dgvBoxPL, "PLName", plName)
                ' Deletes ask for confirmation, so RunOp is told to arm PressOK before the report.
                delPL = RunOp(box.btnDeleteRow, True)
                Assert.Null(FindRow(box.dgvBoxPL, "PLName", plName))
                box.tcBox.SelectedIndex = 0
                SelectRow(box.dgvPMBox, "DefaultTitle", title)
                delSong = RunOp(box.btnDeleteRow, True)
                Assert.Null(FindRow(box.dgvPMBox, "DefaultTitle", title))
                ' Deleting from the box leaves the local copies: one song and one playlist link
                ' remain in the fresh library.
                Assert.Equal(1, CInt(Sql("Select count(*) from Songs where songGUID = @p0 and DefaultTitle = @p1", songGuid, title)))
                Assert.Equal(1, CInt(Sql("Select count(*) from PlaylistDetails inner join Playlists on Playlists.PLID = PlaylistDetails.PLID where PLName = @p0 and songGUID = @p1", plName, songGuid)))
                ' The download log shown and saved to a file.
                box.btnLog.PerformClick()
                ' The save dialog's answer is set up before the save button is pressed.
                WhenFileAsked(log)
                box.btnSavePMlog.PerformClick()
                box.Close()
            End Sub)
            Assert.Contains("Song added: " & title, downSong)
            ' The download copies the page image into the fresh library's Pics folder under its
            ' original file name.
            Assert.True(File.Exists(Path.Combine(fresh, "Pics", img)))
            Assert.Contains("Playlist downloaded: " & plName, downPL)
            Assert.Contains("Playlist deleted - " & plName, delPL)
            Assert.Contains("Song deleted - " & title, delSong)
            Assert.Contains(title, File.ReadAllText(log))
        Finally
            ' Runs even when an assert fails, so later tests get the original library back.
            OnUI(Sub()
                CurrentUser.dBaseName = oldDb
                initialisedb()
            End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub BoxListsAreComparedFilteredAndSearched()
        Started()
        Dim user = NewAccount()
        MibeVel.BoxServer.BoxStore.SetAccountType(BoxData, user, "Standard")
        Dim stamp = Guid.NewGuid.ToString("N")
        Dim shared1 = "Both " & stamp, own = "Local " & stamp
        OnUI(Sub()
            NewSong(shared1)
            NewSong(own)
        End Sub)
        Dim box = OpenBox(user)
        OnUI(Sub()
            SelectRow(box.dgvLocal, "DefaultTitle", shared1)
            RunOp(box.btnUpload)
            ' A song only on the PC is tagged local; one uploaded to the box is tagged sync.
            Assert.Equal("local", CType(FindRow(box.dgvLocal, "DefaultTitle", own).Cells("Image").Value, Drawing.Image).Tag)
            Assert.Equal("sync", CType(FindRow(box.dgvLocal, "DefaultTitle", shared1).Cells("Image").Value, Drawing.Image).Tag)
            ' The filter button opens a menu, so it is clicked again before each of the three
            ' choices.
            box.btnFilterPC.PerformClick()
            box.tsbPCOnly.PerformClick()
            Assert.True(FindRow(box.dgvLocal, "DefaultTitle", own).Visible)
            box.btnFilterPC.PerformClick()
            box.tsbPCSync.PerformClick()
            ' The sync filter hides the PC-only song and keeps the uploaded one.
            Assert.False(FindRow(box.dgvLocal, "DefaultTitle", own).Visible)
            Assert.True(FindRow(box.dgvLocal, "DefaultTitle", shared1).Visible)
            box.btnFilterPC.PerformClick()
            box.tsbPCAll.PerformClick()
            ' Upper-cased text still finds the title, so the local search ignores case.
            box.tbPMsearch.Text = own.ToUpper
            box.btnSearchPM.PerformClick()
            Assert.Equal(own, box.dgvLocal.CurrentRow.Cells("DefaultTitle").Value)
            ' Both titles contain stamp, but only shared1 was uploaded, so the box search can land
            ' only on it.
            box.tbPMBoxSearch.Text = stamp
            box.btnSearchPMBox.PerformClick()
            Assert.Equal(shared1, box.dgvPMBox.CurrentRow.Cells("DefaultTitle").Value)
            box.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub VoucherIsRefusedWithTheServersMessage()
        Started()
        Dim user = NewAccount()
        Dim entry As Boolean
        Voucher(Sub(rv)
            Dim lg = rv.pnlContainer.Controls.OfType(Of login).First()
            lg.UsernameTextBox.Text = user
            lg.PasswordTextBox.Text = Pass
            lg.OK.PerformClick()
            ' A songbook voucher, which the server refuses; its message reaches lastMessage word
            ' for word.
            rv.txtVoucher.Text = "SONGBOOK-0001"
            PressOK()
            rv.btnSubmitVoucher.PerformClick()
            ' After the refusal the voucher entry stays visible for another try.
            entry = rv.txtVoucher.Visible AndAlso rv.pnlVoucher.Visible
        End Sub)
        Assert.Equal("This voucher is not valid on this server: songbook vouchers are not sold here.", lastMessage)
        Assert.True(entry)
    End Sub

    <Fact>
    Public Sub UpdateCheckOffersOnlyANewerVersionAndDownloadsIt()
        Started()
        Dim versionFile = Path.Combine(BoxData, "version.txt")
        Dim update = Path.Combine(BoxData, "updates", "PMAF_99.1.0.0.msi")
        ' msi(20000) holds 20001 bytes because VB array bounds are inclusive; random content lets
        ' the byte-for-byte compare catch a bad download.
        Dim msi(20000) As Byte
        ' Call lets a method of a New expression run as a statement.
        Call New Random().NextBytes(msi)
        Directory.CreateDirectory(Path.GetDirectoryName(update))
        File.WriteAllBytes(update, msi)
        Dim offered As String = Nothing, status As String = Nothing, downloaded As String = Nothing
        Try
            OnUI(Sub()
                Dim home = MibeVel.My.MyProject.Forms.frmHome
                ' Registered before both checks; it must not fire for the first, which announces
                ' the running version.
                WhenShown(Of UpdateApp)(Sub(f)
                    offered = f.lblNewversion.Text
                    f.btnStartDownload.PerformClick()
                    ' The start button's text turns to the translated Install update label once
                    ' the download ends.
                    WaitFor(Function() f.btnStartDownload.Text = getLangString("Install update"))
                    status = f.lblstatus.Text
                    f.Close()
                End Sub)
                ' Announcing the program's own version must offer nothing, as the Null assert
                ' after the call checks.
                File.WriteAllText(versionFile, MibeVel.My.Application.Info.Version.ToString)
                home.checkUpdate()
                Assert.Null(offered)
                ' A version above the running one, so this check opens UpdateApp.
                File.WriteAllText(versionFile, "99.1.0.0")
                home.checkUpdate()
                downloaded = dataPath.Replace("\", "/") & "/Updates/PMAF_99.1.0.0.msi"
            End Sub)
        Finally
            ' Deleted in Finally so neither the version file nor the update file outlives this
            ' test.
            File.Delete(versionFile)
            File.Delete(update)
        End Try
        Assert.Equal("New version: 99.1.0.0", offered)
        Assert.Equal("Download Complete", status)
        Assert.Equal(msi, File.ReadAllBytes(downloaded))
    End Sub

    ' The servers open without the test thread's synchronization context, so that their calls
    ' run on their own threads while the test waits.
    Private Shared Function StartHosts(folder As String) As Object()
        ' The current context is kept and put back in Finally, so only the server start runs
        ' without it.
        Dim ctx = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        Try
            Return {MibeVel.ActivationServer.Program.Start(), MibeVel.BoxServer.BoxStore.Start(folder)}
        Finally
            Threading.SynchronizationContext.SetSynchronizationContext(ctx)
        End Try
    End Function

    ' Answers the next program message box with OK and keeps its text in lastMessage.
    Private Sub PressOK()
        WhenShown(Of frmMessageBox)(Sub(f)
            lastMessage = f.tbMessage.Text
            f.OK_Button.PerformClick()
        End Sub)
    End Sub

    Private Shared Function NewName() As String
        ' For example u followed by the first 12 hex digits of a GUID, 13 characters in all, so a
        ' name is taken only when a test repeats it on purpose.
        Return "u" & Guid.NewGuid.ToString("N").Substring(0, 12)
    End Function

    ''' <summary>
    ''' Both password boxes and both email boxes get equal values, so the form's match checks pass.
    ''' </summary>
    Private Shared Sub FillRegister(reg As Register, user As String)
        reg.tbUsername.Text = user
        reg.tbPassword1.Text = Pass
        reg.tbPassword2.Text = Pass
        reg.tbDisplayName.Text = user
        reg.tbForename.Text = "Ann"
        reg.tbSurname.Text = "Smith"
        reg.tbemail1.Text = user & "@example.com"
        reg.tbemail2.Text = user & "@example.com"
    End Sub

    ' A new box account (the unpaid type) made with the program's register panel.
    Private Shared Function NewAccount() As String
        Dim user = NewName()
        OnUI(Sub()
            Dim reg As New Register
            FillRegister(reg, user)
            ' Calls k on a Register panel that is never shown and expects Success.
            Assert.Equal("Success", reg.k())
        End Sub)
        Return user
    End Function

    ' Opens the voucher screen from the home form, runs act on it and closes it.
    Private Shared Sub Voucher(act As Action(Of RedeemVoucher))
        OnUI(Sub()
            Dim home = MibeVel.My.MyProject.Forms.frmHome
            home.Show()
            ' Finally closes the screen even if act throws, so a failing assert does not leave it
            ' open.
            WhenShown(Of RedeemVoucher)(Sub(rv)
                Try
                    act(rv)
                Finally
                    rv.Close()
                End Try
            End Sub)
            home.btnVoucher.PerformClick()
            ' Clearing the default instance makes the next Voucher call get a new RedeemVoucher
            ' instead of the closed one.
            MibeVel.My.MyProject.Forms.RedeemVoucher = Nothing
        End Sub)
    End Sub

    ' Opens the song box from the home form and logs in through its login dialog; before may
    ' first try something else in the dialog.
    Private Shared Function OpenBox(user As String, Optional before As Action(Of LoginForm1) = Nothing) As PMBoxIntegrationAF
        Dim box As PMBoxIntegrationAF = Nothing
        OnUI(Sub()
            ' Cleared first, so the form read after the click is a new default instance and not
            ' one closed by an earlier test.
            MibeVel.My.MyProject.Forms.PMBoxIntegrationAF = Nothing
            Dim home = MibeVel.My.MyProject.Forms.frmHome
            home.Show()
            WhenShown(Of LoginForm1)(Sub(f)
                f.UsernameTextBox.Text = user
                ' before runs once the username is set and before the right password goes in, so
                ' it can try OK with a wrong one.
                If before IsNot Nothing Then before(f)
                f.PasswordTextBox.Text = Pass
                f.OK.PerformClick()
            End Sub)
            home.btnBox.PerformClick()
            box = MibeVel.My.MyProject.Forms.PMBoxIntegrationAF
            ' Login is done once the button reads Log out; WaitFor keeps events running until
            ' then.
            WaitFor(Function() box.btnLogin.Text = "Log out")
        End Sub)
        Return box
    End Function

    ' Presses an upload, download or delete button (confirming a delete) and answers the report.
    Private Function RunOp(btn As Button, Optional confirm As Boolean = False) As String
        Dim report As String = Nothing
        ' The confirmation box comes before the report, so PressOK is armed first.
        If confirm Then PressOK()
        WhenShown(Of Report)(Sub(r)
            report = r.rtbReport.Text
            r.OK_Button.PerformClick()
        End Sub)
        btn.PerformClick()
        ' The operation may finish after PerformClick returns, so this waits, pumping events,
        ' until the report handler has run.
        WaitFor(Function() report IsNot Nothing)
        Return report
    End Function

    Private Shared Sub WaitFor(done As Func(Of Boolean))
        ' 60 seconds at 20 ms per round allows roughly 3000 polls before the TimeoutException.
        Dim limit = Now.AddSeconds(60)
        While Not done()
            If Now > limit Then Throw New TimeoutException("The box screen did not finish.")
            ' DoEvents lets the forms' events run on this thread while it waits.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Shared Function FindRow(dgv As DataGridView, col As String, value As String) As DataGridViewRow
        ' Returns Nothing when no row matches, which the Null asserts rely on.
        Return dgv.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells(col).Value) = value)
    End Function

    Private Shared Sub SelectRow(dgv As DataGridView, col As String, value As String)
        ' Cleared first so only the matched row is selected for the button pressed next.
        dgv.ClearSelection()
        ' A missing value makes FindRow return Nothing, so the test fails here rather than later.
        FindRow(dgv, col, value).Selected = True
    End Sub

    ' A song with one page image, added as the program adds songs (its AddSong procedure with
    ' addAllparams, then UpdateImages).
    Private Shared Function NewSong(title As String) As Integer
        ' The GUID file name keeps each song's image apart in picFolder.
        Dim img = Guid.NewGuid.ToString("N") & ".png"
        Using bmp As New Drawing.Bitmap(60, 40)
            bmp.Save(Path.Combine(picFolder.Replace("\", "/"), img), Drawing.Imaging.ImageFormat.Png)
        End Using
        Using cn As New VistaDBConnection(dbConnections.curConString)
            cn.Open()
            Dim cmd = cn.CreateCommand()
            cmd.CommandText = "AddSong"
            cmd.CommandType = CommandType.StoredProcedure
            ' addAllparams fills in the procedure's parameters; CreateDate and the Identity output
            ' are added on top.
            dbConnections.addAllparams(cmd)
            cmd.Parameters.Add("@CreateDate", VistaDB.VistaDBType.DateTime)
            cmd.Parameters.Add("@Identity", VistaDB.VistaDBType.Int).Direction = ParameterDirection.Output
            ' Every parameter starts at 0, so any not named in values below still carries a value.
            For Each p As VistaDBParameter In cmd.Parameters
                p.Value = 0
            Next
            ' Minimal RTF with a chord line and a lyric line.
            Dim rtf = "{\rtf1\ansi C G" & "\par la la}"
            Dim values As New Dictionary(Of String, Object) From {
                {"@Melody", ""}, {"@SongKey", "C"}, {"@SongFile", rtf}, {"@AudioPath", ""}, {"@Notes", ""}, {"@FSize", 12},
                {"@DefaultTitle", title}, {"@Tempo", 120}, {"@Measure", 4}, {"@FirstLine", "la la"}, {"@Author", "Tester"},
                {"@CopyrightInfo", ""}, {"@LyricsFile", rtf}, {"@DefaultDisplay", 1}, {"@CapoKey", "C"}, {"@TopicList", ""},
                {"@Bibleref", ""}, {"@MaintDate", Now}, {"@songGUID", Guid.NewGuid.ToString}, {"@ChordSheet", "C G"},
                {"@LyricsText", "la la"}, {"@CCLINumber", ""}, {"@DisplayHorizontal", 1}, {"@ppsChords", 1}, {"@ppsMusic", 1},
                {"@musicKey", "C"}, {"@songnumber", ""}, {"@CreateDate", Now}}
            For Each kv In values
                cmd.Parameters(kv.Key).Value = kv.Value
            Next
            cmd.ExecuteNonQuery()
            ' The new SongID comes back in the Identity output parameter.
            Dim id = CInt(cmd.Parameters("@Identity").Value)
            Dim ds As New DataSet
            Dim t = ds.Tables.Add("Images")
            t.Columns.Add("ImgPath")
            t.Columns.Add("Posn", GetType(Integer))
            ' A single page at position 1.
            t.Rows.Add(img, 1)
            Assert.Equal("", VistaDBConn.UpdateImages(cmd, id, ds, "C", cmd))
            Return id
        End Using
    End Function
End Class
