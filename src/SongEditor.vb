''' <summary>
''' Runs the adding, editing, duplicating and tag-only editing of one song. A grid of section
''' buttons lets the user swap in one editing panel at a time. setpanels creates each panel on first
''' use, reuses it afterwards and wires it to EnableSave, so any change in it turns on saving.
''' SaveSong checks titles and musical content, then writes every opened panel inside one database
''' transaction, inserting the song row first when it is new. After the save it copies the changes
''' back into maintSong and refreshes the AllSongs list. The mode flags mbEdit, mbDuplicate and
''' mbEditTags are read throughout, so they must be set before the form loads.
''' </summary>
Public Class SongEditor
    ''' <summary>
    ''' The song every panel is built from; setparams also takes its values for any section whose
    ''' panel was never opened.
    ''' </summary>
    Public maintSong As Song
    ''' <summary>
    ''' True when changing an existing song; False makes SaveSong insert a new row through the
    ''' AddSong procedure before anything else.
    ''' </summary>
    Public mbEdit As Boolean
    ''' <summary>
    ''' Set only after a new song is saved, so FormClosing skips its unsaved-changes prompt.
    ''' </summary>
    Public mbSaved As Boolean = False
    Dim mbFirst As Boolean = False
    ''' <summary>
    ''' When True, Load builds every panel up front through setduplicatesong instead of opening the
    ''' section grid.
    ''' </summary>
    Public mbDuplicate As Boolean
    ''' <summary>
    ''' Tag-only mode: the chords, music and lyrics buttons are disabled, music validation is
    ''' skipped and no song content is inserted or updated.
    ''' </summary>
    Public mbEditTags As Boolean
    Dim pAudioPath As String = ""
    ''' <summary>
    ''' The panel currently docked in the form, or Nothing while the section grid shows; setpanels
    ''' removes it from Controls before adding the next one.
    ''' </summary>
    Dim mActivePanel As UserControl
    ''' <summary>
    ''' Set by EnableSave; together with an enabled save button it makes FormClosing ask whether to
    ''' save. A successful SaveSong clears it.
    ''' </summary>
    Dim statusChanged As Boolean = False
    ''' <summary>
    ''' Becomes True the first time the details panel is shown and stays True, so every later
    ''' setpanels call asks that panel to hide its popups.
    ''' </summary>
    Dim mbTempoShown As Boolean = False
    Public pnlChords As EditChords2
    Public pnlMusic As EditMusic
    Public pnlLyrics As EditLyrics
    Public pnlDetails As editDetails
    Public pnlTitles As EditTitles
    Public pnlAuthors As EditAuthors
    Public pnlTopics As EditCategories
    Public pnlBible As EditBibleRefs
    Public pnlLibraries As EditLibraries
    Public pnlLinks As EditLinks
    ''' <summary>
    ''' Selects the view setpanels shows; the section buttons set 1 to 10 and the two return buttons
    ''' set 0.
    ''' </summary>
    Public intCurrentIndex As Integer = 0
    Dim intArchivepps As Integer = 0
    Dim mbChgBoth As Boolean = False
    ''' <summary>
    ''' Outcome of SaveSong, also cleared by InsertSong and setparams; FormClosing cancels the close
    ''' when it ends False.
    ''' </summary>
    Dim mbsuccess As Boolean
    ''' <summary>
    ''' Set by IsValidMusic when the user goes back from the page-break warning, so SaveSong reopens
    ''' the chord panel instead of showing the generic message.
    ''' </summary>
    Dim mbchorderror As Boolean
    Dim mbchordEmpty As Boolean = False
    ''' <summary>
    ''' The song's minor flag, read from SongKey in Load and changed by the major and minor buttons.
    ''' </summary>
    Dim mbminor As Boolean
    ''' <summary>
    ''' Only when True does an edit save write the minor column.
    ''' </summary>
    Dim mbChangedKeyMinor As Boolean = False
    ''' <summary>
    ''' Set by IsValidMusic when the chord sheet cannot stand alone, meaning sheet music must be
    ''' valid instead.
    ''' </summary>
    Private mbNoMusic As Boolean = False

    ''' <summary>
    ''' Applies the user's control colours to the buttons of tsEditor only, leaving other item types
    ''' such as labels untouched.
    ''' </summary>
    Private Sub setMenuColours()
        Dim btnItem As ToolStripItem
        Dim btn As ToolStripButton
        For Each btnItem In tsEditor.Items
            If TypeOf (btnItem) Is ToolStripButton Then
                btn = btnItem
                btn.BackColor = CurrentUser.controlBackColour
                btn.ForeColor = CurrentUser.controlForeColour
            End If
        Next
    End Sub
    ''' <summary>
    ''' Releases the form's hold on every panel, the active panel and the song once closing has
    ''' finished.
    ''' </summary>
    Private Sub SongEditor_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        pnlChords = Nothing
        pnlMusic = Nothing
        pnlLyrics = Nothing
        pnlDetails = Nothing
        pnlTitles = Nothing
        pnlAuthors = Nothing
        pnlTopics = Nothing
        pnlBible = Nothing
        pnlLibraries = Nothing
        pnlLinks = Nothing
        maintSong = Nothing
        mActivePanel = Nothing
    End Sub
    ''' <summary>
    ''' Runs on every close, including the Me.Close that ends a successful SaveSong. The prompt
    ''' appears only when the user started the close, no new song was saved and gCancel is not set.
    ''' Something must also have changed with saving enabled. After a successful edit save
    ''' statusChanged is already False, so no second prompt appears.
    ''' </summary>
    Private Sub SongEditor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If e.CloseReason = CloseReason.UserClosing And mbSaved = False And gCancel = False Then
                If statusChanged And tsbSave.Enabled() Then
                    ' An OK result saves; a failed save sets e.Cancel, so the form stays open with
                    ' the user's changes.
                    If ShowMessageBox(getLangMessage("Do you want to save your changes?"), getLangMessage("VeldaRa - Add/Edit song"), "Yes", "No") = Windows.Forms.DialogResult.OK Then
                        SaveSong()
                        If Not mbsuccess Then e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        ' Whatever the prompt did, the music panel's image is closed and its viewer disposed;
        ' errors here are swallowed so closing continues.
        Try
            If pnlMusic IsNot Nothing Then
                With pnlMusic

                    .CloseImage()
                    Try
                        .picViewer.Dispose()
                    Catch ex As Exception

                    End Try

                End With
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Order matters: the song's minor flag is captured first, then the starting view is built, and
    ''' only then is saving disabled.
    ''' </summary>
    Private Sub SongEditor_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = New Icon(Me.Icon, Me.Icon.Size)
        settoolstrip(tsEditor)
        settablelayout(TableLayoutPanel1, 1.5)

        ' If the song or its key is missing, the exception is ignored and mbminor keeps its
        ' default of False.
        Try
            mbminor = maintSong.SongKey.Minor
            mbChangedKeyMinor = False
            mbFirst = False
        Catch ex As Exception

        End Try
        ' A duplicate opens on the titles panel with every panel preloaded; any other mode opens
        ' on the section grid.
        If mbDuplicate Then
            setduplicatesong()
        Else

            intCurrentIndex = 0
            setpanels()
        End If

        ' Save starts disabled whatever the panels did while loading; only EnableSave turns it on
        ' again.
        tsbSave.Enabled = False

        Try
            ' Tag-only mode blocks the three content sections; otherwise music and lyrics are
            ' enabled while chords keeps its designer state.
            If mbEditTags Then
                btnChords.Enabled = False

                btnMusic.Enabled = False

                btnLyrics.Enabled = False

            Else
                btnMusic.Enabled = True

                btnLyrics.Enabled = True

            End If
        Catch ex As Exception

        End Try
        ' A new song created while a specific library is selected gets its libraries panel loaded
        ' at once, so SaveSong includes it in its save steps. The comparison uses the translated
        ' name of All Songs.
        If mbEdit = False And CurrentUser.currentLibrary <> getLangString("All Songs") Then
            Try

                pnlLibraries = New EditLibraries(mbEdit, maintSong)
                pnlLibraries.LoadSettings()
                AddHandler pnlLibraries.Ontagchanged, AddressOf EnableSave
            Catch ex As Exception
                ShowMessageBox("Error loading Library settings", getLangMessage("Error"), "OK", "")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Builds every panel for a duplicate and keeps them hidden, so SaveSong finds them all opened.
    ''' setpanels runs first with index 4, which creates, loads and shows the titles panel. The
    ''' remaining panels are created here and stay off screen until their button is pressed. Content
    ''' panels and tag panels load in separate Try blocks, so a failure in one group does not stop
    ''' the other. Libraries and links report their own load errors, and handlers are attached after
    ''' loading.
    ''' </summary>
    Private Sub setduplicatesong()
        intCurrentIndex = 4
        setpanels()
        pnlChords = New EditChords2(mbEdit, maintSong)
        pnlMusic = New EditMusic(mbEdit, maintSong)
        pnlLyrics = New EditLyrics(mbEdit, maintSong)
        Try
            pnlChords.LoadSettings()
            pnlMusic.LoadSettings()
            pnlLyrics.LoadSettings()

            pnlChords.Visible = False
            pnlChords.Visible = False
            pnlLyrics.Visible = False
        Catch ex As Exception

        End Try
        AddHandler pnlChords.Ontagchanged, AddressOf EnableSave
        AddHandler pnlMusic.Ontagchanged, AddressOf EnableSave
        AddHandler pnlLyrics.Ontagchanged, AddressOf EnableSave
        ' The lyrics panel's chords button copies lyrics out of the chord sheet.
        AddHandler pnlLyrics.tsbChords.Click, Sub() ExtractLyricsFromChords()
        ' Both key mode buttons mark the song changed and switch the chord panel between major and
        ' minor.
        AddHandler pnlChords.btnmajor.Click, AddressOf majorKeyChanged
        AddHandler pnlChords.btnminor.Click, AddressOf minorKeyChanged
        Try
            pnlDetails = New editDetails(mbEdit, maintSong, AllSongs.mbPlaylist)
            pnlAuthors = New EditAuthors(mbEdit, maintSong)
            pnlTopics = New EditCategories(mbEdit, maintSong)
            pnlBible = New EditBibleRefs(mbEdit, maintSong)

            pnlLibraries = New EditLibraries(mbEdit, maintSong)

            pnlLinks = New EditLinks(mbEdit, maintSong)
            Try
                pnlDetails.LoadSettings()

                pnlTitles.LoadSettings()
                pnlAuthors.LoadSettings()
                pnlTopics.LoadSettings()
                pnlBible.LoadSettings()
                Try
                    pnlLibraries.LoadSettings()
                Catch ex As Exception
                    ShowMessageBox("Error loading Library settings", getLangMessage("Error"), "OK", "")
                End Try
                Try
                    pnlLinks.LoadSettings()
                Catch ex As Exception
                    ShowMessageBox("Error loading song links", getLangMessage("Error"), "OK", "")
                End Try

                pnlDetails.Visible = False
                pnlAuthors.Visible = False
                pnlTopics.Visible = False
                pnlBible.Visible = False

                pnlLibraries.Visible = False

                pnlLinks.Visible = False

            Catch ex As Exception

            End Try

            ' Link clicks in the details notes box are forwarded to rtbLink_Clicked.
            AddHandler pnlDetails.Ontagchanged, AddressOf EnableSave
            AddHandler pnlDetails.rtbNotes.LinkClicked, AddressOf rtbLink_Clicked
            AddHandler pnlAuthors.Ontagchanged, AddressOf EnableSave
            AddHandler pnlTopics.Ontagchanged, AddressOf EnableSave
            AddHandler pnlBible.Ontagchanged, AddressOf EnableSave
            AddHandler pnlLibraries.Ontagchanged, AddressOf EnableSave
            AddHandler pnlLinks.Ontagchanged, AddressOf EnableSave
        Catch ex As Exception

        End Try

    End Sub
    Private Sub minorKeyChanged(sender As Object, e As EventArgs)
        EnableSave(sender, e)
        chgMajorMinor(True)
    End Sub
    Private Sub majorKeyChanged(sender As Object, e As EventArgs)
        EnableSave(sender, e)
        chgMajorMinor(False)
    End Sub
    ''' <summary>
    ''' Records the new mode, tells an opened chord panel to convert to it, and flags the change so
    ''' an edit save writes the minor column. If the chord panel was never opened, only the flags
    ''' change.
    ''' </summary>
    Private Sub chgMajorMinor(bVal As Boolean)
        mbminor = bVal
        If pnlChords IsNot Nothing Then


            pnlChords.chgChordsMinor(bVal)
        End If
        mbChangedKeyMinor = True


    End Sub
    Private Sub btnChords_Click(sender As Object, e As EventArgs) Handles btnChords.Click
        intCurrentIndex = 1
        setpanels()
    End Sub

    Private Sub btnMusic_Click(sender As Object, e As EventArgs) Handles btnMusic.Click
        intCurrentIndex = 2
        setpanels()
    End Sub

    Private Sub btnLyrics_Click(sender As Object, e As EventArgs) Handles btnLyrics.Click
        intCurrentIndex = 3
        setpanels()
    End Sub

    Private Sub btnTitles_Click(sender As Object, e As EventArgs) Handles btnTitles.Click
        intCurrentIndex = 4
        setpanels()
    End Sub

    Private Sub btnAuthor_Click(sender As Object, e As EventArgs) Handles btnAuthor.Click
        intCurrentIndex = 5
        setpanels()
    End Sub

    Private Sub btnCat_Click(sender As Object, e As EventArgs) Handles btnCat.Click
        intCurrentIndex = 6
        setpanels()
    End Sub

    Private Sub btnLib_Click(sender As Object, e As EventArgs) Handles btnLib.Click
        intCurrentIndex = 7
        setpanels()
    End Sub

    ''' <summary>
    ''' Index 8 has no case of its own in setpanels and reaches details through Case Else.
    ''' </summary>
    Private Sub btnDetails_Click(sender As Object, e As EventArgs) Handles btnDetails.Click
        intCurrentIndex = 8
        setpanels()
    End Sub

    Private Sub btnBible_Click(sender As Object, e As EventArgs) Handles btnBible.Click
        intCurrentIndex = 9
        setpanels()
    End Sub

    Private Sub btnLinks_Click(sender As Object, e As EventArgs) Handles btnLinks.Click
        intCurrentIndex = 10
        setpanels()
    End Sub
    ''' <summary>
    ''' intCurrentIndex selects the view: 0 is the section grid, 1 to 7 are chords, music, lyrics,
    ''' titles, authors, categories and libraries, 9 and 10 are Bible references and links, and any
    ''' other value shows details.
    ''' </summary>
    Private Sub setpanels()
        Dim drawPanel As UserControl = Nothing
        ' Once details has been shown, its popups are hidden before every view change.
        If mbTempoShown Then pnlDetails.HidePopupWindows()
        ' Returning to the grid brings back save and cancel and hides the return buttons. The
        ' active panel is taken off the form but kept in its field, so its edits remain for
        ' SaveSong.
        If intCurrentIndex = 0 Then
            btnsVisible(True)


            pnlSelectEdit.Visible = True
            tslDesc.Text = "Song Editor"
            If mActivePanel IsNot Nothing Then
                mActivePanel.Hide()
                Me.Controls.Remove(mActivePanel)
                mActivePanel = Nothing
            End If


        Else
            ' Each case creates its panel only once, hooks its change events and loads its
            ' settings; later visits reuse the same instance with any unsaved edits.
            Select Case intCurrentIndex
                Case 1
                    If pnlChords Is Nothing Then
                        pnlChords = New EditChords2(mbEdit, maintSong)
                        AddHandler pnlChords.Ontagchanged, AddressOf EnableSave
                        AddHandler pnlChords.btnmajor.Click, AddressOf majorKeyChanged
                        AddHandler pnlChords.btnminor.Click, AddressOf minorKeyChanged
                        pnlChords.LoadSettings()
                    End If

                    drawPanel = pnlChords
                    tslDesc.Text = "Chord sheet"
                Case 2
                    If pnlMusic Is Nothing Then
                        pnlMusic = New EditMusic(mbEdit, maintSong)
                        AddHandler pnlMusic.Ontagchanged, AddressOf EnableSave
                        pnlMusic.LoadSettings()

                    End If

                    drawPanel = pnlMusic
                    tslDesc.Text = "Sheet music"
                Case 3
                    If pnlLyrics Is Nothing Then
                        pnlLyrics = New EditLyrics(mbEdit, maintSong)

                        AddHandler pnlLyrics.Ontagchanged, AddressOf EnableSave
                        AddHandler pnlLyrics.tsbChords.Click, Sub() ExtractLyricsFromChords()
                        pnlLyrics.LoadSettings()

                    End If
                    drawPanel = pnlLyrics
                    tslDesc.Text = "Lyrics"
                Case 4
                    If pnlTitles Is Nothing Then
                        pnlTitles = New EditTitles(mbEdit, maintSong)
                        AddHandler pnlTitles.Ontagchanged, AddressOf EnableSave
                        pnlTitles.LoadSettings()
                    End If
                    drawPanel = pnlTitles
                    tslDesc.Text = "Titles"
                Case 5
                    If pnlAuthors Is Nothing Then
                        pnlAuthors = New EditAuthors(mbEdit, maintSong)
                        AddHandler pnlAuthors.Ontagchanged, AddressOf EnableSave
                        pnlAuthors.LoadSettings()

                    End If
                    drawPanel = pnlAuthors
                    tslDesc.Text = "Authors, Composers"

                Case 6
                    If pnlTopics Is Nothing Then
                        pnlTopics = New EditCategories(mbEdit, maintSong)
                        AddHandler pnlTopics.Ontagchanged, AddressOf EnableSave
                        pnlTopics.LoadSettings()



                    End If
                    drawPanel = pnlTopics
                    tslDesc.Text = "Categories"
                Case 7
                    If pnlLibraries Is Nothing Then
                        pnlLibraries = New EditLibraries(mbEdit, maintSong)
                        AddHandler pnlLibraries.Ontagchanged, AddressOf EnableSave
                        Try
                            pnlLibraries.LoadSettings()
                        Catch ex As Exception
                            ShowMessageBox("Error loading Library settings", getLangMessage("Error"), "OK", "")
                            ' Leaving on a load failure keeps the previous view on screen, while
                            ' the new panel object stays assigned to its field.
                            Exit Sub
                        End Try

                    End If
                    drawPanel = pnlLibraries
                    tslDesc.Text = "Libraries"
                Case 9
                    If pnlBible Is Nothing Then
                        pnlBible = New EditBibleRefs(mbEdit, maintSong)
                        AddHandler pnlBible.Ontagchanged, AddressOf EnableSave
                        pnlBible.LoadSettings()
                    End If
                    drawPanel = pnlBible
                    tslDesc.Text = "Bible references"
                Case 10
                    If pnlLinks Is Nothing Then
                        pnlLinks = New EditLinks(mbEdit, maintSong)
                        AddHandler pnlLinks.Ontagchanged, AddressOf EnableSave
                        Try
                            pnlLinks.LoadSettings()
                        Catch ex As Exception
                            ShowMessageBox("Error loading song links", getLangMessage("Error"), "OK", "")
                            ' Same early exit as for libraries when the links fail to load.
                            Exit Sub
                        End Try
                    End If
                    drawPanel = pnlLinks
                    tslDesc.Text = "Links"
                ' Showing details arms mbTempoShown, so later view changes close its popups.
                Case Else
                    If pnlDetails Is Nothing Then


                        pnlDetails = New editDetails(mbEdit, maintSong, AllSongs.mbPlaylist)

                        AddHandler pnlDetails.Ontagchanged, AddressOf EnableSave
                        AddHandler pnlDetails.rtbNotes.LinkClicked, AddressOf rtbLink_Clicked
                        pnlDetails.LoadSettings()

                    End If
                    drawPanel = pnlDetails
                    mbTempoShown = True
                    tslDesc.Text = "Song details"
            End Select
            If drawPanel IsNot Nothing Then
                btnsVisible(False)
                ' The outgoing panel leaves Controls but keeps its field, so its edits survive
                ' until SaveSong.
                If mActivePanel IsNot Nothing Then
                    mActivePanel.Hide()
                    Me.Controls.Remove(mActivePanel)
                End If

                drawPanel.Dock = DockStyle.Fill
                drawPanel.BackColor = CurrentUser.mainBackColour
                drawPanel.Show()
                Me.Controls.Add(drawPanel)
                pnlSelectEdit.Visible = False
                mActivePanel = drawPanel
                ' WinForms docks controls from the back of the z-order first, so sending the strip
                ' back lets the filled panel take only the space the strip leaves.
                tsEditor.SendToBack()
                ' An empty music panel gets a first blank page to edit; a Nothing image list is
                ' left alone.
                If intCurrentIndex = 2 Then
                    If pnlMusic.pImages IsNot Nothing Then
                        If pnlMusic.pImages.Count = 0 Then pnlMusic.addnewpage()
                    End If
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' True shows save and cancel for the grid; False shows the buttons that return to the grid
    ''' while a panel is open.
    ''' </summary>
    Private Sub btnsVisible(bVal As Boolean)
        tsbSongEditor.Visible = Not bVal
        tsbReturn.Visible = Not bVal
        tsbSave.Visible = bVal
        tsbCancel.Visible = bVal
    End Sub
    ''' <summary>
    ''' Lets the user pick a PDF and passes it to MusicImportPDF, numbering the imported pages after
    ''' the song's existing images. For example, a song with 3 images starts importing at page 4.
    ''' Cancelling the dialog or an empty name returns without action, and other errors are shown
    ''' with their message.
    ''' </summary>
    Private Sub ImportPDF()

        Dim strpdfname As String
        Dim oFile As System.IO.FileInfo

        Dim sExt As String
        Dim dd As New OpenFileDialog


        Try

            With dd
                .Filter = "Pdf files(*.pdf)|*.pdf"
                .FilterIndex = 1
                .AddExtension = True

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    strpdfname = .FileName

                    If strpdfname = "" Then
                        Exit Sub
                    End If
                    oFile = My.Computer.FileSystem.GetFileInfo(.FileName)
                    sExt = oFile.Extension.ToLower
                Else
                    Exit Sub
                End If
            End With


            Dim dlgbox As New MusicImportPDF(strpdfname)
            dlgbox.intStartPageNo = maintSong.Images.Count + 1
            dlgbox.activeParent = Me
            dlgbox.ShowDialog()

        Catch ex As Exception

            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try

    End Sub
    ''' <summary>
    ''' Handles every panel's Ontagchanged and the key buttons. A call with no sender changes
    ''' nothing; any other marks the form dirty and enables saving, which FormClosing checks before
    ''' prompting.
    ''' </summary>
    Private Sub EnableSave(sender As Object, e As EventArgs)
        Try
            If sender Is Nothing Then
                Exit Sub
            End If
        Catch ex As Exception

        End Try
        statusChanged = True
        tsbSave.Enabled = True
    End Sub
    ''' <summary>
    ''' Fills the lyrics panel from the chord sheet. The chord panel is created and loaded if
    ''' needed, because the text is read from its rich text box. An empty sheet, or one equal to
    ''' pnlChords.strText, is refused with a message. Otherwise ExtractLyrics' result replaces the
    ''' current lyrics selection or goes in at the caret, and the text takes the user's control
    ''' colour.
    ''' </summary>
    Private Sub ExtractLyricsFromChords()
        With pnlLyrics
            If pnlChords Is Nothing Then
                pnlChords = New EditChords2(mbEdit, maintSong)
                AddHandler pnlChords.Ontagchanged, AddressOf EnableSave
                AddHandler pnlChords.btnmajor.Click, AddressOf majorKeyChanged
                AddHandler pnlChords.btnminor.Click, AddressOf minorKeyChanged
                pnlChords.LoadSettings()

            End If
            If pnlChords.rtbSong.Text = "" Or pnlChords.rtbSong.Text = pnlChords.strText Then
                ShowMessageBox("No chord sheet has been set up", "No chord sheet", "OK", "")

            Else

                .rtbLyrics.SelectedText = ExtractLyrics(pnlChords.rtbSong, pnlChords.mySong)
                .rtbLyrics.ForeColor = CurrentUser.controlForeColour
            End If
        End With
    End Sub
    ''' <summary>
    ''' Decides whether the song has enough musical content to save. A chord sheet counts if its
    ''' panel changed and is valid, or, when never opened, if maintSong.SongFile is not empty. An
    ''' untouched chord panel counts only while editing. Otherwise mbNoMusic is set and sheet music
    ''' must pass: the music panel's IsValid if opened, else at least one PMParts entry and one
    ''' image. Example: a new song with an unchanged chord panel, no music panel and no PMParts
    ''' returns False.
    ''' </summary>
    Private Function IsValidMusic() As Boolean


        mbchorderror = False

        mbNoMusic = False
        If pnlChords IsNot Nothing Then
            If pnlChords.hasChanges Then
                If Not pnlChords.IsValid Then
                    ' The page-break warning is the only failure the user may override. An OK
                    ' result returns False with mbchorderror set, while saving anyway clears the
                    ' message and falls through to the music check.
                    If pnlChords.errormessage = "checklines" Then
                        If ShowMessageBox(getLangMessage("You have entered ") & pnlChords.rtbSong.Lines.Length & getLangMessage(" lines but no page breaks, so your text may appear small on the screen.") & vbCrLf & getLangMessage("Use Page breaks to improve the appearance of your chord sheet.") & vbCrLf & "Also remember that lines are not wrapped, so if you have a very long line it will fit to the screen and may make all your text look small.", "Warning", "Go back to edit", "Save anyway") = DialogResult.OK Then
                            mbchorderror = True
                            Return False  'go back and edit

                        Else
                            pnlChords.errormessage = ""
                            mbNoMusic = True
                        End If
                    Else
                        ' Any other chord failure is not reported here; the song can still save if
                        ' its sheet music is valid.
                        mbNoMusic = True
                    End If
                End If
            ElseIf Not mbEdit Then
                mbNoMusic = True
            End If

        Else
            If maintSong.SongFile = "" Then mbNoMusic = True
        End If
        If pnlMusic IsNot Nothing Then
            If mbNoMusic Then
                If Not pnlMusic.IsValid Then Return False
                Try
                    ' Clearing the chord message lets SaveSong save that panel; a message left
                    ' there would fail the whole save.
                    If pnlChords IsNot Nothing Then pnlChords.errormessage = ""
                Catch ex As Exception

                End Try
            End If
        Else
            If mbNoMusic Then
                If maintSong.PMParts.Count = 0 Then
                    Return False
                End If
                If maintSong.Images.Count = 0 Then
                    Return False
                End If
                Try
                    If pnlChords IsNot Nothing Then pnlChords.errormessage = ""
                Catch ex As Exception

                End Try
            End If
        End If

        Return True

    End Function
    ''' <summary>
    ''' Saves everything in one transaction and closes the form on success. It refuses when no panel
    ''' was ever opened and requires a title. Music is validated unless in tag-only mode, or editing
    ''' with none of chords, music or lyrics opened. Inside the transaction it inserts or updates,
    ''' stopping at the first panel that reports an error. mbsuccess carries the outcome and decides
    ''' commit or rollback. After a commit, the panels copy their changes into maintSong and
    ''' AllSongs is refreshed.
    ''' </summary>
    Public Sub SaveSong()

        If pnlChords Is Nothing And pnlMusic Is Nothing And pnlLyrics Is Nothing And pnlDetails Is Nothing And pnlTitles Is Nothing And pnlAuthors Is Nothing And pnlTopics Is Nothing And pnlBible Is Nothing And pnlLinks Is Nothing And pnlLibraries Is Nothing Then
            ShowMessageBox("Nothing to save!", "No changes", "OK", "")
            Exit Sub
        End If
        mbsuccess = True


        ' Here setpanels creates the titles panel at index 4, so AddToList can start a new entry
        ' right away.
        If pnlTitles Is Nothing And maintSong.Titles.Count = 0 Then

            ShowMessageBox("Please add at least one title", "No title", "OK", "")
            mbsuccess = False
            intCurrentIndex = 4
            setpanels()
            pnlTitles.AddToList()
            Exit Sub
        End If

        ' An opened titles panel must also pass its own check, with the same recovery.
        If pnlTitles IsNot Nothing Then

            If Not (pnlTitles.IsValid) Then
                ShowMessageBox(pnlTitles.errormessage, getAnnotMessage("Cannot save"), "OK", "")
                mbsuccess = False
                intCurrentIndex = 4
                setpanels()
                pnlTitles.AddToList()
                Exit Sub

            End If
        End If

        ' Editing with none of the three content panels opened leaves the stored content
        ' unchanged, so there is nothing to validate.
        If pnlChords Is Nothing And pnlMusic Is Nothing And pnlLyrics Is Nothing And mbEdit Then

        Else
            If Not mbEditTags Then
                If Not IsValidMusic() Then
                    mbsuccess = False

                    Try
                        ' A page-break return reopens the chord sheet; any other failure means
                        ' there is neither a usable chord sheet nor sheet music.
                        If mbchorderror Then
                            If pnlChords.errormessage = "checklines" Then


                                If intCurrentIndex <> 1 Then
                                    intCurrentIndex = 1
                                End If

                                setpanels()
                            End If

                        Else
                            ShowMessageBox("You must add sheet music or a chord sheet!", getAnnotMessage("Cannot save"), "OK", "")
                        End If
                    Catch ex As Exception
                    End Try

                    Exit Sub


                End If

            End If
        End If
        ' One connection, command and transaction are shared by the insert and every panel Save,
        ' so a failure in any step rolls all of them back.
        Using myConnect As New VistaDB.Provider.VistaDBConnection(dbConnections.curConString)

            Try
                myConnect.Open()


                Dim tranSaction As VistaDB.Provider.VistaDBTransaction

                Dim cmd As VistaDB.Provider.VistaDBCommand = myConnect.CreateCommand()


                tranSaction = myConnect.BeginTransaction()
                With cmd

                    Try

                        ' A new song that is not tag-only is inserted first. InsertSong fills the
                        ' content through setparams and stores the new key in maintSong.SongID.
                        If Not mbEdit And mbEditTags = False Then
                            Try
                                cmd.CommandText = "AddSong"
                                cmd.CommandType = CommandType.StoredProcedure
                                cmd.Transaction = tranSaction
                                InsertSong(cmd)

                                mbChgBoth = False
                            Catch ex As Exception
                                mbsuccess = False
                                ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")


                            End Try
                        End If
                        If mbsuccess = True And Not mbEditTags Then
                            ' Lyrics and chords are saved separately only for an existing song;
                            ' for a new one their content already went into the AddSong
                            ' parameters.
                            If mbEdit Then
                                ' Only an explicit major/minor change writes the minor column, as
                                ' 1 for minor and 0 for major.
                                If mbChangedKeyMinor Then
                                    Dim minparam As Integer
                                    If mbminor Then
                                        minparam = 1
                                    Else
                                        minparam = 0
                                    End If
                                    Try
                                        cmd.CommandText = "Update songs set minor = " & minparam & " where songid = " & maintSong.SongID
                                        cmd.CommandType = CommandType.Text
                                        cmd.ExecuteNonQuery()
                                    Catch ex As Exception
                                        mbsuccess = False
                                        ShowMessageBox(ex.Message, "Error changing key type minor/major", "OK", "")

                                    End Try


                                End If


                                If pnlLyrics IsNot Nothing And mbsuccess = True Then


                                    If pnlLyrics.hasChanges Then

                                        pnlLyrics.Save(cmd)
                                        If pnlLyrics.errormessage <> "" Then
                                            ShowMessageBox(pnlLyrics.errormessage, "Error updating Lyrics", "OK", "")
                                            mbsuccess = False
                                        End If

                                    End If

                                End If


                                If pnlChords IsNot Nothing And mbsuccess = True Then

                                    If pnlChords.hasChanges Then
                                        ' A leftover chord message skips the save and then fails
                                        ' the whole transaction below.
                                        If pnlChords.errormessage = "" Then pnlChords.Save(cmd)


                                        If pnlChords.errormessage <> "" Then
                                            ShowMessageBox(pnlChords.errormessage, "Error updating Chords", "OK", "")
                                            mbsuccess = False
                                        Else

                                            mbChgBoth = False
                                        End If
                                    End If

                                End If


                            End If

                            ' Music saves for new and edited songs alike; for a new song this
                            ' happens after the insert.
                            If pnlMusic IsNot Nothing And mbsuccess = True Then
                                If pnlMusic.hasChanges Then
                                    pnlMusic.Save(cmd)


                                    If pnlMusic.errormessage <> "" Then
                                        ShowMessageBox(pnlMusic.errormessage, "Error updating Sheet Music", "OK", "")
                                        mbsuccess = False
                                    Else

                                        mbChgBoth = False
                                    End If
                                End If

                            End If
                        End If
                        ' Details, titles, authors, categories, libraries and links save in every
                        ' mode, including tag-only edits, provided their panel was opened. A
                        ' duplicate's tag panels hold the original's tags and save them unchanged.
                        If pnlDetails IsNot Nothing And mbsuccess = True Then
                            If pnlDetails.hasChanges Then
                                pnlDetails.Save(cmd)
                                If pnlDetails.errormessage <> "" Then
                                    ShowMessageBox(pnlDetails.errormessage, "Error updating details", "OK", "")
                                    mbsuccess = False
                                End If
                            End If

                        End If
                        If pnlTitles IsNot Nothing And mbsuccess = True Then
                            If pnlTitles.hasChanges Then
                                pnlTitles.Save(cmd)
                                If pnlTitles.errormessage <> "" Then
                                    ShowMessageBox(pnlTitles.errormessage, "Error updating Titles", "OK", "")
                                    mbsuccess = False
                                End If
                            End If

                        End If

                        If pnlAuthors IsNot Nothing And mbsuccess = True Then

                            If pnlAuthors.hasChanges Or mbDuplicate Then

                                pnlAuthors.Save(cmd)
                                If pnlAuthors.errormessage <> "" Then
                                    ShowMessageBox(pnlAuthors.errormessage, "Error updating Authors", "OK", "")
                                    mbsuccess = False
                                End If
                            End If

                        End If
                        If pnlTopics IsNot Nothing And mbsuccess = True Then
                            If pnlTopics.hasChanges Or mbDuplicate Then
                                pnlTopics.Save(cmd)

                                If pnlTopics.errormessage <> "" Then
                                    ShowMessageBox(pnlTopics.errormessage, "Error updating Categories", "OK", "")
                                    mbsuccess = False
                                End If
                            End If

                        End If
                        If pnlBible IsNot Nothing And mbsuccess = True And CurrentUser.UseBible Then
                            If pnlBible.hasChanges Or mbDuplicate Then
                                pnlBible.Save(cmd)

                                If pnlBible.errormessage <> "" Then
                                    ShowMessageBox(pnlBible.errormessage, "Error updating Bible references", "OK", "")
                                    mbsuccess = False
                                End If
                            End If

                        End If

                        If pnlLibraries IsNot Nothing And mbsuccess = True Then
                            If pnlLibraries.hasChanges Or mbDuplicate Then
                                pnlLibraries.Save(cmd)

                                If pnlLibraries.errormessage <> "" Then
                                    ShowMessageBox(pnlLibraries.errormessage, "Error updating Libraries", "OK", "")
                                    mbsuccess = False
                                End If
                            End If

                        End If
                        If pnlLinks IsNot Nothing And mbsuccess = True Then
                            If pnlLinks.hasChanges Or mbDuplicate Then
                                pnlLinks.Save(cmd)

                                If pnlLinks.errormessage <> "" Then
                                    ShowMessageBox(pnlLinks.errormessage, "Error updating Song Links", "OK", "")
                                    mbsuccess = False
                                End If
                            End If

                        End If
                        ' Commit happens only if every step left mbsuccess True; otherwise nothing
                        ' written in this save remains.
                        If mbsuccess = True Then
                            tranSaction.Commit()

                        Else
                            tranSaction.Rollback()
                            ShowMessageBox("Unable to update song", "Update not successful", "OK", "")


                        End If

                    Catch ex As Exception
                        ' An exception from any step inside the transaction also rolls it back.
                        mbsuccess = False
                        tranSaction.Rollback()

                        ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")

                    End Try
                End With
            Catch ex As Exception
                ' Errors outside the inner block, such as opening the connection, are only
                ' reported.
                mbsuccess = False
                ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            End Try
        End Using
        ' After a commit the form is no longer dirty, so the Me.Close at the end does not prompt
        ' again.
        If mbsuccess Then
            statusChanged = False

            If mbEdit Then
                Dim bIsInLibrary As Boolean

                ' Content panels copy into maintSong only outside tag mode and only when they
                ' changed.
                If Not mbEditTags Then


                    Try

                        If pnlLyrics IsNot Nothing Then
                            If pnlLyrics.hasChanges Then pnlLyrics.updateMySong()
                        End If

                        If pnlChords IsNot Nothing Then
                            If pnlChords.hasChanges Then pnlChords.updateMySong()
                        End If

                        If pnlMusic IsNot Nothing Then
                            If pnlMusic.hasChanges Then pnlMusic.updateMySong()
                        End If

                    Catch ex As Exception

                    End Try
                End If
                ' Each tag panel update has its own Try: for a panel never opened, the hasChanges
                ' call on Nothing throws, and only that panel is skipped.
                Try

                    If pnlDetails.hasChanges Then pnlDetails.updateMySong()

                Catch ex As Exception

                End Try
                Try

                    If pnlTitles.hasChanges Then pnlTitles.updateMySong()

                Catch ex As Exception

                End Try
                Try
                    If pnlAuthors.hasChanges Then pnlAuthors.updateMySong()

                Catch ex As Exception

                End Try
                Try
                    If pnlTopics.hasChanges Then pnlTopics.updateMySong()

                Catch ex As Exception

                End Try
                Try
                    If CurrentUser.UseBible Then

                        If pnlBible.hasChanges Then pnlBible.updateMySong()
                    End If
                Catch ex As Exception

                End Try

                Try
                    If pnlLibraries.hasChanges Then pnlLibraries.updateMySong()
                Catch ex As Exception

                End Try
                Try
                    If pnlLinks.hasChanges Then pnlLinks.updateMySong()
                Catch ex As Exception

                End Try
                bIsInLibrary = False

                ' Any of these three names counts as the all-songs library, so the song stays
                ' listed. Otherwise an opened libraries panel decides, and the song is assumed to
                ' remain when that panel is not opened or its check fails.
                Select Case CurrentUser.currentLibrary
                    Case "All Songs", "Tous les chants", "Alle Songs"
                        bIsInLibrary = True
                    Case Else
                        If pnlLibraries IsNot Nothing Then
                            Try
                                bIsInLibrary = pnlLibraries.inCurLibrary()
                            Catch ex As Exception
                                bIsInLibrary = True
                            End Try
                        Else
                            bIsInLibrary = True
                        End If

                End Select

                ' An edited song that left the current library is dropped from AllSongs, with its
                ' details hidden first in tag mode.
                If Not bIsInLibrary And AllSongs.Created Then

                    ShowMessageBox(getLangLibMsg("This song is not in the current library and will be removed from the list."), getLangLibMsg("Song in library"), "OK", "")
                    If mbEditTags Then AllSongs.hidedetails()
                    AllSongs.RefreshData()

                Else
                    ' After the refresh, a changed title is typed again into the AllSongs search
                    ' box so the list finds the song under its new default title. Focus moves
                    ' there only outside tag mode.
                    If pnlTitles IsNot Nothing Then
                        If pnlTitles.hasChanges Then
                            With AllSongs
                                If .Created Then
                                    .mbfirst = False
                                    .RefreshData()
                                    .mbfirst = False
                                    .tbTitles.Clear()
                                    .mbfirst = True
                                    AutoComplete = True
                                    .tbTitles.Text = pnlTitles.strNewDefTitle
                                    If .lbTitles.Visible = False Then .setTitles()
                                    If Not mbEditTags Then

                                        .tbTitles.Focus()
                                    End If
                                End If
                            End With

                        End If
                    End If

                    ' Tag mode refreshes the tags shown in AllSongs.
                    If mbEditTags Then

                        AllSongs.updateTags()
                    End If
                End If

            Else
                'not edit
                With AllSongs
                    ' For a new song, the list is cleared of its current song and refreshed, the
                    ' new default title is typed into the search box, and the matching song is
                    ' fetched when a title row is selected but no song is.
                    If .Created Then
                        .curSong = Nothing
                        .mbfirst = False
                        .RefreshData()
                        .mbfirst = True
                        If .lbTitles.Visible = False Then .setTitles()
                        AutoComplete = True
                        .tbTitles.Text = pnlTitles.strNewDefTitle
                        .tbTitles.Focus()
                        If .curSong Is Nothing And .lbTitles.SelectedIndex >= 0 Then .getTitleSong()
                    End If
                End With
                ' Marks the form saved so FormClosing does not prompt.
                mbSaved = True
            End If
        End If
        ' Closing happens only on success; a failed save leaves the form open with the user's
        ' changes.
        If mbsuccess Then Me.Close()

    End Sub
    Private Sub InsertSong(ByVal cmd As VistaDB.Provider.VistaDBCommand)
        Try

            With cmd
                dbConnections.addAllparams(cmd)

                .Parameters.Add("@CreateDate", VistaDB.VistaDBType.DateTime)
                .Parameters("@CreateDate").Value = Date.Now.Date


                .Parameters.Add("@Identity", VistaDB.VistaDBType.Int)
                .Parameters("@Identity").Direction = ParameterDirection.Output


                setparams(cmd)
                ' setparams clears mbsuccess on any error; the procedure is then not run, and
                ' dbConnections.ErrorMessage is shown.
                If mbsuccess Then
                    If .ExecuteNonQuery() = 1 Then

                        maintSong.SongID = cmd.Parameters("@Identity").Value
                        mbsuccess = True
                    Else
                        mbsuccess = False
                        ShowMessageBox("Could not insert song", "Unable to insert song", "OK", "")

                    End If
                Else
                    gMsgResult = ShowMessageBox(dbConnections.ErrorMessage, getLangMessage("Error"), "OK", "")

                End If

            End With
        Catch ex As Exception
            ShowMessageBox(ex.Message, "Error inserting song", "OK", "")

            mbsuccess = False

        End Try


    End Sub


    ''' <summary>
    ''' Fills the insert parameters section by section. An opened panel writes its own values
    ''' through setAddParams, while an unopened section takes its values from maintSong. The last
    ''' group sets fixed values and the modification time. Any exception clears mbsuccess, so
    ''' InsertSong skips the call.
    ''' </summary>
    Private Sub setparams(ByVal cmd As VistaDB.Provider.VistaDBCommand)


        Try

            With cmd
                ' Without a chord panel, the key and capo parameters both take the song's current
                ' key through getEnglishChord, and the chord sheet text comes from SongFile via
                ' ConvertRtfToText. DefaultDisplay starts at 1.
                If pnlChords Is Nothing Then

                    .Parameters("@FSize").Value = maintSong.fSize
                    .Parameters("@SongFile").Value = maintSong.SongFile
                    .Parameters("@SongKey").Value = getEnglishChord(maintSong.SongKey.CurrentKey)
                    .Parameters("@keyFlat").Value = maintSong.SongKey.keyFlat
                    .Parameters("@CapoKey").Value = getEnglishChord(maintSong.SongKey.CurrentKey)
                    .Parameters("@ChordSheet").Value = ConvertRtfToText(maintSong.SongFile)
                    .Parameters("@ppsChords").Value = maintSong.ppsChords

                    .Parameters("@DisplayCapo").Value = maintSong.DisplayCapoChords
                    .Parameters("@DefaultDisplay").Value = 1
                Else
                    pnlChords.setAddParams(cmd)
                    .Parameters("@DefaultDisplay").Value = maintSong.defaultDisplay
                End If
                ' This block runs after the chord block, so without a music panel DefaultDisplay
                ' ends as 0 whatever was set above.
                If pnlMusic Is Nothing Then
                    .Parameters("@ppsMusic").Value = maintSong.ppsMusic
                    .Parameters("@musicKey").Value = maintSong.MusicKey

                    .Parameters("@DefaultDisplay").Value = 0
                Else
                    pnlMusic.setAddParams(cmd)
                End If

                ' With no lyrics panel and no stored lyrics, an opened chord panel supplies lyrics
                ' extracted from its sheet, kept in maintSong as plain text and as RTF. An
                ' extraction error leaves maintSong unchanged.
                If pnlLyrics Is Nothing Then
                    If maintSong.Lyrics = "" Then
                        If pnlChords IsNot Nothing Then

                            Try
                                Dim lyricstr = ExtractLyrics(pnlChords.rtbSong, pnlChords.mySong)

                                maintSong.LyricsFile = ConverttoRtf(lyricstr)
                                maintSong.Lyrics = lyricstr
                            Catch ex As Exception

                            End Try

                        End If
                    End If

                    .Parameters("@LyricsFile").Value = maintSong.LyricsFile
                    .Parameters("@LyricsText").Value = maintSong.Lyrics
                Else
                    pnlLyrics.setAddParams(cmd)
                End If

                ' The titles parameters always come from the titles panel, never from maintSong.
                pnlTitles.setAddParams(cmd)

                If pnlAuthors Is Nothing Then
                    .Parameters("@Author").Value = maintSong.Author
                Else
                    pnlAuthors.setAddParams(cmd)
                End If
                ' A missing topic string is sent as an empty string rather than Nothing; the Bible
                ' reference below does the same.
                If pnlTopics Is Nothing Then

                    If maintSong.TopicStr Is Nothing Then
                        .Parameters("@TopicList").Value = ""
                    Else
                        .Parameters("@TopicList").Value = maintSong.TopicStr
                    End If
                Else
                    pnlTopics.setAddParams(cmd)
                End If
                ' Bible parameters are set only when the user has Bible references enabled.
                If CurrentUser.UseBible Then
                    If pnlBible Is Nothing Then
                        If maintSong.BibleRefstr Is Nothing Then
                            .Parameters("@Bibleref").Value = ""
                        Else
                            .Parameters("@Bibleref").Value = maintSong.BibleRefstr
                        End If
                    Else
                        pnlBible.setAddParams(cmd)
                    End If
                End If

                If pnlDetails Is Nothing Then
                    .Parameters("@Tempo").Value = maintSong.Tempo
                    ' Measure is fixed at 4 when details were never opened.
                    .Parameters("@Measure").Value = 4
                    .Parameters("@Melody").Value = maintSong.Melody
                    .Parameters("@Notes").Value = maintSong.Notes
                    .Parameters("@AudioPath").Value = maintSong.AudioPath
                Else
                    pnlDetails.setAddParams(cmd)
                End If
                .Parameters("@ppsBoth").Value = maintSong.ppsBoth
                With cmd


                    ' ImgToPage is computed from the values already placed in the pps and
                    ' DefaultDisplay parameters, so it must come after every section above.
                    .Parameters("@ImgToPage").Value = ArchivePaging.archImgTopage(.Parameters("@ppsChords").Value, .Parameters("@ppsMusic").Value, .Parameters("@ppsBoth").Value, .Parameters("@DefaultDisplay").Value)
                    .Parameters("@SongType").Value = 0
                    .Parameters("@MaintDate").Value = Date.Now

                    .Parameters("@songGUID").Value = maintSong.songGUID
                    .Parameters("@publisherID").Value = 0
                    .Parameters("@PMboxID").Value = 0
                    .Parameters("@SBSong").Value = 0
                    .Parameters("@Language").Value = 0
                    .Parameters("@DisplayHorizontal").Value = 1

                End With
            End With

        Catch ex As Exception

            mbsuccess = False
        End Try
    End Sub


    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles tsbSave.Click
        SaveSong()
    End Sub

    ''' <summary>
    ''' Closing runs FormClosing, which still offers to save when something changed.
    ''' </summary>
    Private Sub tsbCancel_Click(sender As Object, e As EventArgs) Handles tsbCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both return buttons go back to the section grid, hiding the active panel without discarding
    ''' it.
    ''' </summary>
    Private Sub tsbSongEditor_Click(sender As Object, e As EventArgs) Handles tsbSongEditor.Click
        intCurrentIndex = 0
        setpanels()
    End Sub

    Private Sub tsbReturn_Click(sender As Object, e As EventArgs) Handles tsbReturn.Click
        intCurrentIndex = 0
        setpanels()
    End Sub
End Class
