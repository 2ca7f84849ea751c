' Handles the full-screen song view's keyboard shortcuts, playlist side panel and page-jump
' navigation bar, all sharing form-level state such as curPlaylist, PLIndex, curPage, imgToPage
' and intCurDisplay. FullScreen_KeyDown is the hub: toolbar buttons and the clock label call it
' with made-up key events. Page turns go through MoveOn/MoveBack, which choose between paging
' inside a song and ArrowRight/ArrowLeft, which change song. The navigation bar is built lazily by
' drawbuttons, and its buttons call GoToPage through JumpToPage. Playlist edits keep lbPlaylist,
' curPlaylist.SongList and both PLIndex copies in step.
Imports System.Drawing.Printing
Imports GdPicture14
Imports PMCommonData
Imports System.ServiceModel
Partial Public Class FullScreenNew2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Central key dispatcher, also called directly by click handlers with synthetic KeyEventArgs.
    ''' mbEscaping blocks any key once Escape has started closing the form, and a set gCanvas flag
    ''' swallows exactly one keypress and clears itself.
    ''' </summary>
    Public Sub FullScreen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If mbEscaping Then Exit Sub
        If gCanvas Then
            gCanvas = False
            Exit Sub
        End If
        msOnScreen.Visible = False
        ' While annotations are being edited, only zoom, delete and cancel are handled, and typing
        ' in a text box or annotation text is passed through untouched. No navigation key reaches
        ' the Select Case in this mode.
        If picviewer.AnnoteEditing Then
            If mbTextEditing Then
                e.Handled = False
                Exit Sub
            End If
            If TypeOf ActiveControl Is TextBox Then
                e.Handled = False
                Exit Sub
            End If
            If e.KeyCode = Keys.Add Or e.KeyCode = Keys.Oemplus Then
                thispicviewer.ZoomIN()
            End If
            If e.KeyCode = Keys.Subtract Or e.KeyCode = Keys.OemMinus Then
                thispicviewer.ZoomOUT()
            End If
            If e.KeyCode = Keys.Delete Then
                RemoveAnnotation()
            End If
            If e.KeyCode = Keys.Escape Then
                CancelAnnot()
            End If
            e.Handled = True
            Exit Sub
        Else
            e.Handled = True
        End If
        Select Case e.KeyCode
            Case Keys.Escape
                ' mbEscaping is set first so that keys arriving while the form closes are ignored
                ' by the guard at the top of the method.
                mbEscaping = True
                e.Handled = True
                Cursor = Cursors.Default
                AllSongs.fScreenLoaded = False
                Try
                    If pImageCtl IsNot Nothing Then
                        pImageCtl.clearImage()
                        DeletePics()
                    End If
                Catch ex As Exception
                End Try

                ' Before closing, the song list window is re-synced: in playlist mode its playlist
                ' selection is set to the current playlist position, otherwise AllSongs.setSong is
                ' called.
                If pPlaylist Then
                    Try
                        If AllSongs.lbPlaylist.Items.Count > 0 Then
                            AllSongs.lbPlaylist.SelectedIndex = curPlaylist.PLIndex
                        End If
                    Catch ex As Exception
                        ShowMessageBox(ex.Message, "Error", "OK", "")
                    End Try
                Else
                    Try
                        AllSongs.setSong()
                    Catch ex As Exception
                    End Try
                End If
                Me.Close()
                Exit Sub
            Case Keys.Right, Keys.RButton
                If pnlNavContainer.Visible Then
                    showNavigation(False)
                End If
                ArrowRight()
            Case Keys.Left, Keys.LButton
                If pnlNavContainer.Visible Then
                    showNavigation(False)
                End If
                ArrowLeft()
            Case Keys.B
                BlackScreen()
            Case Keys.N
                If pnlNavContainer.Visible Then
                    showNavigation(False)
                End If
                ShowPerfNotes()
            Case Keys.P
                If pnlNavContainer.Visible Then
                    showNavigation(False)
                End If
                DisplayPlaylist()
            Case Keys.Down
                ' PageTurnUse = 1 selects smart paging: MoveOn/MoveBack move within the song and
                ' only change song at its ends. Any other value pages with ArrowDown/ArrowUp
                ' directly.
                If CurrentUser.PageTurnUse = 1 Then
                    MoveOn()
                Else
                    ArrowDown()
                End If
            Case Keys.Up
                If CurrentUser.PageTurnUse = 1 Then
                    MoveBack()
                Else
                    ArrowUp()
                End If
            Case Keys.PageDown, Keys.Space
                ' Space is marked handled here so the key is not also processed by the focused
                ' control.
                e.Handled = True 'do we need this to prevent flickering 'uncommented to prevent space bar from destroying image.
                If CurrentUser.PageTurnUse = 1 Then
                    MoveOn()
                Else
                    ArrowDown()
                End If
            Case Keys.PageUp
                If CurrentUser.PageTurnUse = 1 Then
                    MoveBack()
                Else
                    ArrowUp()
                End If
            Case Keys.OemMinus, Keys.Subtract
                ' Transposing is only allowed when intCurDisplay is 0, the chord sheet display. In
                ' a playlist, startTrans is used only when the shown song is the playlist entry at
                ' PLIndex; any other shown song is transposed through transposeDisplaySong.
                If intCurDisplay = 0 Then
                    If pPlaylist Then
                        If (mySong.songGUID = curPlaylist.SongList(PLIndex).Details.songGUID) Then
                            startTrans(-1)
                        Else
                            transposeDisplaySong(-1)
                        End If
                    Else
                        startTrans(-1)
                    End If
                End If
            Case Keys.Oemplus, Keys.Add
                If intCurDisplay = 0 Then
                    If pPlaylist Then
                        If (mySong.songGUID = curPlaylist.SongList(PLIndex).Details.songGUID) Then
                            startTrans(1)
                        Else
                            transposeDisplaySong(1)
                        End If
                    Else
                        startTrans(1)
                    End If
                End If
            Case Keys.W
                WhiteScreen()
            Case Keys.T, Keys.M
                ShowTempo()
            Case Keys.A
                If pPlayer IsNot Nothing Then
                    pPlayer.ToggleAudio()
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Prepares the playlist panel: it creates the hidden rich text boxes used for capo rendering
    ''' and notes, styles the panel's list boxes and rich text boxes from the user settings, and
    ''' appends one list item per song title.
    ''' </summary>
    Public Sub setupPL()
        mbEditMode = False
        Dim i As Integer
        mbAddPL = True
        ' rtbCapo is wide and non-wrapping so that capo chord lines are not broken before InitCapo
        ' hands the text to the renderer.
        rtbCapo = New RichTextBoxPrintCtrl
        With rtbCapo
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With
        rtbfNotes = New RichTextBoxPrintCtrl
        With rtbfNotes
            .Visible = False
            .WordWrap = False
            .Width = rtbNotes.Width
            .Height = rtbNotes.Height
        End With
        rtbNotes.SelectionFont = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
        For Each ctl As Control In tlpPL.Controls
            If TypeOf ctl Is ListBox Or TypeOf ctl Is RichTextBoxPrintCtrl Then
                ctl.Font = New Font(My.Settings.fontctl.FontFamily, CurrentUser.ctlFontsize, FontStyle.Regular)
                ctl.ForeColor = CurrentUser.controlForeColour
                ctl.BackColor = CurrentUser.controlBackColour
            End If
        Next
        showAudioctls()
        ' An empty Playlist is created when none exists, so later code can read
        ' curPlaylist.SongList without a null check; FromDB = False marks it as not loaded from
        ' the database.
        If curPlaylist Is Nothing Then
            curPlaylist = New Playlist
            curPlaylist.FromDB = False
        End If
        For i = 0 To curPlaylist.SongList.Count - 1
            lbPlaylist.Items.Add(curPlaylist.SongList(i).Title)
        Next
    End Sub
    ''' <summary>
    ''' Toggles the playlist panel by collapsing or expanding Panel2 of scFS. When opening, the list
    ''' selection is moved to curPlaylist.PLIndex and that song is shown, but only if the selection
    ''' differed.
    ''' </summary>
    Public Sub DisplayPlaylist()
        Dim ctl As AllSongs = AllSongs
        Try

            If Not scFS.Panel2Collapsed Then
                scFS.Panel2Collapsed = True
            Else
                scFS.Panel2Collapsed = False
                If curPlaylist IsNot Nothing And lbPlaylist.Items.Count > 0 Then
                    If lbPlaylist.SelectedIndex <> curPlaylist.PLIndex Then
                        lbPlaylist.SelectedIndex = curPlaylist.PLIndex
                        DisplayPLSong()
                    End If
                Else
                    ' With no playlist entries to show, listType 0 (playlist mode) is changed to
                    ' 1, so ArrowRight will page through the song list instead.
                    If listType = 0 Then
                        listType = 1
                    End If
                End If
            End If

        Catch ex As Exception
        End Try
        Me.Focus()
    End Sub
    Private Sub showPL()
        If pnlNavContainer.Visible Then
            showNavigation(False)
        End If
        ' mbaction is set only while the panel toggles and is cleared straight after.
        mbaction = True
        DisplayPlaylist()
        mbaction = False
        Me.Focus()
    End Sub
    Private Sub lblClock_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The clock label behaves like pressing T, which opens the tempo display.
        e = New KeyEventArgs(Keys.T)
        FullScreen_KeyDown(Me, CType(e, KeyEventArgs))
    End Sub

    Private Sub tsbflat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The flat and sharp buttons reuse the Subtract/Add key paths, so they obey the same
        ' chord-sheet-only rule and the same playlist check.
        FullScreen_KeyDown(sender, New KeyEventArgs(Keys.Subtract))
    End Sub

    Private Sub tsbSharp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FullScreen_KeyDown(sender, New KeyEventArgs(Keys.Add))
    End Sub

    Private Sub lbPlaylist_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbPlaylist.Click
        DisplayPLSong()
    End Sub
    ''' <summary>
    ''' Selecting a playlist row switches to playlist mode (listType 0) and loads that entry through
    ''' getPLSong, with PLIndex set from the list selection.
    ''' </summary>
    Private Sub DisplayPLSong()
        If lbPlaylist.SelectedIndex >= 0 Then
            listType = 0
            PLIndex = lbPlaylist.SelectedIndex

            getPLSong()
        End If
    End Sub
    ''' <summary>
    ''' Moves the selected entry one place down through MovePLDown, then rewrites the list text at
    ''' the old index and selects the new index. The last row is excluded because it has no row
    ''' below it.
    ''' </summary>
    Private Sub MovePlaylistDown()
        If lbPlaylist.SelectedIndex >= 0 Then
            Dim intInd As Integer = lbPlaylist.SelectedIndex
            If intInd < lbPlaylist.Items.Count - 1 Then
                Try
                    curPLSong = curPlaylist.SongList.Item(intInd)
                    MovePLDown(lbPlaylist, curPLSong)
                    ' mbPLfirst is cleared while the item text is replaced and set again
                    ' afterwards.
                    mbPLfirst = False
                    lbPlaylist.Items.Item(intInd) = curPlaylist.SongList.Item(intInd).Title
                    mbPLfirst = True
                    lbPlaylist.SetSelected(intInd + 1, True)
                    ' Both curPlaylist.PLIndex and the form's PLIndex are updated, because
                    ' ArrowRight and DisplayPlaylist read curPlaylist.PLIndex while
                    ' getPLSong-driven code uses PLIndex.
                    curPlaylist.PLIndex = intInd + 1
                    PLIndex = intInd + 1
                Catch ex As Exception
                    ShowMessageBox(ex.Message, "Error", "OK", "")
                End Try
            End If

        End If
    End Sub
    ''' <summary>
    ''' Swaps the selected entry with the one above it. For example, with row 3 selected, entry 2 is
    ''' copied into TempSong, entry 3 moves to slot 2, TempSong goes into slot 3, and row 2 becomes
    ''' selected. Row 0 is excluded by the &gt; 0 test.
    ''' </summary>
    Private Sub MovePLUp()
        If lbPlaylist.SelectedIndex > 0 Then
            Try
                Dim nndx As Integer = lbPlaylist.SelectedIndex
                ' The entry above is rebuilt field by field into a new PLSong instead of holding
                ' the same object, so slot nndx gets its own PLSong with its own capo key
                ' settings.
                Dim PLCopySong As New PLSong
                Dim TempSong As PLSong
                PLCopySong = curPlaylist.SongList.Item(nndx - 1)
                TempSong = New PLSong
                With TempSong
                    .Eurokey = PLCopySong.Details.sLanguage
                    .Details = PLCopySong.Details
                    .PLFsize = PLCopySong.PLFsize
                    .PLDisplayText = PLCopySong.PLDisplayText
                    .PLTransVal = PLCopySong.PLTransVal
                    .Title = PLCopySong.Title
                    .PLDisplayMusic = PLCopySong.PLDisplayMusic
                    .PLDisplayBoth = PLCopySong.PLDisplayBoth
                    .PLdefaultDisplay = PLCopySong.PLdefaultDisplay
                    .PLcurDisplay = PLCopySong.PLcurDisplay
                    .PLCapoKey.CurrentKey = PLCopySong.PLCapoKey.CurrentKey
                    .PLCapoKey.TransposeKey = PLCopySong.PLCapoKey.TransposeKey
                    ' After copying TransposeKey, setflat and chgFlat are called with it so the
                    ' capo key's flat settings are worked out again for the new object.
                    .PLCapoKey.setflat(.PLCapoKey.TransposeKey)
                    .PLCapoKey.chgFlat(.PLCapoKey.TransposeKey)
                    .PLDisplayCapoChords = PLCopySong.PLDisplayCapoChords
                    .PLCapoDisplayText = PLCopySong.PLCapoDisplayText
                End With

                curPLSong = curPlaylist.SongList.Item(nndx)
                curPlaylist.SongList.Item(nndx - 1) = curPLSong
                lbPlaylist.Items.Item(nndx - 1) = curPLSong.Title
                curPlaylist.SongList.Item(nndx) = TempSong
                mbPLfirst = False
                lbPlaylist.Items.Item(nndx) = TempSong.Title
                mbPLfirst = True
                lbPlaylist.SetSelected(nndx - 1, True)
                curPlaylist.PLIndex = nndx - 1
                PLIndex = nndx - 1
            Catch ex As Exception
                ShowMessageBox(ex.Message, "Error", "OK", "")
            End Try
        End If
    End Sub
    Private Sub tsDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MovePlaylistDown()
    End Sub
    Private Sub tsUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MovePLUp()
    End Sub
    Private Sub tsDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RemovefromPlaylist()
    End Sub
    ''' <summary>
    ''' Removes the selected entry from both the song list and the list box, then selects the row
    ''' before it, or row 0 when the first row was removed. For example, removing row 2 of 3 selects
    ''' row 1, and that song is displayed.
    ''' </summary>
    Private Sub RemovefromPlaylist()
        If lbPlaylist.SelectedItem Is Nothing Then
        Else
            Dim intNdx As Integer = lbPlaylist.SelectedIndex
            If curPlaylist IsNot Nothing Then
                ' The playlist collection and the list box are changed at the same index so their
                ' positions stay aligned.
                curPlaylist.SongList.Remove(intNdx)
                lbPlaylist.Items.RemoveAt(intNdx)
                If lbPlaylist.Items.Count > 0 Then
                    If intNdx > 0 Then
                        intNdx -= 1
                    End If
                    lbPlaylist.SelectedIndex = intNdx
                    DisplayPLSong()
                End If
            End If
        End If
    End Sub
    Private Sub MoveUpToolStripMenuIitem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveUpToolStripMenuIitem.Click
        MovePLUp()
    End Sub

    Private Sub MoveDownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveDownToolStripMenuItem.Click
        MovePlaylistDown()
    End Sub

    Private Sub RemoveFromPlaylistToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveFromPlaylistToolStripMenuItem.Click
        RemovefromPlaylist()
    End Sub

    Private Sub ClearPlaylistToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ClearPlaylist()
    End Sub
    Private Sub ClearPlaylist()
        If lbPlaylist.Items.Count > 0 Then
            ' The playlist is replaced only when the confirmation dialog returns DialogResult.OK
            ' for the Yes choice. Nothing happens when the list is already empty.
            If ShowMessageBox(LanguageStrings.getLangPLMsg("Are you sure you want to clear the current Playlist?"), LanguageStrings.getLangPLMsg("Confirm clear playlist"), "Yes", "No") = DialogResult.OK Then
                curPlaylist = New Playlist
                lbPlaylist.Items.Clear()
            End If
        End If

    End Sub
    Private Sub tsClearPlaylist_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ClearPlaylist()
    End Sub
    ''' <summary>
    ''' Toggles the page navigation bar based on pnlNavBar's current visibility.
    ''' </summary>
    Private Sub ShowNavClick()
        mbaction = True
        showNavigation(Not pnlNavBar.Visible)
        Me.Focus()
    End Sub
    ''' <summary>
    ''' Shows or hides the page-jump bar. Its buttons are built only on first show, when the bar has
    ''' no controls, and the horizontal scroll position is saved before hiding and restored on the
    ''' next show.
    ''' </summary>
    Private Sub showNavigation(ByVal bVal As Boolean)
        If bVal And pnlNavBar.Controls.Count = 0 Then
            drawbuttons(mySong.Images.Count)
            setPageLabel(curPage)
        End If
        If pnlNavContainer.Visible And pnlNavBar.HorizontalScroll.Visible Then
            ' AutoScrollPosition reads back as negative offsets, which is why Math.Abs is applied
            ' when the saved point is written back below.
            currentPoint = pnlNavBar.AutoScrollPosition
            ptStored = True
        End If
        pnlNavContainer.Visible = bVal
        If bVal Then
            resizeNavPanel()
            Try
                If pnlNavBar.HorizontalScroll.Visible And ptStored Then
                    pnlNavBar.AutoScrollPosition = New Point(Math.Abs(currentPoint.X), Math.Abs(currentPoint.Y))
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Sizes the navigation container to the left pane width minus 15% of the whole split container
    ''' and docks it against the bottom edge. For example, with scFS 1000 wide and Panel1 800, the
    ''' width becomes 800 - 150 = 650.
    ''' </summary>
    Private Sub resizeNavPanel()
        Dim intW As Integer = 0
        intW = scFS.Panel1.Width - (scFS.Width * 0.15)
        If intW <> pnlNavContainer.Width Then pnlNavContainer.Width = intW
        With pnlNavBar
            ' intctlsWidth, the total button width worked out by drawbuttons, decides whether the
            ' bar needs horizontal scrolling.
            If .Width < intctlsWidth Then
                .AutoScroll = True
            Else
                .AutoScroll = False
            End If
            ' The bar height grows by the system scrollbar height when the scrollbar is shown, and
            ' the scroll buttons are enabled only then.
            If .HorizontalScroll.Visible Then
                .Height = intpadding + SystemInformation.HorizontalScrollBarHeight
                btnLeftScroll.Enabled = True
                btnRightScroll.Enabled = True
            Else
                .Height = intpadding
                btnLeftScroll.Enabled = False
                btnRightScroll.Enabled = False
            End If

            pnlNavContainer.Height = .Height + 6
            pnlNavContainer.Top = scFS.Height - pnlNavContainer.Height

            .Top = 0
        End With
        btnLeftScroll.Height = pnlNavBar.Height
        btnLeftScroll.Top = pnlNavBar.Top
        btnRightScroll.Height = pnlNavBar.Height
        btnRightScroll.Top = pnlNavBar.Top
    End Sub
    ''' <summary>
    ''' Builds one button per image. When not in tablet mode and more than one page is shown per
    ''' screen, buttons are grouped per screen under a numbered label; otherwise they form a flat
    ''' row. It also sets intctlsWidth and intpadding for resizeNavPanel.
    ''' </summary>
    Private Sub drawbuttons(ByVal intPg As Integer)
        Dim i As Integer = 0
        Dim introws As Integer
        Dim tlp As New TableLayoutPanel
        Dim PPS As Integer = mySong.ppsMusic
        pnlNavBar.Controls.Clear()
        intctlsWidth = 0
        If Not mbTabletMode And PPS > 1 Then
            Dim k As Integer = 0
            ' The group count is the image count divided by pages per screen, rounded up. For
            ' example, 7 images at 2 per screen gives 7 Mod 2 = 1, so Fix(3.5) + 1 = 4 groups, and
            ' the last group holds a single button.
            If intPg Mod mySong.ppsMusic > 0 Then
                introws = Fix(intPg / PPS) + 1
            Else
                introws = CInt(intPg / PPS)
            End If
            Dim intpagesdrawn As Integer = 0
            For k = 1 To introws
                tlp = New TableLayoutPanel
                tlp.AutoSize = True
                Dim lbl As Label
                For i = 1 To PPS
                    tlp.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, CSng(100 / PPS)))
                Next
                tlp.ColumnCount = PPS
                tlp.RowStyles.Add(New RowStyle(SizeType.AutoSize))
                lbl = New Label
                lbl.Text = k.ToString
                lbl.TextAlign = ContentAlignment.MiddleCenter
                lbl.Dock = DockStyle.Fill
                ' Row 0 holds the screen number label spanning every column, and row 1 holds that
                ' screen's page buttons.
                tlp.Controls.Add(lbl)
                tlp.Tag = k.ToString
                tlp.SetCellPosition(lbl, New TableLayoutPanelCellPosition(0, 0))
                tlp.SetColumnSpan(lbl, PPS)
                Dim btn As Button
                tlp.RowStyles.Add(New RowStyle(SizeType.AutoSize))
                For i = 0 To PPS - 1
                    ' intpagesdrawn stops buttons being created past the last image in a partly
                    ' filled final group.
                    If intpagesdrawn < intPg Then
                        intpagesdrawn += 1
                        btn = New Button
                        setNavBtnProperties(btn, intpagesdrawn)
                        tlp.Controls.Add(btn)
                        tlp.SetCellPosition(btn, New TableLayoutPanelCellPosition(i, 1))
                        tlp.Controls.Add(btn)
                    End If
                Next
                pnlNavBar.Controls.Add(tlp)
                intpadding = tlp.Height + tlp.Margin.Top + tlp.Margin.Bottom + pnlNavBar.Margin.Bottom
                intctlsWidth += tlp.Width + tlp.Margin.Left + tlp.Margin.Right
                ' A 1-pixel gray label follows each group as a separator, and its width is counted
                ' in intctlsWidth.
                If k > 0 Then
                    lbl = New Label
                    lbl.Text = ""
                    lbl.Height = intpadding
                    lbl.Top = 0
                    lbl.Width = 1
                    lbl.BackColor = Color.Gray
                    pnlNavBar.Controls.Add(lbl)
                    intctlsWidth += lbl.Width + lbl.Margin.Left + lbl.Margin.Right
                End If
            Next

        Else
            For i = 1 To intPg
                Dim btn As New Button
                setNavBtnProperties(btn, i)
                pnlNavBar.Controls.Add(btn)
                intctlsWidth += btn.Width + btn.Margin.Left + btn.Margin.Right
                intpadding = btn.Height + btn.Margin.Top + btn.Margin.Bottom
            Next
        End If

        intscrollposX = 0
    End Sub
    ''' <summary>
    ''' Each button's Tag holds its 1-based image number for JumpToPage. If the image has a
    ''' pageJumpMark, that mark is shown instead of the number, with the user's main back colour.
    ''' </summary>
    Private Sub setNavBtnProperties(ByVal btn As Button, ByVal btnInd As Integer)
        With btn
            .AutoSize = True
            .FlatStyle = FlatStyle.Flat
            setButton(btn)

            If mySong.Images(btnInd - 1).pageJumpMark = "" Then
                .Text = btnInd.ToString
            Else
                .Text = mySong.Images.Item(btnInd - 1).pageJumpMark
                .BackColor = CurrentUser.mainBackColour
            End If

            .Tag = btnInd.ToString
            AddHandler btn.Click, AddressOf JumpToPage
        End With
    End Sub
    ''' <summary>
    ''' Page jumps only act when intCurDisplay is 1; in any other display mode the clicks are
    ''' ignored.
    ''' </summary>
    Private Sub JumpToPage(ByVal sender As Object, ByVal e As EventArgs)
        If intCurDisplay = 1 Then
            Dim intPage As Integer
            intPage = CInt(CType(sender, Button).Tag)
            GoToPage(intPage)
        End If
    End Sub
    ''' <summary>
    ''' Converts an image number to a screen number and moves there. imgToPage falls back to
    ''' ppsMusic when unset and is forced to 1 in tablet mode. For example, image 5 at 2 images per
    ''' screen gives (5 + 1) \ 2 = 3.
    ''' </summary>
    Private Sub GoToPage(ByVal intJumpToImg As Integer)
        If imgToPage = 0 Then imgToPage = mySong.ppsMusic
        If mbTabletMode Then imgToPage = 1
        Dim intPage As Integer
        intPage = (intJumpToImg + imgToPage - 1) \ imgToPage
        ' Jumping to the screen already shown just closes the bar without redrawing.
        If intPage = curPage Then
            mbaction = False
            showNavigation(False)
            Me.Focus()
            Exit Sub
        End If

        If Not mySong Is Nothing Then
            Dim c As Object
            Try
                For Each c In Me.Controls
                    If TypeOf c Is GdViewer Then
                        pb = CType(c, GdViewer)
                        pb.Visible = False
                    End If
                Next
                ' curPage is set one screen short of the target on the side it is coming from, and
                ' DisplaySongImage gets the first image of that screen plus the direction key. For
                ' example, going from screen 1 to 3 with 2 per screen sets curPage 2 and passes
                ' image 3 with Keys.Down.
                If intPage > curPage Then
                    curPage = intPage - 1
                    DisplaySongImage(CInt(curPage * imgToPage + 1 - imgToPage), System.Windows.Forms.Keys.Down)
                ElseIf intPage < curPage Then
                    curPage = intPage + 1
                    DisplaySongImage(CInt(curPage * imgToPage + 1 - imgToPage), System.Windows.Forms.Keys.Up)
                End If
                ' The viewers hidden before the redraw are reset to fit-to-viewer and shown again
                ' once the new page is displayed.
                For Each c In Me.Controls
                    If TypeOf c Is GdViewer Then
                        pb = CType(c, GdViewer)
                        pb.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
                        pb.Visible = True
                    End If
                Next
                mbaction = False
                showNavigation(False)
                Me.Focus()
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Chooses the source for the text renderer. When capo chords are shown, rtbCapo is filled from
    ''' the playlist entry's or the song's capo RTF, generated from the display text on first use.
    ''' Otherwise the hidden rtbhidden is rendered.
    ''' </summary>
    Private Sub InitCapo(ByVal pb As GdViewer)
        If mySong.DisplayCapoChords Then
            If pPlaylist Then
                If curPLSong.PLCapoDisplayText Is Nothing Then setCapoDisplayText(curPLSong.PLDisplayText)
                rtbCapo.Rtf = curPLSong.PLCapoDisplayText
            Else
                If mySong.CapoDisplayText Is Nothing Then setCapoDisplayText(mySong.DisplayText)
                rtbCapo.Rtf = mySong.CapoDisplayText
            End If
        End If
        If mySong.DisplayCapoChords Then
            tpb = New TextToPictureBox(pb, CurrentUser.userRTFColour.BackColour, CurrentUser.maxFsize, rtbCapo, ff, mySong.ChordLines, CurrentUser.fstyle)
        Else
            tpb = New TextToPictureBox(pb, CurrentUser.userRTFColour.BackColour, CurrentUser.maxFsize, rtbhidden, ff, mySong.ChordLines, CurrentUser.fstyle)
        End If
    End Sub
    ''' <summary>
    ''' Shows the chord sheet from the current image position, first making sure ChordLines is
    ''' parsed (getChordLines runs when it is Nothing or empty), because InitCapo passes ChordLines
    ''' to TextToPictureBox.
    ''' </summary>
    Private Sub DisplayChords(ByVal pb As GdViewer)
        Try
            curChordsheet = curImage
            If mySong.ChordLines Is Nothing Then getChordLines(rtbhidden, mySong)
            If mySong.ChordLines Is Nothing Then
                getChordLines(rtbhidden, mySong)
            ElseIf mySong.ChordLines.Count = 0 Then
                getChordLines(rtbhidden, mySong)
            End If
            InitCapo(pb)
            tpb.CentreScreen = False
            DisplaySongChordsheet(curChordsheet, Keys.Down)
        Catch ex As Exception
            ShowMessageBox(ex.Message, "Error", "OK", "")
        End Try
    End Sub
    ''' <summary>
    ''' Pages forward, or moves to the next song when the next screen would pass the end. For
    ''' example, with 6 images at 2 per screen, curImage 5 gives 7 &gt; 6, so ArrowRight is called;
    ''' curImage 3 gives 5, so ArrowDown is called. Mode 0 tests curChordsheet against Pages
    ''' instead.
    ''' </summary>
    Private Sub MoveOn()
        Try
            With mySong
                Select Case intCurDisplay
                    Case 0
                        If curChordsheet + imgToPage > .Pages Then
                            ArrowRight()
                        Else
                            ArrowDown()
                        End If

                    Case Else
                        If curImage + imgToPage > .Images.Count Then
                            ArrowRight()
                        Else
                            ArrowDown()
                        End If
                End Select
            End With
        Catch ex As Exception
            ShowMessageBox(ex.Message, "Error", "OK", "")
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of MoveOn: on the first page or chord sheet it goes to the previous song, otherwise
    ''' back one screen.
    ''' </summary>
    Private Sub MoveBack()
        Try
            With mySong
                Select Case intCurDisplay
                    Case 0
                        If curChordsheet <= 1 Then
                            ArrowLeft()
                        Else
                            ArrowUp()
                        End If

                    Case Else
                        If curImage <= 1 Then
                            ArrowLeft()
                        Else
                            ArrowUp()
                        End If
                End Select
            End With
        Catch ex As Exception
            ShowMessageBox(ex.Message, "Error", "OK", "")
        End Try
    End Sub
    ''' <summary>
    ''' Moves to the next song. Presses closer together than CurrentUser.minDelay milliseconds are
    ''' dropped, and dtTime is updated only for accepted presses: with a 300 ms delay, a press 200
    ''' ms after the last accepted one is ignored.
    ''' </summary>
    Private Sub ArrowRight()
        m_curAnnotated = False
        If (Date.Now - dtTime).TotalMilliseconds < CurrentUser.minDelay Then Exit Sub
        dtTime = Date.Now
        ' When AllSongs is named SongEditor, no song change takes place.
        If AllSongs.Name = "SongEditor" Then
        Else
            If pnlNavContainer.Visible Then
                showNavigation(False)
            End If
            Try

                If curPlaylist IsNot Nothing And lbPlaylist.Items.Count > 0 Then
                    listType = 0
                    PLIndex = curPlaylist.PLIndex
                    ' In playlist mode the index advances only if it is not the last entry. On the
                    ' last entry nothing happens, and the list does not wrap round.
                    If PLIndex < curPlaylist.SongList.Count - 1 Then
                        PLIndex += 1
                        getPLSong()
                    End If
                Else
                    If listType = 0 Then
                        listType = 1
                    End If
                    ' Without playlist entries, playlist mode 0 is changed to list mode 1 before
                    ' AllSongs moves to its next song.
                    AllSongs.MoveTonext(listType)
                End If

            Catch ex As Exception
                ' On failure in playlist mode, PLIndex is put back to the playlist's recorded
                ' position so the two indexes agree again.
                If listType = 0 And curPlaylist IsNot Nothing Then PLIndex = curPlaylist.PLIndex
                ShowMessageBox(ex.Message, "Error", "OK", "")
            End Try
        End If
    End Sub
End Class
