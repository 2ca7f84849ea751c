' Turns clicks on the full-screen song view into navigation, menu and annotation actions,
' transposes chord text, runs the on-screen menu items, and starts, ends and saves page
' annotations. CheckMouseUp maps the click position to a screen region and either forwards a
' synthetic key to FullScreen_KeyDown, jumps to a page or calls StartAnnot. StartAnnot sets the
' shared picviewer and thispicviewer fields and the editing flags; endAnnot, SaveAnnotations and
' RemoveAnnotation then work on the same viewer. SaveAnnotations cleans empty annotations, writes
' an XMP file under picFolder\Annotations, records its name in the database and then removes the
' old file. Transposition reads and writes the hidden rich text box, so each step builds on the
' text left by the last one.
Imports System.Data.OleDb
Imports GdPicture14
Imports VistaDB.Provider
Imports System.IO


Partial Public Class FullScreenNew2
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region
    'msgbox to avoid second click after nav bar mouse click

    Private Sub CheckMouseUp(ByVal sender As Object, ByVal ebutton As System.Windows.Forms.MouseEventArgs)
        ' Only left clicks outside annotation editing are handled. Regions are fractions of the
        ' viewing panel, so they scale with its size.
        If ebutton.Button = MouseButtons.Left Then
            If picviewer.AnnoteEditing = False Then
                Dim iWidth, iHeight, curX, curY As Integer
                iWidth = scFS.Panel1.Width
                iHeight = scFS.Panel1.Height
                ' The cursor position is converted to Panel1 client coordinates. For a 1000x600
                ' panel, the top-left corner is x < 150 and y < 90.
                Dim pt As Point = scFS.Panel1.PointToClient(Cursor.Position)
                curX = pt.X
                curY = pt.Y
                Dim ek As KeyEventArgs

                ' The corner checks use the cursor in the viewing panel's coordinates and run before
                ' the mbaction test. Because of this, Escape and the playlist corner still work on
                ' the click that mbaction would otherwise swallow.
                If curX < iWidth * 0.15 And curY < iHeight * 0.15 Then
                    ' Clearing mbaction here means that after Escape the next click is handled
                    ' normally, not swallowed.
                    mbaction = False
                    ek = New KeyEventArgs(Keys.Escape)
                    FullScreen_KeyDown(sender, ek)
                    Return
                ElseIf curX < iWidth And curY < iHeight * 0.15 And curX > iWidth * 0.85 Then
                    showPL()
                    Return
                End If
                ' A set mbaction consumes exactly this one click and then clears itself.
                If mbaction Then
                    mbaction = False
                    Exit Sub
                End If
                ' The bottom band here is measured against the form height, not the panel height.
                ' In this corner the nav bar toggles only when intCurDisplay is nonzero; otherwise
                ' the click does nothing.
                If curX > iWidth * 0.85 And curX < iWidth And curY > Me.Height * 0.85 Then
                    If intCurDisplay <> 0 Then
                        showNavigation(Not pnlNavBar.Visible)
                        Me.Focus()
                        Exit Sub
                    End If
                Else
                    ' Any click outside the nav corner first closes an open navigation container.
                    If pnlNavContainer.Visible Then
                        showNavigation(False)
                    End If
                    ' Page jumps and annotation start apply only when the click came from a
                    ' GdViewer. Jumps also need intCurDisplay = 1.
                    If TypeOf sender Is GdPicture14.GdViewer Then
                        If intCurDisplay = 1 Then 'go to music page
                            Try
                                ' intcurannotIdx is -1 when no annotation was hit. A rubber stamp
                                ' with a numeric ClientTag acts as a page link.
                                If intcurannotIdx >= 0 Then
                                    Dim curPB As GdPicture14.GdViewer = sender
                                    Dim curAnnot = curPB.GetAnnotationFromIdx(intcurannotIdx)
                                    If curPB.GetStat = GdPictureStatus.OK Then
                                        If curAnnot.GetAnnotationType() = Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeRubberStamp Then
                                            If IsNumeric(curAnnot.ClientTag) Then
                                                Dim pMark As Integer
                                                ' The target page is capped at the image count. For
                                                ' example, a tag of 7 on a five-image song goes to
                                                ' page 5.
                                                If (mySong.Images.Count >= curAnnot.ClientTag) Then
                                                    pMark = curAnnot.ClientTag
                                                Else
                                                    pMark = mySong.Images.Count
                                                End If
                                                GoToPage(pMark)
                                                intcurannotIdx = -1
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                        ' The index is reset so a stale hit cannot trigger a jump on a later
                        ' click.
                        intcurannotIdx = -1
                        Dim clickX As Integer = ebutton.X
                        Dim clickY As Integer = ebutton.Y
                        ' The central 40% of the viewer, in the viewer's own coordinates, starts
                        ' annotation when the control allows it. For an 800x600 viewer, x must be
                        ' 241..559 and y 181..419.
                        If clickX > (sender.width * 0.3) And clickY > (sender.height * 0.3) _
                        And clickX < (sender.width * 0.7) And clickY < (sender.height * 0.7) _
                        AndAlso pImageCtl.AnnotateMe Then
                            StartAnnot(pImageCtl)
                            Exit Sub
                        End If
                    End If

                    ' Select Case True takes the first matching region in order. Left band: the
                    ' bottom-left opens the menu, otherwise Up. Right band gives Down, the top
                    ' band gives Left and the bottom band gives Right. Anything else hides the
                    ' menu.
                    Try
                        Select Case True
                            Case curX < iWidth * 0.15 And curY < iHeight * 0.15
                                ek = New KeyEventArgs(Keys.Escape)
                                FullScreen_KeyDown(sender, ek)
                            Case curX < iWidth * 0.15 And curY > iHeight * 0.85
                                ' The menu is placed 146 px above the form's bottom when it fits.
                                ' For a form height of 800 and a menu height of 200, Top becomes
                                ' 454; otherwise Top is left unchanged.
                                If Me.Height > (msOnScreen.Height + 146) Then
                                    msOnScreen.Top = Me.Height - msOnScreen.Height - 146
                                End If
                                msOnScreen.Visible = True
                            Case curX < iWidth * 0.15
                                ek = New KeyEventArgs(Keys.Up)
                                FullScreen_KeyDown(sender, ek)
                            Case curX > iWidth * 0.85 And curX < iWidth
                                ek = New KeyEventArgs(Keys.Down)
                                FullScreen_KeyDown(sender, ek)
                            Case curY < Me.Height * 0.15
                                ek = New KeyEventArgs(Keys.Left)
                                FullScreen_KeyDown(sender, ek)
                            Case curY > Me.Height * 0.85
                                ek = New KeyEventArgs(Keys.Right)
                                FullScreen_KeyDown(sender, ek)
                            Case Else
                                ' Errors from the forwarded key handling are swallowed, so a
                                ' failed action leaves the screen as it was.
                                msOnScreen.Visible = False
                        End Select
                    Catch
                    End Try
                End If
            End If
        End If
    End Sub
    Private Sub lblFocus_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblFocus.MouseMove
        ChangeCursor(sender)
    End Sub

    Private Sub lblFocus_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblFocus.MouseUp
        'to allow showNavigationnBar to be correct toggle value 
        If Not m_closed Then
            ' The label forwards clicks only while the form is open, no annotation is being edited
            ' and no escape is in progress.
            If picviewer.AnnoteEditing = False And mbEscaping = False Then
                CheckMouseUp(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds rtbtrans from rtbhidden and replaces each chord line with its transposed form,
    ''' using TransValue = sInt as the step. The result is copied back to rtbhidden, so repeated
    ''' calls accumulate.
    ''' </summary>
    Private Sub transposeText(ByVal sInt As Short)
        Dim lNumLines As Integer
        mySong.SongKey.TransValue = sInt
        rtbtrans.Rtf = rtbhidden.Rtf
        lNumLines = mySong.ChordLines.Count
        'passes through all chord lines and transposes the chord lines in the song
        For il As Integer = 1 To lNumLines
            With rtbtrans
                Dim startindex As Integer
                ' The line number is stored as a value convertible through its string form. The
                ' selection starts at that line's first character.
                startindex = .GetFirstCharIndexFromLine(CType(mySong.ChordLines(il).ToString, Integer))
                .SelectionStart = startindex
                ' The selection covers exactly that line, so replacing SelectedText leaves other
                ' lines untouched.
                .SelectionLength = .Lines(CType(mySong.ChordLines(il).ToString, Integer)).Length
                Dim strNewline As String
                strNewline = .SelectedText
                .SelectedText = TransposedChordLine(strNewline, mySong.SongKey, mySong.sLanguage)
            End With
        Next
        ' rtbhidden stays the master copy that the display routines read.
        rtbhidden.Rtf = rtbtrans.Rtf
    End Sub

    ''' <summary>
    ''' The running total is wrapped once into -6..6. For example, TransValue 5 plus a step of 3
    ''' gives 8, which becomes -4. The key is set to the total, but the text moves only by the step.
    ''' </summary>
    Private Sub transposeDisplaySong(ByVal sInt As Integer)
        Dim newKey As Integer = 0
        newKey = mySong.SongKey.TransValue + sInt
        Select Case newKey
            Case Is < -6
                newKey = newKey + 12
            Case Is > 6
                newKey = newKey - 12
            Case Else
                'do nothing
        End Select
        mySong.SongKey.setTransposeKey(newKey)
        transposeText(sInt)
        ' transposeText left TransValue equal to the step, so the total is restored here.
        mySong.SongKey.TransValue = newKey
        ' In capo mode the capo key follows the new key and the fret is recalculated before the
        ' capo text is shown.
        If mySong.DisplayCapoChords = True Then
            mySong.CapoDisplayText = rtbhidden.Rtf
            mySong.CapoKey.CurrentKey = mySong.SongKey.TransposeKey
            mySong.CapoKey.getTransVal()
            setFret(mySong.CapoKey.TransValue)
            DisplayrtbSong(mySong.CapoDisplayText)
        Else
            mySong.DisplayText = rtbhidden.Rtf
            DisplayrtbSong(mySong.DisplayText)
        End If
    End Sub

    Private Sub startTrans(ByVal sint As Integer)
        'sub to start the transpose
        Dim newKey As Integer = 0
        ' In a playlist the base offset is the entry's stored PLTransVal, not the song's own
        ' value.
        If pPlaylist Then
            newKey = curPLSong.PLTransVal + sint
        Else
            newKey = mySong.SongKey.TransValue + sint
        End If
        ' The total is wrapped once into -6..6. For example, -5 plus a step of -3 gives -8, which
        ' becomes 4.
        Select Case newKey
            Case Is < -6
                newKey = newKey + 12
            Case Is > 6
                newKey = newKey - 12
            Case Else
                'do nothing
        End Select
        mySong.SongKey.setTransposeKey(newKey)
        transposeText(sint)
        ' TransValue is reset. In a playlist the next step starts from the stored offset; outside
        ' one, the song's TransValue is set to the new total below and the next step adds to it.
        mySong.SongKey.TransValue = 0

        ' The stored total, capo key and text are written to the list entry found through
        ' IndexOf(curPLSong) and also to curPLSong itself.
        If pPlaylist Then
            curPLSong.PLTransVal = newKey
            curPlaylist.SongList(curPlaylist.SongList.IndexOf(curPLSong)).PLTransVal = curPLSong.PLTransVal
            curPlaylist.SongList(curPlaylist.SongList.IndexOf(curPLSong)).PLCapoKey.CurrentKey = mySong.SongKey.TransposeKey
            curPlaylist.SongList(curPlaylist.SongList.IndexOf(curPLSong)).PLDisplayText = rtbhidden.Rtf
            curPLSong.PLDisplayText = rtbhidden.Rtf
            DisplayrtbSong(curPLSong.PLDisplayText)
        Else
            ' Outside a playlist, the song cached in curSongs under its SongID string receives the
            ' new total and capo key.
            CType(curSongs(mySong.SongID.ToString), Song).SongKey.TransValue = newKey  'changed 9/4/24
            CType(curSongs(mySong.SongID.ToString), Song).CapoKey.CurrentKey = mySong.SongKey.TransposeKey 'changed 9/4/24
            CType(curSongs(mySong.SongID.ToString), Song).CapoDisplayText = mySong.CapoDisplayText
            mySong.DisplayText = rtbhidden.Rtf
            DisplayrtbSong(mySong.DisplayText)
        End If
    End Sub

    ''' <summary>
    ''' Every GdViewer in Panel1 is hidden while DisplayPlaylist runs, then shown again. pb is left
    ''' pointing at the last viewer found.
    ''' </summary>
    Private Sub tsmPlaylist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmPlaylist.Click
        Dim ctl2 As Object
        For Each ctl2 In scFS.Panel1.Controls
            If TypeOf ctl2 Is GdViewer Then
                pb = ctl2
                pb.Visible = False
            End If
        Next
        DisplayPlaylist()
        msOnScreen.Visible = False
        Dim ctl As Object
        For Each ctl In scFS.Panel1.Controls
            If TypeOf ctl Is GdViewer Then
                pb = ctl
                pb.Visible = True
            End If
        Next
    End Sub

    Private Sub mnuAudio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAudio.Click
        ' Audio toggles only when a player exists, but the menu always closes.
        If pPlayer IsNot Nothing Then
            pPlayer.ToggleAudio()
        End If
        msOnScreen.Visible = False
    End Sub

    Private Sub mnuNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNotes.Click
        msOnScreen.Visible = False
        If pnlNavContainer.Visible Then
            showNavigation(False)
        End If
        ShowPerfNotes()
    End Sub

    Private Sub ShowPerfNotes()
        ' Playlist notes are shown only when the playlist has items, mbDisplayNow is false and
        ' listType is 0; otherwise the song's own notes are shown.
        If lbPlaylist.Items.Count > 0 And mbDisplayNow = False And listType = 0 Then
            DisplayPLNotes()
        Else
            DisplayNotes()
        End If
    End Sub

    Private Sub mnuTempo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmTempo.Click
        ShowTempo()
        msOnScreen.Visible = False
    End Sub

    Private Sub mnuBlack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmBlack.Click
        msOnScreen.Visible = False
        BlackScreen()
    End Sub

    Private Sub BlackScreen()
        ' Shows a modal black canvas. The form is disposed after ShowDialog returns, because modal
        ' forms are not disposed on close.
        Dim frmC As New frmCanvas
        frmC.BackColor = Color.Black
        frmC.ShowDialog()
        frmC.Dispose()
    End Sub

    Private Sub WhiteScreen()
        ' Same as BlackScreen, but with a white canvas.
        Dim frmC As New frmCanvas
        frmC.BackColor = Color.White
        frmC.ShowDialog()
        frmC.Dispose()
    End Sub

    Private Sub mnuWhite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmWhite.Click
        msOnScreen.Visible = False
        WhiteScreen()
    End Sub

    ''' <summary>
    ''' Enters annotation mode on the given image control. It sets picviewer and thispicviewer,
    ''' which endAnnot and SaveAnnotations rely on.
    ''' </summary>
    Private Sub StartAnnot(ByRef pimagectl As imagectl)
        mbStopAnnot = False
        mbcancelannot = True
        HideNotesWindow()
        'initialise components and required properties for annotation - do this only once
        If Not scFS.Panel2Collapsed Then
            ' plvisible records that the side panel was open, so endAnnot can reopen it.
            plvisible = True
            scFS.Panel2Collapsed = True
        End If
        picviewer = pimagectl
        With picviewer
            .AnnotateMe = False
            .mypb.MouseMode = ViewerMouseMode.MouseModeAnnotationEditor
            .mypb.MouseWheelMode = ViewerMouseWheelMode.MouseWheelModeNone
            .mypb.SetAnnotationEditorMode(True)
            .AnnoteEditing = True
        End With
        thispicviewer = picviewer.mypb
        ' Chord displays cannot burn annotations or use page jumps, so those tools are disabled
        ' for them.
        If pimagectl.dispType = DisplayType.Chords Then
            tsBurnAnnot.Enabled = False
            tsPageJump.Enabled = False
        Else
            tsBurnAnnot.Enabled = True
            tsPageJump.Enabled = True
        End If
        ShowToolstrips(True)
        setgbVisible(False, False, False, False, False, False, False, False)
        mbFirst = False
        mbAdded = False
        tlpPL.Enabled = False
        msOnScreen.Visible = False
        ' Pending window messages are processed so the toolstrips appear before the default tool
        ' starts.
        Application.DoEvents()
        startDefault()
    End Sub


    Private Sub startDefault()
        ' The drawing mode picks the tool: 16 the gallery, 17 marks, and any other value the fine
        ' pen, with other tool buttons unchecked.
        Select Case m_drawingMode
            Case 16 'startGallery
                startGallery()
            Case 17 'startMarks
                startMarks()
            Case Else
                tsbFinePen.Checked = True
                uncheckToolStripItems(tsbFinePen)
                CloseWindows(0)
                DrawFinePen()
        End Select
    End Sub

    ''' <summary>
    ''' True disables the on-screen menu and playlist panel, false re-enables them. Errors are
    ''' ignored.
    ''' </summary>
    Private Sub disableOtherPages(ByVal bVal As Boolean)
        Try
            msOnScreen.Enabled = Not bVal
            tlpPL.Enabled = Not bVal
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Leaves annotation mode. It cancels any shape being drawn, closes helper windows, clears the
    ''' insertion flags and restores the viewer's zoom and mouse mode.
    ''' </summary>
    Private Sub endAnnot()
        thispicviewer.CancelLastAnnotInteractiveAdd()
        CloseKeyboard()
        mbTextEditing = False
        ShowToolstrips(False)
        pnlProps.Visible = False
        If m_musicsymbols IsNot Nothing Then
            With m_musicsymbols
                ' Helper windows are closed only if they were created. Symbols are deselected
                ' first.
                If .Created Then
                    .deselectImage()
                    .Close()
                End If
            End With
        End If
        If m_marks IsNot Nothing Then
            With m_marks
                If .Created Then
                    .Close()
                End If
            End With
        End If
        If m_pagejump IsNot Nothing Then
            With m_pagejump
                If .Created Then
                    .Close()
                End If
            End With
        End If
        mbInsertingSymbol = False
        mbInsertingMarks = False
        mbInsertingPJump = False
        mbCopied = False 'added 3/3/24
        strannotxml = ""
        With picviewer
            ' Display type 1 returns to the user's fit setting; any other type zooms to the viewer
            ' width.
            If .dispType = 1 Then
                .resetImgZoomMode(CurrentUser.ViewerFit)
            Else
                .mypb.ZoomMode = ViewerZoomMode.ZoomModeWidthViewer
            End If
            .AnnotateMe = True
            .mypb.MouseMode = ViewerMouseMode.MouseModeDefault
            mbStopAnnot = True 'changed 21/06/2020
            .mypb.SetAnnotationEditorMode(False)
            .AnnoteEditing = False
            .AnnotLoaded = False
        End With
        disableOtherPages(False)
        ' The side panel reopens only if StartAnnot collapsed it.
        If scFS.Panel2Collapsed And plvisible Then
            scFS.Panel2Collapsed = False
        End If

        tlpPL.Enabled = True
    End Sub

    Private Sub promptSaveAnnot()
        Dim dr As DialogResult
        'asks whether to save annotation if new annotation added
        If mbAdded Then
            dr = ShowMessageBox(LanguageStrings.getAnnotMessage("Save annotations") & "?", LanguageStrings.getAnnotMessage("Save annotations"), "Yes", "No")
            If dr = DialogResult.OK Then
                SaveAnnotations()
                mbAdded = False
            End If
        End If
    End Sub

    Private Sub RemoveAnnotation()
        'remove any currently highlighted annotations
        Dim curAnnotIdx As Integer
        ' -1 means nothing is selected, so nothing is deleted.
        curAnnotIdx = thispicviewer.GetSelectedAnnotationIdx()
        If curAnnotIdx <> -1 Then
            thispicviewer.DeleteAnnotation(curAnnotIdx)
        End If
    End Sub

    ''' <summary>
    ''' Saves the current page's annotations and records the file name in the database. The old file
    ''' is deleted only after the new row is written.
    ''' </summary>
    Private Sub SaveAnnotations()
        Dim sFolderPath As String
        Dim sFileAnnot As String = ""
        Dim lRows As Integer = 0
        Dim iDup As Integer = 0
        strjumpmark = ""
        intMarkType = 0
        iDup = 0
        'checks if annotations are actually saved
        With thispicviewer
            ' With no annotations and no previous file, there is nothing to save. The user is told
            ' and annotation mode ends.
            If .GetAnnotationCount() = 0 And picviewer.AnnotPath = "" Then
                ShowMessageBox(LanguageStrings.getAnnotMessage("Nothing to save!"), LanguageStrings.getAnnotMessage("No annotations to save"), "OK", "")
                mbAdded = False
                endAnnot()
                Exit Sub
            End If
        End With
        With thispicviewer
            ' only save annotations if there is at least one annotation in the image. 
            If .GetAnnotationCount > 0 Then
                ' Delete any empty annotation
                For ix As Integer = .GetAnnotationCount - 1 To 0 Step -1
                    Dim curAnnotation As Annotations.Annotation = .GetAnnotationFromIdx(ix)
                    Try
                        Select Case curAnnotation.GetAnnotationType()
                            Case Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeStickyNote
                                ' Sticky note
                                Dim currentNoteAnnotation As Annotations.AnnotationStickyNote = curAnnotation
                                If currentNoteAnnotation.Text = "" Then
                                    .DeleteAnnotation(ix)
                                End If
                            Case Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeText
                                ' Text cell 
                                Dim currentTextAnnotation As Annotations.AnnotationText = curAnnotation
                                If currentTextAnnotation.Text = "" Then
                                    .DeleteAnnotation(ix)
                                End If
                            Case Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeLink
                                ' Here we delete the annotations that contain a URL
                                ' with a bad URL and an invalid text.
                                Dim currentLinkAnnot As Annotations.AnnotationLink = curAnnotation
                                ' Check Link property.
                                If currentLinkAnnot.Link = "" Or currentLinkAnnot.Text = "" Then
                                    ' No link / text
                                    ' Delete the annotation
                                    .DeleteAnnotation(ix)
                                End If
                            Case Annotations.Annotation.GdPictureAnnotationType.AnnotationTypeRubberStamp
                                ' Because the loop runs from last to first, the tagged stamp with
                                ' the lowest index sets the final jump mark. A numeric tag gives
                                ' type 0, any other text type 1.
                                If curAnnotation.Tag <> "" Then
                                    strjumpmark = curAnnotation.Tag
                                    If IsNumeric(strjumpmark) Then
                                        intMarkType = 0
                                    Else
                                        intMarkType = 1
                                    End If
                                End If
                        End Select
                    Catch ex As Exception
                    End Try
                Next
            End If
        End With

        ' If the cleanup removed everything and no previous file exists, the method exits without
        ' a message and without ending annotation mode.
        If thispicviewer.GetAnnotationCount() = 0 And picviewer.AnnotPath = "" Then
            Exit Sub
        End If
        ' An emptied page with an earlier file asks before its saved annotations are cleared.
        ' Cancel keeps everything.
        If thispicviewer.GetAnnotationCount() = 0 And picviewer.AnnotPath <> "" Then
            If ShowMessageBox(LanguageStrings.getAnnotMessage("You have no annotations. If you continue to save then all previous annotations for this page will be permanently deleted.") & vbCrLf & LanguageStrings.getLangMessage("Do you want to continue?"), LanguageStrings.getAnnotMessage("Confirm save"), "Yes", "Cancel") = DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        If Not My.Computer.FileSystem.DirectoryExists(picFolder & "\Annotations") Then
            My.Computer.FileSystem.CreateDirectory(picFolder & "\Annotations")
        End If
        ' sFolderPath is the previous file, removed after a successful save. It stays empty when
        ' there was none.
        If picviewer.AnnotPath <> "" Then
            sFolderPath = picFolder & "\Annotations\" & picviewer.AnnotPath
        Else
            sFolderPath = ""
        End If
        Using vdbConn As New VistaDBConnection(dbConnections.curConString)
            vdbConn.Open()
            Dim vdbCmd As New VistaDBCommand()
            vdbCmd.Connection = vdbConn
            vdbCmd.CommandType = CommandType.Text
            Try
                ' Chord pages use SongChordAnnots; image pages use SongImages.
                If picviewer.dispType = DisplayType.Chords Then 'update songannots table
                    If thispicviewer.GetAnnotationCount = 0 Then
                        sFileAnnot = ""
                        vdbCmd.CommandText = "Delete from SongChordAnnots where SongID = " & mySong.SongID & " and pageno = " & picviewer.songPageNo
                    Else
                        ' The file name is the page plus a timestamp. Page 3 gives chord_3_
                        ' followed by the yyMMdd_HH_mm_ss time, so each save makes a new file.
                        sFileAnnot = "chord_" & picviewer.songPageNo & "_" & Format(Now, "yyMMdd_HH_mm_ss") & ".xmp"
                        ' Without a previous file, any leftover row for the page is deleted before
                        ' the insert. A failure of that delete is ignored.
                        If picviewer.AnnotPath = "" Then
                            vdbCmd.CommandText = "Delete from SongChordAnnots where SongID = " & mySong.SongID & " and pageno = " & picviewer.songPageNo
                            Try
                                vdbCmd.ExecuteNonQuery()
                            Catch ex As Exception
                            End Try
                            vdbCmd.CommandText = "Insert into SongChordAnnots values(" & mySong.SongID & "," & picviewer.songPageNo & ",'" & sFileAnnot & "')"
                        Else
                            vdbCmd.CommandText = "Update SongChordAnnots set pageAnnotation = '" & sFileAnnot & "' where SongID = " & mySong.SongID & " and pageno = " & picviewer.songPageNo
                        End If
                    End If
                Else 'update songimages table in package table
                    If thispicviewer.GetAnnotationCount = 0 Then
                        sFileAnnot = ""
                    Else
                        sFileAnnot = "music_" & picviewer.songPageNo & "_" & Format(Now, "yyMMdd_HH_mm_ss") & ".xmp"
                    End If
                    ' The image row is matched by song, image path and position, and also stores
                    ' the jump mark and its type. An empty file name clears the annotation.
                    vdbCmd.CommandText = "Update SongImages set imgAnnotation = '" & sFileAnnot & "', JumpMark = '" & Replace(strjumpmark, "'", "''") & "', JumpMarkType = " & intMarkType & " where SongID = " & mySong.SongID & " and imgPath = '" & Replace(picviewer.ImagePath, "'", "''") & "' and posn = " & picviewer.songPageNo
                End If
                ' With annotations, the SQL runs only if the XMP file was written, so the row
                ' never names a missing file. Otherwise lRows stays 0 and the failure message
                ' appears.
                If thispicviewer.GetAnnotationCount() = 0 Then
                    lRows = vdbCmd.ExecuteNonQuery()
                Else
                    If thispicviewer.SaveAnnotationsToXMP(picFolder & "\Annotations\" & sFileAnnot) = GdPictureStatus.OK Then
                        lRows = vdbCmd.ExecuteNonQuery()
                    End If
                End If
                ' The song's maintenance date is stamped only when exactly one row changed. Errors
                ' here are ignored.
                If lRows = 1 Then
                    Try
                        vdbCmd.CommandText = "update songs set maintdate = GETDATE() where SongID = " & mySong.SongID
                        vdbCmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End If
                'check if annotation has been assigned 
                If lRows = 1 Then
                    Dim pAdapt As New VistaDBDataAdapter
                    Dim pds As New DataSet
                    Dim pDT As New DataTable
                    ' This runs after the update, so rows still naming the old file are other
                    ' pages sharing it. iDup = 0 allows the old file to be deleted.
                    vdbCmd.CommandText = "Select imgpath from songimages where imgAnnotation = '" & Replace(picviewer.AnnotPath, "'", "''") & "'"

                    pAdapt.SelectCommand = vdbCmd
                    pAdapt.Fill(pds, "DuplicateImage")
                    iDup = pds.Tables("DuplicateImage").Rows.Count
                End If
            Catch ex As Exception
                ' Database errors are shown, and lRows keeps whatever value it had reached.
                ShowMessageBox(ex.Message, "Error", "OK", "")
            End Try
            vdbConn.Close()
        End Using
        If lRows = 1 Then
            Dim iSel As Boolean = False
            iSel = False
            Try
                ' The selection state is read before SaveAnnotationsToPage so the page can be
                ' reloaded showing it.
                If thispicviewer.GetSelectedAnnotationIdx >= 0 Then iSel = True
            Catch ex As Exception
            End Try
            thispicviewer.SaveAnnotationsToPage()
            mbAdded = False
            picviewer.AnnotPath = sFileAnnot
            ' An empty sFolderPath fails FileExists, so nothing is deleted when there was no
            ' earlier file.
            If iDup = 0 AndAlso My.Computer.FileSystem.FileExists(sFolderPath) Then
                My.Computer.FileSystem.DeleteFile(sFolderPath)
            End If
            'lets allow annots for next and prev song pages
            updateSongAnnots()
            ' Clearing AnnotPath before loadAnnotations makes the page reload its annotations.
            If iSel Then 'relaod showing selection
                picviewer.AnnotPath = ""
                loadAnnotations(picviewer, mySong)
            End If
        Else
            ShowMessageBox(LanguageStrings.getAnnotMessage("Could not save annotations"), LanguageStrings.getAnnotMessage("Annotations not saved"), "OK", "")
        End If
    End Sub

    ''' <summary>
    ''' Relabels the nav-bar button whose Tag equals the page number, searching both direct buttons
    ''' and those inside TableLayoutPanels. It uses the strjumpmark left by the last save.
    ''' </summary>
    Private Sub updatePageMark(ByVal intID As Integer)
        Dim ctl As Control
        For Each ctl In pnlNavBar.Controls
            If TypeOf ctl Is TableLayoutPanel Then
                Dim ctl2 As Control
                For Each ctl2 In CType(ctl, TableLayoutPanel).Controls
                    If TypeOf ctl2 Is Button Then
                        With ctl2
                            If .Tag = intID.ToString Then
                                ' An empty mark shows the page number in the control colour. For
                                ' example, page 4 with the mark "Chorus" shows Chorus in the main
                                ' colour.
                                If strjumpmark = "" Then
                                    .Text = intID.ToString
                                    .BackColor = CurrentUser.controlBackColour
                                Else
                                    .Text = strjumpmark
                                    .BackColor = CurrentUser.mainBackColour
                                End If
                                ' Exit For leaves only the inner loop, so the outer loop keeps
                                ' checking the remaining controls.
                                Exit For
                            End If
                        End With
                    End If
                Next
            ElseIf TypeOf ctl Is Button Then
                With ctl
                    If .Tag = intID.ToString Then
                        If strjumpmark = "" Then
                            .Text = intID.ToString
                            .BackColor = CurrentUser.controlBackColour
                        Else
                            .Text = strjumpmark
                            .BackColor = CurrentUser.mainBackColour
                        End If
                    End If
                End With
            End If
        Next
    End Sub
End Class
