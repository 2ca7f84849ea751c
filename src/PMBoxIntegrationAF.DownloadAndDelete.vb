' Downloads the selected songs or playlists from the online box and deletes them there, with
' progress and a running log, plus the form's log-copy, log-save and control-enabling helpers. The
' click handlers copy the grid selection into shared fields (mgr, drvIndex, drvCount, drv), set
' strThreadOp and start BackgroundWorker1. DownloadSongs, DownloadPlaylist, DeleteSongs and
' DeletePL each handle the single row in drv and check CancellationPending first. They report
' through strRTBmessage and ReportProgress, and AddtoMessage appends each message to strMessage.
' DownloadFile writes page images and annotation files under picFolder, and InsertPL stores a
' playlist header inside a VistaDB transaction.
Imports System.IO
Imports VistaDB.Provider

Partial Public Class PMBoxIntegrationAF
    Inherits System.Windows.Forms.Form

#Region "Download Songs"
    ''' <summary>
    ''' Resets the per-run flags and the accumulated log, then starts the worker for the active tab:
    ''' 0 is songs and 1 is playlists. Both branches fill the same shared fields, so drv points at
    ''' the first selected row before RunWorkerAsync is called. Only the songs branch copies
    ''' intOptions into intOverwrite, which DownloadSongs uses to decide what happens to duplicates.
    ''' </summary>
    Private Sub btnDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        mbUploaded = False
        mbSongUpdated = False
        mbLibUpdate = False
        strMessage = ""
        If Not btnLog.Visible Then btnLog.Visible = True
        Select Case tcBox.SelectedIndex
            Case 0
                dgvLocal.ClearSelection()
                intOverwrite = intOptions
                ' With an empty selection the click does nothing, and the cursor is never set to
                ' wait.
                If dgvPMBox.SelectedRows.Count = 0 Then Exit Sub 'nothing to download
                Me.Cursor = Cursors.WaitCursor
                Try
                    strThreadOp = "Download"
                    mgr = dgvPMBox.SelectedRows
                    drvIndex = 0
                    drvCount = mgr.Count
                    GoBackgroundWorker(True)
                    lblOperation.Text = ""
                    pbProcess.Value = 0
                    intPerc = 0
                    dblPerc = 0
                    ' drv must be set before the worker starts, because the worker methods read
                    ' drv rather than mgr.
                    drv = mgr.Item(drvIndex)
                    mbCancelled = False
                    BackgroundWorker1.RunWorkerAsync(drvCount)
                Catch ex As Exception
                    Me.Cursor = Cursors.Default
                End Try
            Case 1
                dgvLocalPL.ClearSelection()
                If dgvBoxPL.SelectedRows.Count = 0 Then Exit Sub
                Me.Cursor = Cursors.WaitCursor
                Try
                    strThreadOp = "DownloadPL"
                    mgr = dgvBoxPL.SelectedRows
                    drvIndex = 0
                    drvCount = mgr.Count
                    GoBackgroundWorker(True)
                    lblOperation.Text = ""
                    pbProcess.Value = 0
                    intPerc = 0
                    dblPerc = 0
                    drv = mgr.Item(drvIndex)
                    mbCancelled = False
                    BackgroundWorker1.RunWorkerAsync(drvCount)
                Catch ex As Exception
                    Me.Cursor = Cursors.Default
                End Try
        End Select

    End Sub
    ''' <summary>
    ''' Handles the single song row in drv. It checks for a local duplicate, fetches the song data
    ''' set from the service, downloads every page image and annotation file, downloads the link
    ''' icons and finally calls InsertSong. Each outcome leaves one line in strRTBmessage, which is
    ''' added to strMessage.
    ''' </summary>
    Private Sub DownloadSongs()
        Dim strErrmsg As String = ""
        Dim strSongTitle As String = ""
        Dim strGUID As String = ""
        Dim mdDate As Date = Nothing
        Dim dsSong As DataSet
        Dim strImgPath As String
        strRTBmessage = ""
        ' The check runs before anything is read from drv, so a cancelled run touches neither the
        ' service nor the disk. GoBackgroundWorker(False) is queued with BeginInvoke so that it
        ' runs on the form's thread.
        If BackgroundWorker1.CancellationPending Then
            strRTBmessage = "Download cancelled"
            AddtoMessage()
            Me.BeginInvoke(New MethodInvoker(Sub() GoBackgroundWorker(False)))
            Exit Sub
        End If
        ' A selected row that is hidden in the grid is skipped; only progress is reported.
        If drv.Visible = False Then
            BackgroundWorker1.ReportProgress(intPerc)
            Exit Sub
        End If
        thisSongID = drv.Cells("SongID").Value
        strSongTitle = drv.Cells("DefaultTitle").Value
        mdDate = drv.Cells("MaintDate").Value
        ' pubsong = 0 marks a normal song. Any other value marks a publisher song, and only then
        ' is CreateDate read into dtCreateDate; mbPublisherSong later chooses the service calls in
        ' DownloadFile as well.
        If drv.Cells("pubsong").Value = 0 Then
            mbPublisherSong = False
        Else
            dtCreateDate = drv.Cells("CreateDate").Value
            mbPublisherSong = True
        End If
        strRTBmessage = "Checking for duplicates: " + strSongTitle
        BackgroundWorker1.ReportProgress(intPerc)
        ' The GUID is read by column index 2, not by name, so reordering the grid columns changes
        ' which value is checked.
        strGUID = drv.Cells(2).Value
        strErrmsg = ""
        Dim fileSongDate As Date
        Try
            ' If DuplicateDate throws, the song is skipped with the exception text. fileSongDate
            ' then keeps its default value and counts as "not a duplicate".
            fileSongDate = DuplicateDate(strGUID)
        Catch ex As Exception
            strErrmsg = strSongTitle + ": " + ex.Message
        End Try
        mbEdit = False

        ' Duplicate handling by intOverwrite: 0 always skips. 1 skips unless the server MaintDate
        ' is strictly later, so equal dates skip. 2 always overwrites. mbEdit only changes the
        ' final message from "added" to "updated".
        If Not fileSongDate = Nothing Then  'its a duplicate
            Select Case intOverwrite
                Case 0
                    strErrmsg = "Duplicate song not downloaded: " + strSongTitle
                    'insert a message
                Case 1
                    'check the dates
                    If mdDate <= fileSongDate Then
                        strErrmsg = "Duplicate song not newer, not downloaded: " + strSongTitle
                    Else
                        mbEdit = True
                    End If
                Case 2
                    'overwrite without date check - shouldn't be an option
                    mbEdit = True
            End Select
        End If
        ' Downloads only when no skip reason was set and the SongID is positive; otherwise the
        ' else branch logs strErrmsg.
        If strErrmsg = "" And thisSongID > 0 Then
            strRTBmessage = "Downloading " + strSongTitle
            BackgroundWorker1.ReportProgress(intPerc)
            mbImgDownloaded = True
            Try
                ' Publisher and normal songs are fetched by different service methods with the
                ' same arguments.
                If mbPublisherSong Then
                    dsSong = PMService.DownloadPubSongsNew(thisSongID, gUserID, "SERVICE_KEY_PLACEHOLDER")
                Else
                    dsSong = PMService.DownloadSong(thisSongID, gUserID, "SERVICE_KEY_PLACEHOLDER")
                End If
            Catch ex As Exception
                strRTBmessage = "Could not download " + strSongTitle
                AddtoMessage()
                BackgroundWorker1.ReportProgress(intPerc)
                Exit Sub
            End Try
            ' A cancel arriving during the service call stops here, before any file is written.
            If BackgroundWorker1.CancellationPending Then
                strRTBmessage = "Cancelled ..."
                AddtoMessage()
                BackgroundWorker1.ReportProgress(intPerc)
                Exit Sub
            End If
            strImgPath = ""
            Try
                Dim Intpages As Integer = dsSong.Tables("Images").Rows.Count
                Dim counter As Integer = 0
                If dsSong.Tables("Images").Rows.Count > 0 Then
                    For Each dr As DataRow In dsSong.Tables("Images").Rows
                        counter += 1
                        ' Page-level progress is used only when one song is selected. Integer
                        ' division is applied per page: with 3 pages each adds 100 \ 3 = 33,
                        ' ending at 99, not 100.
                        If mgr.Count = 1 Then
                            intPerc += 100 \ Intpages
                        End If
                        ' On cancel the page is not fetched, and mbImgDownloaded = False ends the
                        ' loop at the next check.
                        If BackgroundWorker1.CancellationPending Then
                            strRTBmessage = "Download stopped"
                            AddtoMessage()
                            mbImgDownloaded = False
                        Else
                            strImgPath = dr.Item("ImgPath")
                            strRTBmessage = strSongTitle + " - downloading Page " + counter.ToString
                            BackgroundWorker1.ReportProgress(intPerc)
                            mbImgDownloaded = DownloadFile(strImgPath)
                        End If
                        If mbImgDownloaded = False Then Exit For
                        ' Each page row may carry an annotation file name, stored under the
                        ' Annotations sub-folder. A null or empty value is ignored.
                        If Not dr.IsNull("ImgAnnotation") Then
                            strImgPath = dr.Item("ImgAnnotation")
                            If Not strImgPath = String.Empty Then mbImgDownloaded = DownloadFile("Annotations\" + strImgPath)
                        End If
                        If mbImgDownloaded = False Then Exit For
                    Next
                End If
            Catch ex As Exception
                strRTBmessage = "Error downloading: Annotations\" + strImgPath
                AddtoMessage()
                mbImgDownloaded = False
            End Try
            'download annotations
            If mbImgDownloaded Then
                Try
                    If dsSong.Tables("ChordAnnots").Rows.Count > 0 Then
                        strImgPath = ""
                        For Each dr As DataRow In dsSong.Tables("ChordAnnots").Rows
                            strImgPath = dr.Item("pageAnnotation")
                            mbImgDownloaded = DownloadFile("Annotations\" + strImgPath)
                            If mbImgDownloaded = False Then Exit For
                        Next
                    End If
                Catch ex As Exception

                End Try

            Else
                BackgroundWorker1.ReportProgress(intPerc)
            End If
            ' The song row is inserted only when every file above succeeded, so a failed page
            ' leaves no local song record. Icon download errors are dropped and do not block the
            ' insert.
            If mbImgDownloaded Then
                Try
                    missingIconGUIDs = ""
                    If dsSong.Tables("SongLinks").Rows.Count > 0 Then
                        missingIconGUIDs = downloadIcons(dsSong.Tables("SongLinks"))
                    End If
                Catch ex As Exception

                End Try
                Try
                    If dsSong.Tables("Song").Rows.Count > 0 Then
                        Dim drSong As DataRow = dsSong.Tables("Song").Rows(0)
                        Dim mbSuccess As Boolean
                        ' On failure the message is built from the shared errmessage text.
                        mbSuccess = InsertSong(drSong, dsSong, gUserID)
                        If mbSuccess Then
                            If mbEdit Then
                                strRTBmessage = "Song updated: " & drSong.Item("DefaultTitle")
                            Else
                                strRTBmessage = "Song added: " & drSong.Item("DefaultTitle")
                            End If
                            mbSongUpdated = True
                            ' mbSongUpdated and lastUpdateSong are left for the code that runs
                            ' after the worker finishes.
                            lastUpdateSong = drSong.Item("DefaultTitle")
                        Else
                            strRTBmessage = errmessage + ": " & drSong.Item("DefaultTitle")
                        End If
                    Else
                        strRTBmessage = "Could not download " + strSongTitle
                    End If
                Catch ex As Exception
                    strRTBmessage = getLangWebMsg("Error encountered - check your internet connection")
                End Try
                AddtoMessage()
                BackgroundWorker1.ReportProgress(intPerc)
            End If
        Else
            strRTBmessage = strErrmsg
            AddtoMessage()
            BackgroundWorker1.ReportProgress(intPerc)
        End If
    End Sub
    ''' <summary>
    ''' Playlist counterpart of DownloadSongs. It reads the playlist ID from cell 0 and the title
    ''' from cell 2 of drv, fetches the playlist data set and hands its first Playlist row to
    ''' InsertPL.
    ''' </summary>
    Private Sub DownloadPlaylist()
        Dim strPLTitle As String = ""
        strRTBmessage = ""
        If BackgroundWorker1.CancellationPending Then
            strRTBmessage = "Download cancelled"
            AddtoMessage()
            Me.BeginInvoke(New MethodInvoker(Sub() GoBackgroundWorker(False)))
            Exit Sub
        End If
        ' Cells are read by index, so the column order of dgvBoxPL matters here.
        thisPLID = drv.Cells(0).Value
        strPLTitle = drv.Cells(2).Value
        If "" = "" And thisPLID > 0 Then
            strRTBmessage = "Downloading " + strPLTitle
            BackgroundWorker1.ReportProgress(intPerc)
            mbImgDownloaded = True
            Dim dsPL As DataSet
            Try
                dsPL = PMService.DownloadPlaylist(thisPLID, gUserID, "SERVICE_KEY_PLACEHOLDER")
            Catch ex As Exception
                strRTBmessage = "Could not download " + strPLTitle
                AddtoMessage()
                BackgroundWorker1.ReportProgress(intPerc)
                Exit Sub
            End Try
            ' A cancel during the service call returns before anything is written to the database.
            If BackgroundWorker1.CancellationPending Then
                strRTBmessage = "Cancelled ..."
                AddtoMessage()
                BackgroundWorker1.ReportProgress(intPerc)
                Exit Sub
            End If
            Try
                If dsPL.Tables("Playlist").Rows.Count > 0 Then
                    Dim drPL As DataRow = dsPL.Tables("Playlist").Rows(0)
                    ' On success the message appends strPLSongs on a new line. gRefreshPLs is set
                    ' so the playlists can be reloaded later.
                    If InsertPL(drPL, dsPL) Then
                        strRTBmessage = "Playlist downloaded: " + strPLTitle + vbCrLf + strPLSongs
                        mbSongUpdated = True
                        gRefreshPLs = True
                    Else
                        strRTBmessage = errmessage + ": " + strPLTitle
                    End If
                Else
                    strRTBmessage = "Could not download " + strPLTitle
                End If
            Catch ex As Exception
                strRTBmessage = getLangWebMsg("Error encountered - check your internet connection")
            End Try
            AddtoMessage()
            BackgroundWorker1.ReportProgress(intPerc)
        End If
    End Sub
    ''' <summary>
    ''' Builds the run log: the first message is taken as is, and later ones are joined with CRLF.
    ''' Messages that are only passed to ReportProgress without this call do not reach strMessage.
    ''' </summary>
    Private Sub AddtoMessage()
        If strMessage = "" Then
            strMessage = strRTBmessage
        Else
            strMessage += vbCrLf + strRTBmessage
        End If
    End Sub
    'add playlist
    Private Function InsertPL(ByVal dr As DataRow, ByVal ds As DataSet) As Boolean
        Dim IdentityKey As Integer = 0
        mbSuccess = False
        Using cnInsert As New VistaDB.Provider.VistaDBConnection(dbConnections.curConString)
            Try
                cnInsert.Open()
                Dim cmdInsert As VistaDBCommand = cnInsert.CreateCommand
                Dim tran As VistaDBTransaction = cnInsert.BeginTransaction
                Try
                    ' @Identity is an output parameter filled from @@IDENTITY in the same batch.
                    ' That new key links the detail rows written by UpdatePLDetails.
                    cmdInsert.CommandText =
                       "Insert into Playlists(PLName, CreateDate, MaintDate) values(@PLName, @CreateDate, @MaintDate); SET @Identity = @@IDENTITY;"
                    cmdInsert.CommandType = CommandType.Text
                    cmdInsert.Transaction = tran
                    With cmdInsert
                        .Parameters.Add("@PLName", VistaDB.VistaDBType.NVarChar)
                        .Parameters.Add("@CreateDate", VistaDB.VistaDBType.DateTime)
                        .Parameters.Add("@MaintDate", VistaDB.VistaDBType.DateTime)
                        .Parameters.Add("@Identity", VistaDB.VistaDBType.Int)
                        .Parameters("@Identity").Direction = ParameterDirection.Output
                        .Parameters.Item("@PLName").Value = dr.Item("PLName")
                        ' CType to Date throws if the row holds DBNull. The inner Catch then rolls
                        ' back and reports the exception text.
                        .Parameters("@CreateDate").Value = CType(dr.Item("CreateDate"), Date)
                        .Parameters("@MaintDate").Value = CType(dr.Item("MaintDate"), Date)
                        mbSuccess = True
                        ' A cancel noticed here sets mbSuccess to False, so the Else branch
                        ' replaces the "Download stopped" text with "Cannot set parameters", and
                        ' the transaction is rolled back.
                        If BackgroundWorker1.CancellationPending Then
                            errmessage = "Download stopped"
                            BackgroundWorker1.ReportProgress(intPerc)
                            mbSuccess = False
                        End If
                        If mbSuccess Then
                            If cmdInsert.ExecuteNonQuery() = 1 Then
                                IdentityKey = .Parameters.Item("@Identity").Value
                                mbSuccess = True
                                errmessage = "Playlist header added"
                                ' UpdatePLDetails gets the same command, which is already enlisted
                                ' in tran, so its work is committed or rolled back together with
                                ' the header.
                                UpdatePLDetails(cmdInsert, IdentityKey, ds)
                            Else
                                mbSuccess = False
                                errmessage = "Cannot add playlist header"
                            End If
                        Else
                            mbSuccess = False
                            errmessage = "Cannot set parameters"
                        End If
                        If mbSuccess Then
                            tran.Commit()
                            mbSongUpdated = True
                        Else
                            tran.Rollback()
                        End If
                    End With
                Catch ex As Exception
                    mbSuccess = False
                    errmessage = "Playlist insert failed - " + ex.Message
                    tran.Rollback()
                End Try
            Catch ex As Exception
                mbSuccess = False
                errmessage = "Playlist insert failed - " + ex.Message
            End Try
            cnInsert.Close()
        End Using

        Return mbSuccess

    End Function
    ''' <summary>
    ''' Fetches one file from the service and saves it under picFolder at the relative path strPath,
    ''' creating sub-folders as needed. It returns True when the file was written or already
    ''' existed, and False when the service returned nothing, the path resolved outside picFolder,
    ''' or any exception was raised.
    ''' </summary>
    Private Function DownloadFile(ByVal strPath As String) As Boolean
        Try
            Dim buffer As [Byte]()
            If mbPublisherSong Then
                ' Publisher files are requested with a leading backslash; normal files use the
                ' path as given.
                buffer = PMService.DownloadPubFile("\" + strPath, gUserID, "SERVICE_KEY_PLACEHOLDER")
            Else
                buffer = PMService.DownloadFile(strPath, gUserID, "SERVICE_KEY_PLACEHOLDER")
            End If

            If buffer Is Nothing Then
                strRTBmessage = "Could not find " + strPath + " on server"
                AddtoMessage()
                BackgroundWorker1.ReportProgress(intPerc)
                Return False
            Else
                'the file must stay inside the picture folder
                Dim baseDir As String = IO.Path.GetFullPath(picFolder + "\")
                Dim targetPath As String = IO.Path.GetFullPath(picFolder + "\" + strPath)
                ' Both paths are normalised by GetFullPath, so ".." segments are resolved before
                ' the prefix test. The base keeps its trailing separator so a sibling folder whose
                ' name merely starts the same does not match.
                If Not targetPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) Then
                    strRTBmessage = "Could not save " + strPath
                    AddtoMessage()
                    BackgroundWorker1.ReportProgress(intPerc)
                    Return False
                End If
                'create the directory path if it is not there
                Dim filepath As String = IO.Path.GetFileName(strPath)
                ' For "Annotations\p1.png" GetFileName gives "p1.png". The two differ, so Mid
                ' keeps "Annotations\" and that folder is created under picFolder if missing.
                If Not filepath = strPath Then 'it's in a directory
                    Dim chkdir As String = picFolder + "\" + Mid(strPath, 1, strPath.Length - filepath.Length)
                    If Not My.Computer.FileSystem.DirectoryExists(chkdir) Then
                        My.Computer.FileSystem.CreateDirectory(chkdir)
                    End If
                End If
                'save the image
                If Not My.Computer.FileSystem.FileExists(picFolder + "\" + strPath) Then
                    Dim fs As FileStream = New FileStream(picFolder + "\" + strPath, FileMode.Create)
                    Dim memstr As MemoryStream = New MemoryStream(buffer)
                    Try
                        memstr.WriteTo(fs)
                        memstr.Close()
                        fs.Close()
                    Catch
                        Try
                            fs.Dispose()
                        Catch
                        End Try
                        File.Delete(picFolder + "\" + strPath)
                        Throw
                    End Try
                    fs.Dispose()
                    Return True
                End If
                strRTBmessage = strPath + " - duplicate image not replaced"
                BackgroundWorker1.ReportProgress(intPerc)
                Return True
            End If
        Catch ex As Exception
            strRTBmessage = getLangWebMsg("Error encountered - check your internet connection")
            AddtoMessage()
            BackgroundWorker1.ReportProgress(intPerc)
            ' Also clears mbImgDownloaded directly, so the calling loop in DownloadSongs stops
            ' even before it reads the return value.
            mbImgDownloaded = False
            Application.DoEvents()
            Return False
        End Try
    End Function
#End Region
#Region "Delete Songs"
    ''' <summary>
    ''' Deletes the playlist in drv on the server and logs the returned text with the title.
    ''' mbSongUpdated is set only when the call returned without error.
    ''' </summary>
    Private Sub DeletePL()
        Dim strPLTitle As String = ""
        strRTBmessage = ""
        If BackgroundWorker1.CancellationPending Then
            strRTBmessage = "Delete stopped"
            AddtoMessage()
            BackgroundWorker1.ReportProgress(intPerc)
            Me.BeginInvoke(New MethodInvoker(Sub() GoBackgroundWorker(False)))
            Exit Sub
        End If
        thisPLID = drv.Cells(0).Value
        strPLTitle = drv.Cells(2).Value
        Try
            Dim nopl As String = PMService.DeletePlaylist(gUserID, thisPLID, "SERVICE_KEY_PLACEHOLDER")
            mbSongUpdated = True
            strRTBmessage = nopl + " - " + strPLTitle
            BackgroundWorker1.ReportProgress(intPerc)
        Catch ex As Exception
            strRTBmessage = "Connection lost"
            BackgroundWorker1.ReportProgress(intPerc)
        End Try
        AddtoMessage()
    End Sub
    ''' <summary>
    ''' Deletes the song in drv on the server. Rows with pubsong = 1 are refused with a message and
    ''' nothing is sent.
    ''' </summary>
    Private Sub DeleteSongs()
        Dim strSongTitle As String = ""
        strRTBmessage = ""
        If BackgroundWorker1.CancellationPending Then
            strRTBmessage = "Delete stopped"
            ' Unlike DeletePL, this cancel message is only reported and not added to the log.
            BackgroundWorker1.ReportProgress(intPerc)
            Me.BeginInvoke(New MethodInvoker(Sub() GoBackgroundWorker(False)))
            Exit Sub
        End If
        ' The GUID is trimmed here and in the loop below, so padding differences do not stop the
        ' local row from being found.
        Dim strGUID As String = drv.Cells("songGUID").Value.ToString.Trim
        thisSongID = drv.Cells("SongID").Value
        strSongTitle = drv.Cells("DefaultTitle").Value
        If drv.Cells("pubsong").Value = 1 Then
            strRTBmessage = "Cannot delete purchased song"
        Else
            Try
                Dim err As String = PMService.DeleteSong(gUserID, thisSongID, "SERVICE_KEY_PLACEHOLDER")
                ' Only the first local row with the same GUID is changed; its Image cell gets a
                ' 32x32 star icon tagged "local". Errors while building the icon are ignored.
                For i As Integer = 0 To dgvLocal.RowCount - 1
                    If dgvLocal.Rows(i).Cells("songGUID").Value.ToString.Trim = strGUID Then
                        Try
                            Dim myimg As Image = My.Resources.bullet_star.GetThumbnailImage(32, 32,
                                  New Image.GetThumbnailImageAbort(AddressOf noImage), IntPtr.Zero)
                            myimg.Tag = "local"
                            dgvLocal.Rows(i).Cells("Image").Value = myimg
                        Catch ex As Exception
                        End Try
                        Exit For
                    End If
                Next
                mbSongUpdated = True
                strRTBmessage = err + " - " + strSongTitle
                BackgroundWorker1.ReportProgress(intPerc)
                Application.DoEvents()
            Catch ex As Exception
                strRTBmessage = "Connection lost"
                BackgroundWorker1.ReportProgress(intPerc)
            End Try
        End If
        AddtoMessage()
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteRow.Click
        DeleteRows()

    End Sub
    ''' <summary>
    ''' Asks for confirmation, then starts the worker for the active tab in the same way as
    ''' btnDownload_Click. It uses "Delete" for songs and "DeletePL" for playlists, without
    ''' resetting strMessage or the log button.
    ''' </summary>
    Private Sub DeleteRows()
        mbUploaded = False
        mbSongUpdated = False
        Select Case tcBox.SelectedIndex
            Case 0
                'delete rows in PM Box grid
                If dgvPMBox.SelectedRows.Count = 0 Then Exit Sub 'nothing to delete
                ' The "Yes" button is expected to return DialogResult.OK from ShowMessageBox; any
                ' other result cancels quietly.
                If ShowMessageBox(getLangMessage("Are you sure you want to delete the selected song(s)"),
                        getLangMessage("Confirm delete"), "Yes", "No") = DialogResult.OK Then
                    Me.Cursor = Cursors.WaitCursor
                    strThreadOp = "Delete"
                    mgr = dgvPMBox.SelectedRows
                    drvIndex = 0
                    drvCount = mgr.Count
                    GoBackgroundWorker(True)
                    lblOperation.Text = ""
                    pbProcess.Value = 0
                    intPerc = 0
                    dblPerc = 0
                    drv = mgr.Item(drvIndex)
                    mbCancelled = False
                    BackgroundWorker1.RunWorkerAsync(drvCount)
                End If
            Case 1
                If dgvBoxPL.SelectedRows.Count = 0 Then Exit Sub
                If ShowMessageBox(getLangPLMsg("Are you sure you want to delete the selected Playlist(s)"),
              getLangMessage("Confirm delete"), "Yes", "No") = DialogResult.OK Then
                    Me.Cursor = Cursors.WaitCursor
                    strThreadOp = "DeletePL"
                    mgr = dgvBoxPL.SelectedRows
                    drvIndex = 0
                    drvCount = mgr.Count
                    GoBackgroundWorker(True)
                    lblOperation.Text = ""
                    pbProcess.Value = 0
                    intPerc = 0
                    dblPerc = 0
                    drv = mgr.Item(drvIndex)
                    mbCancelled = False
                    BackgroundWorker1.RunWorkerAsync(drvCount)
                End If
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Copies only the selected text of the focused TextBox or RichTextBox; with any other control
    ''' focused the clipboard is left unchanged.
    ''' </summary>
    Private Sub tsmCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCopy.Click
        If TypeOf Me.ActiveControl Is TextBox Then
            Clipboard.SetDataObject(DirectCast(Me.ActiveControl, TextBox).SelectedText)
            'Work with the TextBox
        ElseIf TypeOf Me.ActiveControl Is RichTextBox Then
            Clipboard.SetDataObject(DirectCast(Me.ActiveControl, RichTextBox).SelectedText)
        End If
    End Sub

    ''' <summary>
    ''' Select All applies only to a focused RichTextBox.
    ''' </summary>
    Private Sub tsmSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSelAll.Click
        If Not TypeOf Me.ActiveControl Is RichTextBox Then Exit Sub
        With DirectCast(Me.ActiveControl, RichTextBox)
            .SelectionStart = 0
            .SelectionLength = .TextLength
        End With
    End Sub
    'save message files
    Private Sub savertftoFile(ByVal rtf As RichTextBox)
        If rtf.Text = "" Then
            MessageBox.Show("Nothing to save!", "No text to save")
            Exit Sub
        End If
        Dim mySaveFileDialog As System.Windows.Forms.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        With mySaveFileDialog
            .DefaultExt = "*.rtf"
            .Filter = "RTF file|*.rtf"
            If (mySaveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK _
            And .FileName.Length > 0) Then
                ' The log is written as plain text under an .rtf name, so formatting is not kept.
                ' (Mono's SaveFile in plain text splits wrapped lines and at times throws.)
                IO.File.WriteAllText(.FileName, rtf.Text)
            End If
        End With
    End Sub

    Private Sub btnSavePMlog_Click(sender As Object, e As EventArgs) Handles btnSavePMlog.Click
        savertftoFile(rtbPM4)
    End Sub

    Private Sub btnPMBoxSaveLog_Click(sender As Object, e As EventArgs) Handles btnPMBoxSaveLog.Click
        savertftoFile(rtbPMBox)
    End Sub

    ''' <summary>
    ''' Inserts the text at the current selection and then moves the caret to the end. Successive
    ''' calls therefore append, but a selection made by the user between calls would be replaced. A
    ''' CRLF is put before every entry except the first.
    ''' </summary>
    Private Sub updateRTFbox(ByVal rtf As RichTextBox, ByVal strText As String)
        With rtf
            If .TextLength > 0 Then
                .SelectedText = vbCrLf + strText
            Else
                .SelectedText = strText
            End If
            .SelectionLength = 0
            .SelectionStart = .TextLength
            .ScrollToCaret()
        End With
    End Sub

    ''' <summary>
    ''' Shows or enables the signed-in controls according to bVal. The progress panel and upgrade
    ''' button are hidden in both cases.
    ''' </summary>
    Private Sub enableWebctls(ByVal bVal As Boolean)
        flpProgess.Visible = False
        btnupgrade.Visible = False
        lbluserName.Visible = bVal
        btnMyBox.Visible = bVal
        lblStorage.Visible = bVal
        btnFilterBox.Enabled = bVal
        btnDeleteRow.Enabled = bVal
        btnUpload.Enabled = bVal
        btnDownload.Enabled = bVal
        tcBox.Enabled = bVal
    End Sub

End Class
