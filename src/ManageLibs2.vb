' Manages song libraries: the user creates, renames and deletes libraries and moves songs into or
' out of the selected one. A library exists only as a BookName value on SongBook rows, each
' linking a SongID to that name. On load the combo is filled with library names and a starting
' library is picked; then fillLibSongs lists the library's songs in lbLibSongs and fillSongs lists
' every other song in lbSongs. Every change calls both again, so the two lists stay complementary.
' The flags mbfirst, mbAdd, mbDel and mbProcessing keep combo refills and running add/remove
' operations from re-entering the event handlers. Changes are also copied into the shared
' curSongs, colLibraries and CurrentUser state.
Imports System.ComponentModel
Imports VistaDB.Provider
Imports VistaDB.Diagnostic
Public Class ManageLibs2
    ''' <summary>
    ''' True while an add or remove runs; FormClosing refuses user closes and the list selection
    ''' handlers skip button updates during that time.
    ''' </summary>
    Private mbProcessing As Boolean
    ''' <summary>
    ''' dsSongs and dtSongs are rebuilt on every fillSongs call, and lbSongs binds to the default
    ''' view of the Songs table.
    ''' </summary>
    Private dsSongs, dsImport As DataSet
    Private dtSongs, dtImport As DataTable
    Private da, da2 As VistaDBDataAdapter
    Private colSongs As Collection
    Private moveSong As Song
    Private dv As DataView
    Private thisTopicID As Integer = 0
    ''' <summary>
    ''' Name of the library being edited; "" means none, and fillSongs then lists every song instead
    ''' of excluding this library's songs.
    ''' </summary>
    Private thisLibrary As String = ""
    Public backupXML As xmlIO
    Private intTime As Integer
    Private mbCatAdded As Boolean = False  'was a category just added?
    ''' <summary>
    ''' True while the combo is loaded or refilled, so cbLibrary_SelectedIndexChanged ignores index
    ''' changes that FillBy and programmatic selection raise; Load, btnNew_Click and btnRename_Click
    ''' set it and clear it afterwards.
    ''' </summary>
    Private mbfirst As Boolean = True
    ''' <summary>
    ''' mbAdd and mbDel are re-entrancy guards: while either is set, both the add and remove buttons
    ''' return at once and the selection handlers leave button states alone.
    ''' </summary>
    Private mbAdd As Boolean = False
    Private mbDel As Boolean = False

    ''' <summary>
    ''' Only user-initiated closes are cancelled during an operation; other close reasons proceed.
    ''' </summary>
    Private Sub ManageLibs2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If mbProcessing And e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Besides setting the flag, disabling tlpCat keeps its controls from starting another
    ''' operation until this is called with False.
    ''' </summary>
    Private Sub setEditEnabled(bVal As Boolean)
        mbProcessing = bVal
        tlpCat.Enabled = Not bVal
    End Sub

    ''' <summary>
    ''' Holds mbfirst True for the whole load so the selection made here does not trigger a second
    ''' refill through the combo handler.
    ''' </summary>
    Private Sub ManageLibs2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = CurrentUser.mainBackColour
        settablelayout(Me.tlpCat, 1)
        settoolstrip(tsMain)
        mbfirst = True
        ' The connection is only assigned to the adapters; a table adapter's fill opens and closes
        ' it as needed.
        Using VDBCon As New VistaDBConnection(dbConnections.curConString & ";open mode=nonexclusivereadonly")
            ' Turned off before filling so rows from FillBy are not rejected by constraints
            ' defined on the typed dataset.
            Me.VeldaRaDataSet.EnforceConstraints = False
            SongBookTableAdapter.Connection = VDBCon
            SongBookTableAdapter.FillBy(Me.VeldaRaDataSet.SongBook) 'load libraries
            SBSongsTableAdapter.Connection = VDBCon
            VDBCon.Close()
        End Using
        mbAdd = False
        mbDel = False

        If Me.cbLibrary.Items.Count > 0 Then
            Try
                ' The three translations of All Songs select the first combo entry, whose BookName
                ' becomes thisLibrary; any other name is selected by text. If anything throws,
                ' thisLibrary falls back to "".
                Select Case CurrentUser.currentLibrary
                    Case "All Songs", "Tous les chants", "Alle Songs"
                        Me.cbLibrary.SelectedIndex = 0
                        thisLibrary = CType(Me.cbLibrary.SelectedItem, DataRowView)("BookName")
                    Case Else
                        Me.cbLibrary.Text = CurrentUser.currentLibrary
                        thisLibrary = CurrentUser.currentLibrary
                End Select
                fillLibSongs()
            Catch ex As Exception
                thisLibrary = ""
            End Try
        Else
            thisLibrary = ""
        End If
        ' Called even with no library, in which case every song is listed.
        fillSongs()

        colSongs = New Collection
        mbfirst = False
        mbProcessing = False
        ' Integer division, so a 700-pixel form gives a 350-pixel drop-down.
        cbLibrary.DropDownHeight = Me.Height \ 2
        tlpCat.Visible = True

    End Sub

    ''' <summary>
    ''' Rebuilds lbSongs from a fresh query each time, then reapplies the search box text so a
    ''' refresh after add or remove keeps the user's filter.
    ''' </summary>
    Private Sub fillSongs()
        'fill lbSongs: all songs not in selected Library
        Me.Cursor = Cursors.WaitCursor
        Using VDBCon As New VistaDBConnection(dbConnections.curConString & ";open mode=nonexclusivereadonly")
            VDBCon.Open()
            Try
                Dim strSQL As String = ""
                Dim strBook As String = ""
                If Not thisLibrary = "" Then
                    ' Quotes are doubled for the SQL literal, e.g. Kid's Songs becomes 'Kid''s
                    ' Songs'.
                    strBook = "'" & Replace(thisLibrary, "'", "''") & "'"
                    ' Excludes any song with a SongBook row under this name, so lbSongs holds
                    ' exactly the songs not yet in the library.
                    strBook = " where Songs.SongID NOT in(select distinct SongID from SongBook where BookName = " & strBook & ") "
                End If
                ' DefaultTitle is aliased to Title because DisplayMember and the row filter both
                ' use that column name.
                strSQL = "SELECT Songs.SongID, DefaultTitle as Title, author, topiclist, lyricstext, cclinumber, songnumber FROM Songs " & strBook & " order by DefaultTitle"
                da = New VistaDB.Provider.VistaDBDataAdapter(strSQL, VDBCon)
                dsSongs = New DataSet()
                da.Fill(dsSongs, "Songs")
                dtSongs = New DataTable
                dtSongs = dsSongs.Tables("Songs")
                dv = New DataView
                dv = dtSongs.DefaultView
                ' Unbinding first makes the list box drop the previous view before binding the new
                ' one.
                lbSongs.DataSource = Nothing
                lbSongs.DataSource = dv
                lbSongs.DisplayMember = "Title"
                lbSongs.ValueMember = "SongID"
                ' A new view starts unfiltered; a song matches when any of the six columns
                ' contains the search text, using the same expression as tbSearch_KeyPress.
                If Not (tbSearch.Text = "") Then
                    'change DataView
                    Dim strSearch As String = Replace(tbSearch.Text, "'", "''")
                    dv.RowFilter = "Title like '%" & strSearch & "%' or " &
                        "author like '%" & strSearch & "%' or " &
                    "topiclist like '%" & strSearch & "%' or " &
                     " lyricstext like '%" & strSearch & "%' or " &
                       "cclinumber like '%" & strSearch & "%' or " &
                       "songnumber like '%" & strSearch & "%'"
                End If
            Catch ex As Exception
                ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            End Try
            VDBCon.Close()
        End Using
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Joins the selected song IDs into one comma list, records the library on each in-memory song,
    ''' runs one insert and one date update for the whole list, then reloads both lists.
    ''' </summary>
    Private Sub addtoLib()
        'add songs to library
        If thisLibrary = "" Or thisLibrary = LanguageStrings.getLangString("All Songs") Then
            'no topic selected
            Exit Sub
        End If
        If Not lbSongs.SelectedItems.Count = 0 Then
            Dim intSongID As Integer
            'add to selected category
            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor paint before the work begins.
            Application.DoEvents()
            Try
                Dim strSelIDs As String = ""
                For Each DVrow As DataRowView In lbSongs.SelectedItems
                    ' ValueMember is SongID, so selecting songs 12 and 40 builds "12,40".
                    intSongID = DVrow(lbSongs.ValueMember)
                    'update songs
                    If strSelIDs = "" Then
                        strSelIDs = intSongID.ToString
                    Else
                        strSelIDs = strSelIDs & "," & intSongID.ToString
                    End If
                    'update song library collection
                    Dim selSong As Song
                    Dim selLib As Library
                    Try
                        ' Looks the song up in curSongs by its ID string and appends a new Library
                        ' for this name; curLibrary is left pointing at the last one built. If the
                        ' lookup fails the error is swallowed and only the database changes.
                        selSong = curSongs(intSongID.ToString)
                        curLibrary = New Library
                        selLib = curLibrary
                        selLib.BookName = thisLibrary
                        selLib.librarySongNo = ""
                        selLib.LibName = thisLibrary
                        selSong.mySongLibraries.Add(curLibrary)
                    Catch ex As Exception
                        'not logged in!
                    End Try

                Next
                If Not strSelIDs = "" Then
                    'add to library
                    Dim VDBCmd As New VistaDBCommand
                    Using VDBCon As New VistaDBConnection(dbConnections.curConString)
                        VDBCon.Open()
                        Try
                            'add to library
                            VDBCmd.Connection = VDBCon
                            VDBCmd.CommandType = CommandType.Text
                            ' INSERT SELECT takes only IDs that exist in Songs and skips songs
                            ' already in this library, so repeating an add creates no duplicate
                            ' rows; SongNo is left ''.
                            VDBCmd.CommandText = "Insert into Songbook select distinct songs.songID, '', '" & Replace(thisLibrary, "'", "''") & "' from songs where songs.songid in(" & strSelIDs & ") and songs.songid not in(select distinct songbook.songid from songbook where bookname = '" & Replace(thisLibrary, "'", "''") & "')"
                            VDBCmd.ExecuteNonQuery()
                            'update songs maint date
                            VDBCmd.CommandText = "Update Songs set maintdate = GETDATE() where songID in(" & strSelIDs & ")"
                            VDBCmd.ExecuteNonQuery()
                        Catch ex As Exception
                            ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                        End Try
                        VDBCon.Close()
                    End Using

                End If
                ' Reloading both lists moves the added songs from lbSongs into lbLibSongs;
                ' selections are then cleared.
                fillLibSongs()
                fillSongs()
                lbSongs.SelectedItems.Clear()
                lbLibSongs.SelectedItems.Clear()

            Catch ex As Exception
                'do nothing

            End Try
            Me.Cursor = Cursors.Default

            ' Resets edit mode here as well as in the caller.
            setEditEnabled(False)
        End If
    End Sub

    ''' <summary>
    ''' Refills the typed SBSongs table for thisLibrary and binds lbLibSongs to it through
    ''' SBSongsBindingSource; with no library or All Songs the list is left as it was.
    ''' </summary>
    Private Sub fillLibSongs()
        'fill lbLibSongs: all songs in selected Library

        If thisLibrary = "" Or thisLibrary = LanguageStrings.getLangString("All Songs") Then
            'no Library selected
            Exit Sub
        End If
        Try
            ' Unbound before the fill so the list does not track the table while its rows are
            ' replaced.
            lbLibSongs.DataSource = Nothing
            SBSongsTableAdapter.Fill(Me.VeldaRaDataSet.SBSongs, thisLibrary)
            lbLibSongs.DataSource = Me.SBSongsBindingSource
            lbLibSongs.DisplayMember = "Title"
            lbLibSongs.ValueMember = "SongID"
            lbLibSongs.SelectedItems.Clear()
        Catch ex As Exception
            ShowMessageBox(ex.Message, "Error", "OK", "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps prompting until a library is created or the user returns an empty answer; reserved or
    ''' existing names show a message and prompt again.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        'add a new library
        Dim stResp As String = "New library"
        Dim mbError As Boolean = False
        Try
            ' stResp starts non-empty only so the loop runs once; it becomes "" after any insert
            ' attempt, successful or not, which ends the loop.
            While Not stResp = ""
                'get input from user
                stResp = MyInputBox("Create Library", "Create Library", "", True)

                If Not stResp = "" Then
                    Dim strMsg As String = ""
                    ' Lowercasing makes the check against the three All Songs translations
                    ' case-insensitive.
                    Select Case stResp.ToLower
                        Case "all songs", "tous les chants", "alle songs"
                            ShowMessageBox(LanguageStrings.getLangLibMsg("You cannot name a Library 'All Songs'"), LanguageStrings.getLangLibMsg("Invalid name"), "OK", "")

                        Case Else
                            'check if the library already exists
                            strMsg = VistaDBConn.LibraryExists(stResp)
                            If strMsg = "" Then
                                ' Names are cut to their first 100 characters before the insert.
                                stResp = Mid(stResp, 1, 100)
                                'create new library using a blank bookname insert
                                Dim VDBCmd As New VistaDBCommand
                                Using VDBCon As New VistaDBConnection(dbConnections.curConString)
                                    VDBCon.Open()
                                    Try
                                        VDBCmd.Connection = VDBCon
                                        VDBCmd.CommandType = CommandType.Text
                                        ' A row with SongID 0 carries the name, so a library with
                                        ' no songs still appears as a BookName in SongBook.
                                        VDBCmd.CommandText = "INSERT INTO [SongBook] ([SongID], [SongNo], [BookName]) VALUES (0, '', '" & Replace(stResp, "'", "''") & "')"
                                        VDBCmd.ExecuteNonQuery()
                                        mbError = False
                                    Catch ex As Exception
                                        ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                                        mbError = True
                                    End Try
                                    VDBCon.Close()
                                End Using

                                'update the Library table
                                If Not mbError Then
                                    ' The combo handler is suppressed during the reload, so the
                                    ' new library is located with Find, selected, and both lists
                                    ' are refreshed here directly.
                                    mbfirst = True
                                    SongBookTableAdapter.FillBy(Me.VeldaRaDataSet.SongBook)

                                    Dim idx As Integer = SongBookBindingSource.Find("BookName", stResp)
                                    If idx >= 0 Then
                                        cbLibrary.SelectedIndex = idx
                                        thisLibrary = stResp
                                        fillLibSongs()
                                        fillSongs()
                                    End If
                                    'update the library collection
                                    colLibraries.Add(stResp, stResp)
                                    mbfirst = False
                                End If
                                stResp = ""
                            Else
                                ShowMessageBox(strMsg, "Cannot add", "OK", "")
                            End If
                    End Select
                End If
            End While
        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
    End Sub


    ''' <summary>
    ''' Sets the guard and edit mode around addtoLib; any exception is swallowed so the flags are
    ''' always reset.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If mbAdd Or mbDel Then
            Exit Sub
        End If
        mbAdd = True
        setEditEnabled(True)

        Try
            addtoLib()
        Catch ex As Exception
        End Try
        setEditEnabled(False)
        mbAdd = False
    End Sub

    ''' <summary>
    ''' Same guard pattern as btnAdd_Click, around removefromLib.
    ''' </summary>
    Private Sub btnMinus_Click(sender As Object, e As EventArgs) Handles btnMinus.Click
        If mbAdd Or mbDel Then
            Exit Sub
        End If
        mbDel = True
        setEditEnabled(True)

        Try
            removefromLib()
        Catch ex As Exception
        End Try
        setEditEnabled(False)
        mbDel = False
    End Sub

    ''' <summary>
    ''' Mirror of addtoLib: builds the ID list from lbLibSongs, removes the matching Library from
    ''' each in-memory song, deletes the SongBook rows for this library only, stamps maintdate, then
    ''' reloads. Errors on a single song are swallowed so the rest still go through.
    ''' </summary>
    Private Sub removefromLib()
        'remove selected songs from library
        If thisLibrary = "" Then
            Exit Sub
        End If
        If lbLibSongs.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        'remove the songs from the Library
        Dim intRemSong As Integer
        Dim DVRow As DataRowView
        Dim stRemSongs As String = ""
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        For Each DVRow In lbLibSongs.SelectedItems
            Try
                intRemSong = DVRow(lbLibSongs.ValueMember)
                If stRemSongs = "" Then
                    stRemSongs = intRemSong.ToString
                Else
                    stRemSongs = stRemSongs & "," & intRemSong.ToString
                End If
                'update song library collection
                Dim selSong As Song
                Dim selLib As Library
                selSong = curSongs(intRemSong.ToString)
                curLibrary = New Library
                selLib = curLibrary
                selLib.BookName = thisLibrary
                selLib.librarySongNo = ""
                selLib.LibName = thisLibrary
                ' Removes a freshly built Library with the same names; whether it matches the
                ' stored entry depends on how Library compares.
                selSong.mySongLibraries.Remove(curLibrary)
            Catch ex As Exception
                'do nothing
            End Try
        Next

        If Not stRemSongs = "" Then
            If Not stRemSongs = "" Then
                'remove from library
                Dim VDBCmd As New VistaDBCommand
                Using VDBCon As New VistaDBConnection(dbConnections.curConString)
                    VDBCon.Open()
                    Try
                        VDBCmd.Connection = VDBCon
                        VDBCmd.CommandType = CommandType.Text
                        ' Only rows with this BookName go, so the songs themselves and their links
                        ' to other libraries remain.
                        VDBCmd.CommandText = "Delete from SongBook where songID in(" & stRemSongs & ") and BookName = '" & Replace(thisLibrary, "'", "''") & "'"
                        VDBCmd.ExecuteNonQuery()
                        'update songs maint date
                        VDBCmd.CommandText = "Update Songs set maintdate = GETDATE() where songID in(" & stRemSongs & ")"
                        VDBCmd.ExecuteNonQuery()
                    Catch ex As Exception
                        ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                    End Try
                    VDBCon.Close()
                End Using

            End If
        End If
        Try
            fillLibSongs()
            fillSongs()
            lbLibSongs.SelectedItems.Clear()
            ' When the library list comes back empty, VistaDBConn.createLib is called with the
            ' library name.
            If lbLibSongs.Items.Count = 0 Then
                VistaDBConn.createLib(thisLibrary)
            End If
            lbSongs.SelectedItems.Clear()
        Catch ex As Exception

        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Enter or line feed applies the search; the filter changes only lbSongs, not the library
    ''' list.
    ''' </summary>
    Private Sub tbSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbSearch.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ControlChars.Lf And Not (tbSearch.Text = "") Then
            'change DataView
            Dim strSearch As String = Replace(tbSearch.Text, "'", "''")
            Try
                dv.RowFilter = "Title like '%" & strSearch & "%' or " &
                    "author like '%" & strSearch & "%' or " &
                "topiclist like '%" & strSearch & "%' or " &
                 " lyricstext like '%" & strSearch & "%' or " &
                   "cclinumber like '%" & strSearch & "%' or " &
                   "songnumber like '%" & strSearch & "%'"
            Catch ex As Exception
                ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            End Try
            ' Marks the key handled so it is not passed on to the text box.
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Nothing is selected afterwards, so the matching action button is disabled.
    ''' </summary>
    Private Sub btnClearSel_Click(sender As Object, e As EventArgs) Handles btnClearSel.Click
        'unselect all songs
        lbSongs.SelectedItems.Clear()
        btnAdd.Enabled = False
    End Sub

    Private Sub btnClearCat_Click(sender As Object, e As EventArgs) Handles btnClearCat.Click
        'unselect all songs
        lbLibSongs.SelectedItems.Clear()
        btnMinus.Enabled = False
    End Sub

    ''' <summary>
    ''' Selects every visible row, including only rows that pass the current filter; Add is enabled
    ''' only when something is selected and at least one library exists.
    ''' </summary>
    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click
        'select all of songs
        For intCntr As Integer = 0 To lbSongs.Items.Count - 1
            lbSongs.SetSelected(intCntr, True)
        Next
        If lbSongs.SelectedItems.Count > 0 And cbLibrary.Items.Count > 0 Then
            btnAdd.Enabled = True
        Else
            btnAdd.Enabled = False
        End If
    End Sub

    Private Sub btnSelAllCat_Click(sender As Object, e As EventArgs) Handles btnSelAllCat.Click
        'select all of Library
        For intCntr As Integer = 0 To lbLibSongs.Items.Count - 1
            lbLibSongs.SetSelected(intCntr, True)
        Next
        If lbLibSongs.SelectedItems.Count > 0 Then
            btnMinus.Enabled = True
        Else
            btnMinus.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Ignored during load and refills; otherwise the combo text becomes the library name and both
    ''' lists are rebuilt.
    ''' </summary>
    Private Sub cbLibrary_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbLibrary.SelectedIndexChanged
        'select a different Library
        'fill the Library songs listbox
        Try
            If cbLibrary.SelectedIndex >= 0 And mbfirst = False Then
                thisLibrary = cbLibrary.Text
                fillLibSongs()
                fillSongs()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Needs a selected library, asks for confirmation (mentioning that songs stay when the library
    ''' has any), deletes every SongBook row for the name, reloads the combo and drops the name from
    ''' colLibraries.
    ''' </summary>
    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        If cbLibrary.Text = "" Or thisLibrary = "" Then
            'no cat selected
            ShowMessageBox(LanguageStrings.getLangLibMsg("No library selected to delete!"), LanguageStrings.getLangLibMsg("No library selected."), "OK", "")
            Exit Sub
        End If
        'confirm delete
        If lbLibSongs.Items.Count > 0 Then
            Dim msgR As DialogResult = ShowMessageBox(LanguageStrings.getLangLibMsg("Are you sure you want to delete this Library?") & vbNewLine & LanguageStrings.getLangLibMsg("(Songs will not be deleted but will be removed from the library)"), LanguageStrings.getLangLibMsg("Confirm Library Delete"), "Yes", "No")
            If msgR = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        Else
            Dim msgR As DialogResult = ShowMessageBox(LanguageStrings.getLangLibMsg("Are you sure you want to delete this Library?"), LanguageStrings.getLangLibMsg("Confirm Library Delete"), "Yes", "No")
            If msgR = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

        End If

        Try
            'now delete Library
            Dim strdelLib As String = thisLibrary
            Try
                ' A False result stops the delete before the combo and collections are touched.
                If Not updateLibSongs(strdelLib, "", 0) Then
                    ShowMessageBox("Unable to delete library!", LanguageStrings.getLangMessage("Error"), "OK", "")
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
            SongBookTableAdapter.FillBy(Me.VeldaRaDataSet.SongBook)
            'update the library collection
            colLibraries.Remove(strdelLib)
            ' If the user's current library was deleted, it falls back to All Songs and is saved
            ' through setLibrary.
            If CurrentUser.currentLibrary = strdelLib Then
                CurrentUser.currentLibrary = LanguageStrings.getLangString("All Songs")
                CurrentUser.setLibrary()
            End If

        Catch ex As Exception

        End Try
        'now update screen

        Try
            ' After the reload the combo shows some other entry, and its text becomes the library
            ' being edited.
            thisLibrary = cbLibrary.Text
            lbLibSongs.DataSource = Nothing
            fillLibSongs()
            fillSongs()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Type 0 stamps and then deletes every row for strlib; type 1 renames every strplib row,
    ''' placeholder included, to strlib. Both then stamp songs under strlib: after a delete that
    ''' finds none, and after renaming Youth to Youth Choir it stamps every song now under Youth
    ''' Choir. Any other type runs only that final stamp. Returns False when any statement throws.
    ''' </summary>
    Private Function updateLibSongs(strlib As String, strplib As String, intUpdatetype As Integer) As Boolean
        'updates the library table
        'intupdatetype = 0; delete all topics with this category
        'intupdatetype = 1; rename category
        Dim mbError As Boolean = False
        Dim VDBCmd As New VistaDBCommand
        Using VDBCon As New VistaDBConnection(dbConnections.curConString)
            VDBCon.Open()
            Try
                VDBCmd.Connection = VDBCon
                VDBCmd.CommandType = CommandType.Text
                Select Case intUpdatetype
                    Case 0
                        ' The songs are stamped before their rows go, while the subquery still finds them.
                        VDBCmd.CommandText = "Update Songs set maintdate = GETDATE() where songID in(select songid from SongBook where BookName = @BookName)"
                        VDBCmd.Parameters.AddWithValue("@BookName", strlib)
                        VDBCmd.ExecuteNonQuery()
                        VDBCmd.Parameters.Clear()
                        'delete all topics with this category
                        VDBCmd.CommandText = "Delete from SongBook where BookName = '" & Replace(strlib, "'", "''") & "'"
                        VDBCmd.ExecuteNonQuery()
                    Case 1
                        'rename category
                        VDBCmd.CommandText = "Update SongBook set BookName = '" & Replace(strlib, "'", "''") & "' where BookName = '" & Replace(strplib, "'", "''") & "'"
                        VDBCmd.ExecuteNonQuery()
                End Select

                'update songs
                VDBCmd.CommandText = "Update Songs set maintdate = GETDATE() where songID in(select songid from SongBook where BookName = '" & Replace(strlib, "'", "''") & "')"
                VDBCmd.ExecuteNonQuery()
                mbError = False
            Catch ex As Exception
                mbError = True
            End Try
            VDBCon.Close()
        End Using
        Return Not mbError
    End Function

    ''' <summary>
    ''' Validates the new name, renames all SongBook rows, reloads and reselects the combo, rebuilds
    ''' colLibraries from its items, and carries the user's current library over to the new name.
    ''' </summary>
    Private Sub btnRename_Click(sender As Object, e As EventArgs) Handles btnRename.Click
        'renames the Library

        Dim strLibName As String
        If thisLibrary = "" Or cbLibrary.Items.Count = 0 Then
            Exit Sub
        End If
        strLibName = MyInputBox("Enter new name of Library", "Rename Library", thisLibrary, True)
        ' Reserved names are checked on the untrimmed input, before the 100-character cut.
        Select Case strLibName.ToLower
            Case "all songs", "tous les chants", "alle songs"
                ShowMessageBox(LanguageStrings.getLangLibMsg("You cannot name a Library 'All Songs'"), LanguageStrings.getLangLibMsg("Invalid name"), "OK", "")
                Exit Sub
        End Select

        ' Trimmed and cut to 100 characters; an unchanged or empty result ends the rename without
        ' touching the database.
        strLibName = Trim(Mid(strLibName, 1, 100))
        If strLibName = thisLibrary Then
            Exit Sub
        End If

        If strLibName = "" Then
            Exit Sub
        End If

        ' Suppresses the combo handler while FillBy and the reselection change its index; reset at
        ' the end, or early on failure.
        mbfirst = True
        Try
            'check if exists
            Dim strExists As String = ""
            strExists = VistaDBConn.LibraryExists(strLibName)

            If strExists = "" Then
                'now do rename
                Dim selLib As String = thisLibrary
                Try
                    If Not updateLibSongs(strLibName, selLib, 1) Then
                        ShowMessageBox("Unable to rename library!", LanguageStrings.getLangMessage("Error"), "OK", "")
                        mbfirst = False
                        Exit Sub
                    End If
                Catch errex As Exception

                End Try
                SongBookTableAdapter.FillBy(Me.VeldaRaDataSet.SongBook)
                Dim intCItem As Integer
                'reinstate the selected library
                intCItem = SongBookBindingSource.Find("BookName", strLibName)

                If intCItem >= 0 Then
                    cbLibrary.SelectedIndex = intCItem
                End If
                thisLibrary = strLibName
                'now update colLibraries
                colLibraries = New Collection
                Dim sLibName As String
                ' Each item is a row read by DisplayMember, so colLibraries ends up holding every
                ' name in the reloaded combo, keyed by itself.
                For Each objLib As Object In cbLibrary.Items
                    sLibName = objLib(cbLibrary.DisplayMember)
                    colLibraries.Add(sLibName, sLibName)
                Next
                If CurrentUser.currentLibrary = selLib Then
                    'change the current Library to the new library name
                    CurrentUser.currentLibrary = strLibName
                    CurrentUser.setLibrary()
                End If
            Else
                ShowMessageBox(strExists, LanguageStrings.getLangLibMsg("Library exists"), "OK", "")
            End If

        Catch ex As Exception

        End Try

        mbfirst = False
    End Sub

    ''' <summary>
    ''' Skipped while an operation runs, because clearing selections inside add and remove raises
    ''' this event.
    ''' </summary>
    Private Sub lbSongs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbSongs.SelectedIndexChanged
        If mbAdd Or mbDel Then
            Exit Sub
        End If
        If mbProcessing Then
            Exit Sub
        End If
        If lbSongs.SelectedItems.Count > 0 And cbLibrary.Items.Count > 0 Then
            btnAdd.Enabled = True
        Else
            btnAdd.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same rule as lbSongs_SelectedIndexChanged, for the remove button.
    ''' </summary>
    Private Sub lbLibSongs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbLibSongs.SelectedIndexChanged
        If mbAdd Or mbDel Then
            Exit Sub
        End If
        If mbProcessing Then
            Exit Sub
        End If
        If lbLibSongs.SelectedItems.Count > 0 Then
            btnMinus.Enabled = True
        Else
            btnMinus.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Shows the management form and closes this one.
    ''' </summary>
    Private Sub tsbManagement_Click(sender As Object, e As EventArgs) Handles tsbManagement.Click
        'goto management
        Management.Show()
        Me.Close()
    End Sub

    Private Sub tsbReturn_Click(sender As Object, e As EventArgs) Handles tsbReturn.Click
        'return to management
        Management.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the home form and closes this one.
    ''' </summary>
    Private Sub tsbStart_Click(sender As Object, e As EventArgs) Handles tsbStart.Click
        'go to start
        frmHome.Show()
        Me.Close()
    End Sub
End Class
