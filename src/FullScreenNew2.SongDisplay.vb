' Shows songs and their pages in the full-screen viewer. Arrow keys move between songs, either
' through the loaded playlist or through the song list, and between pages of the current song.
' DisplaySong and getPLSong reset the shared display state. They then route chordsheets through
' the hidden rich text box and images through the image control, and both paths end in
' setPictureBoxes. setPictureBoxes builds or reuses pb and pImageCtl and zeroes curPage, curImage
' and imgToPage, so the paging methods that follow always start from the first page. setPageLabel
' then reports the position held in curPage and imgCount.
Imports GdPicture14
Imports System.ServiceModel
Imports System.ServiceModel.Description
Partial Public Class FullScreenNew2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Steps to the previous song. In playlist mode it moves PLIndex back one entry and reloads
    ''' through getPLSong. Otherwise it asks AllSongs to move back in the list selected by listType.
    ''' </summary>
    Private Sub ArrowLeft()
        ' Cleared before the throttle check, so even a press that is ignored resets it.
        m_curAnnotated = False
        ' Presses that arrive within CurrentUser.minDelay milliseconds of the last accepted one
        ' are dropped, and only accepted presses move dtTime. With minDelay 300, a press 100 ms
        ' after the last one is ignored and does not extend the wait.
        If (DateTime.Now - dtTime).TotalMilliseconds < CurrentUser.minDelay Then
            Return
        Else
            dtTime = DateTime.Now
        End If
        If AllSongs.Name = "SongEditor" Then Exit Sub
        If pnlNavContainer.Visible Then showNavigation(False)
        Try
            ' PLIndex is re-read from the playlist, so the step is relative to the playlist's
            ' stored position. At index 0 nothing happens.
            If (listType = 0) And (curPlaylist IsNot Nothing) And (lbPlaylist.Items.Count > 0) Then
                PLIndex = curPlaylist.PLIndex
                If PLIndex > 0 Then
                    PLIndex -= 1
                    getPLSong()
                End If
                ' Leaves the Try so that playlist mode never falls through to the list navigation
                ' below.
                Exit Try
            Else
                ' With no playlist loaded, list type 0 is switched to 1 for good, so this and
                ' later presses use the song list.
                If listType = 0 Then
                    listType = 1
                End If
            End If
            AllSongs.MoveToPrev(listType)
        Catch ex As Exception
            ' Puts PLIndex back in step with the playlist if getPLSong failed before it stored the
            ' new index.
            If listType = 0 And curPlaylist IsNot Nothing Then PLIndex = curPlaylist.PLIndex
            ShowMessageBox(ex.Message, "Error", "OK", "")
        End Try

    End Sub
    ''' <summary>
    ''' Advances one page of the current song. Image pages are used when intCurDisplay is positive
    ''' and chordsheet pages when it is 0. Errors are swallowed.
    ''' </summary>
    Private Sub ArrowDown()
        If (DateTime.Now - dtTime).TotalMilliseconds < CurrentUser.minDelay Then
            Return
        Else
            dtTime = DateTime.Now
        End If
        Try
            ' The viewer is hidden while the page is redrawn and shown again only after the redraw
            ' is complete.
            pb.Visible = False
            If intCurDisplay > 0 Then
                DisplaySongImage(curImage, Keys.Down)
            End If
            If intCurDisplay = 0 Then
                DisplaySongChordsheet(curChordsheet, Keys.Down)
            End If
            If pnlNavContainer.Visible Then showNavigation(False)
            pb.Visible = True
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Moves back one page. Unlike ArrowDown, any non-positive intCurDisplay takes the chordsheet
    ''' path, and pb is checked for Nothing.
    ''' </summary>
    Private Sub ArrowUp()
        If (DateTime.Now - dtTime).TotalMilliseconds < CurrentUser.minDelay Then
            Return
        Else
            dtTime = DateTime.Now
        End If
        Try
            If pb IsNot Nothing Then pb.Visible = False
            If intCurDisplay > 0 Then
                DisplaySongImage(curImage, Keys.Up)
            Else
                DisplaySongChordsheet(curChordsheet, Keys.Up)
            End If
            If pnlNavContainer.Visible Then showNavigation(False)
            If pb IsNot Nothing Then pb.Visible = True
        Catch ex As Exception

        End Try

    End Sub

    Private Sub DisplayPLNotes()
        If curPLSong Is Nothing OrElse mySong Is Nothing Then Return
        ' Fresh PLSong and Song objects carry only the ID and notes the dialog needs, so the
        ' dialog does not receive the current song objects.
        Dim frmpnotes As New EditPLNotes
        frmpnotes.thisPLsong = New PLSong
        frmpnotes.thisSong = New Song
        frmpnotes.thisSong.SongID = mySong.SongID
        frmpnotes.thisSong.Notes = mySong.Notes
        frmpnotes.thisPLsong.PLNotes = curPLSong.PLNotes
        frmpnotes.thisPLID = curPlaylist.PLID
        frmpnotes.ShowDialog()
        ' On OK the notes pane is refilled from curPLSong.PLNotes.
        If frmpnotes.DialogResult = DialogResult.OK Then
            rtbNotes.Text = curPLSong.PLNotes
        End If
        frmpnotes.Dispose()
    End Sub
    ''' <summary>
    ''' Toggles the song notes window: a call while it is visible hides it, and otherwise it is
    ''' shown read-only for mySong.
    ''' </summary>
    Private Sub DisplayNotes()
        If AllSongs.Name = "SongEditor" Then Exit Sub
        If mySong Is Nothing Then Return
        ' While a playlist is loaded or a playlist song is current, notes open only when
        ' mbDisplayNow is set.
        If (lbPlaylist.Items.Count > 0 Or curPLSong IsNot Nothing) And Not mbDisplayNow Then Exit Sub
        ' A disposed notes form cannot be shown again, so a new one replaces it.
        If frmNotes.IsDisposed Then frmNotes = New SongNotes
        With frmNotes
            If Not .Created Then
                ' The first placement is at three quarters of this form's size; a 1600x900 form
                ' puts the notes window at (1200, 675).
                Dim pnt As New Point(CType(Width * 0.75, Integer), CType(Height * 0.75, Integer))

                .Location = pnt
            Else
                If .Visible Then

                    .Hide()
                    Return
                Else
                    ' Reopening a hidden window abandons any edit left pending in it.
                    If frmNotes.mbEdit Then frmNotes.CancelEdit()
                End If
            End If
            .tsEditNotes.Enabled = True
            .Owner = Me
            .Show()

            .rtbNotes.Text = mySong.Notes
            .rtbNotes.ReadOnly = True
            .thisSong = mySong
            ' Focus returns to this form after the owned window is shown.
            Me.Focus()
        End With
    End Sub
    ''' <summary>
    ''' Toggles the tempo window. If it is visible it is closed, disposed and the method returns;
    ''' otherwise a new Tempo is built from the song's tempo and the user's intro seconds.
    ''' </summary>
    Private Sub ShowTempo()
        If mySong Is Nothing Then Return
        If frmTempo IsNot Nothing Then
            If frmTempo.Visible Then
                frmTempo.Close()


                frmTempo.Dispose()


                Return
            End If
        End If
        frmTempo = New Tempo(mySong.Tempo, CurrentUser.Introsecs)
        With frmTempo
            If Not .Created Then
                Dim pnt As New Point(Width - .Width - 5, Height - .Height - 5)

                .Owner = Me
                .lblTempo.Text = mySong.Tempo.ToString
                .Show()
                ' The position is worked out again after Show, using the shown sizes. A 1920x1080
                ' form and a 200x100 tempo window give (1715, 975), 5 pixels in from the
                ' bottom-right corner.
                pnt = New Point(Width - .Width - 5, Height - .Height - 5)

                .Location = pnt

                Me.Focus()
            Else
                If .Visible Then

                    .Close()
                    Return
                Else
                    .Show()
                    .lblTempo.Text = mySong.Tempo.ToString
                    Me.Focus()

                End If
            End If

        End With
    End Sub
    ''' <summary>
    ''' Hides the notes window, cancelling any pending edit, and closes the tempo window, so windows
    ''' tied to the previous song do not stay open.
    ''' </summary>
    Private Sub HideNotesWindow()
        If frmNotes.Created Then
            If frmNotes.mbEdit Then frmNotes.CancelEdit()
            frmNotes.Hide()
        End If
        If frmTempo IsNot Nothing Then
            If frmTempo.Created Then
                frmTempo.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Displays mySong outside playlist mode. It resets the title label and fret text and takes the
    ''' display mode from the song. Both branches end in setPictureBoxes: the chordsheet branch
    ''' reaches it through DisplayrtbSong.
    ''' </summary>
    Public Sub DisplaySong()


        HideNotesWindow()
        If pnlNavContainer.Visible Then showNavigation(False)
        lblFocus.BorderStyle = BorderStyle.None
        lblFocus.AutoSize = True
        lblFocus.Text = ""
        strFretNo = ""
        intCurDisplay = mySong.curDisplay
        ' Image display needs the song's parts, so they are loaded the first time they are
        ' missing.
        If (intCurDisplay > 0) AndAlso (mySong.PMParts Is Nothing) Then
            checkSongParts(mySong)
        End If
        If intCurDisplay = 0 Then
            ' With capo chords on, the transpose value is computed first, so setFret and
            ' setCapoDisplayText work from the current capo key. The capo text is then rebuilt
            ' before it is rendered.
            If mySong.DisplayCapoChords Then
                mySong.CapoKey.getTransVal()
                setFret(mySong.CapoKey.TransValue)
                setCapoDisplayText(mySong.DisplayText)
                DisplayrtbSong(mySong.CapoDisplayText)
            Else
                DisplayrtbSong(mySong.DisplayText)
            End If
            ' Chordsheet display restarts at the first line, and the font size comes from the
            ' song.
            MoveDisplay.iLine = 0
            dFSize = mySong.DisplayFsize

        Else
            setPictureBoxes()
        End If

        rtbNotes.Text = mySong.Notes
        CheckAudio()
        ' With AutoTempo set, the tempo window is toggled for each song shown.
        If CurrentUser.AutoTempo Then ShowTempo()
    End Sub
    ''' <summary>
    ''' Builds the capo chordsheet from the song's RTF. The key used is the playlist entry's capo
    ''' key when pPlaylist is set, and the song's own capo key otherwise. The result is written back
    ''' as that object's capo display text, and the fret label is updated.
    ''' </summary>
    Private Sub setCapoDisplayText(ByVal strrtf As String)
        rtbCapo.Rtf = strrtf
        ' Empty text skips the transposition, so the stored capo text and the fret label are left
        ' unchanged.
        If rtbCapo.Lines.Count > 0 Then
            If pPlaylist Then
                curPLSong.PLCapoKey.keyEuro = curPLSong.Details.sLanguage
                curPLSong.PLCapoKey.setKeyCol(curPLSong.PLCapoKey.TransposeKey)
                CreateCapoChords(rtbCapo, mySong, curPLSong.PLCapoKey)
                ' The RTF is read back after CreateCapoChords has changed rtbCapo, so the stored
                ' text is the transposed version.
                curPLSong.PLCapoDisplayText = rtbCapo.Rtf
                setFret(curPLSong.PLCapoKey.TransValue)
            Else
                mySong.CapoKey.keyEuro = mySong.sLanguage
                mySong.CapoKey.setKeyCol(mySong.CapoKey.TransposeKey)
                CreateCapoChords(rtbCapo, mySong, mySong.CapoKey)
                mySong.CapoDisplayText = rtbCapo.Rtf
                setFret(mySong.CapoKey.TransValue)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Tears down the image viewers and related controls.
    ''' </summary>
    Private Sub DeletePics()
        Dim myCtl As Control
        ' Walks the controls backwards because removing one shifts the indices of those after it.
        For i As Integer = scFS.Panel1.Controls.Count - 1 To 0 Step -1
            myCtl = scFS.Panel1.Controls(i)
            If (TypeOf (myCtl) Is GdPicture14.GdViewer) Then
                ' Each step has its own Try, so a failure on one viewer does not stop the removal
                ' of the others.
                Try
                    CType(myCtl, GdPicture14.GdViewer).Clear()
                Catch ex As Exception

                End Try
                Try
                    scFS.Panel1.Controls.Remove(myCtl)
                    myCtl.Dispose()
                Catch ex2 As Exception

                End Try
            End If
        Next
        Try
            If pb IsNot Nothing Then pb.Dispose()
        Catch ex As Exception

        End Try
        Try
            If picviewer IsNot Nothing Then
                picviewer.clearImage()
                picviewer = Nothing
            End If
        Catch ex As Exception

        End Try
        Try
            If thispicviewer IsNot Nothing Then thispicviewer.Dispose()
        Catch ex As Exception

        End Try

        ' With pImageCtl cleared, the next setPictureBoxes builds a new image control instead of
        ' reusing one.
        pImageCtl = Nothing
    End Sub
    ''' <summary>
    ''' Removes from the form every PictureBox named "dimpnl", iterating backwards so that removals
    ''' do not skip entries.
    ''' </summary>
    Private Sub deletetransPanels()
        Dim myCtl As Control
        For i As Integer = Controls.Count - 1 To 0 Step -1
            myCtl = Controls(i)
            If (TypeOf (myCtl) Is PictureBox) Then
                If CType(myCtl, PictureBox).Name = "dimpnl" Then
                    Controls.Remove(myCtl)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Draws a vertical black line at x = i over the full form height. It is drawn through
    ''' CreateGraphics, outside the paint cycle, so a later repaint can erase it.
    ''' </summary>
    Private Sub DrawDivision(ByVal i As Integer)
        Using g As System.Drawing.Graphics = CreateGraphics()
            g.DrawLine(System.Drawing.Pens.Black, i, 0, i, Height)
        End Using
    End Sub
    ''' <summary>
    ''' Records the displayed song, resets paging and prepares pb, then shows the first page of the
    ''' current mode.
    ''' </summary>
    Private Sub setPictureBoxes()


        Dim imgLeft As Integer
        imgLeft = imgToPage - 1
        Try
            With mySong
                Select Case intCurDisplay
                    Case 0
                        tsmplus.Visible = True
                        tsmminus.Visible = True
                        .UsageType = UsageType.chordsheet
                        ' The key is the mode digit followed by the SongID, so song 42 is recorded
                        ' as "042" for a chordsheet and "142" for images. If Add throws, the empty
                        ' Catch lets display continue.
                        curDisplayedSongs.Add(mySong, "0" & mySong.SongID, Nothing, Nothing)
                    Case Else
                        tsmplus.Visible = False
                        tsmminus.Visible = False
                        .UsageType = UsageType.image
                        curDisplayedSongs.Add(mySong, "1" & mySong.SongID, Nothing, Nothing)
                End Select
            End With
        Catch ex As Exception

        End Try
        ' Resetting here makes the first Keys.Down call go to page 1: curImage 0 + imgToPage 1 =
        ' 1, and curPage goes from 0 to 1.
        curPage = 0
        imgToPage = 1
        curImage = 0
        pnlNavBar.Controls.Clear()
        ' An existing control is cleared and reused. Handlers are attached only when the control
        ' is created, so they are never added twice.
        If pImageCtl IsNot Nothing Then
            pImageCtl.clearImage()
            pb.Tag = "1"
        Else
            pImageCtl = New imagectl(0, scFS.Panel1.Height, 1)
            pImageCtl.mypb.Parent = scFS.Panel1
            pb = pImageCtl.mypb
            scFS.Panel1.Controls.Add(pb)

            pb.Tag = "1"
            AddHandler pb.MouseUp, AddressOf pb_MouseUp
            AddHandler pb.MouseMove, AddressOf pb_MouseMove

            AddHandler pb.AnnotationClicked, AddressOf pb_AnnotationClicked
            pImageCtl.intExtraWidth = 0
            pb.Anchor = AnchorStyles.Right Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Top
            pb.Width = scFS.Panel1.Width


        End If
        pb.Visible = False
        lbPlaylist.Update()
        Try
            pb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
            pImageCtl.AnnotateMe = True
            pImageCtl.AnnotLoaded = False
            TitleHeight = 0
            ' Images fill the panel; chordsheets keep room for the title label above pb.
            If intCurDisplay > 0 Then
                pb.Height = scFS.Panel1.Height
                pb.Top = 0
                lblFocus.Visible = False
                DisplaySongImage(curImage, Keys.Down)
            Else 'chordsheets
                ' The title is built as "Title - Author,  CopyInfo", and a part is left out when
                ' it is empty.
                Dim sText As String = mySong.CurrentTitle
                If mySong.Author <> "" Then
                    sText += " - " & mySong.Author
                End If
                If mySong.CopyInfo <> "" Then
                    sText += ",  " & mySong.CopyInfo
                End If
                lblFocus.AutoSize = False
                lblFocus.Text = sText
                lblFocus.BorderStyle = BorderStyle.FixedSingle
                TitleHeight = lblFocus.Height
                lblFocus.Visible = True
                ' With an 800-pixel panel and a 40-pixel label, pb is 760 pixels high and starts
                ' at 40.
                pb.Height = scFS.Panel1.Height - TitleHeight
                pb.Top = lblFocus.Height
                pb.BackColor = CurrentUser.userRTFColour.BackColour
                ' While mbFirst is set, the chords are not drawn here.
                If Not mbFirst Then
                    DisplayChords(pb)
                End If

            End If
            pb.Visible = True
        Catch ex As Exception

        End Try
        pb.Focus()
    End Sub
    ''' <summary>
    ''' Cursor changes are skipped while annotations are being edited or an escape is in progress.
    ''' </summary>
    Private Sub pb_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If picviewer.AnnoteEditing = False And mbEscaping = False Then
            ChangeCursor(sender)
        End If

    End Sub
    ''' <summary>
    ''' Clicks that arrive after the form has closed are ignored. Otherwise, like mouse moves, they
    ''' are handled only when no annotation edit or escape is in progress.
    ''' </summary>
    Private Sub pb_MouseUp(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If m_closed Then Exit Sub
        If picviewer.AnnoteEditing = False And mbEscaping = False Then
            CheckMouseUp(Sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Loads the RTF into the hidden box and applies the song's colours before setPictureBoxes
    ''' rebuilds the viewer.
    ''' </summary>
    Private Sub DisplayrtbSong(ByVal strText As String)
        With rtbhidden
            .Clear()
            .Rtf = strText
            setColour(rtbhidden, mySong)
            setPictureBoxes()
        End With
    End Sub
    ''' <summary>
    ''' Loads the playlist entry at PLIndex into mySong and displays it. PLIndex must be a valid
    ''' index into curPlaylist.SongList.
    ''' </summary>
    Public Sub getPLSong()
        If pnlNavContainer.Visible Then showNavigation(False)
        lblFocus.BorderStyle = BorderStyle.None
        lblFocus.Text = ""
        lblFocus.AutoSize = True
        mbDisplayNow = False
        curPLSong = curPlaylist.SongList(PLIndex)
        ' mySong refers to the entry's Details, and its current title is set to the playlist's
        ' title for the song.
        mySong = curPLSong.Details
        mySong.CurrentTitle = curPLSong.Title
        intCurDisplay = curPLSong.PLcurDisplay
        ' The new index is stored in the playlist, which is the position ArrowLeft reads next
        ' time.
        curPlaylist.PLIndex = PLIndex
        DisplayPLWindow()
        ' Set before any capo work, so setCapoDisplayText uses the playlist entry's key.
        pPlaylist = True
        tsmPlaylist.Visible = True
        strFretNo = ""
        CheckAudio()
        If CurrentUser.AutoTempo Then
            ShowTempo()
        End If
        If intCurDisplay > 0 Then
            If mySong.PMParts Is Nothing Then
                checkSongParts(mySong)
            End If
            ' Selects the pages of the song's current part before setPictureBoxes reaches
            ' DisplaySongImage, which reads mySong.Images.
            mySong.Images = getSongPart(mySong, mySong.PartID)
        End If
        If intCurDisplay = 0 Then
            lbPlaylist.Update()
            ' Unlike DisplaySong, the stored playlist capo text is shown as it is, without being
            ' rebuilt.
            If curPLSong.PLDisplayCapoChords Then
                curPLSong.PLCapoKey.getTransVal()
                setFret(curPLSong.PLCapoKey.TransValue)
                DisplayrtbSong(curPLSong.PLCapoDisplayText)
            Else
                DisplayrtbSong(curPLSong.PLDisplayText)
            End If
            dFSize = curPLSong.PLFsize
        Else
            lbPlaylist.Update()
            setPictureBoxes()

        End If
        Me.Focus()

    End Sub

    ''' <summary>
    ''' Selects the current playlist row and fills the notes pane. Errors, such as an out-of-range
    ''' index, are swallowed.
    ''' </summary>
    Private Sub DisplayPLWindow()
        Try
            lbPlaylist.SelectedIndex = PLIndex
            If mbEditNotes Then
                If mySong IsNot Nothing Then rtbNotes.Text = mySong.Notes
            End If
            If curPLSong IsNot Nothing Then
                mbDisplayNow = False

                ' An entry without its own notes takes the song's notes, stored on the entry so
                ' later calls see them.
                If curPLSong.PLNotes Is Nothing Then
                    curPLSong.PLNotes = curPLSong.Details.Notes
                End If
                rtbNotes.Text = curPLSong.PLNotes
            End If

        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Steps one chordsheet page from page intImg, counting pages from 1. With 3 pages, Down goes
    ''' from 2 to 3 but does nothing at 3, and Up goes from 2 to 1 but does nothing at 1. Other keys
    ''' are ignored. Exit Sub skips the flag update at the end.
    ''' </summary>
    Public Sub DisplaySongChordsheet(ByVal intImg As Integer, ByVal e As System.Windows.Forms.Keys)

        Dim i As Integer = 0
        Dim curOfstPage As Integer = 1
        Try
            imgCount = mySong.Pages
            Select Case e
                Case Keys.Down, Keys.Space
                    If Not (intImg + curOfstPage <= imgCount) Then Exit Sub
                    intImg = intImg + curOfstPage
                    curPage += 1
                Case Keys.Up

                    If Not (intImg - curOfstPage > 0) Then Exit Sub
                    intImg = intImg - curOfstPage
                    curPage -= 1
                Case Else
                    Exit Sub
            End Select

            pImageCtl.mypb = pb

            If intImg <= imgCount Then
                pb.BorderStyle = BorderStyle.FixedSingle
                tpb.PictureBox = pb
                pImageCtl.intExtraWidth = 0
                ' Draws the page onto pb in the user's text and chord colours. i stays 0, so the
                ' page drawn is intImg.
                tpb.DrawOnPicture(intImg + i, CurrentUser.userRTFColour.Textcol, CurrentUser.userRTFColour.ChordCol)
                pImageCtl.dispType = DisplayType.Chords
                pImageCtl.songPageNo = intImg + i
                pImageCtl.AnnotLoaded = False
                ' Chordsheet pages have no image or annotation file paths, so these are cleared
                ' before the annotations are loaded.
                pImageCtl.AnnotPath = ""
                pImageCtl.ImagePath = ""
                pb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
                loadAnnotations(pImageCtl, mySong)
            Else
                Try
                    pImageCtl.clearImage()
                Catch ex As Exception

                End Try

                pb.BackColor = CurrentUser.userRTFColour.BackColour
            End If
            curChordsheet = intImg
            ' The page label is updated only in chordsheet mode.
            If intCurDisplay = 0 Then setPageLabel(curChordsheet)

        Catch ex As Exception

        End Try
        ' Marks that a chordsheet, not music, is showing. It is reached only when a page step was
        ' taken or an error occurred.
        mbMusicDisplayed = False

    End Sub

    ''' <summary>
    ''' Steps through the song's image pages by imgToPage pages. Page numbers start at 1 and the
    ''' list index at 0; with imgToPage 1 and curImage 2 of 5, Down shows Images(2), the third page.
    ''' </summary>
    Public Sub DisplaySongImage(ByVal intImg As Integer, ByVal e As System.Windows.Forms.Keys)

        Dim curOfstPage As Integer = imgToPage
        Try
            Dim thisimage As PMPart = mySong.Images
            imgCount = thisimage.Count
            Select Case e
                Case Keys.Down, Keys.Space
                    If Not (intImg + curOfstPage <= imgCount) Then Exit Sub
                    intImg = intImg + curOfstPage
                    curPage += 1
                Case Keys.Up

                    If Not (intImg - curOfstPage > 0) Then Exit Sub
                    curPage -= 1
                    intImg = intImg - curOfstPage
                Case Else
                    Exit Sub
            End Select
            pImageCtl.mypb = pb
            pImageCtl.intExtraWidth = 0
            Try
                pImageCtl.clearImage()
            Catch ex As Exception

            End Try

            Try
                ' With music colouring on, the page is recoloured to the user's text and
                ' background colours.
                If CurrentUser.MusicColour Then
                    pb.BackColor = CurrentUser.controlBackColour
                    pImageCtl.UseMusicColour = CurrentUser.MusicColour
                    Dim maColour As System.Drawing.Color = CurrentUser.userRTFColour.BackColour
                    ' The colour threshold is passed only when the background's Name is not
                    ' "ffffffff"; otherwise 0 is passed.
                    If maColour.Name <> "ffffffff" Then
                        pImageCtl.DisplaySinglePicImageDocked(picFolder & "\" & thisimage(intImg - 1).thisImagePath, CurrentUser.ColThreshold, CurrentUser.userRTFColour.Textcol, CurrentUser.userRTFColour.BackColour)
                    Else
                        pImageCtl.DisplaySinglePicImageDocked(picFolder & "\" & thisimage(intImg - 1).thisImagePath, 0, CurrentUser.userRTFColour.Textcol, CurrentUser.userRTFColour.BackColour)

                    End If
                Else
                    ' Without music colouring, the page is shown on white using the user's viewer
                    ' fit.
                    pImageCtl.displayPicImage(picFolder & "\" & thisimage(intImg - 1).thisImagePath, 0, CurrentUser.userRTFColour.Textcol, System.Drawing.Color.White, CurrentUser.ViewerFit)

                End If
                ' The page's annotation number, path and index are recorded so loadAnnotations can
                ' attach that page's annotations.
                pImageCtl.songPageNo = thisimage(intImg - 1).PageNoAnnot
                pImageCtl.ImagePath = thisimage(intImg - 1).thisImagePath
                pImageCtl.ImgIndex = intImg - 1
                pImageCtl.dispType = 1
                pImageCtl.AnnotLoaded = False
                pImageCtl.AnnotPath = thisimage(intImg - 1).pageAnnotPath
                loadAnnotations(pImageCtl, mySong)
            Catch ex As Exception
                ' Picture errors are reported to the user, unlike the other errors here, and
                ' curImage still moves to the new page.
                ShowMessageBox(ex.Message, getLangMessage("Error loading picture"), "OK", "")
            End Try

            curImage = intImg
            setPageLabel(curImage)
        Catch ex As Exception

        End Try

        ' Marks that music pages are showing.
        mbMusicDisplayed = True
    End Sub
    ''' <summary>
    ''' Shows "curPage of imgCount" followed by the fret text, with curPage capped at the count, so
    ''' a curPage of 6 with 5 pages reads "5 of 5".
    ''' </summary>
    Private Sub setPageLabel(ByVal thisImage As Integer)
        Dim imgStr As String = "", curPageStr As String = ""
        curPageStr = imgCount.ToString
        imgStr = curPage.ToString
        lblpaging.Visible = True
        Try
            If CInt(imgStr) > CInt(curPageStr) Then imgStr = curPageStr
        Catch
        End Try
        lblpaging.Text = imgStr & " of " & curPageStr & strFretNo
        ' In image mode, the nav-bar panel whose Tag matches the shown page number is outlined and
        ' highlighted, and all others are reset to the bar's background.
        If intCurDisplay > 0 Then
            For Each ctl As Control In pnlNavBar.Controls
                If (TypeOf (ctl) Is TableLayoutPanel) Then
                    If CType(ctl, TableLayoutPanel).Tag = imgStr Then
                        CType(ctl, TableLayoutPanel).BorderStyle = BorderStyle.FixedSingle
                        ctl.BackColor = Color.LightSteelBlue
                    Else
                        CType(ctl, TableLayoutPanel).BorderStyle = BorderStyle.None
                        ctl.BackColor = pnlNavBar.BackColor
                    End If
                End If
            Next
        End If
    End Sub


End Class
