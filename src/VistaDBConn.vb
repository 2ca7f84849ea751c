' Handles the song database through VistaDB: finding, switching, backing up and packing the
' database file, reading songs, parts, libraries, topics and Bible references into objects or
' cached DataSets, and writing imported tag data and usage statistics back. Most routines open
' their own connection from dbConnections.curConString, run a text or stored-procedure command,
' close the connection, and report failure through an empty value, a message string or a message
' box. The module-level DataSet fields are a cache that the set... loaders fill and
' clearalldatasets empties. curDisplayedSongs and curStatsSongs carry song usage from one
' AddToStats call to the next. The Update... functions take a command and a song ID from the
' caller, so one import can reuse a single command for titles, authors, topics, images and links;
' each returns "" on success or error text with a prefix.
Imports VistaDB
Imports VistaDB.Provider
Imports VistaDB.DDA
Module VistaDBConn
    ''' <summary>
    ''' Songs shown since the last statistics pass. AddToStats removes the songs already counted and
    ''' records the rest, and afterwards only those newly recorded songs remain here. It must exist
    ''' before AddToStats runs.
    ''' </summary>
    Public curDisplayedSongs As Collection
    ''' <summary>
    ''' Songs whose usage is already recorded, keyed by usage type followed by song ID, so usage 1
    ''' of song 42 gives key "142". A usage-3 song is stored twice, under a usage-0 key and a
    ''' usage-1 key. It must exist before AddToStats runs, because its Count is read first.
    ''' </summary>
    Public curStatsSongs As Collection
    ''' <summary>
    ''' Full path of the file picked in setDatabase, or an empty string when the dialog is cancelled
    ''' or fails; chgDBase reads it right after calling setDatabase.
    ''' </summary>
    Public dbstring As String
    ''' <summary>
    ''' Folder holding the bundled database file that getDefaultDbase copies when the data folder
    ''' has none, so it must be set before that call.
    ''' </summary>
    Public strbasedir As String
    ''' <summary>
    ''' Cached result sets filled by the set... loaders, and dsBible by BibleDataSet;
    ''' clearalldatasets sets them all back to Nothing.
    ''' </summary>
    Public dsAuthors As DataSet
    Public dsTopics As DataSet
    Public dsTitles As DataSet
    Public dsFirstLines As DataSet
    Public dsTopicSongs As DataSet
    Public dsAuthorSongs As DataSet
    Public dsBible As DataSet

    ''' <summary>
    ''' Drops every cached DataSet so the next loader call reads fresh data. BibleDataSet rebuilds
    ''' only when dsBible is Nothing, so this is what makes it reload.
    ''' </summary>
    Public Sub clearalldatasets()
        dsAuthors = Nothing
        dsTopics = Nothing
        dsTitles = Nothing
        dsFirstLines = Nothing
        dsTopicSongs = Nothing
        dsAuthorSongs = Nothing
        dsBible = Nothing
    End Sub
    Public Sub clearImportTables()
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Dim vcomm As New VistaDBCommand
            ' The import staging tables are emptied by one batch of Delete statements, and the
            ' empty Catch absorbs any error, so the caller gets no sign of whether every table was
            ' cleared.
            vcomm.CommandText = "Delete from ImportSongImages; " & _
                "Delete from ImportSongTitles; " & _
            "Delete from ImportTopics; Delete from ImportAuthors; Delete from ImportSongChordAnnots;" & _
            "Delete from ImportBibleLink;Delete from ImportSongIDs;" & _
            "Delete from ImportChordLines;Delete from ImportSongs; "
            vcomm.CommandType = CommandType.Text
            vcomm.Connection = vConnection
            vConnection.Open()
            Try
                vcomm.ExecuteNonQuery()
            Catch
            End Try
            vConnection.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Lets the user pick the database file and writes the result only to dbstring, where "" means
    ''' no choice was made. The filter matches the one fixed file name, so other files in the folder
    ''' are not offered. Setting InitialDirectory has its own Try, so a failure reading curDataPath
    ''' still lets the dialog open.
    ''' </summary>
    Public Sub setDatabase()
        Dim crdlg As New OpenFileDialog
        Try
            With crdlg
                .Title = "Browse to database"
                Try
                    .InitialDirectory = dbConnections.curDataPath
                Catch ex As Exception
                End Try
                .Filter = "VeldaRa database|PM5jubaldb.vdb5"
                .RestoreDirectory = False
                If .ShowDialog = DialogResult.OK Then
                    dbstring = .FileName
                Else
                    dbstring = ""
                End If
            End With
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Makes sure a database exists in dataPath and makes it the user's current one. The bundled
    ''' file under strbasedir is copied only when dataPath has none, so an existing database there
    ''' is kept; the path is then saved through CurrentUser.
    ''' </summary>
    Public Sub getDefaultDbase()
        Dim strMainDBFname As String = dataPath & "\PM5jubaldb.vdb5"
        If Not My.Computer.FileSystem.FileExists(strMainDBFname) Then
            My.Computer.FileSystem.CopyFile(strbasedir & "\PM5jubaldb.vdb5", dataPath & "\PM5jubaldb.vdb5")
        End If
        CurrentUser.dBaseName = strMainDBFname
        CurrentUser.SaveDBaseName()
    End Sub
    ''' <summary>
    ''' Packs the current database after making a timestamped copy of it. The steps are: clear the
    ''' connection pools so no pooled handle holds the file, copy it into a new folder under
    ''' backups, pack it in place through the DDA engine, stamp SYSTEM_MAINTENANCE, and clear the
    ''' pools again. gbPacked tells the caller whether the pack finished.
    ''' </summary>
    Public Sub doPackdb()
        Dim backupfolder As String = dbConnections.curDataPath & "\backups"
        Dim dbpath As String = dbConnections.curDBase
        Dim strBackup As String
        ' Starts False, so an early exit or a swallowed pack failure leaves it False; only a
        ' successful pack followed by the date stamp sets it True.
        gbPacked = False
        Try
            Using vConnection As New VistaDBConnection(dbConnections.curConString)
                ' ClearAllPools closes pooled connections so they release the file before it is
                ' copied and packed. The connection made here is never opened.
                VistaDB.Provider.VistaDBConnection.ClearAllPools()
                vConnection.Close()
            End Using
            If Not My.Computer.FileSystem.DirectoryExists(backupfolder) Then
                My.Computer.FileSystem.CreateDirectory(backupfolder)
            End If
            ' The folder name joins today's date with the time, whose colons become underscores
            ' because Windows file names cannot contain colons. The database is then copied into
            ' that folder under its usual name.
            strBackup = backupfolder & "\PM5Backup" & Format(Date.Today, "dd_MM_yyyy") & " " & Replace(TimeString(), ":", "_")
            My.Computer.FileSystem.CopyFile(dbpath, strBackup & "\PM5jubaldb.vdb5")
            ' Pack errors are absorbed here without any message, so the outer Catch only reports
            ' failures in clearing pools, creating the folder or making the backup copy.
            Try
                Using dda As IVistaDBDDA = VistaDBEngine.Connections.OpenDDA()
                    dda.PackDatabase(dbpath, Nothing, False, AddressOf OnPackInfo)
                End Using
                ' setLastPackDate also sets LastBackup, because this path has just made a backup
                ' copy.
                Call setLastPackDate()
                gbPacked = True
            Catch
            End Try

        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try
        ' The pools are cleared again after packing, so no connection opened for the date stamp
        ' keeps the packed file in use.
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            VistaDB.Provider.VistaDBConnection.ClearAllPools()
            vConnection.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Progress callback passed to PackDatabase by doPackdb. The engine calls it while packing, and
    ''' it reads the operation and object name only for entries whose Progress is zero or more.
    ''' </summary>
    Private Sub OnPackInfo(ByVal operationDelegate As IVistaDBOperationCallbackStatus)
        If operationDelegate.Progress >= 0 Then
            Dim tmp As Integer = operationDelegate.Progress
            Dim line As String = "Performing " + operationDelegate.Operation.ToString() + " on " + operationDelegate.ObjectName.ToString() + ":"
        End If
    End Sub

    ''' <summary>
    ''' Copies the current database file into a new timestamped folder under a folder the user
    ''' picks, then stamps LastBackup. AllDialogs makes the copy show the system progress and error
    ''' dialogs. A user cancel arrives as an exception and reaches the same message box as other
    ''' copy errors. Nothing happens if the folder dialog is dismissed.
    ''' </summary>
    Public Sub doBackup()
        Dim fbrowse As New FolderBrowserDialog
        Dim backupfolder As String
        With fbrowse
            .Description = "Select folder for database backup"
            If .ShowDialog = DialogResult.OK Then
                Try
                    backupfolder = fbrowse.SelectedPath & "\PM5Backup" & Format(Date.Today, "dd_MM_yyyy") & " " & Replace(TimeString(), ":", "_")
                    My.Computer.FileSystem.CopyFile(dbConnections.curDBase, backupfolder & "\PM5jubaldb.vdb5", FileIO.UIOption.AllDialogs)
                    ' The backup date is recorded only after the copy returns without an
                    ' exception.
                    setLastBackupDate()

                Catch ex As Exception
                    gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                End Try
            End If
        End With
        fbrowse = Nothing

    End Sub
    ''' <summary>
    ''' Returns the date the database was last packed, or the current time as a fallback. Now is
    ''' returned when the connection cannot open, when LastPacked is null, when no row exists, or
    ''' when the query fails.
    ''' </summary>
    Public Function LastPackDate() As Date
        Dim dtNow As DateTime = Date.Now()
        Dim reader As VistaDBDataReader
        Dim blnHasRows As Boolean = False
        Using conn As New VistaDBConnection(dbConnections.curConString)
            Try
                conn.Open()
            Catch
                Return Now
            End Try
            Dim strcheckdate As String = "SELECT LastPacked FROM SYSTEM_MAINTENANCE"
            Try
                Using vcmd As New VistaDBCommand(strcheckdate, conn)
                    reader = vcmd.ExecuteReader()
                    If reader.HasRows Then
                        blnHasRows = True
                        If Not reader.IsDBNull(0) Then
                            dtNow = reader.GetDateTime(0)
                        End If
                    End If
                    reader.Close()
                End Using
                ' An empty SYSTEM_MAINTENANCE table gets one seed row stamped with GETDATE(), so
                ' the Update statements in setLastPackDate and setLastBackupDate then have a row
                ' to change.
                If Not blnHasRows Then
                    strcheckdate = "Insert into SYSTEM_MAINTENANCE(LastPacked) values(GETDATE())"
                    Using cmd As New VistaDBCommand(strcheckdate, conn)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
            Catch ex As Exception
            End Try
            conn.Close()
        End Using
        LastPackDate = dtNow
    End Function

    ''' <summary>
    ''' Stamps LastBackup with GETDATE() on every SYSTEM_MAINTENANCE row. With no row present
    ''' nothing changes, and all errors are absorbed.
    ''' </summary>
    Private Sub setLastBackupDate()
        Try
            Using conn As New VistaDBConnection(dbConnections.curConString)
                conn.Open()
                Dim strarch As String = "Update SYSTEM_MAINTENANCE set LastBackup = GETDATE()"
                Using cmd As New VistaDBCommand(strarch, conn)
                    Try
                        cmd.ExecuteNonQuery()
                    Catch
                    End Try
                End Using
                conn.Close()
            End Using
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Stamps both LastPacked and LastBackup, because doPackdb calls this only after its backup
    ''' copy and pack have succeeded. Errors are absorbed as in setLastBackupDate.
    ''' </summary>
    Private Sub setLastPackDate()
        Try
            Using conn As New VistaDBConnection(dbConnections.curConString)
                conn.Open()
                Dim strpack As String = "Update SYSTEM_MAINTENANCE set LastPacked = GETDATE(), LastBackup = GETDATE()"
                Using cmd As New VistaDBCommand(strpack, conn)
                    Try
                        cmd.ExecuteNonQuery()
                    Catch
                    End Try
                End Using
                conn.Close()
            End Using
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Counts the rows in Songs. The scalar is turned into text and then converted to Integer
    ''' implicitly. A query error shows a message and returns 0, but an error opening the connection
    ''' is not caught here and reaches the caller.
    ''' </summary>
    Public Function NoOfSongs() As Integer
        Dim intSongs As Integer = 0
        Using VistaDBConnection As New VistaDBConnection(dbConnections.curConString)
            Dim vCMD = New VistaDBCommand
            VistaDBConnection.Open()
            vCMD.Connection = VistaDBConnection
            vCMD.CommandType = CommandType.Text
            vCMD.CommandText = "SELECT Count(SongID) from Songs"
            Try
                intSongs = vCMD.ExecuteScalar.ToString
            Catch ex As Exception
                gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            End Try
            VistaDBConnection.Close()
        End Using
        NoOfSongs = intSongs
    End Function
    ''' <summary>
    ''' True when at least one AuthorLink row names this author. A query error shows a message and
    ''' gives False, because the count stays 0.
    ''' </summary>
    Public Function AuthorUsed(intID As Integer) As Boolean
        Dim intSongs As Integer = 0
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Dim vcmd As New VistaDBCommand
            vConnection.Open()
            vcmd.Connection = vConnection
            vcmd.CommandType = CommandType.Text
            vcmd.CommandText = "SELECT Count(SongID) from AuthorLink where AuthorID = " & intID
            Try
                intSongs = vcmd.ExecuteScalar.ToString
            Catch ex As Exception
                gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            End Try
            vConnection.Close()
        End Using
        If intSongs > 0 Then
            AuthorUsed = True
        Else
            AuthorUsed = False
        End If
    End Function
    ''' <summary>
    ''' True when at least one TopicLink row names this topic; a query error shows a message and
    ''' gives False, as in AuthorUsed.
    ''' </summary>
    Public Function TopicUsed(intID As Integer) As Boolean
        Dim intSongs As Integer = 0
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Dim vcmd As New VistaDBCommand
            vConnection.Open()
            vcmd.Connection = vConnection
            vcmd.CommandType = CommandType.Text
            vcmd.CommandText = "SELECT Count(SongID) from TopicLink where TopicID = " & intID
            Try
                intSongs = vcmd.ExecuteScalar.ToString
            Catch ex As Exception
                gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            End Try
            vConnection.Close()
        End Using
        If intSongs > 0 Then
            TopicUsed = True
        Else
            TopicUsed = False
        End If
    End Function

    ''' <summary>
    ''' Records usage statistics for displayed songs that have not been counted yet. It first drops
    ''' from curDisplayedSongs every song already in curStatsSongs, then sends each remaining song
    ''' to the AddToStats stored procedure inside one transaction and copies it into curStatsSongs.
    ''' As a result, a second call with the same songs adds nothing.
    ''' </summary>
    Public Sub AddToStats()
        Dim intuType As Integer
        Dim i As Integer
        Dim numDispSongs As Integer = curDisplayedSongs.Count
        Dim numStatsSongs As Integer
        Dim j As Integer
        If curStatsSongs.Count > 0 Then
            ' Walks backwards so that Remove(i) only shifts items already checked; walking
            ' forwards would skip the song after each one removed.
            For i = numDispSongs To 1 Step -1
                numStatsSongs = curStatsSongs.Count
                For j = 1 To numStatsSongs
                    ' A song counts as already recorded only when SongID matches and UsageType
                    ' matches, or the stored usage is 3 and the shown usage is 0 or 1.
                    If DirectCast(curDisplayedSongs.Item(i), Song).SongID = DirectCast(curStatsSongs(j), Song).SongID And _
                       (DirectCast(curDisplayedSongs.Item(i), Song).UsageType = DirectCast(curStatsSongs(j), Song).UsageType Or _
                        (DirectCast(curStatsSongs(j), Song).UsageType = 3 And _
                         (DirectCast(curDisplayedSongs.Item(i), Song).UsageType = 0 Or DirectCast(curDisplayedSongs.Item(i), Song).UsageType = 1))) Then
                        ' A stored usage-3 entry already covers both chord use and music use,
                        ' which is why a displayed usage 0 or 1 counts as recorded. Exit For stops
                        ' at the first match so the removed index is not read again.
                        curDisplayedSongs.Remove(i)
                        Exit For
                    End If
                Next
            Next
        End If
        ' Skips the database entirely when every displayed song was already counted.
        If curDisplayedSongs.Count <> 0 Then
            Using vConnection As New VistaDBConnection(dbConnections.curConString)
                vConnection.Open()
                Dim vcommand As VistaDBCommand = vConnection.CreateCommand()
                ' The whole batch runs in one transaction. Each song has its own Try that absorbs
                ' its errors, so a failing song is skipped and the others still commit. Rollback
                ' runs only when an error escapes that inner Try, for example during parameter
                ' setup or Commit.
                Dim ltrans As VistaDBTransaction = vConnection.BeginTransaction()
                Try
                    vcommand.CommandText = "AddToStats"
                    vcommand.CommandType = CommandType.StoredProcedure
                    vcommand.Transaction = ltrans
                    With vcommand
                        .Parameters.Add("@SongID", VistaDBType.Int)
                        .Parameters.Add("@Usage", VistaDBType.Int)
                        For i = 1 To curDisplayedSongs.Count
                            Try
                                With vcommand
                                    .Parameters("@SongID").Value = DirectCast(curDisplayedSongs.Item(i), Song).SongID
                                    intuType = DirectCast(curDisplayedSongs.Item(i), Song).UsageType
                                    Select Case intuType
                                        Case 0, 1, 2
                                            .Parameters("@Usage").Value = intuType
                                            vcommand.ExecuteNonQuery()
                                        ' Usage 3 is sent as two calls, usage 0 and then usage 1,
                                        ' which matches how addSongtoStats stores it under both
                                        ' keys. A usage outside 0 to 3 sends nothing to the
                                        ' database but is still added to curStatsSongs below.
                                        Case 3
                                            .Parameters("@Usage").Value = 0
                                            vcommand.ExecuteNonQuery()
                                            .Parameters("@Usage").Value = 1
                                            vcommand.ExecuteNonQuery()
                                    End Select
                                    addSongtoStats(curDisplayedSongs.Item(i))
                                End With
                            Catch
                            End Try
                        Next
                    End With
                    ltrans.Commit()
                Catch ex As Exception
                    ltrans.Rollback()
                    gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                End Try
                vConnection.Close()
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Copies the song's ID and usage into a new Song and adds it to curStatsSongs under the key
    ''' usage &amp; SongID. Adding a key that already exists raises an error that the Catch
    ''' swallows. For usage 3, a clash on the "0" key therefore also stops the "1" key from being
    ''' added.
    ''' </summary>
    Private Sub addSongtoStats(dispSong As Song)
        Try
            Dim thissong As New Song
            With thissong


                .SongID = dispSong.SongID
                .UsageType = dispSong.UsageType
                If .UsageType = 3 Then
                    curStatsSongs.Add(thissong, "0" & .SongID)
                    'usagetype 3 is both chords and music.  For the statistics we need to increment both music and chords counts
                    'So add 2 songs to curstats collection - 1 for music, 1 for chords
                    curStatsSongs.Add(thissong, "1" & .SongID)
                Else
                    ' Key example: usage 2 of song 15 gives "215".
                    curStatsSongs.Add(thissong, .UsageType & .SongID)
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Stores lyrics text for one song through the UpdateLyrics procedure and returns the number of
    ''' rows affected. An error while executing is swallowed and leaves the result at its default of
    ''' 0; an error opening the connection sets 0 explicitly.
    ''' </summary>
    Public Function UpdateLyrics(intSongID As Integer, strLyrics As String) As Integer
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Try
                vConnection.Open()
                Dim vcommand As VistaDBCommand = vConnection.CreateCommand()
                vcommand.CommandText = "UpdateLyrics"
                vcommand.CommandType = CommandType.StoredProcedure
                With vcommand
                    .Parameters.Add("@SongID", VistaDBType.Int)
                    .Parameters.Add("@LyricsFile", VistaDBType.Text)
                    Try
                        With vcommand
                            .Parameters("@SongID").Value = intSongID
                            .Parameters("@LyricsFile").Value = strLyrics
                            UpdateLyrics = vcommand.ExecuteNonQuery()
                        End With

                    Catch
                    End Try
                End With
            Catch ex As Exception
                UpdateLyrics = 0
            End Try
            vConnection.Close()
        End Using

    End Function
    ''' <summary>
    ''' Sends one usage-2 statistics call for each playlist entry whose LyricsFile is not empty, all
    ''' inside one transaction. Errors for single songs are skipped so the rest still commit, and
    ''' failures to open or commit are absorbed without a message. It neither reads nor updates
    ''' curStatsSongs, so passing the same list twice records it twice.
    ''' </summary>
    Public Sub AddToLyricsStats(plprint As Playlist.PLSongs)
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Try
                vConnection.Open()
                Dim vcommand As VistaDBCommand = vConnection.CreateCommand()
                Dim ltrans As VistaDBTransaction = vConnection.BeginTransaction()
                Try
                    Dim strLyrics As String
                    vcommand.CommandText = "AddToStats"
                    vcommand.CommandType = CommandType.StoredProcedure
                    vcommand.Transaction = ltrans
                    With vcommand
                        .Parameters.Add("@SongID", VistaDBType.Int)
                        .Parameters.Add("@Usage", VistaDBType.Int)
                        ' plprint is indexed from 0 to Count - 1, unlike the 1-based Collection
                        ' loops in AddToStats.
                        For i = 0 To plprint.Count - 1
                            strLyrics = plprint(i).Details.LyricsFile
                            If strLyrics <> "" Then
                                Try
                                    With vcommand
                                        .Parameters("@SongID").Value = plprint(i).Details.SongID
                                        .Parameters("@Usage").Value = 2
                                        vcommand.ExecuteNonQuery()
                                    End With
                                Catch
                                End Try
                            End If
                        Next
                    End With
                    ltrans.Commit()
                Catch ex As Exception
                    ltrans.Rollback()
                End Try
            Catch
            End Try
            vConnection.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Returns an empty string when no topic has exactly this name, a fixed message when one does,
    ''' and the exception text when the check fails, so any non-empty result means the name cannot
    ''' be used as it stands. Single quotes are doubled so that a name such as Children's songs
    ''' stays inside the SQL literal.
    ''' </summary>
    Public Function CategoryExists(strcat As String) As String
        Dim strresults As String = ""
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Dim vcmd As New VistaDBCommand
            Try
                vConnection.Open()
                vcmd.Connection = vConnection
                vcmd.CommandType = CommandType.Text
                vcmd.CommandText = "SELECT count(TopicID) from Topics where Topic = '" & Replace(strcat, "'", "''") & "'"
                If CType(vcmd.ExecuteScalar.ToString, Integer) > 0 Then
                    strresults = "Category already exists!"
                End If
            Catch ex As Exception
                strresults = ex.Message
            End Try
            vConnection.Close()
        End Using
        CategoryExists = strresults
    End Function
    ''' <summary>
    ''' Same check for library names in SongBook. No return type is declared, so the string comes
    ''' back typed as Object.
    ''' </summary>
    Public Function LibraryExists(strLibrary As String)
        Dim strresults As String = ""
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Dim vcmd As New VistaDBCommand
            Try
                vConnection.Open()
                vcmd.Connection = vConnection
                vcmd.CommandType = CommandType.Text
                vcmd.CommandText = "SELECT count(BookName) from SongBook where BookName = '" & Replace(strLibrary, "'", "''") & "'"
                If CType(vcmd.ExecuteScalar.ToString, Integer) > 0 Then
                    strresults = "Library already exists!"
                End If
            Catch ex As Exception
                strresults = ex.Message
            End Try
            vConnection.Close()
        End Using
        LibraryExists = strresults
    End Function
    ''' <summary>
    ''' Same check for part names in PartsTable, with the same three kinds of result.
    ''' </summary>
    Public Function PartExists(strPart As String) As String
        Dim strresults As String = ""
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Dim vcmd As New VistaDBCommand
            Try
                vConnection.Open()
                vcmd.Connection = vConnection
                vcmd.CommandType = CommandType.Text
                vcmd.CommandText = "SELECT count(PartID) from PartsTable where PartName = '" & Replace(strPart, "'", "''") & "'"
                If CType(vcmd.ExecuteScalar.ToString, Integer) > 0 Then
                    strresults = "Part already exists!"
                End If
            Catch ex As Exception
                strresults = ex.Message
            End Try
            vConnection.Close()
        End Using
        PartExists = strresults
    End Function
    ''' <summary>
    ''' Deletes a part only when no SongImages row uses it; otherwise it returns a message and
    ''' leaves the table alone. The same command is reused for the delete after the count query. An
    ''' ID that matches nothing also gives "", because a delete that affects no rows is not an
    ''' error.
    ''' </summary>
    Public Function DeletePart(intPartID As Integer) As String
        Dim strresults As String = ""
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Dim vcmd As New VistaDBCommand
            Try
                vConnection.Open()
                vcmd.Connection = vConnection
                vcmd.CommandType = CommandType.Text
                vcmd.CommandText = "SELECT count(PartID) from SongImages where PartID = " & intPartID
                If CType(vcmd.ExecuteScalar.ToString, Integer) > 0 Then
                    strresults = "Cannot delete - Part Name is in use!"
                Else
                    vcmd.CommandText = "Delete from PartsTable where PartID = " & intPartID
                    vcmd.ExecuteNonQuery()
                    strresults = ""
                End If
            Catch ex As Exception
                strresults = ex.Message
            End Try
            vConnection.Close()
        End Using
        DeletePart = strresults
    End Function
    ''' <summary>
    ''' Creates a library entry when no entry with this name exists. The row is inserted with 0 and
    ''' an empty string ahead of the name. That is enough for setLibraries, which lists the distinct
    ''' BookName values in SongBook. Errors are absorbed.
    ''' </summary>
    Public Sub createLib(strLibrary As String)
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Dim vcmd As New VistaDBCommand
            Try
                vConnection.Open()
                vcmd.Connection = vConnection
                vcmd.CommandType = CommandType.Text
                vcmd.CommandText = "SELECT count(BookName) from SongBook where BookName = '" & Replace(strLibrary, "'", "''") & "'"
                If CType(vcmd.ExecuteScalar.ToString, Integer) = 0 Then
                    vcmd.CommandText = "Insert into SongBook values(0,'','" & Replace(strLibrary, "'", "''") & "')"
                    vcmd.ExecuteNonQuery()
                End If
            Catch ex As Exception
            End Try
            vConnection.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Lets the user switch to another database file and points the module paths at it. The dialog
    ''' repeats while the chosen file's folder has no Pics subfolder. Cancelling, or choosing the
    ''' current file, ends the loop with nothing changed. Whenever the function returns, its result
    ''' is True.
    ''' </summary>
    Public Function chgDBase() As Boolean
        Dim blnvalid As Boolean = False
        Do While Not blnvalid
            blnvalid = True
            setDatabase()
            ' dbstring is "" after a cancel, and this test is what lets a cancel leave the loop.
            If dbstring <> dbConnections.curDBase And dbstring <> "" Then
                Dim strNewDir As String = My.Computer.FileSystem.GetFileInfo(dbstring).DirectoryName
                If My.Computer.FileSystem.DirectoryExists(strNewDir & "\Pics") Then
                    ' A new dbConClass is created before curDBase is set, and dataPath and the
                    ' folder variables are then derived from its curDataPath, so this order
                    ' matters. defpicFolder follows dataPath, while picFolder follows the folder
                    ' of the chosen file.
                    dbConnections = New dbConClass
                    CurrentUser.dBaseName = dbstring
                    CurrentUser.SaveDBaseName()
                    dbConnections.curDBase = CurrentUser.dBaseName
                    dataPath = dbConnections.curDataPath
                    audioFolder = dataPath & "\Audio"
                    defpicFolder = dataPath & "\Pics"
                    picFolder = strNewDir & "\Pics"
                    Try
                        ' Updates the DataDirectory value that ADO.NET substitutes into connection
                        ' strings containing |DataDirectory|; any failure is ignored.
                        System.AppDomain.CurrentDomain.SetData("DataDirectory", dbConnections.curDataPath)
                    Catch ex As Exception

                    End Try
                    blnvalid = True
                Else
                    gMsgResult = ShowMessageBox("There is no associated 'Pics' folder in this location:" & vbCrLf & strNewDir & vbCrLf & "This is required for storing sheet music." & vbCrLf & "Please browse to another location or copy the related pics folder to this directory", "No pics folder", "OK", "")
                    blnvalid = False
                End If
            End If
        Loop
        chgDBase = True
    End Function
    Public Sub releasedb()
        'Releases the lock on the current database
        Try
            Using vConnection As New VistaDBConnection(dbConnections.curConString)
                VistaDB.Provider.VistaDBConnection.ClearAllPools()
                vConnection.Close()
            End Using
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills the TopicList text column for songs that have topic links but an empty or null list.
    ''' For each such song it reads the topic names in alphabetical order and stores them joined by
    ''' ", ", so topics Peace and Advent give "Advent, Peace". A song with n links appears n times
    ''' in the outer query, so it may be rebuilt several times with the same text.
    ''' </summary>
    Public Sub ConcatStringtopics()
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Dim vcmd As New VistaDBCommand
            Dim vcmdWrite As New VistaDBCommand
            Dim Songid As Integer
            vConnection.Open()
            vcmd.Connection = vConnection
            vcmd.CommandType = CommandType.Text
            vcmd.CommandText = "select Songs.SongID from songs inner join topiclink on Songs.SongID = TopicLink.SongID where (TopicList is null or TopicList = '')"
            vcmdWrite.Connection = vConnection
            vcmdWrite.CommandType = CommandType.Text
            Dim strtopics As String
            Dim reader1 As VistaDBDataReader
            Dim reader2 As VistaDBDataReader
            Dim i As Integer = 1
            Try
                reader1 = vcmd.ExecuteReader()
                Do While reader1.Read()
                    Songid = reader1.GetInt32(0)
                    vcmdWrite.CommandText = "Select topic from topics inner join topiclink on topiclink.topicid = topics.topicid and topiclink.songid = " & Songid & " order by topic"
                    reader2 = vcmdWrite.ExecuteReader()
                    i = 1
                    strtopics = ""
                    Do While reader2.Read()
                        ' i marks the first topic so that no leading separator is written.
                        If i = 1 Then
                            strtopics = reader2.GetString(0)
                            i = 2
                        Else
                            strtopics = strtopics & ", " & reader2.GetString(0)
                        End If
                    Loop
                    reader2.Close()
                    If strtopics <> "" Then
                        ' Quotes inside topic names are doubled before going into the SQL literal.
                        ' A song whose links match no Topics row gets an empty list and is not
                        ' updated.
                        vcmdWrite.CommandText = "Update songs set TopicList = '" & Replace(strtopics, "'", "''") & "' where songid = " & Songid
                        vcmdWrite.ExecuteNonQuery()
                    End If
                Loop
                reader1.Close()
            Catch ex As Exception
                gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Builds the Author text column for songs that have author links but no Author value. Names
    ''' are ordered by surname and then forename, written as forename and surname, and joined with
    ''' ", "; the last separator then becomes " and ". For example, rows (Ann, Lee), (empty, Ray)
    ''' and (Bo, Wu) give "Ann Lee, Ray, Bo Wu" and then "Ann Lee, Ray and Bo Wu". A single author
    ''' has no comma and stays as it is.
    ''' </summary>
    Public Sub ConcatStringAuthors()
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Dim vcmd As New VistaDBCommand
            Dim vcmdWrite As New VistaDBCommand
            Dim Songid As Integer
            vConnection.Open()
            vcmd.Connection = vConnection
            vcmd.CommandType = CommandType.Text
            vcmd.CommandText = "select Songs.SongID from songs inner join AuthorLink on Songs.SongID = AuthorLink.SongID where (songs.Author is null or songs.Author = '')"
            vcmdWrite.Connection = vConnection
            vcmdWrite.CommandType = CommandType.Text
            Dim strauths As String
            Dim reader1 As VistaDBDataReader
            Dim reader2 As VistaDBDataReader
            Dim i As Integer = 1
            Dim strfname As String = ""
            Dim strsurname As String = ""
            Try
                reader1 = vcmd.ExecuteReader()
                Do While reader1.Read()
                    Songid = reader1.GetInt32(0)
                    vcmdWrite.CommandText = "Select Forename, Surname from Author inner join Authorlink on Authorlink.Authorid = Author.Authorid and Authorlink.songid = " & Songid & " order by surname, forename"
                    reader2 = vcmdWrite.ExecuteReader()
                    i = 1
                    strauths = ""
                    Do While reader2.Read()
                        strfname = reader2.GetString(0)
                        strsurname = reader2.GetString(1)
                        ' An empty forename gets no trailing space, so an author with only a
                        ' surname is written without a leading blank.
                        If strfname <> "" Then
                            strfname = strfname & " "
                        End If
                        If i = 1 Then
                            strauths = strfname & strsurname
                            i = 2
                        Else
                            strauths = strauths & ", " & strfname & strsurname
                        End If
                    Loop
                    reader2.Close()
                    If strauths <> "" Then
                        ' InStrRev finds the last ", ". Left keeps the text before it, and Mid
                        ' skips the two separator characters. With "Ann Lee, Bo Wu" the comma is
                        ' at position 8, which gives "Ann Lee" & " and " & "Bo Wu".
                        Dim intComma As Integer = InStrRev(strauths, ", ")
                        If intComma > 0 Then
                            strauths = Left(strauths, intComma - 1) & " and " & Mid(strauths, intComma + 2)
                        End If
                        vcmdWrite.CommandText = "Update songs set Author = '" & Replace(strauths, "'", "''") & "' where songid = " & Songid
                        vcmdWrite.ExecuteNonQuery()
                    End If
                Loop
                reader1.Close()
            Catch ex As Exception
                gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Reloads dsAuthors from allauthors into the table "allAuthors". The DataSet is replaced
    ''' before the query, so after a failure callers get an empty DataSet rather than the old data.
    ''' The connection string asks for non-exclusive read-only mode for this read.
    ''' </summary>
    Public Sub setAuthords()
        dsAuthors = New DataSet
        Try

            Using vConnection As New VistaDBConnection(dbConnections.curConString & ";open mode=nonexclusivereadonly")
                vConnection.Open()
                Dim vAdapter As New VistaDBDataAdapter("Select * from allauthors order by authorname", vConnection)
                vAdapter.Fill(dsAuthors, "allAuthors")
                vConnection.Close()
            End Using
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reloads dsTopics with topic IDs and names in name order into the table "Topics"; as in
    ''' setAuthords, an error leaves it empty.
    ''' </summary>
    Public Sub setTopicds()
        dsTopics = New DataSet
        Try
            Using vConnection As New VistaDBConnection(dbConnections.curConString)
                vConnection.Open()
                Dim vAdapter As New VistaDBDataAdapter("Select TopicID, Topic from Topics order by Topic", vConnection)
                vAdapter.Fill(dsTopics, "Topics")
                vConnection.Close()
            End Using
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reloads dsAuthorSongs with the ID and title of every song title linked to the given author.
    ''' A song with several titles gives one row per title.
    ''' </summary>
    Public Sub setAuthorSongsds(intAuthorID As Integer)
        dsAuthorSongs = New DataSet
        Try
            Using vConnection As New VistaDBConnection(dbConnections.curConString)
                vConnection.Open()
                Dim vAdapter As New VistaDBDataAdapter("Select SongTitles.SongID, Title from SongTitles inner join AuthorLink on SongTitles.SongID = AuthorLink.SongID where AuthorLink.AuthorID = " & intAuthorID & " order by Title", vConnection)
                vAdapter.Fill(dsAuthorSongs, "AuthorSongs")
                vConnection.Close()
            End Using
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Works like setAuthorSongsds but for a topic, filling dsTopicSongs under the table name
    ''' "SongTitles".
    ''' </summary>
    Public Sub TopicSongs(intTopicID As Integer)
        dsTopicSongs = New DataSet
        Try
            Using vConnection As New VistaDBConnection(dbConnections.curConString)
                vConnection.Open()
                Dim vAdapter As New VistaDBDataAdapter("Select SongTitles.SongID, Title from SongTitles inner join TopicLink on SongTitles.SongID = TopicLink.SongID where TopicLink.TopicID = " & intTopicID & " order by Title", vConnection)
                vAdapter.Fill(dsTopicSongs, "SongTitles")
                vConnection.Close()
            End Using
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Loads one Songs row into an existing Song object: key and capo state, display flags,
    ''' page-per-screen counts, text tags and optional columns. When the query does not return
    ''' exactly one row, only songGUID is changed, to "". An error partway through stops the
    ''' filling, so fields set before it keep their new values and later ones keep their old values.
    ''' </summary>
    Public Sub setThisSong(thisSong As Song, intSongID As Integer)
        Dim ds As New DataSet
        Try
            Using vConnection As New VistaDBConnection(dbConnections.curConString)
                vConnection.Open()
                Dim vAdapter As New VistaDBDataAdapter("Select * from Songs where SongID = " & intSongID, vConnection)
                vAdapter.Fill(ds, "SongTitles")
                vConnection.Close()
            End Using
            Dim dt As New DataTable
            dt = ds.Tables("SongTitles")
            If dt.Rows.Count = 1 Then
                Dim row As DataRow = dt.Rows(0)
                Try
                    With thisSong
                        ' The Language column is parsed into Eurokey and sLanguage, and it is also
                        ' the constructor argument for both SongKey objects.
                        .Eurokey = CType(row("Language").ToString, Integer)
                        .sLanguage = CType(row("Language").ToString, Integer)
                        .SongID = intSongID
                        .SongKey = New SongKey(CType(row("Language").ToString, Integer))
                        .SongKey.CurrentKey = .SongKey.validKey(Trim(row("SongKey").ToString))
                        .SongKey.Minor = CType(row("Minor"), Boolean)
                        .SongKey.OriginalEnharmonic = .SongKey.validKey(Trim(row("SongKey").ToString))
                        .SongKey.OriginalKey = .SongKey.validKey(.SongKey.CurrentKey)
                        .SongKey.originalkeyFlat = CType(row("keyFlat"), Boolean)
                        ' When the stored keyFlat flag disagrees with what getflat gives for the
                        ' key, the computed value wins. The stored flag is kept for C or Do, and
                        ' for minor songs in A, C, F or G or their La, Do, Fa, Sol names.
                        If .SongKey.getflat(.SongKey.CurrentKey) <> .SongKey.originalkeyFlat Then
                            If Not (.SongKey.CurrentKey = "C" Or .SongKey.CurrentKey = "Do") Then
                                If .SongKey.Minor Then
                                    Select Case .SongKey.CurrentKey
                                        Case "A", "C", "F", "G", "La", "Do", "Fa", "Sol"
                                        Case Else
                                            .SongKey.originalkeyFlat = .SongKey.getflat(.SongKey.CurrentKey)
                                    End Select
                                Else
                                    .SongKey.originalkeyFlat = .SongKey.getflat(.SongKey.CurrentKey)
                                End If
                            End If
                        End If
                        ' keyFlat starts equal to the settled original flag, and TransValue 0
                        ' means no transposition.
                        .SongKey.keyFlat = .SongKey.originalkeyFlat
                        .SongKey.chgFlat(.SongKey.CurrentKey)
                        .SongKey.TransValue = 0
                        ' CapoKey shares the song's current key and minor flag, and its
                        ' TransposeKey comes from the CapoKey column.
                        .CapoKey = New SongKey(CType(row("Language").ToString, Integer))
                        .CapoKey.Minor = CType(row("Minor"), Boolean)
                        .CapoKey.CurrentKey = .SongKey.CurrentKey
                        .CapoKey.TransposeKey = .SongKey.validKey(Trim(row("CapoKey").ToString))
                        .CapoKey.setflat(.CapoKey.TransposeKey)
                        .CapoKey.chgFlat(.CapoKey.TransposeKey)
                        ' Nullable columns fall back to defaults: no capo chords, no image, and
                        ' display mode 0.
                        If IsDBNull(row("DisplayCapo")) Then
                            .DisplayCapoChords = False
                        Else

                            .DisplayCapoChords = CType(row("DisplayCapo"), Boolean)
                        End If
                        If IsDBNull(row("UseImage")) Then
                            .UseImage = False
                        Else
                            .UseImage = CType(row("UseImage"), Boolean)
                        End If
                        If IsDBNull(row("DefaultDisplay")) Then
                            .defaultDisplay = 0
                        Else
                            .defaultDisplay = CType(row("DefaultDisplay"), Integer)
                        End If
                        .curDisplay = .defaultDisplay
                        Dim pctrl As New RichTextBoxPrintCtrl
                        pctrl.Visible = False
                        pctrl.WordWrap = False
                        pctrl.Width = 5000
                        pctrl.Height = 2000

                        .SongFile = Trim(row("SongFile").ToString)
                        .DisplayText = .SongFile
                        .getPages()
                        .fSize = CType(row("FSize"), Single)
                        .DisplayFsize = .fSize

                        .getColour(.SongFile)
                        If IsDBNull(row("Author")) Then
                            .Author = ""
                        Else
                            .Author = row("Author").ToString
                        End If
                        If IsDBNull(row("CopyrightInfo")) Then
                            .CopyInfo = ""
                        Else
                            .CopyInfo = row("CopyrightInfo").ToString
                        End If
                        Try
                            .TopicStr = row("TopicList").ToString
                        Catch
                            .TopicStr = ""
                        End Try
                        Try
                            .BibleRefstr = myBibleRefs(.mySongBiblerefs)
                        Catch
                            .BibleRefstr = ""
                        End Try
                        .defTitle = Trim(row("DefaultTitle").ToString)
                        .Melody = Trim(row("Melody").ToString)
                        .AudioPath = Trim(row("AudioPath").ToString)
                        .Notes = Trim(row("Notes").ToString)
                        .ImgToPage = CType(row("ImgToPage"), Integer)
                        .ppsMusic = CType(row("ppsMusic"), Integer)
                        .ppsChords = CType(row("ppsChords"), Integer)
                        .ppsBoth = CType(row("ppsBoth"), Integer)
                        ' A non-zero pps... column is used as stored. A zero one is unpacked from
                        ' ImgToPage read as six digits. For example, 30204 becomes "030204", which
                        ' gives ppsBoth 30204 \ 10000 = 3, ppsChords 2 from digits 3 and 4, and
                        ' ppsMusic 4 from digits 5 and 6. Values of 10000 or less give ppsBoth 1,
                        ' and values of 100 or less give ppsChords 1.
                        Dim strImgToPage As String = Format(.ImgToPage, "000000")
                        If .ppsBoth = 0 Then
                            If .ImgToPage > 10000 Then
                                .ppsBoth = .ImgToPage \ 10000
                            Else
                                .ppsBoth = 1
                            End If
                        End If

                        If .ppsMusic = 0 Then .ppsMusic = CType(Mid(strImgToPage, 5, 2), Integer)
                        If .ppsChords = 0 Then
                            If .ImgToPage > 100 Then
                                .ppsChords = CType(Mid(strImgToPage, 3, 2), Integer)
                            Else
                                .ppsChords = 1
                            End If
                        End If
                        ' getPages runs a second time now that the page-per-screen counts are
                        ' settled.
                        .getPages()
                        If IsDBNull(row("Tempo")) Then
                            .Tempo = 120
                        Else
                            .Tempo = CType(row("Tempo"), Integer)
                        End If
                        If IsDBNull(row("Measure")) Then
                            .Measure = 4
                        Else
                            .Measure = CType(row("Measure"), Integer)
                        End If
                        If IsDBNull(row("FirstLine")) Then
                            .FirstLine = ""
                        Else
                            .FirstLine = row("FirstLine").ToString
                        End If
                        If IsDBNull(row("LyricsFile")) Then
                            .LyricsFile = ""
                        Else
                            .LyricsFile = row("LyricsFile").ToString
                            .Lyrics = .LyricsFile
                        End If
                        .SongType = CType(row("SongType"), Integer)
                        Try
                            .SBsong = CType(row("SBSong"), Boolean)
                        Catch ex As Exception
                            .SBsong = False
                        End Try
                        If IsDBNull(row("songGUID").ToString) Then
                            .songGUID = ""
                        Else
                            .songGUID = row("songGUID").ToString
                        End If
                        If IsDBNull(row("publisherID")) Then
                            .PublisherID = 0
                        Else
                            .PublisherID = CType(row("publisherID"), Integer)
                        End If
                        If IsDBNull(row("PMboxID")) Then
                            .PMBoxID = 0
                        Else
                            .PMBoxID = CType(row("PMboxID"), Integer)
                        End If
                        ' Without a stored musicKey, the English key falls back to the song's
                        ' current key; MusicKey is then derived from it through translatedKey
                        ' using sLanguage.
                        If IsDBNull(row("musicKey")) Then
                            .EnglishMusicKey = .SongKey.CurrentKey
                        Else
                            .EnglishMusicKey = row("musicKey").ToString
                        End If
                        .MusicKey = translatedKey(.EnglishMusicKey, .sLanguage, 0)
                        If IsDBNull(row("CCLINumber").ToString) Then
                            .CCLINumber = ""
                        Else
                            .CCLINumber = row("CCLINumber").ToString
                        End If
                        ' columnexists guards columns that a Songs table may lack, so such a
                        ' database still loads, with empty or False values for them.
                        If columnexists("songnumber", row) Then
                            If IsDBNull(row("songnumber").ToString) Then
                                .ArchiveNumber = ""
                            Else
                                .ArchiveNumber = row("songnumber").ToString
                            End If
                        Else
                            .ArchiveNumber = ""
                        End If
                        If columnexists("disableprint", row) Then
                            If row.IsNull("disableprint") Then
                                .DisablePrint = False
                            Else
                                .DisablePrint = CType(row("disableprint"), Boolean)
                            End If
                        Else
                            .DisablePrint = False
                        End If
                        If columnexists("disableupload", row) Then
                            If row.IsNull("disableupload") Then
                                .DisableUpload = False
                            Else
                                .DisableUpload = CType(row("disableupload"), Boolean)
                            End If
                        Else
                            .DisableUpload = False
                        End If
                    End With
                Catch ex As Exception

                End Try
            Else
                thisSong.songGUID = ""
            End If

        Catch ex As Exception


        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds colLibraries with each distinct trimmed library name, keyed by the name itself so
    ''' lookups by name work. Any error, including a duplicate key, stops the loading and keeps the
    ''' names read so far.
    ''' </summary>
    Public Sub setLibraries()
        Dim reader As VistaDBDataReader
        Dim vcommand As New VistaDBCommand
        Dim strLibrary As String
        colLibraries = New Collection
        Using vConnect As New VistaDBConnection(dbConnections.curConString)
            vConnect.Open()
            Try
                vcommand.Connection = vConnect
                vcommand.CommandType = CommandType.Text
                vcommand.CommandText = "Select distinct RTRIM(BookName) as BookName from SongBook order by Bookname"
                reader = vcommand.ExecuteReader()
                Do While reader.Read()
                    strLibrary = reader.GetString(0)
                    colLibraries.Add(strLibrary, strLibrary)
                Loop
            Catch ex As Exception
            End Try
            vConnect.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Sets Maintdate to now for a comma-separated list of song IDs. Each piece is trimmed and kept
    ''' only if it parses as an integer, so "12, x, 7" becomes "12,7" and only parsed integers reach
    ''' the IN list. A list with no valid numbers produces an empty IN clause, whose error the Catch
    ''' absorbs.
    ''' </summary>
    Public Sub updateSongDate(strID As String)
        Dim vcommand As New VistaDBCommand
        Using vConnect As New VistaDBConnection(dbConnections.curConString)
            vConnect.Open()
            Try
                Dim strIDs As New List(Of String)
                For Each strPart As String In Split(strID, ",")
                    Dim intPart As Integer
                    If Integer.TryParse(Trim(strPart), intPart) Then strIDs.Add(intPart.ToString)
                Next
                vcommand.Connection = vConnect
                vcommand.CommandType = CommandType.Text
                vcommand.CommandText = "Update Songs set Maintdate = GETDATE() where songID in(" & String.Join(",", strIDs) & ")"
                vcommand.ExecuteNonQuery()
            Catch ex As Exception
            End Try
            vConnect.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Rebuilds colCountries from the countrycodes table in the database file in the application's
    ''' own folder, not the user's current database. Each entry holds the country name and is keyed
    ''' by its code.
    ''' </summary>
    Public Sub setCountries()
        Dim reader As VistaDBDataReader
        Dim vcommand As New VistaDBCommand
        Dim strCountry As String
        Dim strCode As String
        colCountries = New Collection
        Using vConnect As New VistaDBConnection("Data Source=" & System.AppDomain.CurrentDomain.BaseDirectory & "PM5jubaldb.vdb5")
            vConnect.Open()
            Try
                vcommand.Connection = vConnect
                vcommand.CommandType = CommandType.Text
                vcommand.CommandText = "Select distinct countryname, countrycode from countrycodes order by countryname"
                reader = vcommand.ExecuteReader()
                Do While reader.Read()
                    strCountry = reader.GetString(0)
                    strCode = reader.GetString(1)
                    colCountries.Add(strCountry, strCode)
                Loop
            Catch ex As Exception
            End Try
            vConnect.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Adds the twelve tag parameters, without values, to a command the caller prepares; the caller
    ''' then sets the values and executes it. Returns True when every parameter was added, or shows
    ''' the error and returns False.
    ''' </summary>
    Public Function addTagsparams(commd As VistaDBCommand) As Boolean
        Dim blnresults As Boolean = True
        Try
            With commd
                .Parameters.Add("@Melody", VistaDBType.[Character])
                .Parameters.Add("@AudioPath", VistaDBType.Text)
                .Parameters.Add("@Notes", VistaDBType.Text)
                .Parameters.Add("@DefaultTitle", VistaDBType.Text)
                .Parameters.Add("@Tempo", VistaDBType.Int)
                .Parameters.Add("@Measure", VistaDBType.Int)
                .Parameters.Add("@FirstLine", VistaDBType.Text)
                .Parameters.Add("@Author", VistaDBType.Text)
                .Parameters.Add("@CopyrightInfo", VistaDBType.Text)
                .Parameters.Add("@TopicList", VistaDBType.Text)
                .Parameters.Add("@Bibleref", VistaDBType.[Real])
                .Parameters.Add("@CCLINumber", VistaDBType.Text)
            End With
            addTagsparams = True
        Catch ex As Exception
            addTagsparams = False
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try
    End Function
    ''' <summary>
    ''' Returns the cached list of Bible books with chapter counts, building it on first use. The
    ''' book-name column follows the user's language: French, German, or English for anything else.
    ''' The adapter opens the closed connection itself. If the fill fails, the empty DataSet stays
    ''' cached and later calls return it until clearalldatasets runs.
    ''' </summary>
    Public Function BibleDataSet() As DataSet
        If dsBible Is Nothing Then
            Using vConnection As New VistaDBConnection(dbConnections.curConString)

                Try
                    dsBible = New DataSet
                    Dim strsql As String = ""
                    Select Case CurrentUser.UserLanguage
                        Case "English"
                            strsql = "Select BookID, BookDesc, numChapters from Bible order by BookID"
                        Case "French"
                            strsql = "Select BookID, BookDescFR as BookDesc, numChapters from Bible order by BookID"
                        Case "German"
                            strsql = "Select BookID, BookDescGer as BookDesc, numChapters from Bible order by BookID"
                        Case Else
                            strsql = "Select BookID, BookDesc, numChapters from Bible order by BookID"
                    End Select
                    Dim vAdapter As New VistaDBDataAdapter(strsql, vConnection)
                    vAdapter.Fill(dsBible)
                    vConnection.Close()
                Catch ex As Exception
                End Try
            End Using
        End If

        BibleDataSet = dsBible

    End Function
    ''' <summary>
    ''' Builds, on every call, the distinct Bible references linked to songs, one row per book,
    ''' chapter and verses. Each row has a display text made of the book name, the chapter cast to
    ''' char(3), a colon and the verses. The English and default queries also return a Songs count
    ''' per reference, which the French and German queries lack. On error an empty DataSet is
    ''' returned.
    ''' </summary>
    Public Function BibleRefsDataSet() As DataSet
        Dim ds As New DataSet
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Try
                Dim strsql As String = ""
                Select Case CurrentUser.UserLanguage
                    Case "English"
                        strsql = "select distinct BibleLink.BookID, BookDesc + ' ' + CAST(Chapter as char(3)) + ':' + Verses as reference, BookDesc as Book, Chapter, Verses, count(songID) as Songs from Bible inner join BibleLink on BibleLink.BookID = Bible.BookID group by Biblelink.BookID, BookDesc + ' ' + CAST(Chapter as char(3)) + ':' + Verses, BookDesc, Chapter, Verses order by biblelink.bookid, chapter, verses"
                    Case "French"
                        strsql = "select distinct BibleLink.BookID, BookDescFr + ' ' + CAST(Chapter as char(3)) + ':' + Verses as reference, BookDescFr as Book, Chapter, Verses from Bible inner join BibleLink on BibleLink.BookID = Bible.BookID group by Biblelink.BookID, BookDescFr + ' ' + CAST(Chapter as char(3)) + ':' + Verses, BookDescFr, Chapter, Verses order by biblelink.bookid, chapter, verses"
                    Case "German"
                        strsql = "select distinct BibleLink.BookID, BookDescGer + ' ' + CAST(Chapter as char(3)) + ':' + Verses as reference, BookDescGer as Book, Chapter, Verses from Bible inner join BibleLink on BibleLink.BookID = Bible.BookID group by Biblelink.BookID, BookDescGer + ' ' + CAST(Chapter as char(3)) + ':' + Verses, BookDescGer, Chapter, Verses order by biblelink.bookid, chapter, verses"

                    Case Else
                        strsql = "select distinct BibleLink.BookID, BookDesc + ' ' + CAST(Chapter as char(3)) + ':' + Verses as reference, BookDesc as Book, Chapter, Verses, count(songid) as Songs from Bible inner join BibleLink on BibleLink.BookID = Bible.BookID group by Biblelink.BookID, BookDesc + ' ' + CAST(Chapter as char(3)) + ':' + Verses, BookDesc, Chapter, Verses order by biblelink.bookid, chapter, verses"
                End Select
                Dim vAdapter As New VistaDBDataAdapter(strsql, vConnection)
                vAdapter.Fill(ds)
                vConnection.Close()
            Catch ex As Exception
            End Try
        End Using
        BibleRefsDataSet = ds
    End Function
    ''' <summary>
    ''' Sets DefaultDisplay on every song to the user's DisplayMode, and UseImage to 1 only for mode
    ''' 1. When any row changed, the new default is also copied onto the songs already loaded in
    ''' curSongs. Returns "" on success or the exception text.
    ''' </summary>
    Public Function chgDisplaymodeAll(intMode As Integer) As String
        Try
            Using vConnection As New VistaDBConnection(dbConnections.curConString)
                vConnection.Open()
                Dim vcom As New VistaDBCommand With {.Connection = vConnection, .CommandType = CommandType.Text}
                Dim useImage As Integer
                If CurrentUser.DisplayMode = 1 Then
                    useImage = 1
                Else
                    useImage = 0
                End If
                vcom.CommandText = "Update songs set UseImage = " & useImage & ", DefaultDisplay = " & CurrentUser.DisplayMode
                If vcom.ExecuteNonQuery > 0 Then
                    If curSongs IsNot Nothing Then
                        For Each curSong As Song In curSongs
                            curSong.defaultDisplay = CurrentUser.DisplayMode
                        Next
                    End If
                End If
                chgDisplaymodeAll = ""
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function


    ''' <summary>
    ''' Fills ppsBoth, ppsChords and ppsMusic for songs where all three are 0. It splits ImgToPage
    ''' into digit groups and writes the parts back with one update per song.
    ''' </summary>
    Public Sub updateppsfields()

        Dim imgToPage As Integer = 0
        Dim ppsChords As Integer = 0
        Dim ppsMusic As Integer = 0
        Dim ppsBoth As Integer = 0
        Dim intSongID As Integer
        Using vConnection As New VistaDBConnection(dbConnections.curConString)
            Try

                Dim vcmd As New VistaDBCommand
                Dim vcmdup As New VistaDBCommand
                vConnection.Open()
                vcmd.Connection = vConnection
                vcmd.CommandType = CommandType.Text
                vcmd.CommandText = "SELECT songID, ImgToPage from songs where ppsboth = 0 and ppschords = 0 and ppsmusic = 0"

                vcmdup.Connection = vConnection
                vcmdup.CommandType = CommandType.Text
                Dim reader As VistaDBDataReader
                Try
                    reader = vcmd.ExecuteReader()
                    Do While reader.Read()
                        intSongID = reader.GetInt32(0)
                        imgToPage = reader.GetInt32(1)
                        ' Example: 30204 gives ppsBoth 3 and leaves 204. 120305 uses the six-digit
                        ' form, so ppsBoth = 12 - 10 = 2, and 120305 - 100000 - 20000 leaves 305.
                        If imgToPage >= 10000 Then
                            If imgToPage >= 100000 Then
                                ppsBoth = (imgToPage \ 10000) - 10
                                imgToPage = imgToPage - 100000 - (10000 * ppsBoth)
                            Else
                                ppsBoth = imgToPage \ 10000
                                imgToPage = imgToPage - (10000 * ppsBoth)
                            End If
                        Else
                            ' Below 10000 there is no digit for both, so ppsBoth is stored
                            ' as 0.
                            ppsBoth = 0
                        End If
                        ' The hundreds of the remainder become the chords count, so 204 gives 2
                        ' and leaves 4, and what remains is the music count. Below 100, the chords
                        ' count is 1 and the whole remainder is music.
                        If imgToPage >= 100 Then
                            ppsChords = imgToPage \ 100
                            imgToPage = imgToPage - (100 * ppsChords)
                        Else
                            ppsChords = 1
                        End If
                        ppsMusic = imgToPage
                        vcmdup.CommandText = "Update songs set ppsChords = " & ppsChords & ", ppsMusic = " & ppsMusic & ", ppsBoth = " & ppsBoth & " where songid = " & intSongID
                        vcmdup.ExecuteNonQuery()
                    Loop
                    reader.Close()
                Catch ex As Exception
                End Try
            Catch
            End Try
            vConnection.Close()
        End Using

    End Sub
    ''' <summary>
    ''' Rewrites all image rows for a song from its in-memory parts. It deletes the song's
    ''' SongImages rows, then inserts every page of every part through AddSongimage, all on the
    ''' caller's command, so whatever connection or transaction that command carries covers both
    ''' steps. With no parts, the song ends up with no image rows.
    ''' </summary>
    Public Function UpdateImages(cmd As VistaDBCommand, intID As Integer, pcol As Collection, thisSong As Song, strnewkey As String, strprevkey As String) As String
        Try
            With cmd
                ' Clears parameters left over from the caller's earlier use of the command before
                ' running the plain delete.
                .Parameters.Clear()
                .CommandText = "Delete from songimages where songID = " & intID
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
                If pcol.Count = 0 Then
                    UpdateImages = ""
                    Exit Function
                End If
                .CommandText = "AddSongimage"
                .CommandType = CommandType.StoredProcedure
                .Parameters.Add("@SongID", VistaDBType.Int)
                .Parameters("@SongID").Value = intID
                .Parameters.Add("@ImgPath", VistaDBType.Text)
                .Parameters.Add("@Posn", VistaDBType.BigInt)
                .Parameters.Add("@imgAnnot", VistaDBType.Text)
                .Parameters.Add("@JumpMark", VistaDBType.Text)
                .Parameters.Add("@JumpMarkType", VistaDBType.Int)
                .Parameters.Add("@musicKey", VistaDBType.Text)
                .Parameters.Add("@PartID", VistaDBType.Int)
                ' Positions run on across all parts, while page numbers restart in each part.
                ' Parts with 2 and 3 pages get Posn 1, 2 and then 3, 4, 5, with PageNoPart 1, 2
                ' and then 1, 2, 3. The MusicPage objects are renumbered in place to match.
                thisSong.Images.pageStart = 1
                Dim p As Integer
                Dim tpage As Integer = 1
                For i = 1 To pcol.Count
                    Dim pPart As PMPart = pcol.Item(i)
                    Dim pImages As New Collection
                    Dim ppage As MusicPage
                    With pPart
                        For p = 0 To .Count - 1
                            ppage = .Item(p)
                            cmd.Parameters("@ImgPath").Value = ppage.thisImagePath
                            cmd.Parameters("@imgAnnot").Value = ppage.pageAnnotPath
                            ppage.PageNoImg = tpage
                            ppage.PageNoAnnot = tpage
                            ppage.PageNoPart = p + 1
                            cmd.Parameters("@Posn").Value = tpage
                            tpage = tpage + 1
                            If ppage.pageJumpMark Is Nothing Then ppage.pageJumpMark = ""
                            cmd.Parameters("@JumpMark").Value = ppage.pageJumpMark
                            cmd.Parameters("@JumpMarkType").Value = ppage.JumpMarkType
                            cmd.Parameters("@musicKey").Value = pPart.ImageKey
                            cmd.Parameters("@PartID").Value = pPart.PartID
                            ' A page whose insert affects no row stops the whole update with a
                            ' message, and the rows already inserted stay.
                            If cmd.ExecuteNonQuery = 0 Then UpdateImages = "Could not update music pages" : Exit Function
                        Next
                    End With

                Next

            End With
        Catch ex As Exception
            Return ex.Message
        End Try
        UpdateImages = ""
    End Function
    ''' <summary>
    ''' Makes a packed copy of another database file. It copies the file under a fixed name in the
    ''' same folder, overwriting any earlier copy, packs that copy, then renames it with a timestamp
    ''' and a .vdb5 extension. Returns the new full path, or "" when packing or renaming fails. A
    ''' failure in the first copy happens outside the Try and reaches the caller.
    ''' </summary>
    Public Function PackDB4db(strcon As String) As String
        Dim strcopyPath As String = My.Computer.FileSystem.GetFileInfo(strcon).Directory.ToString
        Dim strcopyName As String = strcopyPath & "\PM4copyjubaldb.vdb4"
        Dim strNewName As String = "PM4copy" & Format(Date.Today, "dd_MM_yyyy") & " " & Replace(TimeString(), ":", "_") & ".vdb5"
        My.Computer.FileSystem.CopyFile(strcon, strcopyName, True)
        Try
            Try
                Using dda As IVistaDBDDA = VistaDBEngine.Connections.OpenDDA()
                    dda.PackDatabase(strcopyName, Nothing, False, Nothing)
                End Using
                My.Computer.FileSystem.RenameFile(strcopyName, strNewName)
                PackDB4db = strcopyPath & "\" & strNewName
                Exit Function
            Catch
            End Try
        Catch ex As Exception
            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
        End Try
        PackDB4db = ""
    End Function
    Public Function columnexists(strcol As String, dr As DataRow) As Boolean
        If dr.Table.Columns.Contains(strcol) Then
            columnexists = True
        Else
            columnexists = False
        End If
    End Function
    Public Function UpdateTopics(cmd As VistaDBCommand, intID As Integer, ds As DataSet) As String
        Dim Newtopicid As Integer
        Dim Row As DataRow
        UpdateTopics = ""
        If ds.Tables.Contains("Topics") Then
            Try
                With cmd
                    For Each Row In ds.Tables("Topics").Rows
                        .Parameters.Clear()
                        .CommandText = "AddTopic"
                        .CommandType = CommandType.StoredProcedure
                        .Parameters.Add("@Topic", VistaDBType.Text)
                        .Parameters.Add("@Identity", VistaDBType.Int)
                        .Parameters("@Identity").Direction = ParameterDirection.Output
                        .Parameters("@Topic").Value = Row("Topic")
                        cmd.ExecuteNonQuery()
                        Newtopicid = CType(cmd.Parameters("@Identity").Value, Integer)
                        If Newtopicid > 0 Then
                            .Parameters.Clear()
                            .CommandText = "AddSongTopic"
                            .CommandType = CommandType.StoredProcedure
                            .Parameters.Add("@SongID", VistaDBType.Int)
                            .Parameters("@SongID").Value = intID
                            .Parameters.Add("@TopicID", VistaDBType.Int)
                            .Parameters("@TopicID").Value = Newtopicid
                            cmd.ExecuteNonQuery()
                        End If
                    Next
                End With
                UpdateTopics = ""
            Catch ex As Exception
                UpdateTopics = "Topics - " & ex.Message
            End Try
        End If
    End Function
    Public Function UpdateAuthors(cmd As VistaDBCommand, intID As Integer, ds As DataSet) As String
        Dim newauthorid As Integer
        UpdateAuthors = ""
        If ds.Tables.Contains("Authors") Then
            Try
                With cmd
                    For Each Row As DataRow In ds.Tables("Authors").Rows
                        .Parameters.Clear()
                        .CommandText = "AddAuthor"
                        .CommandType = CommandType.StoredProcedure
                        With cmd
                            .Parameters.Add("@Surname", VistaDBType.Text)
                            .Parameters.Add("@Forename", VistaDBType.Text)
                            .Parameters.Add("@Identity", VistaDBType.Int)
                            .Parameters("@Identity").Direction = ParameterDirection.Output
                        End With
                        cmd.Parameters("@Surname").Value = Row("Surname")
                        cmd.Parameters("@Forename").Value = Row("Forename")
                        cmd.ExecuteNonQuery()
                        newauthorid = CType(cmd.Parameters("@Identity").Value, Integer)
                        If newauthorid > 0 Then
                            .Parameters.Clear()
                            .CommandText = "AddSongAuthor"
                            .CommandType = CommandType.StoredProcedure
                            .Parameters.Add("@AuthorID", VistaDBType.Int)
                            .Parameters.Add("@SongID", VistaDBType.Int)
                            .Parameters("@SongID").Value = intID
                            .Parameters("@AuthorID").Value = newauthorid
                            cmd.ExecuteNonQuery()
                        End If
                    Next
                End With
                UpdateAuthors = ""
            Catch ex As Exception
                UpdateAuthors = "Author - " & ex.Message
            End Try
        End If
    End Function
    ''' <summary>
    ''' Inserts one BibleLink row per reference. BookID and Chapter are converted to Integer before
    ''' going into the SQL text, while the free-text Verses is passed as a parameter. The error
    ''' result includes the SQL text that failed.
    ''' </summary>
    Public Function UpdateBible(cmd As VistaDBCommand, intID As Integer, ds As DataSet) As String
        UpdateBible = ""
        If ds.Tables.Contains("BibleRefs") Then
            Try
                With cmd
                    .Parameters.Clear()
                    .CommandType = CommandType.Text
                    .Parameters.Add("@Verses", VistaDBType.Text)
                    For Each Row As DataRow In ds.Tables("BibleRefs").Rows
                        .CommandText = "Insert into BibleLink(BookID, SongID, Chapter, Verses) values(" & CType(Row("BookID"), Integer) & ", " & intID & ", " & CType(Row("Chapter"), Integer) & ", @Verses)"
                        .Parameters("@Verses").Value = Row("Verses").ToString
                        cmd.ExecuteNonQuery()
                    Next
                End With
                UpdateBible = ""
            Catch ex As Exception
                UpdateBible = "Bible link - " & cmd.CommandText & ex.Message
            End Try
        End If
    End Function
    ''' <summary>
    ''' Adds each row of the Titles table through AddSongTitle. It does not check that the table
    ''' exists; without it the lookup gives Nothing, and the resulting error comes back as text
    ''' prefixed with "Titles - ".
    ''' </summary>
    Public Function UpdateTitles(cmd As VistaDBCommand, intID As Integer, ds As DataSet) As String
        UpdateTitles = ""
        Try
            With cmd
                .Parameters.Clear()
                .CommandText = "AddSongTitle"
                .CommandType = CommandType.StoredProcedure
                .Parameters.Add("@SongID", VistaDBType.Int)
                .Parameters("@SongID").Value = intID
                .Parameters.Add("@Title", VistaDBType.Text)
                For Each Row As DataRow In ds.Tables("Titles").Rows
                    .Parameters("@Title").Value = Row("Title")
                    cmd.ExecuteNonQuery()
                    UpdateTitles = ""
                Next
            End With
        Catch ex As Exception
            UpdateTitles = "Titles - " & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Copies song links whose icon exists here. Rows whose iconGUID appears anywhere in
    ''' missingIconGUIDs, compared without regard to case, are skipped. The others go in through an
    ''' INSERT ... SELECT that looks up IconID in LinkIcons by GUID, so an unknown GUID inserts no
    ''' row rather than failing.
    ''' </summary>
    Public Function UpdateSongLinks(cmd As VistaDBCommand, intID As Integer, ds As DataSet, missingIconGUIDs As String) As String
        UpdateSongLinks = ""
        If ds.Tables.Contains("SongLinks") Then
            Try
                With cmd
                    .Parameters.Clear()
                    .CommandType = CommandType.Text
                    .Parameters.Add("@iconGUID", VistaDBType.Text)
                    .Parameters.Add("@CanEdit", VistaDBType.Bit)
                    For Each Row As DataRow In ds.Tables("SongLinks").Rows
                        If InStr(missingIconGUIDs, CType(Row("iconGUID"), String), vbTextCompare) <= 0 Then
                            .CommandText = "Insert into SongLinks(SongID, IconID, Linkname, LinkURL, CanEdit) select " & intID & ", IconID, '" & Replace(CType(Row("LinkName"), String), "'", "''") & "', '" & Replace(CType(Row("LinkURL"), String), "'", "''") & "', @CanEdit from LinkIcons where LinkIcons.iconGUID = @iconGUID"
                            .Parameters("@iconGUID").Value = Row("iconGUID").ToString
                            .Parameters("@CanEdit").Value = CBool(Row("CanEdit"))
                            cmd.ExecuteNonQuery()
                        End If
                    Next
                End With
                UpdateSongLinks = ""
            Catch ex As Exception
                UpdateSongLinks = "Song Link - " & cmd.CommandText & ex.Message
            End Try
        End If
    End Function
    ''' <summary>
    ''' Inserts one SongChordAnnots row per annotation, holding the song ID, page number and text.
    ''' The insert lists no columns, so it depends on the table's column order.
    ''' </summary>
    Public Function UpdateChordAnnots(cmd As VistaDBCommand, intID As Integer, ds As DataSet) As String
        UpdateChordAnnots = ""
        If ds.Tables.Contains("ChordAnnots") Then
            Try
                With cmd
                    .Parameters.Clear()
                    .CommandType = CommandType.Text
                    .Parameters.Add("@pageAnnotation", VistaDBType.Text)
                    For Each Row As DataRow In ds.Tables("ChordAnnots").Rows
                        .CommandText = "Insert into SongChordAnnots values(" & intID & "," & CType(Row("pageNo"), Integer) & ",@pageAnnotation)"
                        .Parameters("@pageAnnotation").Value = Row("pageAnnotation").ToString
                        cmd.ExecuteNonQuery()
                    Next
                End With
                UpdateChordAnnots = ""
            Catch ex As Exception
                UpdateChordAnnots = "Chord annotations - " & ex.Message
            End Try
        End If
    End Function
    ''' <summary>
    ''' Adds library memberships from the SongLibraries table, doubling quotes in the song number
    ''' and library name. The result is set to "True" once a row is inserted, or to error text with
    ''' the SQL that failed.
    ''' </summary>
    Public Function UpdateSongLibraries(cmd As VistaDBCommand, intID As Integer, ds As DataSet, strImpLibrary As String) As String
        UpdateSongLibraries = ""
        If ds.Tables.Contains("SongLibraries") Then
            Try
                With cmd
                    .Parameters.Clear()
                    .CommandType = CommandType.Text
                    For Each Row As DataRow In ds.Tables("SongLibraries").Rows
                        .CommandText = "Insert into SongBook(songID, songNo, BookName) values(" & intID & ", '" & Replace(CType(Row("SongNo"), String), "'", "''") & "', '" & Replace(CType(Row("BookName"), String), "'", "''") & "')"
                        cmd.ExecuteNonQuery()
                        UpdateSongLibraries = "True"
                    Next
                End With
            Catch ex As Exception
                UpdateSongLibraries = "Song Library - " & cmd.CommandText & ex.Message
            End Try
        End If
        If strImpLibrary <> "" Then
            Try
                With cmd
                    .Parameters.Clear()
                    .CommandType = CommandType.Text
                    .CommandText = "IF NOT EXISTS (Select SongID from SongBook where SongID = " & intID & " and BookName = '" & Replace(strImpLibrary, "'", "''") & "') " & _
                        "Insert into SongBook(songID, songNo, BookName) Values(" & intID & ", '', '" & Replace(strImpLibrary, "'", "''") & "')"
                    UpdateSongLibraries = "True"
                End With
            Catch ex As Exception
                UpdateSongLibraries = "Song Library - " & cmd.CommandText & ex.Message
            End Try
        End If
    End Function
    ''' <summary>
    ''' Inserts image rows for an imported song from the Images table, filling missing optional
    ''' columns with defaults: an empty annotation and jump mark, jump type 0, and strMusicKey when
    ''' no key is given. A non-zero PartID is replaced by this database's ID for the row's PartName,
    ''' or by 0 when there is no name. Returns "" or "Images - " plus the error.
    ''' </summary>
    Public Function UpdateImages(cmd As VistaDBCommand, intID As Integer, ds As DataSet, strMusicKey As String, cmdParts As VistaDBCommand) As String
        Dim intPartID As Integer
        UpdateImages = ""
        Try
            If ds.Tables.Contains("Images") Then
                With cmd
                    .Parameters.Clear()
                    .CommandText = "AddSongimage"
                    .CommandType = CommandType.StoredProcedure
                    .Parameters.Add("@SongID", VistaDBType.Int)
                    .Parameters("@SongID").Value = intID
                    .Parameters.Add("@ImgPath", VistaDBType.Text)
                    .Parameters.Add("@Posn", VistaDBType.BigInt)
                    .Parameters.Add("@imgAnnot", VistaDBType.Text)
                    .Parameters.Add("@JumpMark", VistaDBType.Text)
                    .Parameters.Add("@JumpMarkType", VistaDBType.Int)
                    .Parameters.Add("@musicKey", VistaDBType.Text)
                    .Parameters.Add("@PartID", VistaDBType.Int)
                    For Each Row As DataRow In ds.Tables("Images").Rows
                        .Parameters("@ImgPath").Value = Row("ImgPath")
                        .Parameters("@Posn").Value = Row("Posn")
                        If columnexists("imgAnnotation", Row) Then
                            If Row.IsNull("imgAnnotation") Then
                                .Parameters("@imgAnnot").Value = ""
                            Else
                                .Parameters("@imgAnnot").Value = Row("imgAnnotation")
                            End If
                        Else
                            .Parameters("@imgAnnot").Value = ""
                        End If
                        ' When the JumpMark column exists, JumpMarkType and musicKey are read from
                        ' the same row as well.
                        If columnexists("JumpMark", Row) Then
                            If Row.IsNull("JumpMark") Then
                                .Parameters("@JumpMark").Value = ""
                            Else
                                .Parameters("@JumpMark").Value = Row("JumpMark")
                            End If
                            If Row.IsNull("JumpMarkType") Then
                                .Parameters("@JumpMarkType").Value = 0
                            Else
                                .Parameters("@JumpMarkType").Value = Row("JumpMarkType")
                            End If
                            If Row.IsNull("musicKey") Then
                                .Parameters("@musicKey").Value = strMusicKey
                            Else
                                .Parameters("@musicKey").Value = Row("musicKey")
                            End If
                        Else
                            .Parameters("@JumpMark").Value = ""
                            .Parameters("@JumpMarkType").Value = 0
                            .Parameters("@musicKey").Value = strMusicKey
                        End If
                        If columnexists("PartID", Row) Then
                            If Row("PartID") = 0 Then
                                .Parameters("@PartID").Value = 0
                            Else
                                If columnexists("PartName", Row) Then
                                    .Parameters("@PartID").Value = dbConnections.getPartIDfromName(CStr(Row("PartName")))
                                Else
                                    .Parameters("@PartID").Value = 0
                                End If
                            End If
                        Else
                            .Parameters("@PartID").Value = 0
                        End If

                        cmd.ExecuteNonQuery()
                    Next
                End With
            End If
        Catch ex As Exception
            UpdateImages = "Images - " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the song's PMParts from its images: one PMPart per distinct part and key, keyed by
    ''' the PartID as text, each with no pages yet. A part's ImageKey falls back to the song's
    ''' English key. With no parts found, a "Default" part 0 is added and selected; with exactly
    ''' one, that part is selected; with several, PartID is left for checkSongParts to choose.
    ''' </summary>
    Public Sub getSongParts(thisSong As Song)
        With thisSong
            Using VistaDBConnection As New VistaDBConnection(dbConnections.curConString & ";open mode=nonexclusivereadonly")
                Dim vCMD = New VistaDBCommand
                Dim reader As VistaDBDataReader
                VistaDBConnection.Open()
                vCMD.Connection = VistaDBConnection
                vCMD.CommandType = CommandType.Text
                vCMD.CommandText = "select distinct songimages.partID, PartsTable.PartName, musicKey from SongImages inner join PartsTable on Songimages.PartID = PartsTable.PartID where songID = " & thisSong.SongID & " order by PartName"
                .PMParts = New Collection
                Dim pPart As PMPart
                Dim strImageKey As String
                Try
                    reader = vCMD.ExecuteReader()
                    Do While reader.Read()
                        pPart = New PMPart
                        pPart.PartID = reader.GetInt32(0)
                        pPart.PMPartName = reader.GetString(1)
                        If reader.IsDBNull(2) Then
                            strImageKey = .EnglishMusicKey
                        Else
                            strImageKey = reader.GetString(2)
                        End If

                        pPart.ImageKey = strImageKey
                        ' A part that has images in two keys would be added twice under the same
                        ' key; the second Add fails and the Catch ends the loading.
                        .PMParts.Add(pPart, pPart.PartID.ToString)
                    Loop
                    reader.Close()
                Catch ex As Exception
                End Try
                Try
                    If .PMParts.Count = 0 Then
                        pPart = New PMPart
                        pPart.PartID = 0
                        pPart.PMPartName = "Default"
                        .PMParts.Add(pPart, "0")
                        .PartID = 0
                    ElseIf .PMParts.Count = 1 Then
                        .PartID = CType(.PMParts(1), PMPart).PartID
                    End If
                Catch ex As Exception
                    .PartID = 0
                End Try
            End Using
        End With

    End Sub


    ''' <summary>
    ''' Returns the part with intPartID from the song's PMParts, loading its pages from SongImages
    ''' on the first request and keeping them in that part object. Pages come in position order;
    ''' pageStart is the first position and PageNoPart counts from 1, so positions 4, 5, 6 give
    ''' pageStart 4 and part pages 1, 2, 3. If the part is not in PMParts, a new empty PMPart is
    ''' returned.
    ''' </summary>
    Public Function getSongPart(thisSong As Song, intPartID As Integer) As PMPart
        Dim newPart As New PMPart
        Try
            newPart = thisSong.PMParts.Item(intPartID.ToString)
            If newPart.Count = 0 Then
                Dim intID = thisSong.SongID
                Try
                    Using dbConnection As New VistaDBConnection(dbConnections.curConString & ";open mode=nonexclusivereadonly")
                        Dim dbCommand = New VistaDBCommand()
                        Dim reader As VistaDBDataReader
                        Dim newImages As MusicPage
                        Dim i As Integer = 0
                        dbConnection.Open()
                        dbCommand.Connection = dbConnection
                        dbCommand.CommandType = CommandType.Text
                        dbCommand.CommandText = "Select ImgPath, posn, imgAnnotation, JumpMark, JumpMarkType, musicKey, PartID from SongImages  where songid = " & intID & " and PartID = " & intPartID & " order by posn"
                        i = 0
                        Try
                            reader = dbCommand.ExecuteReader()
                            Do While reader.Read()
                                newImages = New MusicPage
                                If i = 0 And IsNumeric(reader(1).ToString) Then
                                    i = 1
                                    newPart.pageStart = reader.GetInt32(1)

                                Else
                                    i = i + 1
                                End If
                                With newImages
                                    .PageNoPart = i
                                    .PageNoImg = reader.GetInt32(1)
                                    .PageNoAnnot = .PageNoImg
                                    .thisImagePath = reader.GetString(0)
                                    .pageJumpMark = reader.GetString(3)
                                    .JumpMarkType = reader.GetInt32(4)
                                    .PartId = intPartID
                                    If Not reader.IsDBNull(2) Then
                                        .pageAnnotPath = reader.GetString(2)
                                    Else
                                        .pageAnnotPath = ""
                                    End If
                                End With
                                newPart.Add(newImages)
                            Loop
                            reader.Close()
                        Catch ex As Exception
                            gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                        End Try
                    End Using
                Catch ex As Exception
                End Try
            End If
            getSongPart = newPart
        Catch ex As Exception
        End Try
        getSongPart = newPart
    End Function

    ''' <summary>
    ''' Chooses which part of a song to show and loads its pages into Images, after getSongParts has
    ''' built the part list. With several parts, the user's saved choice is used. When none is
    ''' saved, which shows as a negative value, the user's default part or else the first part is
    ''' taken and saved for next time.
    ''' </summary>
    Public Sub checkSongParts(tsong As Song)
        getSongParts(tsong)
        With tsong
            If .PMParts.Count > 1 Then
                Try
                    .PartID = dbConnections.getUserSongPart(.SongID, CurrentUser.userID)
                    If .PartID < 0 Then
                        Try
                            Dim pPart = New PMPart
                            pPart = CType(.PMParts(CurrentUser.UserPartID.ToString), PMPart)
                            .PartID = pPart.PartID
                        Catch ex As Exception
                            .PartID = CType(.PMParts(1), PMPart).PartID
                        End Try
                        If .PartID >= 0 Then
                            dbConnections.saveUserSongPart(tsong.SongID, .PartID, CurrentUser.userID)
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
            .Images = getSongPart(tsong, .PartID)

        End With
    End Sub

    ''' <summary>
    ''' Loads every part of a song with its pages in one pass over SongImages ordered by position,
    ''' starting a new PMPart whenever PartID differs from the previous row's. This relies on each
    ''' part's pages forming one unbroken run of positions; a part that appeared again later would
    ''' be added a second time under the same key and raise an error. Returns the parts collected,
    ''' keyed by the PartID as text.
    ''' </summary>
    Public Function getAllSongParts(intSongID As Integer) As Collection
        Dim newColl As New Collection
        Dim newPart As New PMPart
        Dim newImages As MusicPage
        Dim intPartID As Integer
        Dim reader As VistaDBDataReader
        Dim i As Integer
        Try
            Using dbConnection As New VistaDBConnection(dbConnections.curConString & ";open mode=nonexclusivereadonly")
                Dim dbCommand = New VistaDBCommand()
                dbConnection.Open()
                dbCommand.Connection = dbConnection
                dbCommand.CommandType = CommandType.Text

                dbCommand.CommandText = "Select ImgPath, posn, imgAnnotation, JumpMark, JumpMarkType, musicKey, PartID from SongImages  where songid = " & intSongID & " order by posn"
                intPartID = -1
                i = 1
                Try
                    reader = dbCommand.ExecuteReader()
                    Do While reader.Read()
                        newImages = New MusicPage
                        If intPartID = reader.GetInt32(6) Then
                            i = i + 1
                        Else
                            If intPartID >= 0 Then
                                newColl.Add(newPart, intPartID.ToString)
                            End If
                            i = 1
                            newPart = New PMPart
                            intPartID = reader.GetInt32(6)
                            newPart.pageStart = reader.GetInt32(1)
                            newPart.PartID = intPartID
                            ' Part names come from the cached PartsCol. On a miss, the cache is
                            ' reloaded with resetPartsCol and read once more.
                            Try
                                newPart.PMPartName = CType(dbConnections.PartsCol.Item(intPartID.ToString), PMPart).PMPartName
                            Catch ex As Exception
                                dbConnections.resetPartsCol()
                                newPart.PMPartName = CType(dbConnections.PartsCol.Item(intPartID.ToString), PMPart).PMPartName
                            End Try
                            ' When a part's first row has no stored key, the part gets "C".
                            If Not reader.IsDBNull(5) Then
                                newPart.ImageKey = reader.GetString(5)
                            Else
                                newPart.ImageKey = "C"
                            End If
                        End If
                        With newImages
                            .PageNoPart = i
                            .PageNoImg = reader.GetInt32(1)
                            .PageNoAnnot = .PageNoImg
                            .thisImagePath = reader.GetString(0)
                            If Not reader.IsDBNull(3) Then
                                .pageJumpMark = reader.GetString(3)
                            Else
                                .pageJumpMark = ""
                            End If
                            .JumpMarkType = reader.GetInt32(4)
                            .PartId = intPartID
                            If Not reader.IsDBNull(2) Then
                                .pageAnnotPath = reader.GetString(2)
                            Else
                                .pageAnnotPath = ""
                            End If
                        End With
                        newPart.Add(newImages)
                    Loop
                    ' The last part is added here because inside the loop a part is added only
                    ' when the next one starts.
                    If intPartID >= 0 Then
                        newColl.Add(newPart, intPartID.ToString)
                    End If

                    reader.Close()
                Catch ex As Exception
                    gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                End Try
            End Using
        Catch ex As Exception
        End Try
        Try
            getAllSongParts = newColl
        Catch ex As Exception
            Exit Function
        End Try
        getAllSongParts = newColl

    End Function
    ''' <summary>
    ''' Lists each distinct image path in SongImages and totals the sizes of those files under
    ''' picFolder. Every path counts toward totNumber even when its file is missing; a missing or
    ''' unreadable file just adds nothing to totSize.
    ''' </summary>
    Public Function getAllImages() As BackupImagesClass
        Dim bup As New BackupImagesClass
        bup.totNumber = 0
        bup.totSize = 0
        Try
            Using dbConnection As New VistaDBConnection(dbConnections.curConString & ";open mode=nonexclusivereadonly")
                Dim dbCommand = New VistaDBCommand()
                Dim reader As VistaDBDataReader
                dbConnection.Open()
                dbCommand.Connection = dbConnection
                dbCommand.CommandType = CommandType.Text
                dbCommand.CommandText = "Select distinct ImgPath from SongImages"
                Try
                    reader = dbCommand.ExecuteReader()
                    Do While reader.Read()
                        bup.allImages.Add(reader(0).ToString)
                        Try
                            bup.totSize = bup.totSize + My.Computer.FileSystem.GetFileInfo(picFolder & "\" & reader(0).ToString).Length
                        Catch ex As Exception
                        End Try
                        bup.totNumber = bup.totNumber + 1
                    Loop
                    reader.Close()
                Catch ex As Exception
                    gMsgResult = ShowMessageBox(ex.Message, getLangMessage("Error"), "OK", "")
                End Try
                dbConnection.Close()
            End Using
        Catch ex As Exception
        End Try

        Return bup
    End Function

End Module
