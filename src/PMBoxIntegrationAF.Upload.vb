' Sends songs and playlists selected in the local grids to the remote service, and brings songs
' and link icons from the service into the local database. btnUpload_Click sets up state shared
' with the background worker: mgr holds the selected rows, drvIndex and drvCount track the
' position, drv is the current row, and intPerc is the progress value. UploadSongs then works on
' the single row in drv. It reads that song's rows from VistaDB into one DataSet, checks storage,
' uploads page, annotation and chord images and then link icons, and finally calls
' PMService.InsertSong. curTotSize, uploadedIconGUIDs and notUploadedIconGuids carry totals and
' results from one song to the next.
Imports System.Data.Common
Imports VistaDB.Provider
Imports System.IO
Imports System.Data.OleDb

Partial Public Class PMBoxIntegrationAF
    Inherits Form

    ''' <summary>
    ''' Resets the run flags and queues the selected rows on BackgroundWorker1. Tab index 0 uploads
    ''' songs and 1 uploads playlists. Any other index does nothing, and strThreadOp tells the
    ''' worker which path to take.
    ''' </summary>
    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        mbUploaded = False
        mbSongUpdated = False
        strMessage = ""
        If btnLog.Visible = False Then btnLog.Visible = True
        Select Case tcLocal.SelectedIndex
            Case 0 'Song view
                dgvPMBox.ClearSelection()
                ' curTotSize adds up the image bytes of every song in this run and is compared in
                ' noStorage, so it must start at zero for each click.
                curTotSize = 0

                getStorage()
                ' When the account is already at or over its allowance, the button is disabled and
                ' nothing is queued, even when no rows are selected.
                If gActualStorage >= gAllowedStorage Then
                    MessageBox.Show(getLangWebMsg("You have reached the storage capacity on your Box.") & vbNewLine &
                                    getLangWebMsg("Either delete some songs or upgrade your subscription."), getLangWebMsg("Maximum storage reached"))
                    btnUpload.Enabled = False
                    Exit Sub
                End If

                ' UploadSongs reads intOverwrite for duplicates: 0 skips any duplicate, 1 skips
                ' one that is not newer, and other values let it through. It is also passed on to
                ' PMService.InsertSong.
                intOverwrite = intOptions
                If dgvLocal.SelectedRows.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                strThreadOp = "Upload"
                mgr = dgvLocal.SelectedRows 'new code to suit BGworker
                drvIndex = 0
                drvCount = mgr.Count
                ' GoBackgroundWorker(True) runs before the worker starts. Its False form is called
                ' from UploadSongs when a cancel is seen.
                GoBackgroundWorker(True)
                lblOperation.Text = ""
                pbProcess.Value = 0
                intPerc = 0
                dblPerc = 0
                ' drv must point at the first selected row before RunWorkerAsync, because the
                ' worker starts from drv. The count check above guarantees that row exists.
                drv = mgr(drvIndex)
                mbCancelled = False
                BackgroundWorker1.RunWorkerAsync(drvCount)
            Case 1 'Playlist view
                dgvBoxPL.ClearSelection()
                If dgvLocalPL.SelectedRows.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                ' Same setup as the song case, but with no storage check and no reset of
                ' curTotSize.
                strThreadOp = "UploadPL"
                mgr = dgvLocalPL.SelectedRows
                drvIndex = 0
                drvCount = mgr.Count
                GoBackgroundWorker(True)
                lblOperation.Text = ""
                pbProcess.Value = 0
                intPerc = 0
                dblPerc = 0
                drv = mgr(drvIndex)
                mbCancelled = False
                BackgroundWorker1.RunWorkerAsync(drvCount)
        End Select
    End Sub

    ''' <summary>
    ''' True once this run's counted bytes plus the stored amount reach the allowance. Example:
    ''' allowed 100, stored 90 and curTotSize 10 gives 100 &gt;= 100, so it returns True.
    ''' </summary>
    Private Function noStorage() As Boolean
        If (curTotSize + gActualStorage) >= gAllowedStorage Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Uploads the song in drv on the worker thread. It reports through strRTBmessage, AddtoMessage
    ''' and ReportProgress(intPerc), and sets mbUploaded and mbStorageWarning. Any stage status
    ''' other than "OK" skips every later stage.
    ''' </summary>
    Private Sub UploadSongs()
        Dim uploadStatus As String = ""
        Dim songTitle As String = ""
        Dim strMaintDate As Date = Nothing
        Dim SongGUID As String = ""

        ' lnSize collects the bytes UploadFile sends for this song only, and is later written into
        ' SongSize.
        lnSize = 0
        strRTBmessage = ""

        If BackgroundWorker1.CancellationPending Then
            strRTBmessage = "Upload cancelled"
            AddtoMessage()
            ' This runs on the worker thread, so GoBackgroundWorker(False) is posted to the UI
            ' thread with BeginInvoke.
            Me.BeginInvoke(New MethodInvoker(Sub() GoBackgroundWorker(False)))
            Exit Sub
        End If

        ' Rows hidden in the grid are skipped with no message, but progress is still reported.
        If drv.Visible = False Then
            BackgroundWorker1.ReportProgress(intPerc)
            Exit Sub
        End If

        mbStorageWarning = False
        thisSongID = CInt(drv.Cells("SongID").Value)
        songTitle = CStr(drv.Cells("DefaultTitle").Value)
        SongGUID = CStr(drv.Cells("songGUID").Value)
        ' When MaintDate is null, CreateDate is used as the local last-change date for the
        ' duplicate test.
        If IsDBNull(drv.Cells("MaintDate").Value) Then
            strMaintDate = CDate(drv.Cells("CreateDate").Value)
        Else
            strMaintDate = CDate(drv.Cells("MaintDate").Value)
        End If

        uploadStatus = ""
        ' If the disableupload cell is missing or cannot be converted, the exception is swallowed
        ' and the upload is allowed.
        Try
            If CBool(drv.Cells("disableupload").Value) Then uploadStatus = "Upload not allowed for song: " & songTitle
        Catch ex As Exception

        End Try

        If uploadStatus = "" Then
            Dim lastUpdated As Date
            Try
                ' Any exception from the service is treated as a lost connection, and this row is
                ' abandoned.
                lastUpdated = PMService.DuplicateDate(gUserID, SongGUID, "SERVICE_KEY_PLACEHOLDER")
            Catch ex As Exception
                strRTBmessage = "Connection lost"
                AddtoMessage()
                BackgroundWorker1.ReportProgress(intPerc)
                Exit Sub
            End Try

            ' A result equal to the default Date means the service holds no copy of this GUID.
            If lastUpdated <> Nothing Then
                Select Case intOverwrite
                    Case 0
                        uploadStatus = "Duplicate song not uploaded: " & songTitle
                        Exit Select
                    Case 1
                        ' Uses <=, so with option 1 a local date equal to the service date is
                        ' still rejected.
                        If strMaintDate <= lastUpdated Then
                            uploadStatus = "Duplicate song not newer, not uploaded: " & songTitle
                        End If
                        Exit Select
                End Select
            End If
        End If

        If uploadStatus = "" And thisSongID > 0 Then
            strRTBmessage = "Uploading " & songTitle
            BackgroundWorker1.ReportProgress(intPerc)
            ' The table names filled below (Song, Titles, Images, ChordAnnots, Topics, Authors,
            ' BibleRefs, SongLibraries, SongLinks) are what PMService.InsertSong receives.
            Dim ds As New DataSet
            Try
                Using conn = New VistaDBConnection(dbConnections.curConString)
                    conn.Open()
                    Dim da As New VistaDBDataAdapter
                    Dim sqlc As New VistaDBCommand
                    sqlc.Connection = conn
                    sqlc.CommandType = CommandType.Text
                    ' SongSize starts as 0 so that lnSize can be written into it after the files
                    ' are sent.
                    sqlc.CommandText = "Select Songs.*, 0 as SongSize from Songs where songid = " & thisSongID
                    da.SelectCommand = sqlc
                    da.Fill(ds, "Song")
                    sqlc.CommandText = "Select * from SongTitles where songid = " & thisSongID
                    da.SelectCommand = sqlc
                    da.Fill(ds, "Titles")
                    Dim annotationsDir As String = ""
                    ' AnnotationPath is always empty because annotationsDir is empty. The inner
                    ' join drops images whose PartID has no PartsTable row, so those images are
                    ' neither size-checked nor uploaded.
                    sqlc.CommandText = "Select SongImages.*,'" & annotationsDir & "' as AnnotationPath, PartsTable.Partname from SongImages " &
                        "inner join PartsTable on Songimages.PartID = PartsTable.PartID where songid = " & thisSongID
                    da.SelectCommand = sqlc
                    da.Fill(ds, "Images")
                    sqlc.CommandText = "Select * from SongChordAnnots where songid = " & thisSongID
                    da.SelectCommand = sqlc
                    da.Fill(ds, "ChordAnnots")
                    sqlc.CommandText = "Select Topics.Topic from Topics inner join TopicLink on Topics.TopicID = TopicLink.TopicID and TopicLink.songid = " & thisSongID
                    da.SelectCommand = sqlc
                    da.Fill(ds, "Topics")
                    sqlc.CommandText = "Select Author.Surname, Author.Forename from Author inner join AuthorLink on Author.AuthorID = Authorlink.AuthorID and AuthorLink.songid = " & thisSongID
                    da.SelectCommand = sqlc
                    da.Fill(ds, "Authors")
                    sqlc.CommandText = "Select * from BibleLink where songid = " & thisSongID
                    da.SelectCommand = sqlc
                    da.Fill(ds, "BibleRefs")
                    sqlc.CommandText = "Select SongID, SongNo, rtrim(BookName) as BookName from SongBook where songid = " & thisSongID
                    da.SelectCommand = sqlc
                    da.Fill(ds, "SongLibraries")
                    sqlc.CommandText = "Select SongLinks.LinkName, SongLinks.LinkURL, SongLinks.CanEdit, linkIcons.iconGUID " &
                    "from SongLinks " &
                    "inner join LinkIcons on SongLinks.IconID = LinkIcons.IconID where songid = " & thisSongID
                    da.SelectCommand = sqlc
                    da.Fill(ds, "SongLinks")

                    conn.Close()
                End Using

                ' Checks for a cancel again after the local reads and before any file is sent.
                If BackgroundWorker1.CancellationPending Then
                    strRTBmessage = "Upload stopped ..."
                    AddtoMessage()
                    BackgroundWorker1.ReportProgress(intPerc)
                    Exit Sub
                End If

                uploadStatus = "OK"

                ' Adds each page image's length to both ttlImgSize (this song) and curTotSize (the
                ' whole run). A file that cannot be read counts as zero. Example: 1,048,576 +
                ' 524,288 bytes gives "1.500MB". Going over the limit also calls CancelAsync,
                ' which stops the rows that follow.
                Dim ttlImgSize As Long = 0
                For Each dr As DataRow In ds.Tables("Images").Rows 'check size of any uploaded files 
                    Dim img As String = CStr(dr("ImgPath"))
                    Dim fullFile As String = ""
                    Try
                        fullFile = picFolder & "\" & img
                        Dim sInfo As String = Path.GetFileName(fullFile)
                        Dim fInfo As New FileInfo(fullFile)
                        Dim lng As Long = fInfo.Length
                        curTotSize += lng
                        ttlImgSize += lng
                        If noStorage() Then
                            mbStorageWarning = True
                            uploadStatus = "This song requires at least " & Format(ttlImgSize / 1048576, "0.000").ToString & "MB. You do not have enough storage available"
                            strRTBmessage = uploadStatus & ": " & songTitle
                            AddtoMessage()
                            BackgroundWorker1.CancelAsync()
                            BackgroundWorker1.ReportProgress(intPerc)
                            Exit For
                        End If
                    Catch
                    End Try
                Next
                If uploadStatus = "OK" Then
                    ' Progress only moves when exactly one row is selected. Each page adds 100 \
                    ' ttCount using integer division, so 3 pages add 33 each and finish at 99.
                    ' With no pages the loop body never runs, so there is no division by zero.
                    Dim ttCount As Integer = ds.Tables("Images").Rows.Count
                    Dim pCount As Integer = 0
                    For Each dr As DataRow In ds.Tables("Images").Rows 'upload the page images first
                        pCount += 1
                        If mgr.Count = 1 Then
                            intPerc += 100 \ ttCount
                        End If
                        Dim file As String = CStr(dr("ImgPath"))
                        strRTBmessage = songTitle & ": " & "uploading Page " & pCount.ToString
                        BackgroundWorker1.ReportProgress(intPerc)
                        uploadStatus = UploadFile(file)
                        If uploadStatus <> "OK" Then
                            strRTBmessage = uploadStatus & ": " & songTitle
                            AddtoMessage()
                            BackgroundWorker1.ReportProgress(intPerc)
                            Exit For
                        Else
                            ' mbUploaded becomes True after the first page succeeds, even if a
                            ' later step fails.
                            mbUploaded = True
                        End If
                        If dr.IsNull("imgAnnotation") = False Then
                            file = CStr(dr("imgAnnotation"))
                            If file <> String.Empty Then
                                strRTBmessage = songTitle & "; uploading Annotations"
                                BackgroundWorker1.ReportProgress(intPerc)
                                ' Annotation files sit in the Annotations subfolder of picFolder.
                                ' A failure here ends the page loop with its message.
                                uploadStatus = UploadFile("Annotations\" & file)
                                If uploadStatus <> "OK" Then
                                    strRTBmessage = uploadStatus & ": " & songTitle
                                    AddtoMessage()
                                    BackgroundWorker1.ReportProgress(intPerc)
                                    Exit For
                                End If

                            End If

                        End If

                    Next
                End If

                If uploadStatus = "OK" Then 'upload chord annotation images 
                    ' Every chord annotation row is uploaded from the Annotations folder. A
                    ' failure stops the rest and skips the icon and insert stages.
                    For Each dr As DataRow In ds.Tables("ChordAnnots").Rows
                        Dim file As String = CStr(dr("pageAnnotation"))
                        strRTBmessage = "Uploading chord annotations"
                        BackgroundWorker1.ReportProgress(intPerc)
                        uploadStatus = UploadFile("Annotations\" & file)
                        If uploadStatus <> "OK" Then
                            strRTBmessage = uploadStatus & ": " & songTitle
                            AddtoMessage()
                            BackgroundWorker1.ReportProgress(intPerc)
                            Exit For
                        End If
                    Next
                End If

                If uploadStatus = "OK" Then 'upload any link icons first before song insert
                    Dim uploadGuids As String = ""
                    Dim notUploadGuids As String = ""
                    For Each dr As DataRow In ds.Tables("SongLinks").Rows
                        ' uploadedIconGUIDs holds GUIDs sent earlier in this run. InStr with a
                        ' text compare does a case-insensitive substring match, so those icons are
                        ' skipped here.
                        If InStr(uploadedIconGUIDs, CStr(dr("iconGUID")), CompareMethod.Text) > 0 Then Continue For
                        If uploadGuids = "" Then
                            uploadGuids = CStr(dr("iconGUID"))
                        Else
                            uploadGuids &= "," & dr("iconGUID")
                        End If
                    Next
                    If uploadGuids <> "" Then
                        Dim dsIcons As New DataSet
                        Try
                            Using conn = New VistaDBConnection(dbConnections.curConString)
                                conn.Open()
                                Dim da As New VistaDBDataAdapter
                                Dim sqlc As New VistaDBCommand
                                sqlc.Connection = conn
                                sqlc.CommandType = CommandType.Text
                                ' Selects this song's icons that either failed before or were
                                ' never sent. With empty lists, AddInParameters makes one ""
                                ' parameter, so "in(@n0)" matches nothing and "NOT in(@d0)"
                                ' matches every real GUID.
                                sqlc.CommandText = "Select DISTINCT * from LinkIcons where iconGUID in(" & AddInParameters(sqlc, "u", uploadGuids) & ") and " &
                                "(iconGUID in(" & AddInParameters(sqlc, "n", notUploadedIconGuids) & ") OR iconGUID NOT in(" & AddInParameters(sqlc, "d", uploadedIconGUIDs) & "))"
                                da.SelectCommand = sqlc
                                da.Fill(dsIcons, "LinkIcons")
                            End Using
                        Catch ex As Exception
                        End Try

                        If dsIcons.Tables(0).Rows.Count > 0 Then
                            ' UploadLinkIcons returns the GUIDs that failed. When any fail, only
                            ' those are recorded, and none of this batch is marked as sent. The
                            ' song insert goes ahead either way, because uploadStatus is not
                            ' changed.
                            notUploadGuids = PMService.UploadLinkIcons(dsIcons, "SERVICE_KEY_PLACEHOLDER")
                            If notUploadGuids <> "" Then
                                If notUploadedIconGuids = "" Then
                                    notUploadedIconGuids = notUploadGuids
                                Else
                                    notUploadedIconGuids &= "," & notUploadGuids
                                End If
                            Else
                                If uploadedIconGUIDs = "" Then
                                    uploadedIconGUIDs = uploadGuids
                                Else
                                    uploadedIconGUIDs &= "," & uploadGuids
                                End If
                            End If
                        End If
                    End If

                End If

                If uploadStatus = "OK" Then
                    ' SongSize is written only when some file bytes were sent. Otherwise the 0
                    ' from the query stays.
                    If lnSize > 0 Then
                        ds.Tables("Song").Rows(0)("SongSize") = lnSize
                    End If
                    ' The service gets the whole DataSet and the overwrite option, and its reply
                    ' text is shown as it is.
                    Dim addMessage As String = PMService.InsertSong(gUserID, ds, intOverwrite)
                    strRTBmessage = addMessage.ToString
                    AddtoMessage()
                    BackgroundWorker1.ReportProgress(intPerc)
                    mbUploaded = True
                End If
                If BackgroundWorker1.CancellationPending Then
                    strRTBmessage = "Upload stopped ..."
                    AddtoMessage()
                    BackgroundWorker1.ReportProgress(intPerc)
                    Exit Sub
                End If
            Catch ex As Exception
                ' Any exception in the stages above is reported with this single generic message.
                strRTBmessage = getLangWebMsg("Error encountered - check your internet connection")
                AddtoMessage()
                BackgroundWorker1.ReportProgress(intPerc)
            End Try
        Else
            ' Shows the reason the song was skipped: upload disabled, or a duplicate rejected by
            ' the overwrite option.
            strRTBmessage = uploadStatus
            AddtoMessage()
            BackgroundWorker1.ReportProgress(intPerc)
        End If

    End Sub

    Private Shared Function AddInParameters(cmd As VistaDBCommand, prefix As String, values As String) As String
        Dim names As New List(Of String)
        Dim parts() As String = Split(values, ",")
        For i As Integer = 0 To parts.Length - 1
            Dim pName As String = "@" & prefix & i.ToString
            cmd.Parameters.AddWithValue(pName, parts(i))
            names.Add(pName)
        Next
        Return String.Join(",", names)
    End Function

    ''' <summary>
    ''' Sends one file from picFolder, given by its path relative to that folder, and returns "OK"
    ''' or an error text. Only a successful send adds its length to lnSize.
    ''' </summary>
    Private Function UploadFile(filename As String) As String
        Dim uploadMessag As String = ""
        Dim fullFile As String = ""
        Try
            fullFile = picFolder & "\" & filename
            Dim sInfo As String = Path.GetFileName(fullFile)
            Dim fInfo As New FileInfo(fullFile)
            Dim num As Long = fInfo.Length

            ' VB's / is floating-point division, so a file of exactly 4,194,304 bytes gives 4.0,
            ' which is not < 4, so it is refused.
            If Convert.ToDouble(fInfo.Length / 1048576) < 4 Then
                Dim fStream0 As New FileStream(fullFile, FileMode.Open, FileAccess.Read)
                Dim br0 As New BinaryReader(fStream0)
                ' The whole file is read into memory. The size check above keeps num well inside
                ' Integer range for CInt.
                Dim imageData0 As Byte() = br0.ReadBytes(CInt(num))
                br0.Close()
                uploadMessag = PMService.UploadFile(imageData0, filename, gUserID, "SERVICE_KEY_PLACEHOLDER")
                fStream0.Close()
                fStream0.Dispose()
                If uploadMessag = "OK" Then
                    lnSize += num
                End If
            Else
                uploadMessag = "The file selected exceeds the size limit for uploads. Must be no larger than 4Mb. Song will not be uploaded."
            End If
        Catch ex As Exception
            ' Every failure, including a missing file, is reported as a connection error.
            uploadMessag = getLangWebMsg("Error encountered - check your internet connection")
        End Try
        Return uploadMessag
    End Function

    ''' <summary>
    ''' Inserts the first row of the Song table through the local InsertSong(row, ds, user) and
    ''' returns a message. It returns "Not found" for an empty table and the exception text on any
    ''' error.
    ''' </summary>
    Private Function AddSong(ds As DataSet) As String 'add the uploaded song to the local database
        Dim retValue As String
        Try
            If ds.Tables("Song").Rows.Count > 0 Then
                Dim songDr = ds.Tables("Song").Rows(0)
                If InsertSong(songDr, ds, gUserID) = True Then
                    retValue = getLangMessage("Song added: ") & songDr("DefaultTitle")
                Else
                    retValue = errmessage & songDr("DefaultTitle")
                End If
            Else
                retValue = "Not found"
            End If
        Catch ex As Exception
            retValue = ex.Message
        End Try
        Return retValue
    End Function

    ''' <summary>
    ''' Finds which iconGUIDs in dt have no local LinkIcons row, downloads those from the service
    ''' and inserts each one. Returns the comma list of GUIDs that could not be added; an empty
    ''' result also follows when none were missing or the download threw.
    ''' </summary>
    Private Function downloadIcons(dt As DataTable) As String
        Dim item As String = ""
        Dim missing As String = ""
        Dim icon As LinkIcon
        Dim retMessage As String = ""
        Using conn = New VistaDBConnection(dbConnections.curConString)
            Try
                conn.Open()
                Dim cmd As VistaDBCommand = conn.CreateCommand
                cmd.CommandType = CommandType.Text
                missingIconGUIDs = ""
                For Each row As DataRow In dt.Rows
                    item = CStr(row("iconGUID"))
                    cmd.CommandText = "Select count(iconID) from LinkIcons where iconGUID = @iconGUID"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@iconGUID", item)
                    ' The COUNT result is converted through its string form to an Integer.
                    Dim cnt As Integer = CInt(cmd.ExecuteScalar.ToString)
                    If cnt = 0 Then
                        If missing = "" Then
                            missing = item
                        Else
                            missing &= "," & item
                        End If
                    End If
                Next
                If missing <> "" Then
                    Try
                        Dim dsIcons As DataSet
                        If mbPublisherSong = True Then
                            ' The missing GUIDs are sent joined by "','" in place of each comma.
                            ' The publisher variant is used when mbPublisherSong is set.
                            dsIcons = PMService.DownloadPubIcons(Replace(missing, ",", "','"), "SERVICE_KEY_PLACEHOLDER")
                        Else
                            dsIcons = PMService.DownloadIcons(Replace(missing, ",", "','"), "SERVICE_KEY_PLACEHOLDER")
                        End If
                        If dsIcons.Tables("LinkIcons").Rows.Count > 0 Then
                            For Each iconRow As DataRow In dsIcons.Tables("LinkIcons").Rows
                                Try
                                    icon = New LinkIcon
                                    icon.iconID = 0
                                    ' The service row is read by position: 0 into al, 1 GUID, 2
                                    ' name, 3 URL, 4 assign flag.
                                    icon.al = CType(iconRow.Item(0), Byte())
                                    icon.iconGUID = CStr(iconRow.Item(1))
                                    icon.canAssignIcon = CBool(iconRow.Item(4))
                                    icon.DefaultName = CStr(iconRow.Item(2))
                                    icon.DefaultURL = CStr(iconRow.Item(3))
                                    ' Both a failed insert and an exception add this GUID to the
                                    ' result, and the loop goes on to the next icon.
                                    If icon.spLinkIconUpdated("insert") = False Then
                                        If retMessage = "" Then
                                            retMessage = iconRow.Item(1)
                                        Else
                                            retMessage &= "," & iconRow.Item(1)
                                        End If
                                    End If
                                Catch ex As Exception
                                    If retMessage = "" Then
                                        retMessage = iconRow.Item(1)
                                    Else
                                        retMessage &= "," & iconRow.Item(1)
                                    End If
                                End Try
                            Next
                        Else
                            ' When the service returns no rows, every missing GUID is reported as
                            ' not added.
                            retMessage = missing
                        End If
                    Catch ex As Exception
                        'missing not retrieved
                    End Try
                End If
            Catch ex As Exception
            End Try
            ' This runs even after the swallowed exceptions above, because those are caught inside
            ' the Using block.
            conn.Close()
        End Using
        Return retMessage
    End Function

End Class
