' Links songs to a category (topic) and unlinks them, and also creates, renames and deletes
' categories. fillSongs fills the left list with songs not yet linked to the current topic, and
' fillCatSongs fills the right list with the songs that are. addtoCat and removefromCat write
' TopicLink rows and each song's TopicList text, update the cached Song objects in curSongs, then
' refill both lists from the database. Shared state ties the handlers together: thisTopicID and
' thisLibrary drive both queries, mbfirst silences the combo handlers while lists are being
' rebuilt, and mbAdd, mbDel and mbProcessing stop overlapping edits and closing the form
' mid-operation.
Imports VistaDB.Provider
Imports System.Data
Public Class ManageCats2
    ''' <summary>
    ''' Set through setEditEnabled; while True, a close started by the user is cancelled in
    ''' FormClosing.
    ''' </summary>
    Dim mbProcessing As Boolean
    Dim dsSongs As DataSet
    Dim dtSongs As DataTable
    Dim dsImport As DataSet
    Dim dtImport As Data.DataTable
    Dim da As VistaDBDataAdapter
    Dim da2 As VistaDBDataAdapter
    Dim colSongs As Microsoft.VisualBasic.Collection
    Dim moveSong As Song
    Dim dv As DataView
    ''' <summary>
    ''' Zero means no topic is chosen, and addtoCat, removefromCat, btnRename_Click and btnDel_Click
    ''' all exit at once on zero.
    ''' </summary>
    Dim thisTopicID As Integer = 0
    ''' <summary>
    ''' Empty or equal to the localized "All Songs" text means fillSongs applies no library filter.
    ''' </summary>
    Dim thisLibrary As String = ""
    Public backupXML As xmlIO
    Dim intTime As Integer
    Dim mbCatAdded As Boolean = False
    ''' <summary>
    ''' While True, the cbCat and cbLibrary SelectedIndexChanged handlers do nothing, so setting up
    ''' or rebinding the combos does not fire extra refills.
    ''' </summary>
    Dim mbfirst As Boolean = True
    ''' <summary>
    ''' mbAdd and mbDel are raised by the button handlers for the whole operation; the buttons and
    ''' both list selection handlers return early while either is set, so refilling the lists cannot
    ''' toggle buttons or start a second operation.
    ''' </summary>
    Dim mbAdd As Boolean = False
    Dim mbDel As Boolean = False
    Private Sub ManageCats_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only closes started by the user are cancelled; closes from code or Windows still go
        ' ahead.
        If mbProcessing = True And e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' True marks processing and disables the whole layout panel; False reverses both.
    ''' </summary>
    Private Sub setEditEnabled(ByVal bVal As Boolean)
        mbProcessing = bVal
        tlpCat.Enabled = Not bVal
    End Sub
    Private Sub ManageCats_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackColor = CurrentUser.mainBackColour
        settablelayout(tlpCat, 1)
        settoolstrip(tsMain)
        ' Topics is filled before cbCat's item count and SelectedValue are read below, and
        ' constraints are switched off for the fill.
        Using conn As New VistaDBConnection(dbConnections.curConString)
            VeldaRaDataSet.EnforceConstraints = False
            TopicsTableAdapter.Connection = conn
            TopicsTableAdapter.Fill(VeldaRaDataSet.Topics)
            conn.Close()
        End Using
        mbAdd = False
        mbDel = False
        thisLibrary = CurrentUser.currentLibrary
        ' With no categories, thisTopicID stays 0 and the right list is left empty; a failing
        ' SelectedValue read is swallowed with the same result.
        If cbCat.Items.Count > 0 Then
            Try
                thisTopicID = cbCat.SelectedValue
                fillCatSongs()
            Catch ex As Exception
            End Try
        End If
        ' mbfirst stays True while the library combo is filled and its text set, so
        ' cbLibrary_SelectedIndexChanged does not run fillSongs a second time.
        mbfirst = True
        fillSongs()
        ' Entry 0 is the localized "All Songs", which fillSongs treats as no filter; the libraries
        ' follow from the 1-based colLibraries collection.
        cbLibrary.Items.Add(LanguageStrings.getLangString("All Songs"))
        For i As Integer = 1 To colLibraries.Count
            cbLibrary.Items.Add(colLibraries.Item(i).ToString)
        Next
        cbLibrary.Text = CurrentUser.currentLibrary
        colSongs = New Microsoft.VisualBasic.Collection
        mbfirst = False
        mbProcessing = False
        ' Integer division; for a 700-pixel form each drop-down is capped at 350 pixels.
        cbCat.DropDownHeight = Me.Height \ 2
        cbLibrary.DropDownHeight = Me.Height \ 2
        tlpCat.Visible = True
    End Sub
    Private Sub fillSongs()
        Using conn As New VistaDBConnection(dbConnections.curConString & ";open mode=nonexclusivereadonly")
            conn.Open()
            Try
                ' The left list holds only songs that are not linked to the current topic, so a
                ' song never appears in both lists. A chosen library keeps only its own songs.
                Dim strLib As String = ""
                ' The library name is passed as @BookName, and the parameter is added only when
                ' this clause is present, so query and parameters always match.
                If thisLibrary <> "" And thisLibrary <> LanguageStrings.getLangString("All Songs") Then strLib = " and Songs.songid in(select SongID from SongBook where BookName = @BookName)"
                ' Example: topic 7 with library "Hymns" selects songs with no TopicLink row for
                ' topic 7 that appear in SongBook under "Hymns", sorted by title.
                Dim s As String = "SELECT SongID, DefaultTitle as title, author, topiclist, lyricstext, cclinumber, songnumber FROM Songs where Songs.songid not in(select SongID from TopicLink where TopicID = " & thisTopicID & ")" & strLib & " order by DefaultTitle"
                da = New VistaDBDataAdapter(s, conn)
                If strLib <> "" Then da.SelectCommand.Parameters.Add("@BookName", VistaDB.VistaDBType.NVarChar).Value = thisLibrary
                ' Each call builds a new DataSet, and dv becomes that table's DefaultView, the
                ' view tbSearch_KeyPress filters later.
                dsSongs = New DataSet
                da.Fill(dsSongs, "Songs")
                dtSongs = New Data.DataTable
                dtSongs = dsSongs.Tables("Songs")
                dv = New Data.DataView
                dv = dtSongs.DefaultView
                ' The list is detached first so it rebinds to the new view rather than keeping the
                ' old one.
                lbSongs.DataSource = Nothing
                lbSongs.DataSource = dv
                lbSongs.DisplayMember = "Title"
                lbSongs.ValueMember = "SongID"
                ' Any search text still in the box is applied again after every refill, so the
                ' filter survives topic, library, add and remove changes.
                If tbSearch.Text <> "" Then
                    ' Quotes are doubled to stay inside the RowFilter string literal; "O'Neil"
                    ' becomes "O''Neil".
                    Dim searchText As String = Replace(tbSearch.Text, "'", "''")
                    dv.RowFilter = "Title like '%" & searchText & "%' or author like '%" & searchText & "%' or topiclist like '%" & searchText & "%' or  lyricstext like '%" & searchText & "%' or cclinumber like '%" & searchText & "%' or songnumber like '%" & searchText & "%'"
                End If
            Catch ex As Exception
                ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            End Try
            conn.Close()
        End Using
        lbSongs.SelectedItems.Clear()
    End Sub
    ''' <summary>
    ''' Builds a comma list of the selected song IDs, adds the topic to each cached Song, then
    ''' inserts the links and appends the name to TopicList in the database.
    ''' </summary>
    Private Sub addtoCat()
        Dim intSong As Integer
        Dim dr As DataRowView
        If thisTopicID = 0 Then Exit Sub
        If lbSongs.SelectedItems.Count = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim s As String = ""
            For Each dr In lbSongs.SelectedItems
                intSong = CInt(dr.Item(lbSongs.ValueMember))
                ' Selecting IDs 4, 9 and 12 gives "4,9,12", used in the IN lists of the SQL below.
                If s = "" Then
                    s = intSong.ToString
                Else
                    s = s & "," & intSong.ToString
                End If
                ' A song missing from the curSongs cache makes Item throw; only its cache update
                ' is skipped, and its ID is already in s, so the database still changes.
                Try
                    Dim curSong As Song
                    curSong = curSongs.Item(intSong.ToString)
                    If curSong.TopicStr = "" Then
                        curSong.TopicStr = cbCat.Text
                    Else
                        curSong.TopicStr = curSong.TopicStr & ", " & cbCat.Text
                    End If
                    Dim thisTopic As New Topic
                    thisTopic.TopicDesc = cbCat.Text
                    thisTopic.TopicID = thisTopicID
                    curSong.Topics.Add(thisTopic)

                Catch ex As Exception
                End Try

            Next
            If s <> "" Then
                Dim dbCmd As New VistaDBCommand
                Using conn As New VistaDBConnection(dbConnections.curConString)
                    conn.Open()
                    Try
                        dbCmd.Connection = conn
                        dbCmd.CommandType = CommandType.Text
                        ' Selecting from songs keeps only IDs that exist, and the NOT IN clause
                        ' skips songs already linked, so adding the same song twice makes no
                        ' duplicate link.
                        dbCmd.CommandText = "Insert into TopicLink select distinct " & thisTopicID & ", songs.songID from songs where songs.songid in(" & s & ") and songs.songid not in(select distinct topiclink.songid from topiclink where topicID = " & thisTopicID & ")"
                        dbCmd.ExecuteNonQuery()
                        ' The two updates split on empty TopicList so names are joined with ", "
                        ' and no leading separator: "Hymns" becomes "Hymns, Easter", and ""
                        ' becomes "Easter". The append runs first; the other order would make the
                        ' just-set songs non-empty and append the name a second time.
                        dbCmd.CommandText = "Update songs set TopicList = TopicList + ', " & Replace(cbCat.Text, "'", "''") & "', Maintdate = GETDATE() where TopicList <> '' and songs.songid in(" & s & ")"
                        dbCmd.ExecuteNonQuery()
                        dbCmd.CommandText = "Update songs set TopicList = '" & Replace(cbCat.Text, "'", "''") & "', Maintdate = GETDATE() where TopicList = '' and songs.songid in(" & s & ")"
                        dbCmd.ExecuteNonQuery()
                    Catch ex As Exception
                        ' On a database error the cache is replaced by an empty collection,
                        ' dropping the in-memory topic changes made above.
                        curSongs = New Microsoft.VisualBasic.Collection
                        ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                    End Try
                    conn.Close()
                End Using
            End If
            ' Both lists are reread so the added songs leave the left list and appear in the right
            ' one.
            fillCatSongs()
            fillSongs()
            lbSongs.SelectedItems.Clear()
        Catch ex As Exception

        End Try
        Me.Cursor = Cursors.Default
        setEditEnabled(False)
    End Sub
    ''' <summary>
    ''' Fills TopicSongs through the typed adapter for thisTopicID and rebinds the right list to it;
    ''' errors are shown, not thrown.
    ''' </summary>
    Private Sub fillCatSongs()
        Try
            lbCatSongs.DataSource = Nothing
            TopicSongsTableAdapter.Fill(VeldaRaDataSet.TopicSongs, thisTopicID)
            lbCatSongs.DataSource = TopicSongsBindingSource
            lbCatSongs.DisplayMember = "DefaultTitle"
            lbCatSongs.ValueMember = "SongID"
            lbCatSongs.SelectedItems.Clear()
        Catch ex As Exception
            ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
    End Sub
    Private Sub cbCat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbCat.SelectedIndexChanged
        Try
            ' Ignored while mbfirst is set, and a SelectedValue that cannot be read is swallowed.
            If cbCat.SelectedIndex >= 0 And mbfirst = False Then
                thisTopicID = cbCat.SelectedValue
                fillCatSongs()
                fillSongs()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' A click while either operation runs is ignored; the flags are cleared only after the
        ' edit panel is enabled again.
        If mbAdd = True Or mbDel = True Then Exit Sub
        mbAdd = True
        setEditEnabled(True)
        Try
            addtoCat()
        Catch ex As Exception
        End Try
        setEditEnabled(False)
        mbAdd = False
    End Sub
    Private Sub btnMinus_Click(sender As Object, e As EventArgs) Handles btnMinus.Click
        If mbAdd = True Or mbDel = True Then Exit Sub
        mbDel = True
        setEditEnabled(True)
        Try
            removefromCat()
        Catch ex As Exception
        End Try
        setEditEnabled(False)
        mbDel = False
    End Sub
    ''' <summary>
    ''' Mirrors addtoCat: collects the selected IDs, removes the topic from each cached Song,
    ''' deletes the links, rewrites each song's TopicList and refills both lists.
    ''' </summary>
    Private Sub removefromCat()
        Dim intSong As Integer
        If thisTopicID = 0 Then Exit Sub
        If lbCatSongs.SelectedItems.Count = 0 Then Exit Sub
        Dim dr As DataRowView
        Dim s As String = ""
        Me.Cursor = Cursors.WaitCursor
        ' Lets the wait cursor appear before the loop and database work start.
        Application.DoEvents()
        For Each dr In lbCatSongs.SelectedItems
            Try
                intSong = CInt(dr.Item(lbCatSongs.ValueMember))
                If s = "" Then
                    s = intSong.ToString
                Else
                    s = s & "," & intSong.ToString
                End If
                ' The ID is added to s before this lookup, so a song missing from the cache is
                ' still unlinked in the database.
                Dim curSong As Song = curSongs.Item(intSong.ToString)
                If Not curSong.TopicStr = "" Then
                    ' The name is removed as a whole entry with its separator. Example: "Hymns,
                    ' Easter" becomes "Hymns" after removing Easter.
                    curSong.TopicStr = removeTopicName(curSong.TopicStr, cbCat.Text)
                End If
                Dim thisTopic As New Topic
                thisTopic.TopicDesc = cbCat.Text
                thisTopic.TopicID = thisTopicID
                curSong.Topics.Remove(thisTopic)
            Catch ex As Exception
            End Try
        Next
        If s = "" Then
        Else
            Dim dbCmd As New VistaDBCommand
            Using conn As New VistaDBConnection(dbConnections.curConString)
                conn.Open()
                Try
                    dbCmd.Connection = conn
                    dbCmd.CommandType = CommandType.Text
                    With dbCmd
                        ' Only links for the current topic are deleted; the song's other
                        ' categories stay.
                        .CommandText = "delete from topiclink where songid in(" & s & ") and topicid = " & thisTopicID
                        ' The TopicList texts are rewritten only if at least one link row was
                        ' deleted.
                        If dbCmd.ExecuteNonQuery() <> 0 Then
                            ' Each song's stored list loses the name as a whole entry, matching how
                            ' addtoCat joins names with ", ". Example: "Hymns, Easter" becomes "Hymns".
                            For Each songID As String In s.Split(","c)
                                ' Cleared each pass because @TopicList is added further down, and
                                ' the next song must start with @SongID alone.
                                .Parameters.Clear()
                                .Parameters.AddWithValue("@SongID", CInt(songID))
                                ' Songs with an empty TopicList return no row, so ExecuteScalar
                                ' gives Nothing and no update runs.
                                .CommandText = "select TopicList from songs where TopicList <> '' and SongID = @SongID"
                                Dim topicList As Object = .ExecuteScalar()
                                If topicList IsNot Nothing Then
                                    .Parameters.AddWithValue("@TopicList", removeTopicName(CStr(topicList), cbCat.Text))
                                    .CommandText = "Update songs set TopicList = @TopicList, Maintdate = GETDATE() where SongID = @SongID"
                                    .ExecuteNonQuery()
                                End If
                            Next
                        End If
                    End With
                Catch ex As Exception
                    ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                End Try
                conn.Close()
            End Using
        End If
        Try
            fillCatSongs()
            fillSongs()
            lbCatSongs.SelectedItems.Clear()
        Catch ex As Exception
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Removes topicName from a list joined with ", " only where it is a whole entry, so a name
    ''' that is part of another name, or that holds a comma, is matched right. Example: removing
    ''' "Hymns" from "Hymns, Hymns Old" gives "Hymns Old".
    ''' </summary>
    Private Function removeTopicName(ByVal topicList As String, ByVal topicName As String) As String
        ' Wrapping with ", " at both ends lets the first and last entries match like the rest.
        ' Example: "Hymns, Easter" minus "Easter" gives ", Hymns, " after Replace, and Mid from 3
        ' for 9-4=5 characters gives "Hymns".
        Dim s As String = Replace(", " & topicList & ", ", ", " & topicName & ", ", ", ")
        ' Math.Max keeps the length at zero or above when Replace leaves fewer than four
        ' characters.
        Return Mid(s, 3, Math.Max(s.Length - 4, 0))
    End Function
    Private Sub tbSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbSearch.KeyPress
        ' Enter applies the same filter as fillSongs to the current view without querying the
        ' database again.
        If e.KeyChar = ControlChars.Cr Or e.KeyChar = ControlChars.Lf And tbSearch.Text <> "" Then
            Dim searchText As String = Replace(tbSearch.Text, "'", "''")
            Try
                dv.RowFilter = "Title like '%" & searchText & "%' or author like '%" & searchText & "%' or topiclist like '%" & searchText & "%' or  lyricstext like '%" & searchText & "%' or cclinumber like '%" & searchText & "%' or songnumber like '%" & searchText & "%'"
            Catch ex As Exception
                ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
            End Try
            ' Marks the key as handled so the text box does not process Enter itself.
            e.Handled = True
        End If
    End Sub
    Private Sub btnClearSel_Click(sender As Object, e As EventArgs) Handles btnClearSel.Click
        lbSongs.SelectedItems.Clear()
        ' Add is disabled directly because nothing is selected any more.
        btnAdd.Enabled = False
    End Sub
    Private Sub btnClearCat_Click(sender As Object, e As EventArgs) Handles btnClearCat.Click
        lbCatSongs.SelectedItems.Clear()
        btnMinus.Enabled = False
    End Sub
    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click
        For i As Integer = 0 To lbSongs.Items.Count - 1
            lbSongs.SetSelected(i, True)
        Next
        ' Add needs at least one selected song and at least one category.
        If lbSongs.SelectedItems.Count > 0 And cbCat.Items.Count > 0 Then
            btnAdd.Enabled = True
        Else
            btnAdd.Enabled = False
        End If
    End Sub
    Private Sub btnSelAllCat_Click(sender As Object, e As EventArgs) Handles btnSelAllCat.Click
        For i As Integer = 0 To lbCatSongs.Items.Count - 1
            lbCatSongs.SetSelected(i, True)
        Next
        If lbCatSongs.SelectedItems.Count > 0 Then
            btnMinus.Enabled = True
        Else
            btnMinus.Enabled = False
        End If
    End Sub
    Private Sub cbLibrary_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbLibrary.SelectedIndexChanged
        ' A library change refills only the left list; the right list depends on the topic alone.
        If cbLibrary.SelectedIndex >= 0 And mbfirst = False Then
            thisLibrary = cbLibrary.Text
            fillSongs()
        End If
    End Sub
    Private Sub lbSongs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbSongs.SelectedIndexChanged
        ' Skipped during add or remove, when the refills change the selection.
        If mbAdd = True Or mbDel = True Then Exit Sub
        If lbSongs.SelectedItems.Count > 0 And cbCat.Items.Count > 0 Then
            btnAdd.Enabled = True
        Else
            btnAdd.Enabled = False
        End If
    End Sub
    Private Sub lbCatSongs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbCatSongs.SelectedIndexChanged
        If mbAdd = True Or mbDel = True Then Exit Sub
        If lbCatSongs.SelectedItems.Count > 0 Then
            btnMinus.Enabled = True
        Else
            btnMinus.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Management is shown before this form closes; closing is cancelled if an edit is still
    ''' running.
    ''' </summary>
    Private Sub tsbManagement_Click(sender As Object, e As EventArgs) Handles tsbManagement.Click
        Management.Show()
        Me.Close()
    End Sub

    Private Sub tsbReturn_Click(sender As Object, e As EventArgs) Handles tsbReturn.Click
        Management.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps asking until a name is added or the input comes back empty; an existing name shows the
    ''' message and asks again.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Dim s As String = "New category"
        Try
            Do Until s = ""
                s = customInputBox.MyInputBox("Add category", "Add category", "", True)
                If s <> "" Then
                    Dim errString As String = ""
                    errString = VistaDBConn.CategoryExists(s)
                    If errString = "" Then
                        ' The name is cut to 50 characters after the existence check, then the new
                        ' row is inserted and Topics reread.
                        s = Mid(s, 1, 50)
                        TopicsTableAdapter.Insert(s)
                        TopicsTableAdapter.Fill(VeldaRaDataSet.Topics)
                        ' Moves the binding position to the new category by name; nothing moves if
                        ' it is not found.
                        Dim ind As Integer = TopicsBindingSource.Find("Topic", s)
                        If ind >= 0 Then
                            TopicsBindingSource.Position = ind
                        End If
                        gIndexViewed = False
                        s = ""
                    Else
                        ShowMessageBox(errString, "Cannot add", "OK", "")
                    End If
                End If
            Loop
        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
    End Sub

    ''' <summary>
    ''' Renames the current topic in Topics, then rewrites the name in the TopicList of every song
    ''' linked to it.
    ''' </summary>
    Private Sub btnRename_Click(sender As Object, e As EventArgs) Handles btnRename.Click
        If thisTopicID = 0 Or cbCat.Items.Count = 0 Then Exit Sub
        If cbCat.Text = "" Then Exit Sub
        Dim oldval As String
        oldval = cbCat.Text
        Dim s As String
        s = customInputBox.MyInputBox("Enter new name of Category", "Rename category", oldval, True)
        ' The name is cut to 50 characters and trimmed; an unchanged or empty result ends the
        ' rename.
        s = Trim(Mid(s, 1, 50))
        If s = oldval Then Exit Sub
        If s = "" Then Exit Sub
        ' Suppresses cbCat_SelectedIndexChanged while Topics is reread and the position reset; the
        ' topic keeps its ID, so thisTopicID stays valid.
        mbfirst = True
        Try
            Dim errString As String = ""
            errString = VistaDBConn.CategoryExists(s)
            If errString = "" Then
                Using conn As New VistaDBConnection(dbConnections.curConString)
                    Dim dbCmd As New VistaDBCommand
                    conn.Open()
                    dbCmd.Connection = conn
                    dbCmd.CommandType = CommandType.Text
                    dbCmd.CommandText = "Update Topics set topic = '" & Replace(s, "'", "''") & "' where topicid = " & thisTopicID
                    ' Song texts change only if the topic row was updated. Example: renaming
                    ' "Easter" to "Eastertide" turns "Hymns, Easter" into "Hymns, Eastertide".
                    If dbCmd.ExecuteNonQuery > 0 Then
                        dbCmd.CommandText = "Update songs set TopicList = replace(TopicList,'" & Replace(oldval, "'", "''") & "','" & Replace(s, "'", "''") & "') where songID in(Select SongID from Topiclink where TopicID = " & thisTopicID & ")"
                        Try
                            dbCmd.ExecuteNonQuery()
                            ' Discards the cached Song objects, whose TopicStr still holds the old
                            ' name.
                            curSongs = New Microsoft.VisualBasic.Collection
                        Catch ex As Exception
                            ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
                        End Try
                    End If
                    conn.Close()
                End Using
                ' Topics is reread so the combo shows the new name, then the position is set back
                ' to that name.
                Using conn As New VistaDBConnection(dbConnections.curConString)
                    VeldaRaDataSet.EnforceConstraints = False
                    TopicsTableAdapter.Fill(VeldaRaDataSet.Topics)
                    conn.Close()
                End Using
                Dim ind As Integer = TopicsBindingSource.Find("Topic", s)
                If ind >= 0 Then
                    TopicsBindingSource.Position = ind
                End If
            Else
                ShowMessageBox(errString, "Category exists", "OK", "")
            End If
        Catch ex As Exception
        End Try
        mbfirst = False
    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        If thisTopicID = 0 Or cbCat.Items.Count = 0 Then Exit Sub
        Try
            If TopicsBindingSource.Count > 0 Then 'Only if there are records can we delete them
                ' A category still in use is refused before the user is asked to confirm.
                If VistaDBConn.TopicUsed(CInt(TopicsBindingSource.Current("TopicID"))) Then
                    ShowMessageBox(LanguageStrings.getLangMessage("Cannot delete - this category is in use!"), LanguageStrings.getLangMessage("Cannot delete"), "OK", "")
                    Exit Sub
                End If
                If ShowMessageBox(LanguageStrings.getLangMessage("Are you sure you want to delete the category '") & TopicsBindingSource.Current("Topic") & "'?", LanguageStrings.getLangMessage("Confirm delete"), "Yes", "No") = Windows.Forms.DialogResult.OK Then
                    ' The row is removed from the binding source and the edit ended, and only
                    ' Update writes the delete to the database.
                    TopicsBindingSource.RemoveCurrent()
                    TopicsBindingSource.EndEdit()
                    TopicsTableAdapter.Update(VeldaRaDataSet.Topics)
                End If
            End If
            ' After a delete the combo moves to another category, so the topic ID and both lists
            ' are refreshed from the new selection.
            If cbCat.SelectedIndex >= 0 And mbfirst = False Then
                thisTopicID = cbCat.SelectedValue
                fillCatSongs()
                fillSongs()
            End If
        Catch ex As Exception
            ' On failure, pending changes to Topics are rolled back so a removed row comes back
            ' into the list.
            VeldaRaDataSet.Topics.RejectChanges()
            ShowMessageBox(ex.Message, LanguageStrings.getLangMessage("Error"), "OK", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns to the home form; closing is cancelled if an edit is still running.
    ''' </summary>
    Private Sub tsbStart_Click(sender As Object, e As EventArgs) Handles tsbStart.Click
        frmHome.Show()
        Me.Close()
    End Sub
End Class
