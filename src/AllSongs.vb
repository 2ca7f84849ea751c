' Shows the songs of the current library as a title list and a search list, builds an in-memory
' playlist from them, saves and reopens playlists in the VistaDB database, and hands songs to the
' editor, the details panel, the full-screen form and the printer. RefreshData fills DSTitles,
' which binds to lbTitles, and the DataView dv over the same table feeds lbSearch. Picking a row
' sets thisSongID and thisSongTitle, then setSong loads that song from the curSongs cache or
' through a BackgroundWorker whose completion handler renders it and sets up the buttons. The
' mbfirst flag is cleared around programmatic selection and text changes so the change handlers
' skip their work, then set again. mbPlaylist records whether curSong came from the playlist,
' which decides whether a display-mode change is stored on the playlist entry or on the song and
' its database row.
Imports VistaDB
Imports VistaDB.Provider

Public Class AllSongs
    Dim mbPrintPlaylist As Boolean
    ''' <summary>
    ''' Character position reached in the text being printed. BeginPrint resets it to 0 and each
    ''' PrintPage call continues from it, so long songs flow across pages.
    ''' </summary>
    Dim checkPrint As Integer
    ''' <summary>
    ''' Page number drawn at the foot of each text page. It restarts at 1 in BeginPrint, so a
    ''' preview followed by a print both count from 1.
    ''' </summary>
    Dim intPageNo As Integer
    Dim printPageNo As Integer
    ''' <summary>
    ''' Copied from the print size dialog's checkbox. When True, the "&lt;page break&gt;" markers in
    ''' the song text become RTF page breaks; when False they are removed.
    ''' </summary>
    Dim mbPageBreak As Boolean
    Private printrtf As String
    Private printPLSong As PLSong
    ''' <summary>
    ''' Song whose images GraphicPrint draws. IsGraphicPrint sets it just before the image preview
    ''' opens.
    ''' </summary>
    Dim PrintSong As Song
    Private imagePrint As Image
    ''' <summary>
    ''' One-based number of the next image to print. btnPrint sets it to 1 before the image preview,
    ''' and GraphicPrint sets it back to 1 after the last image so a later print run starts again at
    ''' the first image.
    ''' </summary>
    Private imageCount As Integer = 0
    Dim mySong As Song
    Dim mPLNo, curPrintPLNo As Integer

    Public mbdModeChanged As Boolean = False
    Public curSong As Song
    Private m_closed As Boolean
    Public DSTitles As DataSet
    Public curPLSong As PLSong
    Private dv As DataView
    ''' <summary>
    ''' Guard used throughout the form: code clears it before changing a list selection or a text
    ''' box itself, so the SelectedIndexChanged and TextChanged handlers return early, and sets it
    ''' again afterwards. Leaving it False blocks song loading and display-mode saving.
    ''' </summary>
    Public mbfirst As Boolean = False
    ''' <summary>
    ''' True while curSong and curPLSong come from the playlist list. setButtonChords,
    ''' setButtonMusic and the load-completed handler use it to choose between the playlist entry
    ''' and the song itself.
    ''' </summary>
    Public mbPlaylist As Boolean = False
    ''' <summary>
    ''' Set whenever the playlist is added to, reordered, trimmed or has an entry's display mode
    ''' changed; cleared after a save or a decline. FormClosing asks to save only while it is True
    ''' and the list is not empty.
    ''' </summary>
    Public mbchangePlaylist As Boolean = False
    ''' <summary>
    ''' Display mode of the song on screen. setsongbuttons treats 0 as the chords layout and any
    ''' other value as the music layout; setButtonMusic stores 1.
    ''' </summary>
    Public intCurDisplay As Integer = 0
    Private mbCleared As Boolean = False
    Private mbDown As Boolean = True
    '**** library tracking *****
    Public mbMusic As Boolean = False
    Public mbBoth As Boolean = False
    Private mbget As Boolean = False
    Private intSel As Integer = 0
    Private intPL As Integer = 0
    Private intSearch As Integer = 0
    Private intIndex As Integer = 0
    ''' <summary>
    ''' Set True once the full-screen form is shown. While it is True, setSong loads songs
    ''' synchronously without the worker, and DisplayPlaylistSong and the load-completed handler
    ''' stop before touching this form's buttons and labels.
    ''' </summary>
    Public fScreenLoaded As Boolean = False
    Dim maintSong As Song
    Dim pTopics As Song.SongTopics = New Song.SongTopics(0)
    Dim pAuthors As Authors = New Authors
    Dim pBiblerefs As Song.SongBiblerefs = New Song.SongBiblerefs(0)
    Dim strNotes As String = ""
    Dim pTempo, pMeasure As Integer
    Dim pAudioPath As String = ""
    Dim mbSuccess As Boolean = False
    Dim strPLName As String

    Dim mbclosing As Boolean = False
    Dim pLibraries As Libraries = New Libraries

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to each new worker assigned here;
    ''' setSong and the completion handler create a fresh worker for every load.
    ''' </summary>
    Private WithEvents backgroundWorker1 As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' True from the moment a worker is started until its completion handler finishes, so setSong
    ''' can tell whether a load is already running.
    ''' </summary>
    Private mbBWProcessing As Boolean = False
    ''' <summary>
    ''' Marks that the running load is for a song the user has already moved away from. The
    ''' completion handler then discards the result and, while mbloading is set, starts a new load
    ''' for the current thisSongID.
    ''' </summary>
    Private mbBWCancelled As Boolean = False
    ''' <summary>
    ''' Error text captured on the worker thread; an empty string tells the completion handler the
    ''' load succeeded.
    ''' </summary>
    Private strErr As String
    Private mbShowFirst As Boolean = True
    Public intDispType As Integer = 0
    Private mbchg As Boolean = False
    ''' <summary>
    ''' True from setSong until a load completes, which tells the completion handler that a
    ''' cancelled load still has to be restarted.
    ''' </summary>
    Private mbloading As Boolean = False
    ''' <summary>
    ''' ID and title of the song the next load is for. The title is kept separately because one song
    ''' can have several titles in the list.
    ''' </summary>
    Private thisSongID As Integer = 0
    Private thisSongTitle As String = ""
    ''' <summary>
    ''' Off-screen rich text box used to render song RTF with the user's colours, to find chord
    ''' lines and to extract lyrics; its text being empty is read as a song without chord text.
    ''' </summary>
    Public rtbHidden As RichTextBoxPrintCtrl
    ''' <summary>
    ''' Second off-screen box used by openPL to transpose chord lines of playlist entries without
    ''' disturbing rtbHidden.
    ''' </summary>
    Private rtbTrans As RichTextBoxPrintCtrl
    Private pnlDetails As AllSongsDetails
    Private pnlSavedPLs As SavedPLs

    ''' <summary>
    ''' Reloads every title of the current library, rebinds lbTitles, rebuilds dv over the new table
    ''' and updates the count label. It is called on load, after a library change and after a
    ''' delete.
    ''' </summary>
    Public Sub RefreshData()
        Dim strSQL As String = ""
        Dim bLibFilter As Boolean = False
        Dim fieldColumn(2) As DataColumn
        'get the current library
        Select Case AFmodule.CurrentUser.currentLibrary
            ' These three strings are the names of the whole-collection library in the supported
            ' languages; any other library name adds the SongBook join and filters on the book
            ' name.
            Case "All Songs", "Tous les chants", "Alle Songs"
                strSQL = "Select DISTINCT songs.songID, songtitles.title, songkey, notes, author, topiclist, bibleref, chordsheet, lyricstext, cclinumber, songnumber " &
                    "from songs inner join songtitles on songs.songid = songtitles.songid " &
                    "order by title"
            Case Else
                ' DISTINCT over the joined columns gives one row per song title, so a song with
                ' two titles appears twice in the list, once under each title.
                strSQL = "Select DISTINCT songs.songID, songtitles.title, songkey, notes, author, topiclist, bibleref, chordsheet, lyricstext, cclinumber, songnumber " &
                    "from songs inner join songtitles on songs.songid = songtitles.songid " &
                    "inner join SongBook on songs.songid = songbook.songid " &
                    "where RTRIM(songbook.Bookname) = @BookName " &
                    "order by title"
                bLibFilter = True
        End Select
        DSTitles = New DataSet
        ' The connection is opened read-only and non-exclusive because this query only reads.
        ' DataAdapter.Fill opens a closed connection itself and closes it again, so no explicit
        ' Open is needed.
        Using con As VistaDBConnection = New VistaDBConnection(AFmodule.dbConnections.curConString & ";open mode=nonexclusivereadonly")
            Dim da As VistaDBDataAdapter
            da = New VistaDBDataAdapter
            Dim cmdSel As VistaDBCommand = New VistaDBCommand(strSQL, con)
            If bLibFilter Then
                ' The library name goes in as a parameter, so names containing quotes need no
                ' escaping here.
                cmdSel.Parameters.Add("@BookName", VistaDBType.NVarChar)
                cmdSel.Parameters("@BookName").Value = AFmodule.CurrentUser.currentLibrary
            End If
            da.SelectCommand = cmdSel
            da.Fill(DSTitles)

            ' SongID repeats for songs with several titles, so the primary key is the pair SongID
            ' plus Title: song 5 with titles "A" and "B" gives two distinct keys.
            fieldColumn(0) = DSTitles.Tables(0).Columns(0)
            fieldColumn(1) = DSTitles.Tables(0).Columns(1)

            DSTitles.Tables(0).PrimaryKey = fieldColumn
            con.Close()
        End Using
        ' Binding happens after the table is complete and keyed, so lbTitles never shows a partly
        ' filled table.
        setListSource()
        ' Replacing dv leaves lbSearch bound to the old view, so a bound search list is rebuilt
        ' on the new one.
        dv = New DataView(DSTitles.Tables(0))
        If lbSearch.DataSource IsNot Nothing Then searchsongs()
        ' The count reflects titles, not songs, because a song with two titles is listed twice.
        lblTitleRecs.Text = lbTitles.Items.Count.ToString & " titles"
    End Sub

    ''' <summary>
    ''' Binds lbTitles straight to the table, so a list index is also a row index in
    ''' DSTitles.Tables(0), which getTitleSong relies on. ValueMember SongID makes SelectedValue the
    ''' song ID compared against curSong.SongID.
    ''' </summary>
    Private Sub setListSource()
        With lbTitles
            .DataSource = DSTitles.Tables(0)
            .DisplayMember = "Title"
            .ValueMember = "SongID"
        End With
        tbTitles.Focus()
    End Sub

    ''' <summary>
    ''' Marks Enter as handled so the text box does not process it as typed input; the KeyDown
    ''' handler does the Enter work.
    ''' </summary>
    Private Sub tbTitles_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbTitles.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Lets the title box drive the list: Up and Down move the selection and copy the title back,
    ''' Enter adds the current song to the playlist, and other keys switch autocomplete on or off.
    ''' </summary>
    Private Sub tbtitles_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbTitles.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' The bounds checks stop at the first and last rows; each move fires
                ' SelectedIndexChanged, which loads the newly selected song.
                If lbTitles.SelectedIndex > 0 Then
                    With lbTitles
                        .SelectedIndex -= 1
                        SelectItem()
                    End With
                End If
                Return
            Case Keys.Down
                If lbTitles.Items.Count - 1 > lbTitles.SelectedIndex Then
                    With lbTitles
                        .SelectedIndex += 1
                        SelectItem()
                    End With
                End If
                Return
            ' Enter adds only when there is text and a loaded song, then selects the whole text so
            ' the next keystroke starts a new search.
            Case Keys.Return
                e.Handled = True
                If tbTitles.Text <> String.Empty Then
                    If curSong Is Nothing Then Return
                    AddsongToPlaylist(curSong)
                    tbTitles.Select(0, tbTitles.Text.Length)
                End If
                Return
            Case Else
                ' Delete and Backspace turn autocomplete off, so removing characters is not undone
                ' by completing the title again in TextChanged.
                If e.KeyCode <> Keys.Delete And e.KeyCode <> Keys.Back Then
                    AFmodule.AutoComplete = True
                Else
                    AFmodule.AutoComplete = False
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Copies the selected list title into the text box with autocomplete off, so TextChanged does
    ''' not try to complete the text it has just received, and selects it all for overtyping.
    ''' </summary>
    Private Sub SelectItem()
        AFmodule.AutoComplete = False
        tbTitles.Text = lbTitles.Text
        tbTitles.Select(0, tbTitles.Text.Length)
    End Sub
    ''' <summary>
    ''' Clicking the title box moves the user out of playlist context. An empty box selects the
    ''' first title when nothing is selected; otherwise the typed text is matched against the list.
    ''' </summary>
    Private Sub tbTitles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTitles.Click
        mbPlaylist = False
        lbPlaylist.ClearSelected()
        If tbTitles.Text.Trim = String.Empty Then
            If lbTitles.Items.Count > 0 Then
                If lbTitles.SelectedIndex < 0 Then
                    lbTitles.SelectedIndex = 0
                    Exit Sub
                End If
            End If
            Exit Sub
        End If

        Try
            ' ListBox.FindString returns the first item that starts with the text, ignoring case,
            ' or -1 when none does.
            Dim i As Integer = lbTitles.FindString(tbTitles.Text.Trim)
            If i >= 0 Then
                ' Autocomplete is off while the selection and text are set, so the TextChanged
                ' handler does not react to this programmatic change.
                AFmodule.AutoComplete = False
                lbTitles.SelectedIndex = i
                lbTitles.TopIndex = i
                tbTitles.Text = lbTitles.Text
                AFmodule.AutoComplete = True
                tbTitles.Select(0, tbTitles.Text.Length)
            Else
                ' No prefix match clears the list selection.
                lbTitles.SelectedIndex = -1
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Type-ahead for the title box. It returns at once while mbfirst is False, so programmatic
    ''' text changes made elsewhere are not treated as typing.
    ''' </summary>
    Private Sub tbTitles_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTitles.TextChanged
        If mbfirst = False Then Exit Sub
        Try
            If lbTitles.Items.Count = 0 Then Exit Sub
            ' Runs only when autocomplete is on and the box has text; after a Delete or Backspace,
            ' or while SelectItem is writing, it does nothing.
            If AFmodule.AutoComplete And tbTitles.Text <> String.Empty Then
                Dim strText As String = tbTitles.Text
                Dim i As Integer = lbTitles.FindString(tbTitles.Text)
                If i >= 0 Then
                    AFmodule.AutoComplete = False
                    lbTitles.SelectedIndex = i
                    lbTitles.TopIndex = i
                    ' Replaces the typed prefix with the full title and selects the added part, so
                    ' the next character overwrites it. Typing "Am" against "Amazing Grace" leaves
                    ' "Amazing Grace" with the selection starting after "Am".
                    tbTitles.Text = lbTitles.Text
                    AFmodule.AutoComplete = True
                    tbTitles.Select(strText.Length, tbTitles.Text.Length)
                Else
                    ' With no matching title the last typed character is dropped. That raises
                    ' TextChanged again, so "Amx" becomes "Am", which then completes as above; an
                    ' empty box ends the cycle.
                    tbTitles.Text = Mid(tbTitles.Text, 1, tbTitles.Text.Length - 1)
                End If
            End If
        Catch ex As Exception
            Enabled = False
            gMsgResult = AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Handles a click on the title list while the playlist was active. When the clicked row is the
    ''' song already loaded, in the same display mode, no selection change will reload it, so this
    ''' switches back to title mode and shows the song buttons directly.
    ''' </summary>
    Private Sub lbTitles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbTitles.Click
        If mbPlaylist = True Then
            Try
                If Not curSong Is Nothing Then
                    If (curSong.SongID = lbTitles.SelectedValue) And gChgLib = False And mbCleared = False And curSong.curDisplay = intCurDisplay Then
                        ' mbfirst is cleared while the playlist selection is removed, so the
                        ' playlist handler does not display the playlist song again.
                        mbfirst = False
                        curSong.CurrentTitle = lbTitles.Text
                        lbPlaylist.ClearSelected()
                        mbPlaylist = False
                        setsongdisplay(True)
                        mbfirst = True
                    End If
                End If
            Catch ex As Exception
            End Try
            ' mbPlaylist is cleared whether or not the song matched, so the next display-mode
            ' change is stored on the song and not on a playlist entry.
            mbPlaylist = False
        End If
    End Sub

    Private Sub lbtitles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbTitles.DoubleClick
        'in case of searching
        System.Windows.Forms.Application.DoEvents()
        ' Adds curSong, which the selection change has already loaded, rather than reading the
        ' clicked row again.
        If lbTitles.SelectedItem Is Nothing Then Exit Sub
        AddsongToPlaylist(curSong)

    End Sub

    ''' <summary>
    ''' Enter in the title list adds the loaded song to the playlist; it does nothing when no row is
    ''' selected or no song has been loaded yet.
    ''' </summary>
    Private Sub lbTitles_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbTitles.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                e.Handled = True
                If lbTitles.SelectedIndex >= 0 Then
                    If curSong Is Nothing Then Exit Select
                    AddsongToPlaylist(curSong)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Responds to a new title selection. If the selected row is just another title of the song
    ''' already loaded, in the same display mode, only the current title changes and no reload
    ''' happens.
    ''' </summary>
    Private Sub lbTitles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbTitles.SelectedIndexChanged
        If Not curSong Is Nothing Then
            If (curSong.SongID = lbTitles.SelectedValue) And gChgLib = False And mbCleared = False And curSong.curDisplay = intCurDisplay Then
                curSong.CurrentTitle = lbTitles.Text
                Exit Sub
            End If
        End If

        ' No loading after the form has closed or while selection is being changed by code.
        If m_closed = True Then Exit Sub
        If mbfirst = False Then Exit Sub
        ' getTitleSong starts the load; mbfirst is then cleared so that clearing the playlist
        ' selection and writing the title into tbTitles do not fire their handlers' work.
        getTitleSong()
        mbfirst = False
        lbPlaylist.ClearSelected()
        tbTitles.Text = lbTitles.Text
        mbPlaylist = False
        mbfirst = True
    End Sub

    ''' <summary>
    ''' Reads the song ID and title of the selected row, starts the load through setSong and
    ''' switches the buttons to song mode; with no selection it clears the song and hides the song
    ''' buttons. Errors are shown in a message box while the form is disabled.
    ''' </summary>
    Public Sub getTitleSong()
        mbPlaylist = False
        Try
            If lbTitles.SelectedIndex >= 0 Then
                Dim datrow As DataRow
                ' The row is fetched by list index, which matches the table row because lbTitles
                ' is bound directly to DSTitles.Tables(0).
                datrow = DSTitles.Tables(0).Rows(lbTitles.SelectedIndex)
                thisSongID = datrow("SongID")
                thisSongTitle = Trim(datrow("Title").ToString)
                setSong()
                intSel = lbTitles.SelectedIndex
                setsongdisplay(True)
            Else
                thisSongID = 0
                setsongbuttons(False)
                songButtonsVisible(False)
                lblTitle.Text = ""
                intSel = -1
            End If
        Catch ex As Exception
            Enabled = False
            gMsgResult = AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Every keystroke in the search box re-filters the search list.
    ''' </summary>
    Private Sub tbSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbSearch.TextChanged
        searchsongs()
    End Sub

    Private Sub lbSearch_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSearch.DoubleClick
        'in case of searching
        System.Windows.Forms.Application.DoEvents()

        If lbSearch.SelectedItem Is Nothing Then Exit Sub
        AddsongToPlaylist(curSong)
    End Sub

    ''' <summary>
    ''' Loads the song for a search-list row. The row comes from dv at the same index because
    ''' lbSearch is bound to that view, so the two stay in step.
    ''' </summary>
    Private Sub lbSearch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbSearch.SelectedIndexChanged
        If mbfirst = True And m_closed = False Then
            lbPlaylist.ClearSelected()
            If lbSearch.SelectedIndex >= 0 Then
                Dim datrow As DataRowView
                ' DataRowView is used here rather than DataRow since the index is a position in
                ' the filtered view, not in the table.
                datrow = dv.Item(lbSearch.SelectedIndex)
                thisSongID = datrow("SongID")
                thisSongTitle = Trim(datrow("Title").ToString)
                setSong()
                intSearch = lbSearch.SelectedIndex
                setsongbuttons(True)
                mbPlaylist = False
                mbfirst = True
            Else
                ' With no selection, thisSongID 0 and hidden song buttons show that nothing is
                ' loaded.
                thisSongID = 0
                setsongbuttons(False)
                intSearch = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Filters dv on the search text and binds lbSearch to it. The text is searched as a substring
    ''' in nine columns, and a single match is selected at once.
    ''' </summary>
    Private Sub searchsongs()
        'get records
        mbfirst = False
        Dim strFind As String = ""
        If Trim(tbSearch.Text) <> "" Then
            ' Each single quote is doubled to keep the filter expression well formed: searching
            ' O'Neil produces title like '%O''Neil%'. The same pattern is repeated for every
            ' column, joined with "or".
            strFind = "title like '%" & Replace(Trim(tbSearch.Text), "'", "''") & "%' or " &
                " chordsheet like '%" & Replace(Trim(tbSearch.Text), "'", "''") & "%' or " &
                " Author like '%" & Replace(Trim(tbSearch.Text), "'", "''") & "%' or " &
                " TopicList like '%" & Replace(Trim(tbSearch.Text), "'", "''") & "%' or " &
                "lyricstext like '%" & Replace(Trim(tbSearch.Text), "'", "''") & "%' or " &
                " CCLInumber like '%" & Replace(Trim(tbSearch.Text), "'", "''") & "%' or " &
                " bibleref like '%" & Replace(Trim(tbSearch.Text), "'", "''") & "%' or " &
                "songnumber like '%" & Replace(Trim(tbSearch.Text), "'", "''") & "%' or " &
                " notes like '%" & Replace(Trim(tbSearch.Text), "'", "''") & "%'"
        End If
        If strFind <> "" Then
            Try
                ' Clearing an existing selection first keeps the search-list handler from loading
                ' a row that is about to move under the new filter.
                If lbSearch.SelectedIndex >= 0 Then
                    lbSearch.ClearSelected()
                End If
                ' Setting RowFilter on the shared view changes what lbSearch shows. If the filter
                ' or binding throws, the exception is swallowed and the list keeps its previous
                ' contents.
                dv.RowFilter = strFind
                lbSearch.DataSource = dv
                lbSearch.DisplayMember = "Title"
                lbSearch.ValueMember = "SongID"
            Catch ex As Exception
            End Try
        Else
            ' An empty search unbinds the list, so the count label reports 0 found.
            lbSearch.DataSource = Nothing
        End If
        If lbSearch.SelectedIndex >= 0 Then
            lbSearch.ClearSelected()
        End If
        ' mbfirst is set back before the single-result case, so selecting that lone row loads its
        ' song through the selection handler.
        mbfirst = True
        If lbSearch.Items.Count = 1 Then
            lbSearch.SelectedIndex = 0
        End If
        lblTitleRecs.Text = lbSearch.Items.Count.ToString & " titles found"
    End Sub

    Private Sub selText(ByVal tb As TextBox)
        tb.SelectionStart = 0
        tb.SelectionLength = tb.Text.Length
    End Sub

    ''' <summary>
    ''' Appends a playlist entry built from the song's current display state: font size, display
    ''' text, transpose value, display mode, capo settings and notes. A playlist is created on
    ''' demand when none exists.
    ''' </summary>
    Public Sub AddsongToPlaylist(ByVal thissong As Song)
        If AFmodule.curPlaylist Is Nothing Then
            AFmodule.curPlaylist = New Playlist
        End If
        curPLSong = New PLSong
        With curPLSong
            .Details = thissong
            .PLFsize = thissong.DisplayFsize
            .PLDisplayText = thissong.DisplayText
            .PLTransVal = thissong.SongKey.TransValue
            .PLdefaultDisplay = thissong.curDisplay
            .PLcurDisplay = thissong.curDisplay
            .PLDisplayBoth = thissong.DisplayBoth
            .Title = thissong.CurrentTitle
            ' The entry gets a SongKey object of its own, with the two capo keys copied across,
            ' rather than the song's CapoKey object.
            .PLCapoKey = New SongKey
            .PLCapoKey.TransposeKey = thissong.CapoKey.TransposeKey
            .PLCapoKey.CurrentKey = thissong.CapoKey.CurrentKey
            .PLDisplayCapoChords = thissong.DisplayCapoChords
            .PLCapoDisplayText = thissong.CapoDisplayText
            .PLNotes = thissong.Notes
        End With
        AFmodule.curPlaylist.SongList.Add(curPLSong)
        lbPlaylist.Items.Add(curPLSong.Title)
        ' Selecting the new last row scrolls the list to it, and clearing the selection straight
        ' away, with mbfirst False, keeps the entry from being displayed.
        mbfirst = False
        lbPlaylist.SelectedIndex = lbPlaylist.Items.Count - 1
        lbPlaylist.ClearSelected()
        mbfirst = True
        ' selectPLsong sets mbPlaylist True even when mbfirst blocks the display, so it is reset
        ' here to keep the title or search song as the current context.
        mbPlaylist = False
        mbchangePlaylist = True

    End Sub

    Private Sub lbPlaylist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbPlaylist.SelectedIndexChanged
        selectPLsong()
    End Sub

    ''' <summary>
    ''' Switches to playlist context and displays the selected entry. The title and search
    ''' selections are then cleared with mbfirst False, so their handlers do not reload the song in
    ''' title mode.
    ''' </summary>
    Private Sub selectPLsong()
        mbPlaylist = True
        If mbfirst = True And lbPlaylist.SelectedIndex >= 0 Then
            DisplayPlaylistSong()
            mbfirst = False
            lbTitles.ClearSelected()
            lbSearch.ClearSelected()
            mbfirst = True
        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        MovePLUp()
    End Sub

    ''' <summary>
    ''' Swaps the selected entry with the one above it. The entry above is copied field by field
    ''' into a new PLSong, curPLSong (the selected entry, set by DisplayPlaylistSong) is written
    ''' into the upper slot and the copy into the lower one.
    ''' </summary>
    Private Sub MovePLUp()
        Dim i As Integer
        ' The first entry cannot move up; a negative index means nothing is selected.
        If lbPlaylist.SelectedIndex <= 0 Then Exit Sub
        Try
            i = lbPlaylist.SelectedIndex
            Dim newpl, oldpl As PLSong
            newpl = New PLSong
            newpl = AFmodule.curPlaylist.SongList.Item(i - 1)
            oldpl = New PLSong
            With oldpl
                .Eurokey = newpl.Details.sLanguage
                .Details = newpl.Details
                .PLFsize = newpl.PLFsize
                .PLDisplayText = newpl.PLDisplayText
                .PLTransVal = newpl.PLTransVal
                .PLNotes = newpl.PLNotes
                .Title = newpl.Title
                .PLdefaultDisplay = newpl.PLdefaultDisplay
                .PLcurDisplay = newpl.PLcurDisplay
                .PLCapoKey.CurrentKey = newpl.PLCapoKey.CurrentKey
                .PLCapoKey.TransposeKey = newpl.PLCapoKey.TransposeKey
                ' setflat and chgFlat are run on the copied capo key so its flat or sharp state
                ' follows the copied transpose key.
                .PLCapoKey.setflat(.PLCapoKey.TransposeKey)
                .PLCapoKey.chgFlat(.PLCapoKey.TransposeKey)
                .PLDisplayCapoChords = newpl.PLDisplayCapoChords
                .PLCapoDisplayText = newpl.PLCapoDisplayText
            End With

            'move up one
            AFmodule.curPlaylist.SongList.Item(i - 1) = curPLSong
            lbPlaylist.Items.Item(i - 1) = curPLSong.Title

            'move this down
            AFmodule.curPlaylist.SongList.Item(i) = oldpl
            ' mbfirst is False while the list text is replaced, so a selection event raised during
            ' the replacement does not display a song.
            mbfirst = False
            lbPlaylist.Items.Item(i) = oldpl.Title
            mbfirst = True
            ' Selecting the moved entry at its new position fires the selection handler, which
            ' displays it again.
            lbPlaylist.SetSelected(i - 1, True)
            mbchangePlaylist = True
        Catch ex As Exception
            Enabled = False
            AFmodule.ShowMessageBox(ex.Message, "Error", "OK", "")
            Enabled = True
        End Try
    End Sub

    Private Sub MoveDownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        MovePlaylistDown()
    End Sub

    ''' <summary>
    ''' Moves the selected entry one place down by way of AFmodule.MovePLDown; the last entry stays
    ''' where it is. Only the list text at the old position is rewritten here, then the moved entry
    ''' is reselected.
    ''' </summary>
    Private Sub MovePlaylistDown()
        Dim i As Integer
        If lbPlaylist.SelectedIndex < 0 Then Exit Sub
        i = lbPlaylist.SelectedIndex
        If i >= lbPlaylist.Items.Count - 1 Then Exit Sub
        Try
            AFmodule.MovePLDown(lbPlaylist, curPLSong)
            mbfirst = False
            lbPlaylist.Items.Item(i) = AFmodule.curPlaylist.SongList.Item(i).Title
            mbfirst = True
            lbPlaylist.SetSelected(i + 1, True)
            mbchangePlaylist = True
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Makes the selected playlist entry current. It sets curPLSong, curSong and the playlist's
    ''' PLIndex, renders the song file through rtbHidden with the user's colours into DisplayText,
    ''' and takes the display mode from the entry.
    ''' </summary>
    Public Sub DisplayPlaylistSong()
        Try

            If lbPlaylist.SelectedIndex >= 0 Then
                curPLSong = AFmodule.curPlaylist.SongList(lbPlaylist.SelectedIndex)
                AFmodule.curPlaylist.PLIndex = lbPlaylist.SelectedIndex
                curSong = curPLSong.Details
                thisSongID = curSong.SongID
                thisSongTitle = curPLSong.Title
                'display it now
                rtbHidden.Rtf = curSong.SongFile
                AFmodule.setColour(rtbHidden, curSong)
                curSong.DisplayText = rtbHidden.Rtf
                intCurDisplay = curPLSong.PLcurDisplay
                ' With the full-screen form open the song state is ready and this form's buttons
                ' and labels are left alone.
                If fScreenLoaded Then
                    Exit Sub
                End If
                Cursor = Cursors.WaitCursor
                '***** set up buttons *****
                setsongbuttons(True)
                lblTitle.Text = thisSongTitle

                Cursor = Cursors.Default

                ' False switches the button panel to the playlist layout (remove, up, down).
                setsongdisplay(False)
            Else
                thisSongID = 0
                setsongbuttons(False)
                songButtonsVisible(False)
                lblTitle.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Refuses an empty playlist. A playlist without a name first gets a database header through
    ''' CreatePLHeader; a named one is saved straight away.
    ''' </summary>
    Private Sub btnSavePL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePL.Click
        If lbPlaylist.Items.Count = 0 Then
            ' The form is disabled while the message box is open and re-enabled afterwards, a
            ' pattern used around messages throughout this form.
            Enabled = False
            AFmodule.ShowMessageBox("The playlist is empty!", "Playlist empty", "OK", "")
            Enabled = True
            Exit Sub
        End If
        If Not curPlaylist Is Nothing Then
            If curPlaylist.PlaylistName = "" Then
                CreatePLHeader()
            Else
                saveDBPL()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Asks for a playlist name and inserts a header row. The new identity value is returned
    ''' through an output parameter, and the entries are saved only after the insert has succeeded.
    ''' </summary>
    Private Sub CreatePLHeader()
        Dim strPLName As String
        If Not curPlaylist Is Nothing Then
            strPLName = ""
            strPLName = customInputBox.MyInputBox("Enter a name for this Playlist", "Name of Playlist", "", True)
            ' Names are cut to their first 30 characters, so a 35-character entry keeps characters
            ' 1 to 30. An empty result, including a cancelled prompt, stops with a "not saved"
            ' message.
            strPLName = Mid(strPLName, 1, 30)
            If strPLName = "" Then
                AFmodule.ShowMessageBox(LanguageStrings.getLangPLMsg("Playlist has not been saved"), LanguageStrings.getLangPLMsg("No name entered"), "OK", "")
                Exit Sub
            End If
            Try
                mbSuccess = False
                Using con As VistaDBConnection = New VistaDBConnection(AFmodule.dbConnections.curConString)
                    Try
                        con.Open()
                        Dim cmdPL As VistaDBCommand = New VistaDBCommand
                        With cmdPL
                            .Connection = con
                            .CommandType = CommandType.Text
                            .CommandText = "INSERT INTO Playlists(PLName, CreateDate, MaintDate)" &
                                    " VALUES(@PLName, GETDATE(), GETDATE());SET @Identity = @@IDENTITY;"
                            .Parameters.Add("@PLName", VistaDBType.NVarChar)
                            .Parameters("@PLName").Value = strPLName
                            'return the Identity value
                            .Parameters.Add("@Identity", VistaDBType.BigInt)
                            .Parameters("@Identity").Direction = ParameterDirection.Output
                            ' The name and PLID are stored on the playlist only when exactly one
                            ' row was inserted; mbSuccess records that for the check after the
                            ' connection is disposed.
                            If .ExecuteNonQuery = 1 Then
                                curPlaylist.PlaylistName = strPLName
                                curPlaylist.PLID = .Parameters("@Identity").Value
                                mbSuccess = True
                            End If
                        End With
                        con.Close()
                    Catch ex As Exception
                        Enabled = False
                        gMsgResult = AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                        Enabled = True
                    End Try
                End Using
                ' saveDBPL runs outside the Using block, so the header connection is already
                ' closed when the entries are written.
                If mbSuccess Then
                    saveDBPL()
                End If
            Catch ex As Exception
                Enabled = False
                gMsgResult = AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                Enabled = True
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Writes the playlist through PLSave, shows its name and clears the unsaved-changes flag.
    ''' </summary>
    Private Sub saveDBPL()
        If Not curPlaylist Is Nothing Then
            curPlaylist.PLSave()
            lblPL.Text = curPlaylist.PlaylistName
            AFmodule.ShowMessageBox("Playlist saved", "Playlist saved", "OK", "")
        End If
        mbchangePlaylist = False
    End Sub

    ''' <summary>
    ''' Replaces the song layout with a SavedPLs panel that fills the form, and shows tsbLib as the
    ''' way back.
    ''' </summary>
    Private Sub btnSavedPLs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavedPLs.Click

        tsbLib.Visible = True
        tsbLib.Text = AFmodule.CurrentUser.currentLibrary
        tslDesc.Text = "Saved Playlists"
        pnlSavedPLs = New SavedPLs
        pnlSavedPLs.Dock = DockStyle.Fill
        tlpSongs.Visible = False
        Me.Controls.Add(pnlSavedPLs)
        ' Docking is laid out from the back of the z-order, so sending the toolstrip back keeps it
        ' docked while the filled panel takes the rest of the form.
        tsMain.SendToBack()
        pnlSavedPLs.loadsettings()
    End Sub
    ''' <summary>
    ''' Loads the playlist whose ID is already in curPlaylist into the list. It asks first when
    ''' entries are showing, then reads the detail rows in posn order, rebuilds each entry with its
    ''' saved settings, closes the saved-playlists panel and displays the first entry.
    ''' </summary>
    Public Sub openPL()
        If lbPlaylist.Items.Count > 0 And Not curPlaylist Is Nothing Then
            ' ShowMessageBox reports OK for the first button, so "Yes" continues; "No" leaves the
            ' current list untouched.
            If AFmodule.ShowMessageBox(LanguageStrings.getLangPLMsg("Are you sure you want to open a new playlist?") & vbCrLf &
                          LanguageStrings.getLangPLMsg("This will clear the current list"), LanguageStrings.getLangLibMsg("Confirm open"), "Yes", "No") = Windows.Forms.DialogResult.OK Then
                mbchangePlaylist = False
                lbPlaylist.Items.Clear()
            Else
                Exit Sub
            End If
        End If
        curPlaylist.FromDB = True
        lblPL.Text = curPlaylist.PlaylistName
        Dim dsPL As DataSet = New DataSet
        Using con As VistaDBConnection = New VistaDBConnection(AFmodule.dbConnections.curConString & ";open mode=nonexclusivereadonly")
            Try
                con.Open()
                ' Only detail rows with a positive SongID are read, ordered by posn, so the list
                ' keeps the saved order.
                Dim da As VistaDBDataAdapter = New VistaDBDataAdapter("SELECT  *  FROM PlaylistDetails WHERE PLID = " & curPlaylist.PLID & " AND (SongID > 0) ORDER BY posn", con)
                da.Fill(dsPL)
                con.Close()
            Catch ex As Exception
                Enabled = False
                gMsgResult = AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                Enabled = True
                Exit Sub
            End Try
        End Using
        ' mbfirst stays False while entries are added, so list changes do not display songs until
        ' loading ends.
        mbfirst = False
        Dim dr As DataRow
        For Each dr In dsPL.Tables(0).Rows
            Try
                If Not dr Is Nothing Then
                    mbPlaylist = True
                    curSong = New Song
                    curSong.SongID = dr.Item("SongID")
                    ' Each song is loaded fresh from the database and then cached in curSongs
                    ' under its ID string. When that key is already cached, Add fails and the
                    ' failure is ignored, so the earlier cached copy stays.
                    VistaDBConn.setThisSong(curSong, curSong.SongID)
                    Try
                        curSongs.Add(CType(curSong, Object), (curSong.SongID.ToString), Nothing, Nothing)
                    Catch ex As Exception
                    End Try
                    ' A song that came back without a GUID is skipped, so no entry is added for
                    ' that row.
                    If curSong.songGUID <> "" Then
                        curPLSong = New PLSong
                        With curPLSong
                            .Eurokey = curSong.sLanguage
                            .Title = dr.Item("Title")
                            .PLdefaultDisplay = dr.Item("DefaultDisplay")
                            .PLcurDisplay = .PLdefaultDisplay
                            ' Chord line numbers are worked out once, from the song file rendered
                            ' in rtbHidden, and stored on the cached song too, so later entries
                            ' for the same song can reuse them.
                            If curSong.ChordLines Is Nothing Then
                                rtbHidden.Rtf = curSong.SongFile
                                AFmodule.getChordLines(rtbHidden, curSong)
                                CType(curSongs.Item(curSong.SongID.ToString), Song).ChordLines = curSong.ChordLines
                            End If
                            .PLFsize = dr.Item("FSize")
                            .PLTransVal = dr.Item("TransVal")
                            .PLCapoKey.TransposeKey = dr.Item("CapoKey").ToString
                            .PLDisplayCapoChords = dr.Item("DisplayCapo")
                            .PLNotes = dr.Item("Notes").ToString
                            ' The saved flat setting is applied, and the current key and flat
                            ' state become the original ones, which transposition is measured
                            ' from.
                            curSong.SongKey.keyFlat = dr.Item("keyFlat")
                            curSong.SongKey.OriginalKey = curSong.SongKey.CurrentKey
                            curSong.SongKey.originalkeyFlat = curSong.SongKey.keyFlat
                            ' A nonzero saved transpose value means every chord line is rewritten
                            ' in rtbTrans: each line given by ChordLines is selected and replaced
                            ' by its transposed text. The song's own TransValue is put back
                            ' afterwards, so only the entry keeps the transposition.
                            If .PLTransVal <> 0 Then
                                .PLDisplayText = curSong.SongFile
                                rtbTrans.Rtf = .PLDisplayText
                                Dim intTrans As Short = curSong.SongKey.TransValue
                                curSong.SongKey.keyFlat = dr.Item("keyFlat")
                                curSong.SongKey.chgFlat(curSong.SongKey.CurrentKey)
                                curSong.SongKey.setTransposeKey(.PLTransVal)
                                curSong.SongKey.TransValue = .PLTransVal
                                ' ChordLines is indexed from 1 here, and each value is a line
                                ' number. rtbTrans has word wrap off, so a line number from
                                ' GetFirstCharIndexFromLine and an index into Lines point to the
                                ' same line.
                                For i As Integer = 1 To curSong.ChordLines.Count
                                    With rtbTrans
                                        .SelectionStart = .GetFirstCharIndexFromLine(curSong.ChordLines(i).ToString)
                                        .SelectionLength = .Lines(curSong.ChordLines(i).ToString).Length
                                        Dim s As String = .SelectedText
                                        .SelectedText = AFmodule.TransposedChordLine(s, curSong.SongKey, curSong.sLanguage)
                                    End With
                                Next
                                .PLDisplayText = rtbTrans.Rtf
                                curSong.SongKey.TransValue = intTrans
                                curSong.DisplayText = .PLDisplayText
                                ' The capo key starts from the transposed key when transposed,
                                ' otherwise from the song's current key.
                                .PLCapoKey.CurrentKey = curSong.SongKey.TransposeKey
                            Else
                                .PLDisplayText = curSong.DisplayText
                                .PLCapoKey.CurrentKey = curSong.SongKey.CurrentKey
                            End If
                            .Details = curSong
                        End With
                        AFmodule.curPlaylist.SongList.Add(curPLSong)
                        lbPlaylist.Items.Add(curPLSong.Title)
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
        ' The saved-playlists panel is removed and disposed, and the song layout restored; errors
        ' while disposing are ignored.
        Try
            If Not pnlSavedPLs Is Nothing Then
                Me.Controls.Remove(pnlSavedPLs)
                pnlSavedPLs.Dispose()
            End If
        Catch ex As Exception
        End Try
        tlpSongs.Visible = True
        tsbLib.Visible = False
        tslDesc.Text = AFmodule.CurrentUser.currentLibrary
        If lbPlaylist.Items.Count <= 0 Then
            mbPlaylist = False
        Else
            ' The first entry is selected and then displayed through selectPLsong with mbfirst
            ' set, since the selection itself happened while mbfirst was False.
            lbPlaylist.SelectedIndex = 0
            mbfirst = True
            selectPLsong()
        End If
        ' Makes sure mbfirst is True again when the playlist came back empty.
        If mbfirst = False Then
            mbfirst = True
        End If
        Focus()

    End Sub

    ''' <summary>
    ''' After confirmation, replaces the playlist with a new empty one and clears the list, with
    ''' mbfirst False so no selection event displays anything during the clear.
    ''' </summary>
    Private Sub btnClearPL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearPL.Click
        If lbPlaylist.Items.Count <= 0 Then Exit Sub
        If AFmodule.ShowMessageBox(LanguageStrings.getLangPLMsg("Are you sure you want to clear the current Playlist?"), LanguageStrings.getLangPLMsg("Confirm clear playlist"), "Yes", "No") = Windows.Forms.DialogResult.OK Then
            mbfirst = False
            If lbPlaylist.SelectedIndex >= 0 Then
                setsongbuttons(False)
                songButtonsVisible(False)
            End If
            AFmodule.curPlaylist = New Playlist
            lblPL.Text = LanguageStrings.getLangString("New playlist")
            lbPlaylist.Items.Clear()
            AFmodule.curPlaylist.FromDB = False
            mbfirst = True
            Exit Sub
        End If
    End Sub

    Private Sub btnDeletePL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeletePL.Click
        RemovefromPlaylist()
    End Sub

    ''' <summary>
    ''' Removes the selected entry from both the playlist and the list. Selecting the entry before
    ''' it, or the new first entry, redisplays the playlist; an empty list falls back to the title
    ''' or search view, whichever is visible.
    ''' </summary>
    Private Sub RemovefromPlaylist()
        If lbPlaylist.SelectedItem Is Nothing Then Exit Sub
        Dim i As Integer
        i = lbPlaylist.SelectedIndex
        AFmodule.curPlaylist.SongList.Remove(i)
        lbPlaylist.Items.RemoveAt(i)
        mbchangePlaylist = True
        If lbPlaylist.Items.Count > 0 Then
            ' Removing entry 3 of 5 selects entry 2; removing entry 0 selects the new entry 0.
            If i > 0 Then i = i - 1
            lbPlaylist.SelectedIndex = i
            Exit Sub
        End If
        'playlist has no items - set screen
        If lbTitles.Visible = True Then 'current library
            getTitleSong()
        Else
            searchsongs()
        End If

    End Sub

    ''' <summary>
    ''' Offers to save unsaved playlist changes when the form closes, then empties the song list. An
    ''' unnamed playlist goes through CreatePLHeader, which asks for a name.
    ''' </summary>
    Private Sub AllSongs_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not curPlaylist Is Nothing Then
                If mbchangePlaylist = True And lbPlaylist.Items.Count > 0 Then
                    Dim msgresults As System.Windows.Forms.DialogResult
                    msgresults = AFmodule.ShowMessageBox(LanguageStrings.getLangMessage("Save Playlist?"), LanguageStrings.getLangMessage("Save changes") + "?", "Yes", "No")
                    If msgresults = Windows.Forms.DialogResult.OK Then
                        If curPlaylist.PlaylistName = "" Then
                            CreatePLHeader()
                        Else
                            curPlaylist.PLSave()
                            lblPL.Text = curPlaylist.PlaylistName
                        End If
                        mbchangePlaylist = False
                    Else
                        mbchangePlaylist = False
                    End If
                End If
                mbfirst = False
                curPlaylist.SongList.Clear()
            End If
        Catch ex As Exception
            Enabled = False
            gMsgResult = AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Prepares the form: layout and toolbar, the titles view, the off-screen rich text boxes, then
    ''' the data. If titles exist, the first is selected with mbfirst False and loaded explicitly
    ''' through getTitleSong; otherwise a message explains how to add songs.
    ''' </summary>
    Private Sub AllSongs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '*** initialise values
        mbfirst = False
        mbPlaylist = False
        tsbLib.Visible = False
        tsbEdit.Visible = False
        tslDesc.Text = AFmodule.CurrentUser.currentLibrary
        AFmodule.settablelayout(tlpSongs, 1)
        AFmodule.settablelayout(tlpbtns, 1)
        AFmodule.settoolstrip(tsMain)
        ' btnEdit is hidden first because setsongdisplay returns early when btnEdit already has
        ' the requested visibility; hiding it ensures setsongdisplay(True) applies the song-button
        ' layout.
        btnEdit.Visible = False
        setsongdisplay(True)
        setTitles()
        AFmodule.checkpicfolder()
        ' The off-screen boxes are created before the first load, because the load-completed
        ' handler renders into rtbHidden. Word wrap off and a wide size keep each song line on one
        ' line.
        rtbHidden = New RichTextBoxPrintCtrl
        rtbHidden.Visible = False
        With rtbHidden
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With

        rtbTrans = New RichTextBoxPrintCtrl
        With rtbTrans
            .Visible = False
            .WordWrap = False
            .Width = 5000
            .Height = 2000
        End With

        ' RefreshData runs with mbfirst False, so binding the list does not start a song load
        ' before the first row is chosen below.
        RefreshData()

        mbfirst = True

        If lbTitles.Items.Count = 0 Then
            Select Case AFmodule.CurrentUser.currentLibrary
                Case "All Songs", "Tous les chants", "Alle Songs"
                    AFmodule.ShowMessageBox("There are no songs in the system - go to File > New Song or click the New Song button to add your own songs", "No songs", "OK", "")
                Case Else
                    AFmodule.ShowMessageBox("There are no songs in this Library - " & AFmodule.CurrentUser.currentLibrary & vbCrLf &
                                            "Choose a different Library" & vbCrLf & "OR" & vbCrLf &
                                            "Add songs to this Library:" & vbCrLf &
                                            "Go to 'Libraries' or click the New Song button to add your own songs", "No songs in library", "OK", "")
            End Select
        Else
            mbfirst = False
            lbTitles.SelectedIndex = 0
            mbfirst = True

            mbShowFirst = True           'show first item on libraries if items

            getTitleSong()
        End If
        tlpSongs.Visible = True

    End Sub

    ''' <summary>
    ''' Closing this form also runs FormClosing, which may ask to save the playlist, before the home
    ''' form gets focus.
    ''' </summary>
    Private Sub tsbHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHome.Click
        Me.Close()
        frmHome.Focus()
    End Sub

    ''' <summary>
    ''' Returns from the details or saved-playlists panel to the song layout. The details panel's
    ''' audio is closed before the panel is disposed; errors while disposing are ignored.
    ''' </summary>
    Private Sub tsbLib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLib.Click
        Try
            tsbEdit.Visible = False
            If Not pnlDetails Is Nothing Then
                pnlDetails.closeAudio()
                Me.Controls.Remove(pnlDetails)
                pnlDetails.Dispose()
            End If
        Catch ex As Exception
        End Try
        Try
            If Not pnlSavedPLs Is Nothing Then
                Me.Controls.Remove(pnlSavedPLs)
                pnlSavedPLs.Dispose()
            End If
        Catch ex As Exception
        End Try
        tlpSongs.Visible = True
        tsbLib.Visible = False
        tslDesc.Text = AFmodule.CurrentUser.currentLibrary
        Focus()
    End Sub

    ''' <summary>
    ''' Opens the library chooser. Only a library different from the current one is stored for the
    ''' user, after which titles are reloaded and the titles view shown.
    ''' </summary>
    Private Sub btnChangeLib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeLib.Click
        chgLibrary.Owner = Me
        chgLibrary.ShowDialog()
        If chgLibrary.DialogResult = Windows.Forms.DialogResult.OK Then
            If AFmodule.CurrentUser.currentLibrary <> AFmodule.curLibrary.BookName Then
                AFmodule.CurrentUser.currentLibrary = AFmodule.curLibrary.BookName
                tsbLib.Text = AFmodule.CurrentUser.currentLibrary
                tslDesc.Text = AFmodule.CurrentUser.currentLibrary
                AFmodule.CurrentUser.setLibrary()
                RefreshData()
                setTitles()
            End If
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        setSearch()
    End Sub
    ''' <summary>
    ''' Shows the search box and list in place of the titles, in column 0 spanning two columns, and
    ''' reports the current search count.
    ''' </summary>
    Private Sub setSearch()
        Dim lintHt As Integer = lbTitles.Height
        AFmodule.btnscolour(btnSearch, True)
        AFmodule.btnscolour(btnTitles, False)
        tbTitles.Visible = False
        lbTitles.Visible = False
        tlpSongs.SetColumn(tbSearch, 0)
        tlpSongs.SetColumnSpan(tbSearch, 2)
        tlpSongs.SetColumn(lbSearch, 0)
        tlpSongs.SetColumnSpan(lbSearch, 2)
        tbSearch.Visible = True
        lbSearch.Visible = True
        lblTitleRecs.Text = lbSearch.Items.Count.ToString & " titles found"
    End Sub
    ''' <summary>
    ''' Shows the title box and list in place of the search controls, in the same cell, and reports
    ''' the title count.
    ''' </summary>
    Public Sub setTitles()
        AFmodule.btnscolour(btnSearch, False)
        AFmodule.btnscolour(btnTitles, True)
        tbSearch.Visible = False
        lbSearch.Visible = False
        tlpSongs.SetColumn(tbTitles, 0)
        tlpSongs.SetColumnSpan(tbTitles, 2)
        tlpSongs.SetColumn(lbTitles, 0)
        tlpSongs.SetColumnSpan(lbTitles, 2)

        tbTitles.Visible = True
        lbTitles.Visible = True
        lblTitleRecs.Text = lbTitles.Items.Count.ToString & " titles"
    End Sub

    Private Sub btnTitles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTitles.Click
        setTitles()
    End Sub

    ''' <summary>
    ''' Synchronous load used while the full-screen form is open. A song missing from the curSongs
    ''' cache makes the lookup throw, and the song is then read from the database and cached.
    ''' </summary>
    Private Sub getSongforFullScreen()
        Try
            curSong = CType(curSongs.Item(thisSongID.ToString), Song)
            curSong.CurrentTitle = thisSongTitle
        Catch ex As Exception
            curSong = New Song
            VistaDBConn.setThisSong(curSong, thisSongID)
            Try
                curSongs.Add(CType(curSong, Object), (curSong.SongID.ToString), Nothing, Nothing)
            Catch

            End Try
        End Try

    End Sub
    ''' <summary>
    ''' Starts loading the song in thisSongID. With full screen open this is done at once; otherwise
    ''' a BackgroundWorker loads it, and only one worker runs at a time.
    ''' </summary>
    Public Sub setSong()
        If fScreenLoaded Then
            getSongforFullScreen()
            Exit Sub
        End If
        mbloading = True
        ' A load already running for the requested song is left to finish. One for a different
        ' song is flagged and cancelled; the completion handler then starts a new worker, which
        ' reads the current thisSongID.
        If mbBWProcessing Then
            'there is a backgroundworker running
            'check the id
            If Not curSong Is Nothing Then
                ' Clicking song A and then quickly song B: curSong does not yet hold B, so the
                ' worker for A is cancelled and B is loaded once A's worker completes.
                If curSong.SongID.ToString = CStr(thisSongID) Then
                    'same song - just continue as normal
                    Exit Sub
                End If
            End If
            'wrong song loaded - must cancel
            mbBWCancelled = True
            'run an empty worker - will start song load when finished
            'need to check if not already processing a worker
            backgroundWorker1.CancelAsync()
        Else
            mbBWCancelled = False
        End If
        ' No new worker is started while one is still running; a cancelled one restarts itself
        ' from the completion handler.
        If mbBWProcessing = False Then
            mbBWProcessing = True
            backgroundWorker1 = New System.ComponentModel.BackgroundWorker
            backgroundWorker1.WorkerSupportsCancellation = True
            backgroundWorker1.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' Runs on a background thread and touches no controls. It takes the song from the cache or
    ''' reads it from the database, checks for cancellation before and after the read, and captures
    ''' any error text in strErr for the completion handler.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles backgroundWorker1.DoWork
        mbBWProcessing = True
        strErr = ""
        Try
            ' A cache miss throws here, and the Catch branch creates a new song and loads it.
            curSong = CType(curSongs.Item(CStr(thisSongID)), Song)
            curSong.CurrentTitle = thisSongTitle
        Catch ex As Exception
            curSong = New Song
            Try
                curSong.CurrentTitle = thisSongTitle
                If backgroundWorker1.CancellationPending Then
                    mbBWCancelled = True
                    e.Cancel = True
                Else
                    ' The database read is skipped when setSong has already marked this load as
                    ' outdated.
                    If Not mbBWCancelled Then VistaDBConn.setThisSong(curSong, thisSongID)
                    If backgroundWorker1.CancellationPending Then
                        mbBWCancelled = True
                        e.Cancel = True
                    End If
                End If
            Catch ex1 As Exception
                strErr = ex1.ToString
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after each load. A cancelled load is restarted while mbloading is set.
    ''' A finished one is cached, rendered through rtbHidden with the user's colours, gets its
    ''' display mode and updates the song buttons and title.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles backgroundWorker1.RunWorkerCompleted

        If mbBWCancelled Or e.Cancelled = True Then
            'means that song is being loaded but a second click fired the worker again  - was stopped - need to restart
            mbBWCancelled = False
            mbBWProcessing = False
            ' Because the restarted worker reads thisSongID when it starts, the song the user
            ' clicked last is the one that ends up loaded.
            If mbloading Then
                mbBWProcessing = True
                backgroundWorker1 = New System.ComponentModel.BackgroundWorker
                backgroundWorker1.WorkerSupportsCancellation = True
                backgroundWorker1.RunWorkerAsync()
            End If
        Else
            If strErr = "" Then
                Try
                    ' Caching a song already present fails and is ignored, so only the first
                    ' cached copy is kept.
                    curSongs.Add(CType(curSong, Object), (curSong.SongID.ToString), Nothing, Nothing)
                Catch ex As Exception

                End Try
                rtbHidden.Rtf = curSong.SongFile
                AFmodule.setColour(rtbHidden, curSong)
                curSong.DisplayText = rtbHidden.Rtf

                ' The display mode comes from the playlist entry in playlist context, otherwise
                ' from the song itself.
                If mbPlaylist Then
                    intCurDisplay = curPLSong.PLcurDisplay
                Else
                    intCurDisplay = curSong.curDisplay
                End If

                'display it now

                If fScreenLoaded Then
                    Exit Sub
                End If
                Cursor = Cursors.WaitCursor
                '***** set up buttons *****
                setsongbuttons(True)
                lblTitle.Text = thisSongTitle

                Cursor = Cursors.Default
            Else
                AFmodule.ShowMessageBox(strErr, LanguageStrings.getLangMessage("Error"), "Ok", "")
                setsongbuttons(False)
                lblTitle.Text = ""
                Cursor = Cursors.Default
            End If
            mbloading = False
            mbBWProcessing = False
            ' In the title view the title box is brought in line with the loaded song's title
            ' whenever it differs.
            If Not curSong Is Nothing Then
                If mbPlaylist = False And lbTitles.Visible = True And tbTitles.Text <> curSong.CurrentTitle Then
                    SelectItem()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the song editor on a new empty song with ID 0 and a new GUID. The key names depend on
    ''' the user's EuroInd setting, and the display mode comes from the user's DisplayMode when it
    ''' is below 2, otherwise 0.
    ''' </summary>
    Private Sub btnAddsong_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddsong.Click
        Cursor = Cursors.WaitCursor
        Dim frmSongs As SongEditor = New SongEditor
        frmSongs.Text = "Add Song"
        frmSongs.mbEdit = False
        frmSongs.maintSong = New Song
        frmSongs.maintSong.SongID = 0
        frmSongs.maintSong.fSize = 12
        frmSongs.maintSong.sLanguage = AFmodule.CurrentUser.EuroInd
        Select Case AFmodule.CurrentUser.EuroInd
            ' For EuroInd 2 the keys are stored as "Do", with "C" kept as the English key; every
            ' other value uses "C" throughout.
            Case 2
                frmSongs.maintSong.SongKey.CurrentKey = "Do"
                frmSongs.maintSong.CapoKey.TransposeKey = "Do"
                frmSongs.maintSong.CapoKey.CurrentKey = "Do"
                frmSongs.maintSong.MusicKey = "Do"
                frmSongs.maintSong.SongKey.OriginalKey = "Do"
                frmSongs.maintSong.EnglishMusicKey = "C"
            Case Else
                frmSongs.maintSong.SongKey.CurrentKey = "C"
                frmSongs.maintSong.CapoKey.TransposeKey = "C"
                frmSongs.maintSong.CapoKey.CurrentKey = "C"
                frmSongs.maintSong.MusicKey = "C"
                frmSongs.maintSong.SongKey.OriginalKey = "C"
                frmSongs.maintSong.EnglishMusicKey = "C"
        End Select
        frmSongs.maintSong.DisplayCapoChords = False


        frmSongs.maintSong.AudioPath = ""
        frmSongs.maintSong.Melody = ""
        frmSongs.maintSong.SongFile = ""
        frmSongs.maintSong.Notes = ""
        frmSongs.maintSong.ppsChords = 1
        frmSongs.maintSong.ppsMusic = 1
        frmSongs.maintSong.ppsBoth = 1
        frmSongs.maintSong.CCLINumber = ""
        frmSongs.maintSong.Tempo = AFmodule.CurrentUser.DefaultTempo
        frmSongs.maintSong.Author = ""
        frmSongs.maintSong.CopyInfo = ""
        frmSongs.maintSong.LyricsFile = ""
        frmSongs.maintSong.Lyrics = ""
        frmSongs.maintSong.FirstLine = ""
        frmSongs.maintSong.PublisherID = 0
        frmSongs.maintSong.songGUID = Guid.NewGuid.ToString
        frmSongs.maintSong.PMBoxID = 0
        frmSongs.maintSong.sLanguage = AFmodule.CurrentUser.EuroInd
        frmSongs.maintSong.ArchiveNumber = ""
        frmSongs.maintSong.DisablePrint = False
        frmSongs.maintSong.DisableUpload = False
        frmSongs.maintSong.PMParts = New Collection
        frmSongs.mbEdit = False
        frmSongs.mbEditTags = False
        frmSongs.WindowState = System.Windows.Forms.FormWindowState.Maximized
        If AFmodule.CurrentUser.DisplayMode < 2 Then
            frmSongs.maintSong.defaultDisplay = AFmodule.CurrentUser.DisplayMode
        Else
            frmSongs.maintSong.defaultDisplay = 0
        End If
        frmSongs.maintSong.curDisplay = frmSongs.maintSong.defaultDisplay

        frmSongs.BringToFront()
        frmSongs.ShowDialog()
        frmSongs = Nothing
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' True lays out the song buttons (edit, duplicate, delete song, add to playlist); False lays
    ''' out the playlist buttons (remove, up, down). Save and clear are placed in both layouts. It
    ''' does nothing when btnEdit already matches the request.
    ''' </summary>
    Private Sub setsongdisplay(ByVal bVal As Boolean)
        If btnEdit.Visible = bVal Then Exit Sub
        btnEdit.Visible = bVal
        btnDuplicate.Visible = bVal
        btnDeleteSong.Visible = bVal
        btnAddToPL.Visible = bVal
        btnDeletePL.Visible = Not bVal
        btnUp.Visible = Not bVal
        btnDown.Visible = Not bVal
        With tlpbtns
            ' In the song layout the save and clear buttons sit in column 1 next to duplicate and
            ' delete; in the playlist layout every button spans both columns.
            If bVal Then
                .SetColumn(btnEdit, 0)
                .SetColumn(btnDuplicate, 0)
                .SetColumn(btnSavePL, 1)
                .SetColumnSpan(btnSavePL, 1)
                .SetColumnSpan(btnDuplicate, 2)
                .SetColumn(btnDeleteSong, 0)
                .SetColumn(btnClearPL, 1)
                .SetColumnSpan(btnClearPL, 1)
                .SetColumnSpan(btnDeleteSong, 2)
                .SetColumn(btnAddToPL, 0)
            Else
                .SetColumn(btnSavePL, 0)
                .SetColumnSpan(btnSavePL, 2)
                .SetColumn(btnDeletePL, 0)
                .SetColumnSpan(btnDeletePL, 2)
                .SetColumn(btnClearPL, 0)
                .SetColumnSpan(btnClearPL, 2)
                .SetColumn(btnUp, 0)
                .SetColumnSpan(btnUp, 2)
                .SetColumn(btnDown, 0)
                .SetColumnSpan(btnDown, 2)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows or hides every button of the button panel together, whatever the current layout.
    ''' </summary>
    Private Sub songButtonsVisible(ByVal bVal As Boolean)
        btnEdit.Visible = bVal
        btnDuplicate.Visible = bVal
        btnDeleteSong.Visible = bVal
        btnAddToPL.Visible = bVal
        btnSavePL.Visible = bVal
        btnDeletePL.Visible = bVal
        btnClearPL.Visible = bVal
        btnUp.Visible = bVal
        btnDown.Visible = bVal
    End Sub

    ''' <summary>
    ''' Replaces the song layout with an AllSongsDetails panel built from the current song, the
    ''' playlist entry and the playlist flag. tsbEdit becomes visible, which EditSong reads as
    ''' tag-editing mode; audio setup errors are ignored.
    ''' </summary>
    Private Sub btnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDetails.Click
        tsbLib.Visible = True
        tsbLib.Text = AFmodule.CurrentUser.currentLibrary
        tsbEdit.Visible = True
        tslDesc.Text = "Song Details"
        pnlDetails = New AllSongsDetails(curSong, curPLSong, mbPlaylist)
        pnlDetails.Dock = DockStyle.Fill
        tlpSongs.Visible = False
        Me.Controls.Add(pnlDetails)
        tsMain.SendToBack()
        pnlDetails.setTags()
        Try
            pnlDetails.showAudioctls()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the open details panel after the song changes; it does nothing when no details
    ''' panel has been created.
    ''' </summary>
    Public Sub updateTags()
        If pnlDetails Is Nothing Then Exit Sub
        pnlDetails.setTags()
        Try
            pnlDetails.pPlayer.setSongAudio(curSong)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Closes the details panel's audio, removes and disposes the panel, and restores the song
    ''' layout.
    ''' </summary>
    Public Sub hidedetails()
        Try
            tsbEdit.Visible = False
            If Not pnlDetails Is Nothing Then
                pnlDetails.closeAudio()
                Me.Controls.Remove(pnlDetails)
                pnlDetails.Dispose()
            End If
        Catch ex As Exception
        End Try
        tlpSongs.Visible = True
        tsbLib.Visible = False
        tslDesc.Text = AFmodule.CurrentUser.currentLibrary
    End Sub
    Private Sub btnAddToPL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToPL.Click
        AddToPlaylist()
    End Sub
    ''' <summary>
    ''' Adds the loaded song to the playlist; nothing happens before a song has been loaded.
    ''' </summary>
    Public Sub AddToPlaylist()
        If curSong Is Nothing Then Exit Sub
        AddsongToPlaylist(curSong)
    End Sub
    ''' <summary>
    ''' True arranges the chords or music buttons for intCurDisplay and shows details, save and
    ''' clear. mbfirst is cleared around it so setButtonChords and setButtonMusic only arrange
    ''' buttons and do not store a display mode. False hides those buttons.
    ''' </summary>
    Private Sub setsongbuttons(ByVal bVal As Boolean)
        If bVal Then
            mbfirst = False
            Select Case intCurDisplay
                Case 0
                    setButtonChords()
                Case Else
                    setButtonMusic()
            End Select
            btnDetails.Visible = bVal
            btnSavePL.Visible = bVal
            btnClearPL.Visible = bVal
            mbfirst = True
        Else
            btnChords.Visible = bVal
            btnMusic.Visible = bVal
            btnPrint.Visible = bVal
            btnDetails.Visible = bVal
            btnSavePL.Visible = bVal
            btnClearPL.Visible = bVal
        End If

    End Sub

    ''' <summary>
    ''' Opens the editor on curSong itself, in tag-editing mode when the details panel's edit button
    ''' is showing. mbfirst is False while the modal editor is open, so selection events raised
    ''' meanwhile do not load songs.
    ''' </summary>
    Private Sub EditSong()
        If curSong Is Nothing Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim frmSongs As SongEditor = New SongEditor
        Try
            frmSongs.Text = curSong.CurrentTitle
            frmSongs.maintSong = curSong
            frmSongs.mbEdit = True
            If tsbEdit.Visible = False Then
                frmSongs.mbEditTags = False
            Else
                frmSongs.mbEditTags = True
            End If
            frmSongs.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Catch ex As Exception
            AFmodule.ShowMessageBox(LanguageStrings.getLangMessage("Error setting properties") & ex.Message,
                                    LanguageStrings.getLangMessage("Error"), "OK", "")
            frmSongs.Dispose()
            Exit Sub
        End Try
        mbfirst = False
        Try
            frmSongs.BringToFront()
            frmSongs.ShowDialog()
        Catch ex As Exception
            AFmodule.ShowMessageBox(LanguageStrings.getLangMessage("Error loading") & ex.Message,
                                    LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
        mbfirst = True
        frmSongs = Nothing
        Cursor = Cursors.Default
    End Sub
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        EditSong()
    End Sub

    ''' <summary>
    ''' Fills the song's lyrics from rtbHidden when the song has no lyrics file; an empty rtbHidden
    ''' leaves empty lyrics.
    ''' </summary>
    Private Sub getLyrics()
        If curSong Is Nothing Then Exit Sub
        With curSong
            If .LyricsFile = "" Then
                'need to get the file (which also tells how many pages it will print
                If rtbHidden.Text <> "" Then
                    .Lyrics = AFmodule.ExtractLyrics(rtbHidden, curSong)
                Else
                    .Lyrics = ""

                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Switches to the chords display and, outside programmatic updates, opens full screen on the
    ''' song.
    ''' </summary>
    Private Sub btnChords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChords.Click
        setButtonChords()
        If mbfirst = True Then If Not curSong Is Nothing Then DisplayFullScreen()
    End Sub

    ''' <summary>
    ''' Lays out the chords button, next to the music button when the song has images, alone across
    ''' both columns otherwise. It then records display mode 0: on the playlist entry in playlist
    ''' context, otherwise on the song, its cached copy and, when it differs from the stored
    ''' default, the database.
    ''' </summary>
    Public Sub setButtonChords()
        If Not curSong Is Nothing Then
            If curSong.PMParts Is Nothing Then VistaDBConn.checkSongParts(curSong)
            If curSong.Images.Count > 0 Then
                AFmodule.btnscolour(btnMusic, False)
                AFmodule.btnscolour(btnChords, True)
                With tlpSongs
                    .SetColumnSpan(btnChords, 1)
                    .SetColumnSpan(btnMusic, 1)
                    .SetColumn(btnChords, 2)
                    .SetColumn(btnMusic, 3)
                End With

                btnMusic.Visible = True
            Else
                AFmodule.btnscolour(btnChords, True)
                btnMusic.Visible = False
                tlpSongs.SetColumnSpan(btnChords, 2)
            End If
            btnChords.Visible = True
            btnPrint.Visible = True
        End If
        ' The store step is skipped while mbfirst is False, which is how setsongbuttons uses this
        ' method purely for layout.
        If mbfirst = False Then Exit Sub
        If curSong Is Nothing Then Exit Sub
        intCurDisplay = 0
        If mbPlaylist = True Then
            ' A playlist change is written to curPLSong and to the list's entry at the selected
            ' index, and marks the playlist as changed.
            If curPLSong.PLcurDisplay <> intCurDisplay Then
                curPLSong.PLcurDisplay = intCurDisplay
                curPLSong.PLdefaultDisplay = intCurDisplay
                curPlaylist.SongList.Item(lbPlaylist.SelectedIndex).PLdefaultDisplay = intCurDisplay
                curPlaylist.SongList.Item(lbPlaylist.SelectedIndex).PLcurDisplay = intCurDisplay
                mbchangePlaylist = True
            End If
        Else
            curSong.curDisplay = intCurDisplay
            ' The cached copy in curSongs is updated too, so reloading the song from cache keeps
            ' the new mode.
            CType(curSongs.Item(curSong.SongID.ToString), Song).curDisplay = intCurDisplay
            If curSong.curDisplay <> curSong.defaultDisplay Then
                chgDisplay()
            End If
        End If
    End Sub

    Private Sub btnMusic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMusic.Click
        setButtonMusic()
        If mbfirst = True Then If Not curSong Is Nothing Then DisplayFullScreen()
    End Sub

    ''' <summary>
    ''' Lays out the music button, next to chords when rtbHidden has text, alone across both columns
    ''' when it is empty. It then records display mode 1 the same way as setButtonChords, but in
    ''' title or search context only when that list has a selection.
    ''' </summary>
    Public Sub setButtonMusic()
        If Not curSong Is Nothing Then
            intCurDisplay = 1
            If curSong.PMParts Is Nothing Then VistaDBConn.checkSongParts(curSong)
            If rtbHidden.Text <> "" Then
                AFmodule.btnscolour(btnMusic, True)
                AFmodule.btnscolour(btnChords, False)
                With tlpSongs
                    .SetColumn(btnChords, 2)
                    .SetColumn(btnMusic, 3)
                    .SetColumnSpan(btnChords, 1)
                    .SetColumnSpan(btnMusic, 1)
                End With
                btnChords.Visible = True
            Else
                AFmodule.btnscolour(btnMusic, True)
                AFmodule.btnscolour(btnPrint, True)
                btnChords.Visible = False
                With tlpSongs
                    .SetColumn(btnMusic, 2)
                    .SetColumnSpan(btnMusic, 2)
                End With
            End If
            btnMusic.Visible = True
            btnPrint.Visible = True
        End If
        If mbfirst = False Then Exit Sub
        If curSong Is Nothing Then Exit Sub
        If curSong.PMParts Is Nothing Then VistaDBConn.checkSongParts(curSong)
        intCurDisplay = 1
        If mbPlaylist = True Then
            If lbPlaylist.SelectedIndex >= 0 Then
                If curPLSong.PLcurDisplay <> intCurDisplay Then
                    curPLSong.PLdefaultDisplay = intCurDisplay
                    curPlaylist.SongList.Item(lbPlaylist.SelectedIndex).PLdefaultDisplay = intCurDisplay
                    curPLSong.PLcurDisplay = intCurDisplay
                    curPlaylist.SongList.Item(lbPlaylist.SelectedIndex).PLcurDisplay = intCurDisplay
                    mbchangePlaylist = True
                End If
            End If
        Else
            If lbTitles.Visible = True Then
                If lbTitles.SelectedIndex < 0 Then Exit Sub
            Else
                If lbSearch.SelectedIndex < 0 Then Exit Sub
            End If
            curSong.curDisplay = intCurDisplay
            CType(curSongs.Item(curSong.SongID.ToString), Song).curDisplay = intCurDisplay
            If curSong.curDisplay <> curSong.defaultDisplay Then
                chgDisplay()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the full-screen form on the current song. It needs a selection in the active list: the
    ''' playlist in playlist context, otherwise the visible title or search list.
    ''' </summary>
    Public Sub DisplayFullScreen()
        If curSong Is Nothing Then Exit Sub
        Dim frm As FullScreenNew2
        If mbPlaylist = True Then
            If lbPlaylist.SelectedIndex < 0 Then Exit Sub
        Else
            If lbTitles.Visible = True Then
                If lbTitles.SelectedIndex < 0 Then Exit Sub
            Else
                If lbSearch.SelectedIndex < 0 Then Exit Sub
            End If
        End If
        frm = FullScreenNew2
        With frm
            .lblFocus.BackColor = AFmodule.CurrentUser.controlBackColour
            .BackColor = AFmodule.CurrentUser.controlBackColour
            .scFS.Panel2Collapsed = True
            .Show()
            ' fScreenLoaded is set right after Show, so from here on setSong loads songs
            ' synchronously for the full-screen form.
            fScreenLoaded = True
            .setupPL()
            If mbPlaylist Then
                .mbFirst = True
                ' listType 0 means the playlist, 1 the title list and 2 the search list;
                ' MoveTonext and MoveToPrev receive these values back.
                .listType = 0
                If CurrentUser.AutoPL Then
                    .DisplayPlaylist()
                End If
                .PLIndex = lbPlaylist.SelectedIndex
                .mbFirst = False
                .getPLSong()
            Else
                If lbTitles.Visible Then .listType = 1 Else .listType = 2
                .mbDisplayNow = True
                .mySong = curSong
                .DisplaySong()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Saves the song's display mode as its default: DefaultDisplay becomes curDisplay, and
    ''' useimage is 1 only when curDisplay is 1. Afterwards defaultDisplay equals curDisplay, so
    ''' choosing the same mode again triggers no write. Database errors are ignored.
    ''' </summary>
    Private Sub chgDisplay()
        If curSong Is Nothing Then Exit Sub
        Using con As VistaDBConnection = New VistaDBConnection(AFmodule.dbConnections.curConString)
            Try
                con.Open()
                Dim cmdChg As VistaDB.Provider.VistaDBCommand = New VistaDB.Provider.VistaDBCommand
                With cmdChg
                    .Connection = con
                    .CommandType = CommandType.Text
                    Dim intAF As Integer = 0
                    If curSong.curDisplay = 1 Then intAF = 1
                    With curSong
                        cmdChg.CommandText = "Update songs  set useimage = " & intAF & ", DefaultDisplay = " & .curDisplay &
                        " where songID = " & .SongID
                    End With
                    .ExecuteNonQuery()
                    curSong.defaultDisplay = curSong.curDisplay
                    Cursor = Cursors.Default
                End With
                con.Close()
            Catch ex As Exception
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Steps the title list (1) or search list (2) one row forward and shows the result in full
    ''' screen. Changing the selection fires the list handler, which, with fScreenLoaded set, loads
    ''' the song synchronously, so curSong is already the new song when it is passed on.
    ''' </summary>
    Public Sub MoveTonext(ByVal intListType As Integer)
        Select Case intListType
            Case 1
                ' At the last row nothing changes and the full-screen form is not updated.
                If lbTitles.SelectedIndex >= lbTitles.Items.Count - 1 Then
                    Exit Sub
                End If
                With lbTitles
                    .SelectedIndex += 1
                End With
            Case 2 'search list
                If lbSearch.SelectedIndex >= lbSearch.Items.Count - 1 Then
                    Exit Sub
                End If
                With lbSearch
                    .SelectedIndex += 1
                End With
        End Select
        If Not curSong Is Nothing Then
            FullScreenNew2.mySong = curSong
            FullScreenNew2.DisplaySong()
        End If
    End Sub
    ''' <summary>
    ''' Steps one row back, mirroring MoveTonext; at the first row nothing happens.
    ''' </summary>
    Public Sub MoveToPrev(ByVal intListType As Integer)
        Select Case intListType
            Case 1
                If lbTitles.SelectedIndex <= 0 Then
                    Exit Sub
                End If
                With lbTitles
                    .SelectedIndex -= 1
                End With
            Case 2 'search list
                If lbSearch.SelectedIndex <= 0 Then
                    Exit Sub
                End If
                With lbSearch
                    .SelectedIndex -= 1
                End With
        End Select
        If Not curSong Is Nothing Then
            FullScreenNew2.mySong = curSong
            FullScreenNew2.DisplaySong()
        End If
    End Sub

    Private Sub tsbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEdit.Click
        EditSong()
    End Sub

    ''' <summary>
    ''' Prints the song's images when it is shown as music and has images, one image per page;
    ''' otherwise asks for print size and page-break options and previews the text.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If curSong Is Nothing Then Exit Sub
        Try
            If IsGraphicPrint() Then

                Try
                    imageCount = 1
                    With PrintPreviewDialog2
                        .WindowState = FormWindowState.Maximized
                        .UseAntiAlias = True
                        .ShowDialog()
                    End With
                Catch ex As Exception
                    Enabled = False
                    gMsgResult = AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                    Enabled = True
                End Try
                Exit Sub
            End If
            ' When IsGraphicPrint returns False, including after showing an error, the text print
            ' path runs instead.
            PrintSizeDialog.ShowDialog()
            If PrintSizeDialog.DialogResult = Windows.Forms.DialogResult.OK Then
                mbPageBreak = PrintSizeDialog.chkPage.Checked
                With PrintPreviewDialog1
                    .WindowState = FormWindowState.Maximized
                    .ShowDialog()
                End With
            End If
        Catch ex As Exception
            Enabled = False
            gMsgResult = AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Resets the text position and page number at the start of each print job, so a print after a
    ''' preview starts again at page 1.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        checkPrint = 0
        intPageNo = 1
    End Sub

    ''' <summary>
    ''' Draws one text page. The header, footer and page number are drawn directly, then the song's
    ''' RTF is rebuilt with print font size and colours and printed from checkPrint onwards.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim frmcurr As Form = ActiveMdiChild

        Dim rtfPage As RichTextBoxPrintCtrl = New RichTextBoxPrintCtrl
        Dim thisRTF, strHidden As String

        Try
            With curSong

                e.Graphics.DrawString(.CurrentTitle, New Font("Arial", AFmodule.CurrentUser.PrintColour.fSize + 2, FontStyle.Bold Or FontStyle.Underline), Brushes.Black, 95, 40)

                e.Graphics.DrawLine(Pens.Gray, 95, e.PageBounds.Height - 75, e.PageBounds.Width - 95, e.PageBounds.Height - 75)
                Dim strnota As String = ""
                If .Author <> "" Then
                    strnota = .Author
                End If
                If .CopyInfo <> "" Then
                    strnota = strnota & "  " & .CopyInfo
                End If

                If strnota <> "" Then
                    e.Graphics.DrawString(strnota, New Font("Arial", 8.75), Brushes.Black, 95, e.PageBounds.Height - 75)
                End If

                e.Graphics.DrawString("Page " & intPageNo.ToString, New Font("Arial", 8.75), Brushes.Black, e.PageBounds.Width \ 2 - 3, e.PageBounds.Height - 50)
                intPageNo += 1
                'in case it has been left as a Music song then hidden Text is empty
                If mbPlaylist Then
                    If curPLSong.PLDisplayCapoChords Then
                        thisRTF = curPLSong.PLCapoDisplayText
                    Else
                        thisRTF = curPLSong.PLDisplayText
                    End If
                Else
                    If .DisplayCapoChords Then
                        thisRTF = .CapoDisplayText
                    Else
                        thisRTF = .DisplayText
                    End If
                End If
                ' RTF font sizes are in half-points. A print size of 11 turns every size the sheet
                ' was written at, such as \fs28, into \fs22.
                thisRTF = System.Text.RegularExpressions.Regex.Replace(thisRTF, "\\fs\d+", "\fs" & (2 * AFmodule.CurrentUser.PrintColour.fSize).ToString)
                ' The colour table of the display text is replaced by one built from the print
                ' colours. When the first line is a chord line, colour 1 is the chord colour and
                ' colour 2 the text colour; otherwise the order is reversed.
                strHidden = AFmodule.getHiddenColour(thisRTF)
                rtfPage.Rtf = thisRTF
                If AFmodule.IsChordLn(rtfPage.Lines(0), curSong.sLanguage) Then
                    rtfPage.Rtf = Replace(thisRTF, strHidden, "{\colortbl ;" & AFmodule.CurrentUser.PrintColour.ChordColour & ";" & AFmodule.CurrentUser.PrintColour.textColour & ";}")
                Else
                    rtfPage.Rtf = Replace(thisRTF, strHidden, "{\colortbl ;" & AFmodule.CurrentUser.PrintColour.textColour & ";" & AFmodule.CurrentUser.PrintColour.ChordColour & ";}")
                End If
            End With

            If rtfPage Is Nothing Then
                Enabled = False
                gMsgResult = AFmodule.ShowMessageBox(LanguageStrings.getLangMessage("The current display does not allow this action"), "Information", "OK", "")
                Enabled = True
            Else
                If mbPageBreak Then
                    rtfPage.Rtf = Replace(rtfPage.Rtf, "<page break>", "\pard\insrsd \page")
                Else
                    rtfPage.Rtf = Replace(rtfPage.Rtf, "<page break>", "")
                End If
                ' Print returns the index after the last character that fitted. For 3000
                ' characters with 1800 fitting on page 1, it returns 1800, HasMorePages is set,
                ' and the next page starts at 1800.
                checkPrint = rtfPage.Print(checkPrint, rtfPage.TextLength, e)
                If checkPrint < rtfPage.TextLength Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End If
        Catch
            Enabled = False
            gMsgResult = AFmodule.ShowMessageBox(LanguageStrings.getLangMessage("The current display does not allow this action"), "Information", "OK", "")
            Enabled = True
        End Try
        ' The box is rebuilt and disposed on every page; only checkPrint carries the position
        ' between pages.
        rtfPage.Dispose()

    End Sub

    ''' <summary>
    ''' Draws image number imageCount, scaled to fit the page with its aspect kept and centred
    ''' across. xoff and yoff hold the drawn width and height, with the maximum width page width
    ''' minus 60 and the maximum height the bottom margin minus 30.
    ''' </summary>
    Private Sub GraphicPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage

        Dim numpage As Integer = 0
        Dim xoff, yoff, extraH, extraW As Integer
        Dim Scale As Double = 0
        Dim IntBottom As Integer = e.MarginBounds.Bottom
        Dim IntTop As Integer = e.MarginBounds.Top

        Dim IntRight As Integer = e.PageBounds.Width - 60
        Dim IntLeft As Integer = IntBottom - 30
        Dim prtNumber As Integer = 0
        Dim newfont As Font

        xoff = 0
        yoff = 0
        extraW = 30
        Scale = 0
        newfont = New Font("Arial", 10)
        ' 2. Draw the image.
        Try
            imagePrint = System.Drawing.Image.FromFile(AFmodule.picFolder & "\" & PrintSong.Images(imageCount - 1).thisImagePath)
            Using imagePrint

                extraW = 30
                ' A tall image is fitted to the height first, then to the width if too wide. For a
                ' page 850 wide, a bottom margin at 1000 and a 600 by 800 image: height 970, width
                ' 728, under 790, so the left offset is (850 - 728) / 2 = 61.
                If imagePrint.Height >= imagePrint.Width Then
                    yoff = IntLeft
                    Scale = imagePrint.Width / imagePrint.Height
                    xoff = CType(yoff * Scale, Integer)
                    If xoff > IntRight Then
                        Scale = imagePrint.Height / imagePrint.Width
                        xoff = IntRight
                        yoff = CType(xoff * Scale, Integer)
                    Else
                        extraW = CType((e.PageBounds.Width - xoff) / 2, Integer)
                    End If
                Else
                    ' A wide image is fitted to the width first, then to the height if too tall,
                    ' and centred whenever it ends up narrower than the maximum width.
                    xoff = IntRight
                    Scale = imagePrint.Height / imagePrint.Width
                    yoff = CType(xoff * Scale, Integer)
                    If yoff > IntLeft Then
                        Scale = imagePrint.Width / imagePrint.Height
                        yoff = IntLeft
                        xoff = CType(yoff * Scale, Integer)
                    End If
                    If xoff < IntRight Then extraW = CType((e.PageBounds.Width - xoff) / 2, Integer)
                End If
                e.Graphics.DrawImage(imagePrint, extraW, 30, xoff, yoff)

                ' The page number is centred across, a quarter of the way into the bottom margin.
                e.Graphics.DrawString("Page " & imageCount.ToString, newfont, Brushes.Black, e.PageBounds.Width / 2, IntBottom + (e.PageBounds.Height - IntBottom) / 4)
                ' imageCount advances while images remain and returns to 1 after the last image,
                ' so the next print run starts at the first image.
                If imageCount < PrintSong.Images.Count Then
                    e.HasMorePages = True
                    imageCount += 1
                Else
                    e.HasMorePages = False
                    imageCount = 1
                End If
            End Using
        Catch ex As Exception
            Enabled = False
            gMsgResult = AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Chooses image printing when the display mode is 1 and the song has images. It sets PrintSong
    ''' and makes PrintDocument2 landscape when the first image is wider than tall, portrait
    ''' otherwise. Errors show a message and return False.
    ''' </summary>
    Private Function IsGraphicPrint() As Boolean
        PrintDocument1.DefaultPageSettings.Landscape = False
        Try
            If intCurDisplay = 1 Then
                If curSong.PMParts Is Nothing Then VistaDBConn.checkSongParts(curSong)
                If curSong.Images.Count > 0 Then
                    PrintSong = curSong
                    imagePrint = System.Drawing.Image.FromFile(AFmodule.picFolder & "\" & PrintSong.Images(0).thisImagePath)
                    Using imagePrint
                        'check orientation
                        If imagePrint.Width > imagePrint.Height Then
                            PrintDocument2.DefaultPageSettings.Landscape = True
                        Else
                            PrintDocument2.DefaultPageSettings.Landscape = False
                        End If
                    End Using
                    Return True
                End If
            End If
        Catch ex As Exception
            gMsgResult = AFmodule.ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            Return False
        End Try
        Return False
    End Function

    Private Sub btnDeleteSong_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteSong.Click
        startDeleteSong()
    End Sub
    ''' <summary>
    ''' Requires a loaded song and a selected row in the visible list, then asks to confirm deleting
    ''' the song with all its titles.
    ''' </summary>
    Public Sub startDeleteSong()
        If curSong Is Nothing Then Exit Sub
        If lbTitles.Visible Then
            If lbTitles.SelectedItem Is Nothing Then Exit Sub
        Else
            If lbSearch.SelectedItem Is Nothing Then Exit Sub
        End If
        Dim msgResult As New System.Windows.Forms.DialogResult
        msgResult = AFmodule.ShowMessageBox(LanguageStrings.getLangMessage("Are you sure you want to delete the song ") &
                curSong.CurrentTitle & "?" & vbCrLf & LanguageStrings.getLangMessage("All titles for this song will be deleted!"),
                LanguageStrings.getLangMessage("Confirm delete"), "Yes", "No")
        If msgResult <> Windows.Forms.DialogResult.OK Then Exit Sub
        DeleteSong()

    End Sub

    ''' <summary>
    ''' Deletes the song inside a transaction, starting with its titles. Only when titles were
    ''' removed are its dependent rows in the link tables deleted and then the Songs row. After a
    ''' commit the song leaves the cache and the lists are reloaded; otherwise the transaction is
    ''' rolled back.
    ''' </summary>
    Private Sub DeleteSong()
        Dim bVal As Boolean = False

        Using con As VistaDBConnection = New VistaDBConnection(AFmodule.dbConnections.curConString)
            Try
                con.Open()
                Dim cmd As VistaDBCommand = con.CreateCommand
                Dim tr As VistaDBTransaction = con.BeginTransaction()
                Try
                    cmd.Parameters.Clear()
                    cmd.CommandText = "Delete from SongTitles where SongID = " & curSong.SongID
                    cmd.CommandType = CommandType.Text
                    ' bVal becomes True only when at least one title row was deleted; with none,
                    ' no other table is touched and the transaction is rolled back.
                    If cmd.ExecuteNonQuery() > 0 Then bVal = True

                    If bVal Then
                        cmd.Parameters.Clear()
                        cmd.CommandText = "Delete from SongImages where SongID = " & curSong.SongID
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                        cmd.CommandText = "Delete from TopicLink where SongID = " & curSong.SongID
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                        cmd.CommandText = "Delete from PlaylistDetails where SongID = " & curSong.SongID
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()

                        cmd.CommandText = "Delete from [Statistics] where SongID = " & curSong.SongID
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()

                        cmd.CommandText = "Delete from AuthorLink where SongID = " & curSong.SongID
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()

                        cmd.Parameters.Clear()
                        cmd.CommandText = "Delete from BibleLink where SongID = " & curSong.SongID
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()

                        cmd.CommandText = "Delete from SongChordAnnots where SongID = " & curSong.SongID
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()

                        cmd.CommandText = "Delete from SongBook where SongID = " & curSong.SongID
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()

                        cmd.CommandText = "Delete from SongLinks where SongID = " & curSong.SongID
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                        'may not exist because was added in later version
                        Try
                            cmd.Parameters.Clear()
                            cmd.CommandText = "Delete from UserSongParts where SongID = " & curSong.SongID
                            cmd.CommandType = CommandType.Text
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception

                        End Try
                    End If

                    If bVal Then
                        cmd.CommandText = "Delete from Songs where SongID = " & curSong.SongID
                        cmd.CommandType = CommandType.Text
                        cmd.Transaction = tr
                        If cmd.ExecuteNonQuery = 1 Then bVal = True
                    End If

                    If bVal Then
                        tr.Commit()
                        con.Close()
                        AFmodule.ShowMessageBox("Song has been successfully deleted", "Song deleted", "OK", "")
                        ' The cache entry is removed before RefreshData, so a later selection
                        ' cannot pick up the deleted song from curSongs.
                        curSongs.Remove(curSong.SongID.ToString)
                        RefreshData()
                        If lbTitles.Visible = False Then
                            Try
                                searchsongs()
                            Catch
                            End Try
                        End If
                    Else
                        tr.Rollback()
                        con.Close()
                        AFmodule.ShowMessageBox("Unable to delete song", "Delete not successful", "OK", "")
                    End If
                Catch ex1 As Exception
                    bVal = False
                    con.Close()
                    AFmodule.ShowMessageBox(ex1.Message, "Delete not successful", "OK", "")
                End Try
            Catch ex As Exception
                AFmodule.ShowMessageBox(ex.Message, "Delete not successful", "OK", "")
            End Try

        End Using
    End Sub

    Private Sub btnDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDuplicate.Click
        CreateDuplicate()
    End Sub

    ''' <summary>
    ''' Opens the editor on a new song with ID 0 that copies the current one: keys, display
    ''' settings, notes, parts and images, authors, topics, bible references, libraries and links.
    ''' The song text is taken from rtbHidden. List items are copied into new objects one by one, so
    ''' the copy's lists do not hold the original's items.
    ''' </summary>
    Private Sub CreateDuplicate()
        If curSong Is Nothing Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim frmSongs As SongEditor
        Dim i As Integer
        Dim Topic As Topic
        Dim pAuth As Author
        Dim pBible As Bible
        Dim pLib As Library
        frmSongs = New SongEditor
        frmSongs.Text = "Add new song"
        frmSongs.maintSong = New Song
        frmSongs.maintSong.MusicKey = curSong.MusicKey
        frmSongs.maintSong.SongID = 0
        frmSongs.maintSong.fSize = 12
        frmSongs.maintSong.SongKey.CurrentKey = curSong.SongKey.CurrentKey
        frmSongs.maintSong.SongKey.OriginalKey = curSong.SongKey.OriginalKey
        frmSongs.maintSong.CapoKey.TransposeKey = curSong.SongKey.CurrentKey
        frmSongs.maintSong.CapoKey.CurrentKey = curSong.CapoKey.CurrentKey
        frmSongs.maintSong.DisplayCapoChords = curSong.DisplayCapoChords
        frmSongs.maintSong.AudioPath = curSong.AudioPath
        frmSongs.maintSong.Melody = curSong.Melody
        frmSongs.maintSong.SongFile = rtbHidden.Rtf
        frmSongs.maintSong.Notes = curSong.Notes
        frmSongs.maintSong.ppsMusic = curSong.ppsMusic
        frmSongs.maintSong.defaultDisplay = curSong.curDisplay
        frmSongs.maintSong.curDisplay = curSong.curDisplay
        frmSongs.maintSong.EnglishMusicKey = curSong.EnglishMusicKey
        frmSongs.maintSong.PMParts = VistaDBConn.getAllSongParts(curSong.SongID)
        frmSongs.maintSong.PartID = curSong.PartID
        ' When parts exist, the images shown are those of the part matching the song's PartID.
        If frmSongs.maintSong.PMParts.Count > 0 Then frmSongs.maintSong.Images = CType(frmSongs.maintSong.PMParts.Item(frmSongs.maintSong.PartID.ToString), PMPart)
        frmSongs.maintSong.ppsBoth = curSong.ppsBoth
        frmSongs.maintSong.ppsChords = curSong.ppsChords
        frmSongs.maintSong.Tempo = curSong.Tempo
        frmSongs.maintSong.Author = curSong.Author
        frmSongs.maintSong.CopyInfo = curSong.CopyInfo
        frmSongs.maintSong.LyricsFile = curSong.LyricsFile
        frmSongs.maintSong.Lyrics = curSong.Lyrics
        frmSongs.maintSong.FirstLine = curSong.FirstLine
        frmSongs.maintSong.MusicKey = curSong.MusicKey
        frmSongs.maintSong.sLanguage = curSong.sLanguage
        frmSongs.mbDuplicate = True
        frmSongs.WindowState = System.Windows.Forms.FormWindowState.Maximized
        frmSongs.mbEdit = False
        frmSongs.mbEditTags = False
        If curSong.Topics.Count > 0 Then
            For i = 0 To curSong.Topics.Count - 1
                Topic = New Topic
                Topic.TopicID = curSong.Topics(i).TopicID
                Topic.TopicDesc = curSong.Topics(i).TopicDesc
                frmSongs.maintSong.Topics.Add(Topic)
            Next
        End If
        ' SBsong is set False on the copy instead of being copied from the original.
        frmSongs.maintSong.SBsong = False
        If curSong.mySongAuthors.Count > 0 Then
            For i = 0 To curSong.mySongAuthors.Count - 1
                pAuth = New Author
                pAuth.AuthorID = curSong.mySongAuthors.Item(i).AuthorID
                pAuth.AuthorName = curSong.mySongAuthors.Item(i).AuthorName
                pAuth.Forename = curSong.mySongAuthors.Item(i).Forename
                pAuth.Surname = curSong.mySongAuthors.Item(i).Surname
                frmSongs.maintSong.mySongAuthors.Add(pAuth)
            Next
        End If
        If curSong.mySongBiblerefs.Count > 0 Then
            For i = 0 To curSong.mySongBiblerefs.Count - 1
                pBible = New Bible
                pBible.BookID = curSong.mySongBiblerefs.Item(i).BookID
                pBible.BookDesc = curSong.mySongBiblerefs.Item(i).BookDesc
                pBible.Chapter = curSong.mySongBiblerefs.Item(i).Chapter
                pBible.Verses = curSong.mySongBiblerefs.Item(i).Verses
                pBible.BibleString = curSong.mySongBiblerefs.Item(i).BibleString
                frmSongs.maintSong.mySongBiblerefs.Add(pBible)
            Next
        End If
        'need to add libraries
        If curSong.mySongLibraries.Count > 0 Then
            For i = 0 To curSong.mySongLibraries.Count - 1
                pLib = New Library
                pLib.BookName = curSong.mySongLibraries.Item(i).BookName
                pLib.LibName = curSong.mySongLibraries.Item(i).LibName
                pLib.librarySongNo = curSong.mySongLibraries.Item(i).librarySongNo
                frmSongs.maintSong.mySongLibraries.Add(pLib)
            Next
        End If
        If curSong.SLinks.Count > 0 Then
            For i = 0 To curSong.SLinks.Count - 1
                Dim ll As New LinkIcon
                ll.iconGUID = curSong.SLinks.Item(i).iconGUID
                ll.al = curSong.SLinks.Item(i).al
                ll.LinkName = curSong.SLinks.Item(i).LinkName
                ll.LinkURL = curSong.SLinks.Item(i).LinkURL
                ll.canEditSongLink = curSong.SLinks.Item(i).canEditSongLink
                ll.iconID = curSong.SLinks.Item(i).iconID
                frmSongs.maintSong.SLinks.Add(ll)
            Next
        End If
        frmSongs.maintSong.ppsMusic = curSong.ppsMusic

        frmSongs.WindowState = System.Windows.Forms.FormWindowState.Maximized
        ' mbfirst is False while the modal editor is open, so selection events raised meanwhile do
        ' not load songs.
        mbfirst = False
        frmSongs.BringToFront()
        frmSongs.ShowDialog()
        mbfirst = True
        frmSongs = Nothing
        Cursor = Cursors.Default
    End Sub

    Private Sub tsHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsHelp.Click
        AFmodule.openPDFhelp()
    End Sub

    Private Sub tsOnlinehelp_Click(sender As Object, e As EventArgs) Handles tsOnlinehelp.Click
        AFmodule.PMSoftwareLink("https://help.example/hc/en-gb/sections/VeldaRa-Accessible-Format-AF")
    End Sub
End Class
